/*
 * Holds process-wide static state for the Global partial class, plus static helpers that run
 * parameterized SQL through Utility. The database helpers, CorrectCusCode among them, log any
 * exception with Utility.ErrLog and return a neutral value instead of throwing. GamenLog, LenChk,
 * Tax_Cal, the grade checks and the config helpers have no catch. The マルチ管理 helpers work together
 * as a per-record claim keyed by this machine's name: MultiSelect reports another holder,
 * MultiInsert claims a code, and MultiDelete releases every claim this machine holds.
 * CorrectCusCode normalizes customer numbers from GetHensuData settings and hands long input to
 * LenChk. Tax_Cal splits an amount into base and tax, and the two grade checks derive a school
 * year from a birth date and the front date.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using System.Configuration;
using System.Diagnostics;

namespace Classes
{
    //  *************************************************************
    //  グローバル変数を以下に記載する
    //  *************************************************************
    public partial class Global
    {

        /// <summary>
        /// Process-wide mutable state kept in static fields. The strings start as "" and CTIOpenFLG
        /// as false, and any code in the process can read or overwrite them.
        /// </summary>
        public static String g_TreatKind = "";
        public static String g_BarMode = "";
        public static String ReservationDate = "";
        public static string g_BestFlg = "";
        public static bool CTIOpenFLG = false;
        public static string CTIYoyakuDate = "";
        public static string CTIYoyakuTime = "";
        public static string CTIStaffCode = "";
        public static string YomiSearchWord = "";

        /// <summary>
        /// A single Process object created when Global's static fields are initialized and shared
        /// by every caller; nothing here starts it.
        /// </summary>
        public static System.Diagnostics.Process p = new System.Diagnostics.Process();

        /// <summary>
        /// Int-backed so a color can be stored as 0 to 6 and cast back; 白 = 0 is what a default int
        /// converts to.
        /// </summary>
        public enum enumFusenColor : int
        {
            白　　　= 0,
            赤      = 1,
            橙      = 2,
            黄 　 　= 3,
            緑      = 4,
            青      = 5,
            紫      = 6
        };

        /// <summary>
        /// Int-backed; 未設定 = 0 is what an uninitialized int casts to, and the other members run
        /// from 1 to 5.
        /// </summary>
        public enum enumUc : int
        {
            未設定 = 0,
            予約表_縦 = 1,
            フロント会計 = 2,
            インクリーズカルテ = 3,
            来店サイクルグラフ = 4,
            予約一覧 = 5
        };

        public static string g_RsvDispSwitch = "";
        /// <summary>
        /// Code ranges kept as five-character strings: 11000–15999, 20000–21999 and 22000–89999.
        /// They do not overlap and leave 16000–19999 and 90000 upward outside every range.
        /// </summary>
        public static string g_TechCode_Start = "11000";
        public static string g_TechCode_End = "15999";
        public static string g_ItemCode_Start = "20000";
        public static string g_ItemCode_End = "21999";
        public static string g_OtherCode_Start = "22000";
        public static string g_OtherCode_End = "89999";
        /// <summary>
        /// Two-digit prefixes of the item and other ranges above: 20–21 matches 20000–21999 and
        /// 22–89 matches 22000–89999.
        /// </summary>
        public static string g_ItemCode_Start2 = "20";
        public static string g_ItemCode_End2 = "21";
        public static string g_OtherCode_Start2 = "22";
        public static string g_OtherCode_End2 = "89";



        //  *************************************************************
        //  日次集計テーブル更新-update-2019/02/25
        //  *************************************************************
        /// <summary>
        /// 日次集計テーブル更新
        /// </summary>
        public static void Update日次集計テーブル()
        {
            // Any exception is logged and swallowed, so the caller gets no sign of whether the
            // update ran.
            try
            {
                //---------------
                //  変数宣言
                //---------------
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable lstDt = new DataTable();
                StringBuilder strSql = new StringBuilder();

                //---------------
                //  SQL文
                //---------------
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("日付", SqlDbType.Char), DateTime.Now.ToString("yyyyMMdd")));
                //
                strSql.Append(@"
UPDATE
    日次集計テーブル
SET
    webflg = NULL
WHERE
    日付 = @日付
");
                // Clears webflg only on the row keyed by today's local date as an 8-character
                // yyyyMMdd string; if no such row exists, the UPDATE affects no rows.
                Utility.UpdateSQL(strSql, parms);
                //
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
            }

        }

        //  *************************************************************
        //  予約確認処理
        //  2014/03/25 - update
        //  *************************************************************
        /// <summary>
        /// 予約確認処理
        /// </summary>
        /// <returns></returns>
        public static bool WebYoyakuKakunin()
        {

            // Returns true when at least one row with 更新FLG = '1' exists for the shop. An
            // exception is logged and reported as false, which looks the same as no pending
            // update.
            try
            {
                // 変数宣言
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable lstDt = new DataTable();

                // 初期化
                parms = new List<SqlParameter>();
                //店舗コードをセットする
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(Global.g_ShopCode)));
                StringBuilder strSql = new StringBuilder();
                strSql.Append(@"
SELECT
    更新FLG
FROM
    WEB予約更新確認テーブル WITH(NOLOCK)
WHERE
    店舗コード LIKE @店舗コード AND
    更新FLG = '1'
");
                // Uses SelectSQL_WEB rather than the SelectSQL used by the other queries here.
                // WITH(NOLOCK) reads without waiting on writers' locks and can see uncommitted
                // rows. LIKE matches the shop code exactly unless g_ShopCode holds wildcard
                // characters.
                Utility.SelectSQL_WEB(strSql, lstDt, parms);

                if (lstDt.Rows.Count > 0)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return false;
            }

        }


        //  *************************************************************
        //  画面呼出ログ-2016/07/05
        //  *************************************************************
        /// <summary>
        /// 画面呼出ログ
        /// </summary>
        public static void GamenLog(DateTime dDate,string sMenu, string sGamen, string sKinou)
        {

            // The host name column is filled from the GetHensuData value keyed by H_MSDE_CODE, not
            // from Environment.MachineName as the マルチ管理 helpers use. This method has no try/catch,
            // so a failure in either query reaches the caller.
            string strWS = GetHensuData(H_MSDE_CODE);
            //        
            StringBuilder strSql = new StringBuilder();
            strSql.Append(@"
select
        日時
    from 
        画面ログテーブル
    where
        日時 = @日時
");
            List<SqlParameter> parms = new List<SqlParameter>();
            DataTable dt = new DataTable();
            dt = new DataTable();
            parms.Add(Utility.SqlParameterCreate(new SqlParameter("日時", SqlDbType.DateTime), dDate));
            // Existence check on the exact timestamp: a second call with the same dDate writes
            // nothing, so each distinct instant is logged once.
            Utility.SelectSQL(strSql, dt, parms);
            //        
            if (dt.Rows.Count == 0)
            {
                strSql = new StringBuilder();
                strSql.Append(@"
insert into
    画面ログテーブル
(
    日時,  メニュー,  画面,  機能,  ホスト名
)
values
(
    @日時, @メニュー, @画面, @機能, @ホスト名
)
");
                //
                dt = new DataTable();
                parms = new List<SqlParameter>();
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("日時", SqlDbType.DateTime), dDate));
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("メニュー", SqlDbType.VarChar), Utility.DbNullChk(sMenu)));
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("画面", SqlDbType.VarChar), Utility.DbNullChk(sGamen)));
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("機能", SqlDbType.VarChar), Utility.DbNullChk(sKinou)));
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("ホスト名", SqlDbType.VarChar), Utility.DbNullChk(strWS)));
                Utility.SelectSQL(strSql, dt, parms);
            }
        }

        /// <summary>
        /// 従業者コード取得　2016/10/28
        /// </summary>
        /// <returns></returns>
        public static string SelectStaffCode(string strCode, bool bFlg)
        {

            // Translates between the two identifiers in 従業者マスタ. bFlg true looks up 社員番号 by 従業者コード,
            // and false looks up 従業者コード by 社員番号. Both queries alias the result as コード, so one read
            // below serves both.
            try
            {
                //---------------
                //  変数宣言
                //---------------
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();

                //---------------
                //  SQL文
                //---------------
                if (bFlg == true)
                {
                    parms.Add(Utility.SqlParameterCreate(new SqlParameter("従業者コード", SqlDbType.VarChar), strCode));
                    strSql.AppendLine("SELECT 社員番号 AS コード FROM 従業者マスタ WITH(NOLOCK) WHERE 従業者コード = @従業者コード");
                }
                else
                {
                    parms.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), strCode));
                    strSql.AppendLine("SELECT 従業者コード AS コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号");
                }
                Utility.SelectSQL(strSql, dt, parms);

                if (dt.Rows.Count > 0)
                {
                    // Only the first row is used; the query has no ORDER BY, so if several rows
                    // share the key, which one comes first is not fixed. An empty string means no
                    // match or an error.
                    return dt.Rows[0]["コード"].ToString();
                }
                else
                {
                    return "";
                }
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return "";
            }

        }

        /// <summary>
        /// 会員区分名取得　2016/10/28
        /// </summary>
        /// <returns></returns>
        public static string SelectMemberKbnName(string strCode)
        {

            // Maps a 会員区分マスタ コード to its コード名. It returns "" both when no row matches and when the
            // query throws, so callers cannot tell the two apart.
            try
            {
                //---------------
                //  変数宣言
                //---------------
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();

                //---------------
                //  SQL文
                //---------------
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("コード", SqlDbType.VarChar), strCode));
                strSql.AppendLine("SELECT コード名 FROM 会員区分マスタ WITH(NOLOCK) WHERE コード = @コード");
                Utility.SelectSQL(strSql, dt, parms);

                if (dt.Rows.Count > 0)
                {
                    return dt.Rows[0]["コード名"].ToString();
                }
                else
                {
                    return "";
                }
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return "";
            }

        }

        //  *************************************************************
        //  マルチ管理更新-2016/07/06
        //  *************************************************************
        /// <summary>
        /// マルチ管理更新
        /// </summary>
        /// <param name="strCode"></param>
        /// <returns></returns>
        public static bool MultiInsert(string strCode)
        {
            // Claims 伝票コード for this machine. It returns false when any row already holds the code,
            // including a row written by this same machine, and true after inserting a row with
            // Environment.MachineName. Errors also return false, which looks the same to callers
            // as a held code.
            try
            {
                // When ColumnChk reports the column missing, the claim is reported as granted
                // (true) without touching the table.
                if (ColumnChk("マルチ管理テーブル", "伝票コード") == false)
                {
                    Utility.ErrLog("マルチ管理テーブルなし");
                    return true;
                }

                // 変数宣言
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();

                //***** 重複チェック
                //---------------
                //  SQL文
                //---------------
                //伝票コード
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("伝票コード", SqlDbType.VarChar), strCode));
                //
                strSql.AppendLine("SELECT * FROM マルチ管理テーブル WITH(NOLOCK) WHERE 伝票コード = @伝票コード");
                Utility.SelectSQL(strSql, dt, parms);
                //
                if (dt.Rows.Count > 0)
                {
                    //重複しているので排他リターン
                    return false;
                }

                //***** マルチ管理テーブル更新
                //---------------
                //  SQL文
                //---------------
                strSql = new StringBuilder();
                //
                //パラメータ
                parms = new List<SqlParameter>();
                //伝票コード
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("伝票コード", SqlDbType.VarChar), strCode));
                //PC名
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("PC名", SqlDbType.VarChar), Environment.MachineName));
                //
                //マルチ管理テーブル-insert
                strSql.AppendLine("INSERT INTO マルチ管理テーブル (伝票コード, PC名) VALUES (@伝票コード, @PC名)");
                // The row records which PC holds the code; MultiSelect reads it back, and
                // MultiDelete removes it by the same machine name.
                Utility.UpdateSQL(strSql, parms);
                //
                return true;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return false;
            }

        }


        /// <summary>
        /// マルチ管理更新　予約表専用
        /// </summary>
        /// <param name="strCode"></param>
        /// <returns></returns>
        public static bool MultiInsert2(string strCode)
        {
            // Same claim logic as MultiInsert, keyed by 予約コード in マルチ管理テーブル2 instead of 伝票コード; a
            // missing column again reports true.
            try
            {
                if (ColumnChk("マルチ管理テーブル2", "予約コード") == false)
                {
                    Utility.ErrLog("マルチ管理テーブル2なし");
                    return true;
                }

                // 変数宣言
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();

                //***** 重複チェック
                //---------------
                //  SQL文
                //---------------
                //予約コード
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), strCode));
                //
                strSql.AppendLine("SELECT * FROM マルチ管理テーブル2 WITH(NOLOCK) WHERE 予約コード = @予約コード");
                Utility.SelectSQL(strSql, dt, parms);
                //
                if (dt.Rows.Count > 0)
                {
                    //重複しているので排他リターン
                    return false;
                }

                //***** マルチ管理テーブル更新
                //---------------
                //  SQL文
                //---------------
                strSql = new StringBuilder();
                //
                //パラメータ
                parms = new List<SqlParameter>();
                //予約コード
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), strCode));
                //PC名
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("PC名", SqlDbType.VarChar), Environment.MachineName));
                //
                //マルチ管理テーブル-insert
                strSql.AppendLine("INSERT INTO マルチ管理テーブル2 (予約コード, PC名) VALUES (@予約コード, @PC名)");
                Utility.UpdateSQL(strSql, parms);
                //
                return true;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return false;
            }

        }


        //  *************************************************************
        //  マルチ管理削除-2016/07/06
        //  *************************************************************
        /// <summary>
        /// マルチ管理削除
        /// </summary>
        /// <returns></returns>
        public static bool MultiDelete()
        {
            // Releases every claim this machine holds at once, whatever the 伝票コード; rows left by
            // other PCs stay. A missing table reports true, and an error reports false.
            try
            {
                if (ColumnChk("マルチ管理テーブル", "伝票コード") == false)
                {
                    Utility.ErrLog("マルチ管理テーブルなし");
                    return true;
                }

                //---------------
                //  SQL文
                //---------------
                // 変数宣言
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();
                //パラメータ
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("PC名", SqlDbType.VarChar), Environment.MachineName));
                //
                //マルチ管理テーブル-delete
                strSql.AppendLine("DELETE FROM マルチ管理テーブル WHERE PC名 = @PC名");
                Utility.UpdateSQL(strSql, parms);
                //
                return true;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return false;
            }

        }

        /// <summary>
        /// マルチ管理削除　予約表専用
        /// </summary>
        /// <returns></returns>
        public static bool MultiDelete2()
        {
            // Same as MultiDelete for マルチ管理テーブル2: removes every 予約コード claim recorded under this
            // machine's name.
            try
            {
                if (ColumnChk("マルチ管理テーブル2", "予約コード") == false)
                {
                    Utility.ErrLog("マルチ管理テーブル2なし");
                    return true;
                }

                //---------------
                //  SQL文
                //---------------
                // 変数宣言
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();
                //パラメータ
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("PC名", SqlDbType.VarChar), Environment.MachineName));
                //
                //マルチ管理テーブル-delete
                strSql.AppendLine("DELETE FROM マルチ管理テーブル2 WHERE PC名 = @PC名");
                Utility.UpdateSQL(strSql, parms);
                //
                return true;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return false;
            }

        }


        //  *************************************************************
        //  マルチ管理検索-2016/07/06
        //  *************************************************************
        /// <summary>
        /// マルチ管理検索
        /// </summary>
        /// <param name="strCode"></param>
        /// <returns></returns>
        public static string MultiSelect(string strCode)
        {

            // Returns the name of another PC holding 伝票コード, or "" when none does. PC名 <> @PC名
            // excludes this machine's rows, so a code held only here also gives "". A missing
            // table or an error also returns "", which reads as free.
            try
            {
                if (ColumnChk("マルチ管理テーブル", "伝票コード") == false)
                {
                    Utility.ErrLog("マルチ管理テーブルなし");
                    return "";
                }

                //---------------
                string strResult = "";
                //
                // 変数宣言
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();

                //***** 重複チェック
                //---------------
                //  SQL文
                //---------------
                //伝票コード
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("伝票コード", SqlDbType.VarChar), strCode));
                //PC名
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("PC名", SqlDbType.VarChar), Environment.MachineName));
                //
                strSql.AppendLine("SELECT PC名 FROM マルチ管理テーブル WITH(NOLOCK) WHERE 伝票コード = @伝票コード AND PC名 <> @PC名");
                Utility.SelectSQL(strSql, dt, parms);
                //
                if (dt.Rows.Count > 0)
                {
                    //重複しているので排他リターン
                    strResult = dt.Rows[0]["PC名"].ToString();
                }
                //
                return strResult;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return "";
            }

        }


        /// <summary>
        /// マルチ管理検索　予約表専用
        /// </summary>
        /// <param name="strCode"></param>
        /// <returns></returns>
        public static string MultiSelect2(string strCode)
        {

            // Same lookup as MultiSelect against マルチ管理テーブル2, keyed by 予約コード; when several other
            // PCs hold the code, only the first row's PC名 is returned.
            try
            {
                if (ColumnChk("マルチ管理テーブル2", "予約コード") == false)
                {
                    Utility.ErrLog("マルチ管理テーブル2なし");
                    return "";
                }

                //---------------
                string strResult = "";
                //
                // 変数宣言
                StringBuilder strSql = new StringBuilder();
                List<SqlParameter> parms = new List<SqlParameter>();
                DataTable dt = new DataTable();

                //***** 重複チェック
                //---------------
                //  SQL文
                //---------------
                //予約コード
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), strCode));
                //PC名
                parms.Add(Utility.SqlParameterCreate(new SqlParameter("PC名", SqlDbType.VarChar), Environment.MachineName));
                //
                strSql.AppendLine("SELECT PC名 FROM マルチ管理テーブル2 WITH(NOLOCK) WHERE 予約コード = @予約コード AND PC名 <> @PC名");
                Utility.SelectSQL(strSql, dt, parms);
                //
                if (dt.Rows.Count > 0)
                {
                    //重複しているので排他リターン
                    strResult = dt.Rows[0]["PC名"].ToString();
                }
                //
                return strResult;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return "";
            }

        }


        //  *************************************************************
        //  会員番号補正-2016/07/12
        //  *************************************************************
        /// <summary>
        /// 会員番号補正
        /// </summary>
        /// <param name="strCode"></param>
        /// <returns></returns>
        public static string CorrectCusCode(string strCode)
        {

            try
            {

                //コード指定がなければ抜ける
                if (strCode == "" || strCode.Contains("-"))
                {
                    // Empty input, or any code containing '-', yields "" before any setting is
                    // read.
                    return "";
                }

                string strResult = "";
                int iLength = 0;
                string strKokyakuCD = "";
                // Total customer-code width: 8 by default, and 10 when the H_KOKYAKU10KETA setting
                // is "1".
                int iColumn = 8;

                //顧客番号可変長 = 1 のとき 
                if (GetHensuData(H_KOKYAKU10KETA) == "1")
                {
                    //顧客番号可変長
                    iColumn = 10;
                }
                //顧客番号可変長開始
                strKokyakuCD = GetHensuData(H_KOKYAKU_CD_START);
                //numericupdownの桁数取得
                if (strKokyakuCD != "")
                {
                    // iLength is the most digits still treated as a short number to expand: the
                    // width minus the prefix length from H_KOKYAKU_CD_START. For example, width 8
                    // with setting "2" gives 6. A non-numeric setting makes int.Parse throw, which
                    // the catch turns into "".
                    iLength = iColumn - int.Parse(strKokyakuCD);
                }
                else
                {
                    // Fallback when the setting is empty: the substring is always iColumn - 6
                    // characters long, so iLength is 6 for either width, provided the 顧客コード開始
                    // value is at least that long.
                    iLength = iColumn - getdata_managementTable("顧客コード開始").Substring(0, iColumn - 6).Length;
                }

                //１と２を除いてnumericupdownの桁数以下
                if (strCode.Length <= iLength && long.Parse(strCode) != 1 && long.Parse(strCode) != 2)
                {
                    int iKokyakuCD = 0;
                    strKokyakuCD = GetHensuData(H_KOKYAKU_CD_START);
                    // The prefix length is the setting when it lies in 2–7 for width 8 or in 4–9
                    // for width 10, and otherwise 2 or 4. This leaves at least one digit position,
                    // and at most 8, for the padded number.
                    if (iColumn == 8)
                    {
                        if (strKokyakuCD != "" && int.Parse(strKokyakuCD) >= 2 && int.Parse(strKokyakuCD) < 8)
                        {
                            iKokyakuCD = int.Parse(strKokyakuCD);
                        }
                        else
                        {
                            iKokyakuCD = 2;
                        }
                    }
                    else
                    {
                        if (strKokyakuCD != "" && int.Parse(strKokyakuCD) >= 4 && int.Parse(strKokyakuCD) < 10)
                        {
                            iKokyakuCD = int.Parse(strKokyakuCD);
                        }
                        else
                        {
                            iKokyakuCD = 4;
                        }
                    }
                    //入力された値が顧客コード長以上
                    if (strCode.Length > iColumn - iKokyakuCD)
                    {
                        // Reached only when the setting lies outside the accepted prefix range.
                        // For example, setting "1" at width 8 gives iLength 7 but prefix 2, so
                        // 7-digit input is returned unchanged.
                        strResult = strCode;
                    }
                    else
                    {
                        // Example at width 8 with prefix 2: input "123" becomes the first 2
                        // characters of g_CusCodeStart followed by "000123". At most 8 digits
                        // reach int.Parse here, so it cannot overflow.
                        strResult = g_CusCodeStart.Substring(0, iKokyakuCD) + string.Format("{0:D" + (iColumn - iKokyakuCD) + "}", int.Parse(strCode));
                    }
                }
                else
                {
                    //最終コードをnumericupdownの桁数の一致
                    string strRtnFormat = "";
                    // Longer input and the values 1 and 2 are zero-padded to the full width, so
                    // "1" at width 8 becomes "00000001". Input wider than iColumn yields "" after
                    // LenChk shows its warning.
                    bool bLenChk = LenChk(strCode, iColumn, ref strRtnFormat);

                    //桁数判定
                    if (bLenChk == false)
                    {
                        return "";
                    }
                    strResult = strRtnFormat;
                }
                return strResult;

            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return "";
            }

        }


        //  *************************************************************
        //  指定桁数チェック-2016/07/12
        //  *************************************************************
        /// <summary>
        /// 指定桁数チェック
        /// </summary>
        /// <param name="strWard"></param>
        /// <param name="iLength"></param>
        /// <param name="strFormat"></param>
        public static bool LenChk(string strWard, int iLength, ref string strFormat)
        {

            strFormat = "";
            // Length is measured in code page 932 bytes, so a full-width character counts as two:
            // five full-width characters are 10 bytes and fail a limit of 8.
            if (Encoding.GetEncoding(932).GetByteCount(strWard) > iLength)
            {
                // Blocks on a modal warning dialog before returning false, with strFormat left as
                // "".
                MessageBox.Show("桁数が" + iLength.ToString() + "桁を超えています。", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
            else
            {
                for (int i = 0; i < iLength; i++)
                {
                    strFormat += "0";
                }
                // The format is iLength zeros, e.g. "00000000" for 8, so "45" becomes "00000045".
                // long.Parse throws on input that is not a number within long range, and nothing
                // in this method catches it.
                strFormat = string.Format("{0:" + strFormat + "}", long.Parse(strWard));
                return true;
            }
        }


        //  *************************************************************
        //  消費税-2016/12/16
        //  *************************************************************
        /// <summary>
        /// 消費税計算
        /// </summary>
        /// <param name="gaku">引数の値</param>
        /// <param name="Zeikbn">0：内税　1：外税　2：非課税</param>
        /// <param name="zeiritu">消費税率</param>
        /// <param name="marume">0：四捨五入　1：切捨　2：切上</param>
        /// <param name="refKingaku">計算後の値（税抜）</param>
        /// <param name="refZei">計算後の値（税）</param>
        /// <returns></returns>
        public static bool Tax_Cal(decimal gaku, string Zeikbn, int zeiritu, string marume, ref decimal refKingaku, ref decimal refZei)
        {
            // Both outputs start at 0, so a Zeikbn other than "0", "1" or "2" returns 0 for both;
            // the method returns true in every case.
            refKingaku = 0;
            refZei = 0;

            if (Zeikbn == "2")
            {
                //  税込外税計算非使用時  &  0以上の消費者非課税の情報が渡ってきた時は 引数の値を消費税演算に使用せず、
                //  税込価格に設定する。
                refKingaku = gaku;
            }
            else
            {
                if (Zeikbn == "1")
                {
                    // Outside tax: tax is computed on gaku, and gaku itself stays the pre-tax
                    // amount. Example: gaku 1234 at 8% gives 98.72, so tax is 99 rounded half away
                    // from zero, 98 truncated and 99 with ceiling. An unknown marume gives tax 0,
                    // and refKingaku still equals gaku.
                    switch (marume)
                    {
                        case "0":
                            refZei = Math.Round(gaku * zeiritu / 100, MidpointRounding.AwayFromZero);
                            break;
                        case "1":
                            refZei = Math.Truncate((gaku * zeiritu) / 100);
                            break;
                        case "2":
                            refZei = Math.Ceiling((gaku * zeiritu) / 100);
                            break;
                        default:
                            refZei = 0;
                            break;
                    }
                    refKingaku = gaku;
                }
                else if (Zeikbn == "0")
                {
                    // Inside tax: the pre-tax base gaku / (1 + rate) is rounded and tax is what
                    // remains, so the rounding rule applies to the base, not to the tax. Example:
                    // gaku 1000 at 8% gives a base of 925.93, so tax is 74 when rounded, 75 when
                    // truncated and 74 with ceiling. gaku 1080 splits exactly into 1000 and 80.
                    switch (marume)
                    {
                        case "0":
                            refZei = gaku - Math.Round(gaku / ((zeiritu / 100m) + 1), MidpointRounding.AwayFromZero);
                            break;
                        case "1":
                            refZei = gaku - Math.Truncate(gaku / ((zeiritu / 100m) + 1));
                            break;
                        case "2":
                            refZei = gaku - Math.Ceiling(gaku / ((zeiritu / 100m) + 1));
                            break;
                        default:
                            refZei = 0;
                            break;
                    }
                    // With an unknown marume, refZei stays 0, so refKingaku equals gaku.
                    refKingaku = gaku - refZei;
                }
            }
            return true;

        }


        //  *************************************************************
        //  学年チェック-2017/01/23
        //  *************************************************************
        /// <summary>
        /// GakunenCheck
        /// </summary>
        /// <param name="chkDate"></param>
        /// <returns></returns>
        public static bool GakunenCheck(DateTime chkDate)
        {

            // Returns true only when the computed school year falls in 13–18, the 中学 and 高校 bands.
            bool blGakusei = false;
            //本年
            DateTime jisshicDate = DateTime.Parse(DateTime.Parse(GetFrontDate()).Year.ToString() + "/04/01");
            int giStr = 0;   //年齢
            TimeSpan diff = new TimeSpan();  //日数計算用
            string strGakunen = "";

            // School-year count: the year difference, minus one before April because the school
            // year began the previous calendar year, plus one for births from 0101 to 0401 (MMdd
            // below 402). Example: with the front date in June of year Y, a birth on 0315 of Y-13
            // gives 13 + 1 = 14, 中学2年生. A birth on 0402 of Y-13 stays at 13, 中学1年生.
            giStr = jisshicDate.Year - chkDate.Year;
            if (DateTime.Parse(GetFrontDate()).Month < 4)
            {
                giStr -= 1;
            }
            if (int.Parse(chkDate.ToString("MMdd")) < 402)
            {
                giStr += 1;
            }

            // Counts below 0 and above 18 both fall to 既卒生 and return false.
            if (giStr >= 0 && giStr <= 4)
            {
                strGakunen = "未入学";
            }
            else if (giStr == 5)
            {
                strGakunen = "幼稚園年少";
            }
            else if (giStr == 6)
            {
                strGakunen = "幼稚園年長";
            }
            else if (giStr >= 7 && giStr <= 12)
            {
                strGakunen = "小学" + (giStr - 6) + "年生";
            }
            else if (giStr >= 13 && giStr <= 15)
            {
                strGakunen = "中学" + (giStr - 12) + "年生";
                blGakusei = true;
            }
            else if (giStr >= 16 && giStr <= 18)
            {
                strGakunen = "高校" + (giStr - 15) + "年生";
                blGakusei = true;
            }
            else
            {
                strGakunen = "既卒生";
            }
            return blGakusei;

        }


        //  *************************************************************
        //  学年区分チェック-update-2017/04/27
        //  *************************************************************
        /// <summary>
        /// 学年区分チェック
        /// </summary>
        /// <param name="chkDate"></param>
        /// <returns></returns>
        public static bool GakunenCheck2(DateTime chkDate, string kbn)
        {

            // Uses the same year count as GakunenCheck, and kbn picks the band that returns true.
            // "中学生以下" covers 0–15 and "高校生" covers 16–18. Any other kbn returns false for every
            // date.
            bool blGakusei = false;
            //本年
            DateTime jisshicDate = DateTime.Parse(DateTime.Parse(GetFrontDate()).Year.ToString() + "/04/01");
            int giStr = 0;   //年齢
            TimeSpan diff = new TimeSpan();  //日数計算用
            string strGakunen = "";

            giStr = jisshicDate.Year - chkDate.Year;
            if (DateTime.Parse(GetFrontDate()).Month < 4)
            {
                giStr -= 1;
            }
            if (int.Parse(chkDate.ToString("MMdd")) < 402)
            {
                giStr += 1;
            }

            if (giStr >= 0 && giStr <= 4)
            {
                strGakunen = "未入学";
                if(kbn == "中学生以下")
                {
                    blGakusei = true;
                }
            }
            else if (giStr == 5)
            {
                strGakunen = "幼稚園年少";
                if (kbn == "中学生以下")
                {
                    blGakusei = true;
                }
            }
            else if (giStr == 6)
            {
                strGakunen = "幼稚園年長";
                if (kbn == "中学生以下")
                {
                    blGakusei = true;
                }
            }
            else if (giStr >= 7 && giStr <= 12)
            {
                strGakunen = "小学" + (giStr - 6) + "年生";
                if (kbn == "中学生以下")
                {
                    blGakusei = true;
                }
            }
            else if (giStr >= 13 && giStr <= 15)
            {
                strGakunen = "中学" + (giStr - 12) + "年生";
                if (kbn == "中学生以下")
                {
                    blGakusei = true;
                }
            }
            else if (giStr >= 16 && giStr <= 18)
            {
                strGakunen = "高校" + (giStr - 15) + "年生";
                if (kbn == "高校生")
                {
                    blGakusei = true;
                }
            }
            else
            {
                // Counts outside 0–18 return false whatever kbn is.
                strGakunen = "既卒生";
            }
            return blGakusei;

        }

        // 設定ファイルを書き換える
        public static void RewriteConfig(string key, string value)
        {
            // ConfigurationUserLevel.None opens the executable's own .config rather than a
            // per-user file. The key must already exist under appSettings, because the indexer
            // returns null for a missing key and setting Value on null throws. Save writes the
            // file at once.
            System.Configuration.Configuration config = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            config.AppSettings.Settings[key].Value = value;
            config.Save();
        }

        // 設定ファイルを読み取る
        public static string ReadConfig(string key)
        {
            // Reopens the file on every call, so a value saved by RewriteConfig is seen
            // immediately; a key missing from appSettings throws NullReferenceException.
            System.Configuration.Configuration config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            return config.AppSettings.Settings[key].Value.ToString();
        }
    }
}
