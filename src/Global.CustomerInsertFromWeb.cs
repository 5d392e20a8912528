/*
 * Copies one customer row that was read on the web side into the local 顧客マスタ table, using a single
 * method that reads settings, looks up carried-over points, builds parameters and runs one INSERT.
 * It first reads the ポイント配信 setting from システム管理テーブル through Utility.SelectSQL_WEB. When that
 * setting is 1, it reads the current shop's ポイント累計FLG, and if that differs from Global.g_ShopCode
 * it reads the customer's 累計ポイント from ポイント累計. The contact, address and birth fields pass through
 * Cryptlight.DeCrypt, using the row's own 暗号コード, before they are bound. The referrer name is
 * resolved through Select顧客マスタ and then Select顧客マスタFromWEB, and the finished statement goes to
 * Utility.UpdateSQL, with any exception logged through Utility.ErrLog.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Security.Cryptography;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace Classes
{
    public partial class Global
    {
        /// <summary>
        /// 顧客マスタにデータ登録
        /// </summary>
        public static void Insert顧客マスタFromWEB(DataRow dr)
        {
            // Every step, from the first lookup to the INSERT, runs inside this try. A failure at
            // any point, such as a column missing from dr, an unparsable number or a database
            // error, skips everything after it, including the INSERT, and the method still returns
            // normally.
            try
            {
                // sb and paramList serve each of the up to three lookups and the final INSERT.
                // Before each new statement they are replaced with fresh instances, so earlier SQL
                // text and parameters are not carried into the next one.
                StringBuilder sb = new StringBuilder();
                List<SqlParameter> paramList = new List<SqlParameter>();
                // The same DataTable receives the result of every SELECT here, and each check
                // afterward reads only Rows[0] of the column it expects.
                DataTable dt = new DataTable();
                // PointFlag_Web holds the parsed ポイント配信 value and stays 0 when the setting is
                // missing or blank. FlagShopCode holds the shop's ポイント累計FLG. PointSum holds the
                // carried-over cumulative points, which start at 0 and change only when the
                // cross-shop lookup finds a value.
                int PointFlag_Web = 0;
                string FlagShopCode = "";
                long PointSum = 0;

                //システム管理テーブルよりポイント配信戻し先を取得する
                sb.Append(" SELECT " + Environment.NewLine);
                sb.Append("     ポイント配信" + Environment.NewLine);
                sb.Append(" FROM " + Environment.NewLine);
                sb.Append("     システム管理テーブル WITH(NOLOCK)" + Environment.NewLine);
                // The setting query takes no parameters, so the empty list created above is passed
                // as is; there is no WHERE clause, and only the first returned row is looked at.
                Utility.SelectSQL_WEB(sb, dt, paramList);

                // A missing row and a blank value both leave PointFlag_Web at 0. A non-blank value
                // that is not an integer makes int.Parse throw, which ends the method in the catch
                // with nothing inserted.
                if (dt.Rows.Count > 0 && dt.Rows[0]["ポイント配信"].ToString() != "")
                {
                    PointFlag_Web = int.Parse(dt.Rows[0]["ポイント配信"].ToString());
                }

                // Only the value 1 runs the shop and points lookups. Any other value leaves
                // PointSum at 0; for example, a setting of 2 skips the lookups, and the later else
                // branch still binds PointSum, which is then 0.
                if (PointFlag_Web == 1)
                {
                    //店舗フラグが修正できる店舗かをチェック
                    sb = new StringBuilder();
                    // A fresh list, so 店舗コード is the only parameter of this query.
                    paramList = new List<SqlParameter>();
                    // The shop being checked is the one this program runs as, taken from
                    // Global.g_ShopCode and not from the incoming row.
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Global.g_ShopCode));

                    sb.Append(" SELECT " + Environment.NewLine);
                    sb.Append("     ポイント累計FLG" + Environment.NewLine);
                    sb.Append(" FROM " + Environment.NewLine);
                    sb.Append("     店舗マスタ WITH(NOLOCK)" + Environment.NewLine);
                    sb.Append(" WHERE " + Environment.NewLine);
                    sb.Append("     店舗コード = @店舗コード" + Environment.NewLine);
                    Utility.SelectSQL_WEB(sb, dt, paramList);

                    // If the shop has no row or a blank flag, FlagShopCode stays empty. An empty
                    // flag differs from any non-empty g_ShopCode, so it still leads into the
                    // cross-shop lookup below.
                    if (dt.Rows.Count > 0 && dt.Rows[0]["ポイント累計FLG"].ToString() != "")
                    {
                        FlagShopCode = dt.Rows[0]["ポイント累計FLG"].ToString();
                    }

                    // When the shop's flag equals its own code, no points are looked up and
                    // PointSum stays 0. Example: with g_ShopCode "001", a flag of "001" skips this
                    // block, while a flag of "002" reads the points this customer has under shop
                    // 002.
                    if (FlagShopCode != Global.g_ShopCode)
                    {
                        //他の店舗でポイント付与がされているかをチェック
                        sb = new StringBuilder();
                        paramList = new List<SqlParameter>();
                        // The customer code comes from the incoming row, so the lookup finds
                        // points already on record for this same customer.
                        paramList.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.VarChar), dr["顧客コード"].ToString()));
                        sb.Append(" SELECT " + Environment.NewLine);
                        sb.Append("     累計ポイント" + Environment.NewLine);
                        sb.Append(" FROM " + Environment.NewLine);
                        sb.Append("     ポイント累計 WITH(NOLOCK) " + Environment.NewLine);
                        sb.Append(" WHERE " + Environment.NewLine);
                        sb.Append("     顧客コード = @顧客コード" + Environment.NewLine);

                        // With a non-empty flag, the lookup is narrowed to rows for the flagged
                        // shop's code. With an empty flag, it matches the customer across all shops and
                        // uses the first row returned.
                        if (FlagShopCode != "")
                        {
                            sb.Append(" AND 店舗コード = @店舗コード " + Environment.NewLine);
                            // The value bound here is the flag read from the shop row, not
                            // g_ShopCode, so the points come from the shop that the flag names.
                            paramList.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), FlagShopCode));
                        }

                        Utility.SelectSQL_WEB(sb, dt, paramList);

                        // Only the first returned row is used. A missing row or a blank value
                        // leaves PointSum at 0, and a non-numeric value makes long.Parse throw
                        // into the catch, so no customer row is written.
                        if (dt.Rows.Count > 0 && dt.Rows[0]["累計ポイント"].ToString() != "")
                        {
                            PointSum = long.Parse(dt.Rows[0]["累計ポイント"].ToString());
                        }
                    }
                }

                // 暗号キーを取得
                string ag_AnGoKye = dr["暗号コード"].ToString();
                // 暗号構造体生成
                Cryptlight cl = new Cryptlight();

                // ＳＱＬ実行
                sb = new StringBuilder();
                // A fresh parameter list for the INSERT. Each @name in the VALUES clause needs a
                // parameter, and each branch below adds its name exactly once, so the statement is
                // fully bound whichever path is taken.
                paramList = new List<SqlParameter>();
                // 顧客コード, 顧客名 and カナ名 are bound straight from the row's text, while most of the
                // other plain fields first go through Utility.DbNullChk.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.VarChar), dr["顧客コード"].ToString()));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("顧客名", SqlDbType.VarChar), dr["顧客名"].ToString()));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("カナ名", SqlDbType.VarChar), dr["カナ名"].ToString()));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("初来店日", SqlDbType.VarChar), Utility.DbNullChk(dr["初来店日"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("来店動機", SqlDbType.VarChar), Utility.DbNullChk(dr["来店動機"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("会員区分", SqlDbType.VarChar), Utility.DbNullChk(dr["会員区分"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("会員期限", SqlDbType.VarChar), Utility.DbNullChk(dr["会員期限"].ToString())));  
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("その他1", SqlDbType.VarChar), Utility.DbNullChk(dr["その他1"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("その他2", SqlDbType.VarChar), Utility.DbNullChk(dr["その他2"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("その他3", SqlDbType.VarChar), Utility.DbNullChk(dr["その他3"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("その他4", SqlDbType.VarChar), Utility.DbNullChk(dr["その他4"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("その他5", SqlDbType.VarChar), Utility.DbNullChk(dr["その他5"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("最終DM発行日", SqlDbType.VarChar), Utility.DbNullChk(dr["最終DM発行日"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("DM停止", SqlDbType.VarChar), Utility.DbNullChk(dr["DM停止"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("FAIRY会員コード", SqlDbType.VarChar), Utility.DbNullChk(dr["FAIRY会員コード"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("BLANCO会員コード", SqlDbType.VarChar), Utility.DbNullChk(dr["BLANCO会員コード"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("メモ1", SqlDbType.VarChar), Utility.DbNullChk(dr["メモ1"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者コード", SqlDbType.VarChar), Utility.DbNullChk(dr["紹介者コード"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("地区コード", SqlDbType.VarChar), Utility.DbNullChk(dr["地区コード"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("職業", SqlDbType.VarChar), Utility.DbNullChk(dr["職業"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("血液型", SqlDbType.VarChar), Utility.DbNullChk(dr["血液型"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("PC送信区分", SqlDbType.VarChar), Utility.DbNullChk(dr["PC送信区分"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("顧客区分", SqlDbType.VarChar), Utility.DbNullChk(dr["顧客区分"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("顧客区分登録日", SqlDbType.VarChar), Utility.DbNullChk(dr["顧客区分登録日"].ToString())));
                // 回答日 and 登録日 are not taken from the row. Each is the local machine's current date
                // formatted as yyyy-MM-dd, read by its own DateTime.Now call.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("回答日", SqlDbType.VarChar), DateTime.Now.ToString("yyyy-MM-dd")));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("登録日", SqlDbType.VarChar), DateTime.Now.ToString("yyyy-MM-dd")));
                // The BEST fields and the personal fields that follow are declared as
                // SqlDbType.Char, while the fields above use VarChar.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("BEST会員FLG", SqlDbType.Char), Utility.DbNullChk(dr["BEST会員FLG"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("BEST会員拒否FLG", SqlDbType.Char), Utility.DbNullChk(dr["BEST会員拒否FLG"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("BEST顧客コード", SqlDbType.Char), Utility.DbNullChk(dr["BEST顧客コード"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("BEST更新日時", SqlDbType.Char), Utility.DbNullChk(dr["BEST更新日時"].ToString())));
                // From here through 携帯e_mailアドレス, each value is passed to Cryptlight.DeCrypt with
                // the key read from the same row's 暗号コード column before it is bound. These columns
                // therefore receive the DeCrypt result, not the row's text.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("電話番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["電話番号"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("郵便番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["郵便番号"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("住所1", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["住所1"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("住所2", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["住所2"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("住所3", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["住所3"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("携帯番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["携帯番号"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("FAX", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["FAX"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("誕生年", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["誕生年"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("誕生月", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["誕生月"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("誕生日", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["誕生日"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先名", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先名"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先部署", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先部署"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先役職", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先役職"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先郵便番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先郵便番号"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先住所1", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先住所1"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先住所2", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先住所2"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先住所3", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先住所3"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先電話番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先電話番号"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("勤務先FAX", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["勤務先FAX"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("PCe_mailアドレス", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["PCe_mailアドレス"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("携帯e_mailアドレス", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["携帯e_mailアドレス"].ToString()))));
                // CTI電話番号 and CTI携帯番号 have no source columns of their own. They decrypt the same
                // 電話番号 and 携帯番号 values as above, so each CTI column ends up equal to its
                // counterpart.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("CTI電話番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["電話番号"].ToString()))));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("CTI携帯番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(ag_AnGoKye, dr["携帯番号"].ToString()))));
                // FelicaIdm is not passed through DeCrypt; it goes only through DbNullChk.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("FelicaIdm", SqlDbType.Char), Utility.DbNullChk(dr["FelicaIdm"].ToString())));
                // The two point balances and 性別 go through Utility.NullChk0 instead of DbNullChk,
                // and for 性別 the result is turned back into a string before binding.
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("FAIRYポイント", SqlDbType.VarChar), Utility.NullChk0(dr["FAIRYポイント"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("BLANCOポイント", SqlDbType.VarChar), Utility.NullChk0(dr["BLANCOポイント"].ToString())));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("性別", SqlDbType.VarChar), Utility.NullChk0(dr["性別"].ToString()).ToString()));
                // 買上ポイント and 累計ポイント always get the same value. Example: with the setting at 1, a
                // shop flag that differs from the current shop and a stored 累計ポイント of 1200, both
                // become 1200. With the setting at 0, both become 0.
                if (PointFlag_Web == 0)
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("買上ポイント", SqlDbType.VarChar), 0));
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("累計ポイント", SqlDbType.VarChar), 0));
                }
                else
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("買上ポイント", SqlDbType.VarChar), PointSum));
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("累計ポイント", SqlDbType.VarChar), PointSum));
                }

                // The referrer code itself is bound unchanged through the 紹介者コード parameter above.
                // Only the referrer's name depends on whether that code is found as a customer.
                if (dr["紹介者コード"].ToString() != "")
                {
                    //紹介者が正しいかチェック
                    DataRow drS = Select顧客マスタ(dr["紹介者コード"].ToString());
                    // The local customer table is checked first, and the web side is queried only
                    // when no local row comes back. A code present in both places therefore takes
                    // its name from the local row.
                    if (drS != null)
                    {
                        paramList.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者", SqlDbType.VarChar), drS["顧客名"].ToString()));
                    }
                    else
                    {
                        // Select顧客マスタFromWEB is reached only when the local lookup returned null.
                        // A row found there supplies 顧客名 in the same way.
                        DataRow drW = Select顧客マスタFromWEB(dr["紹介者コード"].ToString());
                        if (drW != null)
                        {
                            paramList.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者", SqlDbType.VarChar), drW["顧客名"].ToString()));
                        }
                        else
                        {
                            // A code found in neither place still gets a 紹介者 parameter, built from
                            // DbNullChk of an empty string, the same as when no code was given at
                            // all.
                            paramList.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者", SqlDbType.VarChar), Utility.DbNullChk("")));
                        }
                    }
                }
                else
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者", SqlDbType.VarChar), Utility.DbNullChk("")));
                }

                // An empty 携帯送信区分 in the row is bound as "1"; any other value is copied unchanged.
                if (dr["携帯送信区分"].ToString() == "")
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("携帯送信区分", SqlDbType.VarChar), "1"));
                }
                else
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("携帯送信区分", SqlDbType.VarChar), dr["携帯送信区分"].ToString()));
                }

               
                // 予約者ID is copied from the row only when GetHensuData returns a non-empty value
                // for H_YOYAKU_KIND; otherwise it takes the same empty-string path as an unknown
                // referrer. dr["予約者ID"] is read only in the first branch, so a row without that
                // column can still be inserted when the setting is empty.
                if (GetHensuData(H_YOYAKU_KIND) != "")
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.Char), Utility.DbNullChk(dr["予約者ID"].ToString())));
                }
                else
                {
                    paramList.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.Char), Utility.DbNullChk("")));
                }

                // The column list and the VALUES list are matched by position, not by name.
                // Adding, removing or reordering a column means making the same change at the same
                // place in both lists. Columns with no source in the row are filled with fixed
                // literals in VALUES instead of parameters.
                sb.Append(" INSERT INTO" + Environment.NewLine);
                sb.Append("     顧客マスタ" + Environment.NewLine);
                sb.Append(" (" + Environment.NewLine);
                sb.Append("     顧客コード," + Environment.NewLine);
                sb.Append("     顧客名," + Environment.NewLine);
                sb.Append("     カナ名," + Environment.NewLine);
                sb.Append("     電話番号," + Environment.NewLine);
                sb.Append("     郵便番号," + Environment.NewLine);
                sb.Append("     住所1," + Environment.NewLine);
                sb.Append("     住所2," + Environment.NewLine);
                sb.Append("     住所3," + Environment.NewLine);
                sb.Append("     初来店日," + Environment.NewLine);
                sb.Append("     来店動機," + Environment.NewLine);
                sb.Append("     会員区分," + Environment.NewLine);
                sb.Append("     会員期限," + Environment.NewLine);
                sb.Append("     担当技術者コード," + Environment.NewLine);
                sb.Append("     その他1," + Environment.NewLine);
                sb.Append("     その他2," + Environment.NewLine);
                sb.Append("     その他3," + Environment.NewLine);
                sb.Append("     その他4," + Environment.NewLine);
                sb.Append("     その他5," + Environment.NewLine);
                sb.Append("     最終DM発行日," + Environment.NewLine);
                sb.Append("     DM停止," + Environment.NewLine);
                // 買上ポイント_前回 gets the literal 0 for every new customer, whatever points were
                // carried over into 買上ポイント.
                sb.Append("     買上ポイント_前回," + Environment.NewLine);
                sb.Append("     買上ポイント," + Environment.NewLine);
                sb.Append("     FAIRY会員コード," + Environment.NewLine);
                sb.Append("     FAIRYポイント," + Environment.NewLine);
                sb.Append("     BLANCO会員コード," + Environment.NewLine);
                sb.Append("     BLANCOポイント," + Environment.NewLine);
                sb.Append("     次回予定日," + Environment.NewLine);
                sb.Append("     メモ1," + Environment.NewLine);
                sb.Append("     メッセージ表示区分," + Environment.NewLine);
                sb.Append("     メッセージ," + Environment.NewLine);
                sb.Append("     紹介者コード," + Environment.NewLine);
                sb.Append("     紹介者," + Environment.NewLine);
                sb.Append("     累計ポイント," + Environment.NewLine);
                sb.Append("     カード停止," + Environment.NewLine);
                sb.Append("     性別," + Environment.NewLine);
                sb.Append("     携帯番号," + Environment.NewLine);
                sb.Append("     FAX," + Environment.NewLine);
                sb.Append("     誕生年," + Environment.NewLine);
                sb.Append("     誕生月," + Environment.NewLine);
                sb.Append("     誕生日," + Environment.NewLine);
                sb.Append("     地区コード," + Environment.NewLine);
                sb.Append("     職業," + Environment.NewLine);
                sb.Append("     結婚区分," + Environment.NewLine);
                sb.Append("     結婚記念日_年," + Environment.NewLine);
                sb.Append("     結婚記念日_月," + Environment.NewLine);
                sb.Append("     結婚記念日_日," + Environment.NewLine);
                sb.Append("     血液型," + Environment.NewLine);
                // The hobby columns and the eight family blocks that follow are never taken from
                // the incoming row. Each family block has the same eight columns in the same
                // order, and VALUES fills them all with NULL except 性別, which gets '9'.
                sb.Append("     趣味嗜好コード1," + Environment.NewLine);
                sb.Append("     趣味嗜好コード2," + Environment.NewLine);
                sb.Append("     趣味嗜好コード3," + Environment.NewLine);
                sb.Append("     趣味," + Environment.NewLine);
                sb.Append("     家族1_氏名," + Environment.NewLine);
                sb.Append("     家族1_顧客コード," + Environment.NewLine);
                sb.Append("     家族1_生年月日_年," + Environment.NewLine);
                sb.Append("     家族1_生年月日_月," + Environment.NewLine);
                sb.Append("     家族1_生年月日_日," + Environment.NewLine);
                sb.Append("     家族1_性別," + Environment.NewLine);
                sb.Append("     家族1_続柄コード," + Environment.NewLine);
                sb.Append("     家族1_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族2_氏名," + Environment.NewLine);
                sb.Append("     家族2_顧客コード," + Environment.NewLine);
                sb.Append("     家族2_生年月日_年," + Environment.NewLine);
                sb.Append("     家族2_生年月日_月," + Environment.NewLine);
                sb.Append("     家族2_生年月日_日," + Environment.NewLine);
                sb.Append("     家族2_性別," + Environment.NewLine);
                sb.Append("     家族2_続柄コード," + Environment.NewLine);
                sb.Append("     家族2_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族3_氏名," + Environment.NewLine);
                sb.Append("     家族3_顧客コード," + Environment.NewLine);
                sb.Append("     家族3_生年月日_年," + Environment.NewLine);
                sb.Append("     家族3_生年月日_月," + Environment.NewLine);
                sb.Append("     家族3_生年月日_日," + Environment.NewLine);
                sb.Append("     家族3_性別," + Environment.NewLine);
                sb.Append("     家族3_続柄コード," + Environment.NewLine);
                sb.Append("     家族3_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族4_氏名," + Environment.NewLine);
                sb.Append("     家族4_顧客コード," + Environment.NewLine);
                sb.Append("     家族4_生年月日_年," + Environment.NewLine);
                sb.Append("     家族4_生年月日_月," + Environment.NewLine);
                sb.Append("     家族4_生年月日_日," + Environment.NewLine);
                sb.Append("     家族4_性別," + Environment.NewLine);
                sb.Append("     家族4_続柄コード," + Environment.NewLine);
                sb.Append("     家族4_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族5_氏名," + Environment.NewLine);
                sb.Append("     家族5_顧客コード," + Environment.NewLine);
                sb.Append("     家族5_生年月日_年," + Environment.NewLine);
                sb.Append("     家族5_生年月日_月," + Environment.NewLine);
                sb.Append("     家族5_生年月日_日," + Environment.NewLine);
                sb.Append("     家族5_性別," + Environment.NewLine);
                sb.Append("     家族5_続柄コード," + Environment.NewLine);
                sb.Append("     家族5_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族6_氏名," + Environment.NewLine);
                sb.Append("     家族6_顧客コード," + Environment.NewLine);
                sb.Append("     家族6_生年月日_年," + Environment.NewLine);
                sb.Append("     家族6_生年月日_月," + Environment.NewLine);
                sb.Append("     家族6_生年月日_日," + Environment.NewLine);
                sb.Append("     家族6_性別," + Environment.NewLine);
                sb.Append("     家族6_続柄コード," + Environment.NewLine);
                sb.Append("     家族6_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族7_氏名," + Environment.NewLine);
                sb.Append("     家族7_顧客コード," + Environment.NewLine);
                sb.Append("     家族7_生年月日_年," + Environment.NewLine);
                sb.Append("     家族7_生年月日_月," + Environment.NewLine);
                sb.Append("     家族7_生年月日_日," + Environment.NewLine);
                sb.Append("     家族7_性別," + Environment.NewLine);
                sb.Append("     家族7_続柄コード," + Environment.NewLine);
                sb.Append("     家族7_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     家族8_氏名," + Environment.NewLine);
                sb.Append("     家族8_顧客コード," + Environment.NewLine);
                sb.Append("     家族8_生年月日_年," + Environment.NewLine);
                sb.Append("     家族8_生年月日_月," + Environment.NewLine);
                sb.Append("     家族8_生年月日_日," + Environment.NewLine);
                sb.Append("     家族8_性別," + Environment.NewLine);
                sb.Append("     家族8_続柄コード," + Environment.NewLine);
                sb.Append("     家族8_趣味嗜好コード," + Environment.NewLine);
                sb.Append("     勤務先名," + Environment.NewLine);
                sb.Append("     勤務先部署," + Environment.NewLine);
                sb.Append("     勤務先役職," + Environment.NewLine);
                sb.Append("     勤務先郵便番号," + Environment.NewLine);
                sb.Append("     勤務先住所1," + Environment.NewLine);
                sb.Append("     勤務先住所2," + Environment.NewLine);
                sb.Append("     勤務先住所3," + Environment.NewLine);
                sb.Append("     勤務先電話番号," + Environment.NewLine);
                sb.Append("     勤務先FAX," + Environment.NewLine);
                sb.Append("     pce_mailアドレス," + Environment.NewLine);
                sb.Append("     pc送信区分," + Environment.NewLine);
                sb.Append("     携帯e_mailアドレス," + Environment.NewLine);
                sb.Append("     携帯送信区分," + Environment.NewLine);
                sb.Append("     携帯メーカーコード," + Environment.NewLine);
                sb.Append("     携帯種別," + Environment.NewLine);
                sb.Append("     携帯インターネット閲覧," + Environment.NewLine);
                sb.Append("     携帯機種名," + Environment.NewLine);
                sb.Append("     携帯カラー," + Environment.NewLine);
                sb.Append("     携帯画像表示," + Environment.NewLine);
                sb.Append("     CTI電話番号," + Environment.NewLine);
                sb.Append("     CTI携帯番号," + Environment.NewLine);
                sb.Append("     顧客区分," + Environment.NewLine);
                sb.Append("     顧客区分登録日," + Environment.NewLine);
                sb.Append("     来店回数," + Environment.NewLine);
                sb.Append("     本年売上累計," + Environment.NewLine);
                sb.Append("     本年技術売上累計," + Environment.NewLine);
                sb.Append("     本年商品売上累計," + Environment.NewLine);
                sb.Append("     前年売上累計," + Environment.NewLine);
                sb.Append("     前年技術売上累計," + Environment.NewLine);
                sb.Append("     前年商品売上累計," + Environment.NewLine);
                sb.Append("     回答日," + Environment.NewLine);
                sb.Append("     送信日," + Environment.NewLine);
                sb.Append("     登録日," + Environment.NewLine);
                sb.Append("     WEB送信日," + Environment.NewLine);
                sb.Append("     BEST会員FLG," + Environment.NewLine);
                sb.Append("     BEST会員拒否FLG," + Environment.NewLine);
                sb.Append("     BEST顧客コード," + Environment.NewLine);
                sb.Append("     BEST更新日時," + Environment.NewLine);
                sb.Append("     FelicaIdm," + Environment.NewLine);
                sb.Append("     予約者ID," + Environment.NewLine);
                sb.Append("     FAIRY送信日" + Environment.NewLine);
                sb.Append(" )" + Environment.NewLine);
                sb.Append(" VALUES" + Environment.NewLine);
                sb.Append(" (" + Environment.NewLine);
                // Parameters are referenced by name here, so the order in which they were added to
                // paramList does not matter. Only each entry's position in this list, compared
                // with the column list, decides which column it fills.
                sb.Append("     @顧客コード," + Environment.NewLine);
                sb.Append("     @顧客名," + Environment.NewLine);
                sb.Append("     @カナ名," + Environment.NewLine);
                sb.Append("     @電話番号," + Environment.NewLine);
                sb.Append("     @郵便番号," + Environment.NewLine);
                sb.Append("     @住所1," + Environment.NewLine);
                sb.Append("     @住所2," + Environment.NewLine);
                sb.Append("     @住所3," + Environment.NewLine);
                sb.Append("     @初来店日," + Environment.NewLine);
                sb.Append("     @来店動機," + Environment.NewLine);
                sb.Append("     @会員区分," + Environment.NewLine);
                sb.Append("     @会員期限," + Environment.NewLine);
                // This NULL fills 担当技術者コード, which has no parameter.
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @その他1," + Environment.NewLine);
                sb.Append("     @その他2," + Environment.NewLine);
                sb.Append("     @その他3," + Environment.NewLine);
                sb.Append("     @その他4," + Environment.NewLine);
                sb.Append("     @その他5," + Environment.NewLine);
                sb.Append("     @最終DM発行日," + Environment.NewLine);
                sb.Append("     @DM停止," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     @買上ポイント," + Environment.NewLine);
                sb.Append("     @FAIRY会員コード," + Environment.NewLine);
                sb.Append("     @FAIRYポイント," + Environment.NewLine);
                sb.Append("     @BLANCO会員コード," + Environment.NewLine);
                sb.Append("     @BLANCOポイント," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @メモ1," + Environment.NewLine);
                // This '0' fills メッセージ表示区分, and the NULL after it fills メッセージ.
                sb.Append("     '0'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @紹介者コード," + Environment.NewLine);
                sb.Append("     @紹介者," + Environment.NewLine);
                sb.Append("     @累計ポイント," + Environment.NewLine);
                // This NULL fills カード停止.
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @性別," + Environment.NewLine);
                sb.Append("     @携帯番号," + Environment.NewLine);
                sb.Append("     @FAX," + Environment.NewLine);
                sb.Append("     @誕生年," + Environment.NewLine);
                sb.Append("     @誕生月," + Environment.NewLine);
                sb.Append("     @誕生日," + Environment.NewLine);
                sb.Append("     @地区コード," + Environment.NewLine);
                sb.Append("     @職業," + Environment.NewLine);
                // This '0' fills 結婚区分, and the three NULLs after it fill the year, month and day
                // of 結婚記念日.
                sb.Append("     '0'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @血液型," + Environment.NewLine);
                // These four NULLs fill 趣味嗜好コード1 to 3 and 趣味; the first family block starts with
                // the value after them.
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                // This '9' is 家族1_性別. The same eight-value pattern of five NULLs, '9' and two
                // NULLs repeats for 家族2 through 家族8 and ends just before @勤務先名.
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '9'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @勤務先名," + Environment.NewLine);
                sb.Append("     @勤務先部署," + Environment.NewLine);
                sb.Append("     @勤務先役職," + Environment.NewLine);
                sb.Append("     @勤務先郵便番号," + Environment.NewLine);
                sb.Append("     @勤務先住所1," + Environment.NewLine);
                sb.Append("     @勤務先住所2," + Environment.NewLine);
                sb.Append("     @勤務先住所3," + Environment.NewLine);
                sb.Append("     @勤務先電話番号," + Environment.NewLine);
                sb.Append("     @勤務先FAX," + Environment.NewLine);
                sb.Append("     @PCe_mailアドレス," + Environment.NewLine);
                sb.Append("     @PC送信区分," + Environment.NewLine);
                sb.Append("     @携帯e_mailアドレス," + Environment.NewLine);
                sb.Append("     @携帯送信区分," + Environment.NewLine);
                // These six literals fill 携帯メーカーコード, 携帯種別, 携帯インターネット閲覧, 携帯機種名, 携帯カラー and 携帯画像表示,
                // in that order.
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '1'," + Environment.NewLine);
                sb.Append("     '2'," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     '1'," + Environment.NewLine);
                sb.Append("     '2'," + Environment.NewLine);
                sb.Append("     @CTI電話番号," + Environment.NewLine);
                sb.Append("     @CTI携帯番号," + Environment.NewLine);
                sb.Append("     @顧客区分," + Environment.NewLine);
                sb.Append("     @顧客区分登録日," + Environment.NewLine);
                // Seven zeros: 来店回数 first, then the current-year and previous-year sales totals in
                // the order of the column list.
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     0," + Environment.NewLine);
                sb.Append("     @回答日," + Environment.NewLine);
                // The NULL between the two date parameters fills 送信日, and the one after @登録日 fills
                // WEB送信日.
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @登録日," + Environment.NewLine);
                sb.Append("     NULL," + Environment.NewLine);
                sb.Append("     @BEST会員FLG," + Environment.NewLine);
                sb.Append("     @BEST会員拒否FLG," + Environment.NewLine);
                sb.Append("     @BEST顧客コード," + Environment.NewLine);
                sb.Append("     @BEST更新日時," + Environment.NewLine);
                sb.Append("     @FelicaIdm," + Environment.NewLine);
                sb.Append("     @予約者ID," + Environment.NewLine);
                // The closing NULL fills FAIRY送信日.
                sb.Append("     NULL" + Environment.NewLine);
                sb.Append(" )" + Environment.NewLine);
                // Utility.UpdateSQL runs the INSERT with the collected parameters. If it throws,
                // the exception is handled by the catch below and does not reach the caller.
                Utility.UpdateSQL(sb, paramList);


            }
            catch (Exception e)
            {
                // Only the exception text is logged. Because the method returns void either way,
                // callers cannot tell from the call whether the customer row was inserted.
                Utility.ErrLog(e.ToString());
            }
        }
    }
}
