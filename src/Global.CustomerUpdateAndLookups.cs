/*
 * Holds static database helpers for customer, staff and reservation data. Each one builds SQL text
 * in a StringBuilder, collects parameters through Utility.SqlParameterCreate and runs them with
 * Utility.SelectSQL, Utility.SelectSQL_WEB or Utility.UpdateSQL. One method writes a customer row
 * into 顧客マスタ, decrypting its personal fields first. Several lookups return the first matching
 * DataRow, or a name string for staff. Two methods issue new codes by reading the MAX code inside
 * a range and adding one. Settings read through GetHensuData, getdata_managementTable and
 * Global.g_ShopCode decide the ranges and which optional steps run, and most methods log errors
 * with Utility.ErrLog rather than rethrowing them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using System.Data.SqlClient;

namespace Classes
{
    public partial class Global
    {
        /// <summary>
        /// 顧客マスタ更新(WEB)
        /// </summary>
        /// <param name="dr">更新行</param>
        public static void Update顧客マスタFromWEB(DataRow dr)
        {
            // Any exception is caught below, logged with Utility.ErrLog and not rethrown. This
            // includes a column missing from dr, a failed decryption or a failed UPDATE, so the
            // caller continues with no sign of whether the row was written.
            try
            {
                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();

                // Every cry.DeCrypt call below uses the row's own 暗号コード value as its key, so each
                // incoming row is decrypted with the key it carries.
                string key = dr["暗号コード"].ToString();
                Cryptlight cry = new Cryptlight();

                // 顧客コード is added once but appears twice in the SQL, in SET and in WHERE. Both
                // occurrences bind to this one parameter, so the SET writes back the same code it
                // matched on. The names here omit the @ used in the SQL text.
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード", System.Data.SqlDbType.VarChar), dr["顧客コード"].ToString()));
                // Plain fields are read from dr by column name and passed through
                // Utility.DbNullChk. Reading a name that dr's table lacks throws
                // ArgumentException, which lands in the catch and skips the update entirely.
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客名", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["顧客名"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("カナ名", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["カナ名"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("来店動機", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["来店動機"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("会員期限", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["会員期限"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("DM停止", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["DM停止"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("紹介者コード", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["紹介者コード"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("地区コード", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["地区コード"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("血液型", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["血液型"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("PC送信区分", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["PC送信区分"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客区分", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["顧客区分"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客区分登録日", System.Data.SqlDbType.VarChar), Utility.DbNullChk(dr["顧客区分登録日"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("BEST会員FLG", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["BEST会員FLG"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("BEST会員拒否FLG", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["BEST会員拒否FLG"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("BEST顧客コード", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["BEST顧客コード"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("BEST更新日時", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["BEST更新日時"].ToString())));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("FelicaIdm", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["FelicaIdm"].ToString())));
                // The WEB送信日 parameter is filled from the row's 更新日 column, not from a column with
                // its own name.
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("WEB送信日", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["更新日"].ToString())));

                // From here on, each value is decrypted with the row key before DbNullChk, so
                // these columns are stored as decrypted text.
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("電話番号", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["電話番号"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("郵便番号", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["郵便番号"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("住所1", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["住所1"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("住所2", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["住所2"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("住所3", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["住所3"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("FAX", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["FAX"].ToString()))));

                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("誕生年", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["誕生年"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("誕生月", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["誕生月"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("誕生日", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["誕生日"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先名", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先名"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先部署", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先部署"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先役職", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先役職"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先郵便番号", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先郵便番号"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先住所1", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先住所1"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先住所2", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先住所2"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先住所3", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先住所3"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先電話番号", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先電話番号"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("勤務先FAX", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["勤務先FAX"].ToString()))));

                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("PCe_mailアドレス", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["PCe_mailアドレス"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("携帯e_mailアドレス", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["携帯e_mailアドレス"].ToString()))));
                // CTI電話番号 decrypts the same 電話番号 column again, so it receives the same value as
                // 電話番号. 携帯番号 is read only here and has no SET entry of its own.
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("CTI電話番号", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["電話番号"].ToString()))));
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("CTI携帯番号", System.Data.SqlDbType.Char), Utility.DbNullChk(cry.DeCrypt(key,dr["携帯番号"].ToString()))));
                // 性別 goes through Utility.NullChk0 and then ToString, unlike the other fields,
                // which use DbNullChk.
                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("性別", System.Data.SqlDbType.VarChar), Utility.NullChk0(dr["性別"].ToString()).ToString()));

                // A blank 携帯送信区分 is written as "1", and any other value is copied unchanged.
                if (dr["携帯送信区分"].ToString() == "")
                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("携帯送信区分", System.Data.SqlDbType.VarChar), "1"));
                }
                else
                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("携帯送信区分", System.Data.SqlDbType.VarChar), dr["携帯送信区分"].ToString()));
                }

                // 予約者ID comes from the row only when the H_YOYAKU_KIND setting is non-empty.
                // Otherwise an empty string through DbNullChk is sent, so @予約者ID always has a
                // parameter and the SQL text stays the same in both cases.
                if (Global.GetHensuData(H_YOYAKU_KIND) != "")
                {
                    //予約者ID
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約者ID", System.Data.SqlDbType.Char), Utility.DbNullChk(dr["予約者ID"].ToString())));
                }
                else
                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約者ID", System.Data.SqlDbType.Char), Utility.DbNullChk("")));
                }


                // Every @name in this SET list needs a matching parameter added above. Removing a
                // parameter while leaving its line here makes the UPDATE fail when it runs, and
                // the catch then only logs that failure.
                sb.Append("\r\n");
                sb.Append("UPDATE\r\n");
                sb.Append("    顧客マスタ\r\n");
                sb.Append("SET\r\n");
                sb.Append("    顧客コード = @顧客コード,\r\n");
                sb.Append("    顧客名     = @顧客名,\r\n");
                sb.Append("    カナ名 = @カナ名,\r\n");
                sb.Append("    電話番号 = @電話番号,\r\n");
                sb.Append("    郵便番号 = @郵便番号,\r\n");
                sb.Append("    住所1 = @住所1,\r\n");
                sb.Append("    住所2 = @住所2,\r\n");
                sb.Append("    住所3 = @住所3,\r\n");
                sb.Append("    来店動機 = @来店動機,\r\n");
                sb.Append("    会員期限 = @会員期限,\r\n");
                sb.Append("    DM停止 = @DM停止,\r\n");
                sb.Append("    紹介者コード = @紹介者コード,\r\n");
                // 紹介者 is set to NULL on every update whatever the row holds, while 紹介者コード is
                // copied from the row.
                sb.Append("    紹介者 = NULL,\r\n");
                sb.Append("    性別 = @性別,\r\n");
                sb.Append("    FAX = @FAX,\r\n");
                sb.Append("    誕生年 = @誕生年,\r\n");
                sb.Append("    誕生月 = @誕生月,\r\n");
                sb.Append("    誕生日 = @誕生日,\r\n");
                sb.Append("    地区コード = @地区コード,\r\n");
                sb.Append("    血液型 = @血液型,\r\n");
                sb.Append("    勤務先名 = @勤務先名,\r\n");
                sb.Append("    勤務先部署 = @勤務先部署,\r\n");
                sb.Append("    勤務先役職 = @勤務先役職,\r\n");
                sb.Append("    勤務先郵便番号 = @勤務先郵便番号,\r\n");
                sb.Append("    勤務先住所1 = @勤務先住所1,\r\n");
                sb.Append("    勤務先住所2 = @勤務先住所2,\r\n");
                sb.Append("    勤務先住所3 = @勤務先住所3,\r\n");
                sb.Append("    勤務先電話番号 = @勤務先電話番号,\r\n");
                sb.Append("    勤務先FAX = @勤務先FAX,\r\n");
                sb.Append("    PCe_mailアドレス = @PCe_mailアドレス,\r\n");
                sb.Append("    携帯e_mailアドレス = @携帯e_mailアドレス,\r\n");
                sb.Append("    携帯送信区分 = @携帯送信区分,\r\n");
                sb.Append("    CTI電話番号 = @CTI電話番号,\r\n");
                sb.Append("    CTI携帯番号 = @CTI携帯番号,\r\n");
                sb.Append("    顧客区分 = @顧客区分,\r\n");
                sb.Append("    顧客区分登録日 = @顧客区分登録日,\r\n");
                sb.Append("    BEST会員FLG = @BEST会員FLG,\r\n");
                sb.Append("    BEST会員拒否FLG = @BEST会員拒否FLG,\r\n");
                sb.Append("    BEST顧客コード = @BEST顧客コード,\r\n");
                sb.Append("    BEST更新日時 = @BEST更新日時,\r\n");
                sb.Append("    FelicaIdm = @FelicaIdm,\r\n");
                sb.Append("    予約者ID = @予約者ID,\r\n");
                sb.Append("    WEB送信日 = @WEB送信日\r\n");
                // Rows are matched on 顧客コード. If no customer has that code, the UPDATE changes
                // nothing, and this method never inserts a row.
                sb.Append("WHERE\r\n");
                sb.Append("    顧客コード = @顧客コード\r\n");

                Utility.UpdateSQL(sb, paras);
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
            }
        }

        /// <summary>
        ///お客様データ取得
        /// </summary>
        /// <param name="strCode">客コード</param>
        /// <returns>お客様データ</returns>
        public static DataRow Select顧客マスタ(string strCode)
        {
            // A failure is logged and returned as null, which is the same value returned when no
            // customer matches, so callers cannot tell the two apart.
            try
            {
                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();


                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード", System.Data.SqlDbType.VarChar), strCode));

                // WITH(NOLOCK) lets this read see uncommitted changes from other transactions
                // instead of waiting on their locks.
                sb.AppendLine("SELECT * FROM 顧客マスタ WITH(NOLOCK) WHERE 顧客コード = @顧客コード");

                Utility.SelectSQL(sb, dtRecord, paras);

                // Only the first row is handed back. Through DataRow.Table it still refers to the
                // local table filled here.
                if (dtRecord.Rows.Count > 0)
                {
                    return dtRecord.Rows[0];
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return null;
            }
        }

        /// <summary>
        ///お客様データ取得
        /// </summary>
        /// <param name="strTel">電話番号</param>
        /// <returns>お客様データ</returns>
        public static DataRow Select顧客マスタ_Tel(string strTel)
        {
            // Works like Select顧客マスタ but matches on 電話番号. strTel is compared exactly as given, so
            // its format must match the stored text character for character.
            try
            {
                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();


                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("電話番号", System.Data.SqlDbType.VarChar), strTel));

                sb.AppendLine("SELECT * FROM 顧客マスタ WITH(NOLOCK) WHERE 電話番号 = @電話番号");

                Utility.SelectSQL(sb, dtRecord, paras);

                // Several customers can share a number. Only the first row is returned, and with
                // no ORDER BY which one comes first is up to the server.
                if (dtRecord.Rows.Count > 0)
                {
                    return dtRecord.Rows[0];
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return null;
            }
        }

        /// <summary>
        ///お客様データ(WEB)取得
        /// </summary>
        /// <param name="strCode">客コード</param>
        /// <returns>お客様データ</returns>
        public static DataRow Select顧客マスタFromWEB(string strCode)
        {
            // Runs the same query as Select顧客マスタ, but through Utility.SelectSQL_WEB instead of
            // Utility.SelectSQL. It returns null both for no match and for an error.
            try
            {
                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();


                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード", System.Data.SqlDbType.VarChar), strCode));

                sb.AppendLine("SELECT * FROM 顧客マスタ WITH(NOLOCK) WHERE 顧客コード = @顧客コード");

                Utility.SelectSQL_WEB(sb, dtRecord, paras);

                if (dtRecord.Rows.Count > 0)
                {
                    return dtRecord.Rows[0];
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// 顧客コードMAX取得
        /// </summary>
        /// <returns>顧客コード(NEW)</returns>
        public static string Select顧客コードNEW()
        {
            // The search range is chosen in priority order. The configured 顧客コード開始/終了 values are
            // used when both are non-empty, then a 10-digit default when H_KOKYAKU10KETA is "1",
            // and otherwise an 8-digit default. Any error, including a non-numeric MAX, returns
            // "".
            try
            {
                string strNewCode = "";
                string strStart, strEnd;

                strStart = getdata_managementTable("顧客コード開始");
                strEnd = getdata_managementTable("顧客コード終了");

                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();

                // AppendLine after text that already ends in \r\n adds blank lines, which SQL
                // Server ignores.
                sb.AppendLine("\r\n");
                sb.AppendLine("SELECT\r\n");
                sb.AppendLine("    MAX(顧客コード) AS 顧客コードMAX \r\n");
                sb.AppendLine("FROM \r\n");
                sb.AppendLine("    顧客マスタ WITH(NOLOCK) \r\n");
                sb.AppendLine("WHERE \r\n");
                sb.AppendLine("    顧客コード BETWEEN @顧客コード開始 AND @顧客コード終了\r\n");
                sb.AppendLine("");
                // Both configured values must be non-empty. If only one is set, it is ignored and
                // a default range is used instead.
                if (strStart != "" && strEnd != "")
                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード開始", System.Data.SqlDbType.Char), strStart));
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード終了", System.Data.SqlDbType.Char), strEnd));

                }
                else if (Global.GetHensuData(Global.H_KOKYAKU10KETA) == "1")
                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード開始", System.Data.SqlDbType.Char), "0000000003"));
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード終了", System.Data.SqlDbType.Char), "9999999999"));

                }
                else
                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード開始", System.Data.SqlDbType.Char), "00000003"));
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("顧客コード終了", System.Data.SqlDbType.Char), "99999999"));
                }
                // The BETWEEN compares Char values as strings, so MAX is the largest string in the
                // range, not necessarily the largest number.
                Utility.SelectSQL(sb, dtRecord, paras);

                // MAX over no matching rows returns one row holding NULL, and DBNull.ToString
                // gives "", so an empty range goes to the else branch. Otherwise the max is
                // parsed, incremented and zero-padded. For example, "00001234" becomes 1235 and
                // then "00001235" in 8-digit mode. The pad width follows the flag even when a
                // configured range was used.
                if (dtRecord.Rows.Count > 0 && dtRecord.Rows[0]["顧客コードMAX"].ToString() != "")
                {
                    if (Global.GetHensuData(Global.H_KOKYAKU10KETA) == "1")
                        strNewCode = (double.Parse(dtRecord.Rows[0]["顧客コードMAX"].ToString()) + 1).ToString("0000000000");
                    else
                        strNewCode = (double.Parse(dtRecord.Rows[0]["顧客コードMAX"].ToString()) + 1).ToString("00000000");
                }
                else
                {
                    // With no codes yet in a configured range, the result is the start value plus
                    // one, padded to the start value's own length.
                    if (strStart != "" && strEnd != "")
                    {
                        // The result is padded to the width of the configured start value. For
                        // example, a start of "00100000" gives "00100001". It returns start+1, not
                        // the start value itself.
                        strNewCode = (double.Parse(strStart) + 1).ToString(new string('0', strStart.Length));
                    }
                    else
                    {
                        // With no configured range and no existing codes, the lower bound of the
                        // default range is returned as it is, not plus one.
                        if (Global.GetHensuData(Global.H_KOKYAKU10KETA) == "1")
                            strNewCode = "0000000003";

                        else
                            strNewCode = "00000003";
                    }
                }

                return strNewCode;


            }
            catch (Exception ex)
            {
                // Errors return "", so callers must check for an empty code before using it.
                Utility.ErrLog(ex.ToString());
                return "";
            }
        }


        /// <summary>
        /// スタッフコードから、呼名/名前を戻す
        /// </summary>
        public static string StaffSearch(string StaffCode, bool nickname)
        {
            // Returns 呼名 when nickname is true, otherwise 従業者名, taken from the first staff row
            // matching StaffCode, and "" when no row is found.
            StringBuilder sb = new StringBuilder();
            sb.Append(@"        
select
        従業者名,
        呼名
    from
        従業者マスタ
    where
        従業者コード = @従業者コード
                        ");

            //パラメータの追加 
            List<SqlParameter> paras = new List<SqlParameter>();
            paras.Add(Utility.SqlParameterCreate(new SqlParameter("従業者コード", SqlDbType.VarChar), StaffCode));
            DataTable DataTable = new DataTable();
            // Only the query itself is inside try. On failure the exception and the SQL text with
            // its parameters are logged, and the method carries on with whatever the table holds.
            try
            {
                //SQL発行
                Utility.SelectSQL(sb, DataTable, paras);

            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                Utility.Log(sb.ToString(), "SQL", paras, null);
            }
            // An empty table, whether from no match or from a failed query that filled nothing,
            // gives "".
            if (DataTable.Rows.Count > 0)
            {
                if (nickname) {
                    // A NULL column value becomes "" through DBNull.ToString.
                    return DataTable.Rows[0]["呼名"].ToString();
                }
                else {
                    return DataTable.Rows[0]["従業者名"].ToString();
                }
            }
            return "";
        }

        /// <summary>
        ///予約テーブルデータ(WEB)取得
        /// </summary>
        /// <param name="strCode">予約コード</param>
        /// <returns>予約データ</returns>
        public static DataRow Select予約テーブルFromWEB(string strCode)
        {
            // Reads one row from 予約テーブル by 予約コード through Utility.SelectSQL_WEB. It returns null
            // for no match and for any error.
            try
            {
                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();


                paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード", System.Data.SqlDbType.VarChar), strCode));

                sb.AppendLine("SELECT * FROM 予約テーブル WITH(NOLOCK) WHERE 予約コード = @予約コード");

                Utility.SelectSQL_WEB(sb, dtRecord, paras);

                if (dtRecord.Rows.Count > 0)
                {
                    return dtRecord.Rows[0];
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// 予約コードMAX取得
        /// </summary>
        /// <param name="strDate">受付日</param>
        /// <returns>予約コード(NEW)</returns>
        public static string Select予約コードNEW(string strDate)
        {
            // A reservation code is strDate with its slashes removed, followed by a four-digit
            // serial from 0001 to 8999. The method takes the highest existing code in that range
            // across two to four queries and returns it plus one. Any error, including a null
            // strDate or a non-numeric code, returns "".
            try
            {
                string strNewCode = "";
                string strStart, strEnd;

                // For example, strDate "12/34" gives "1234", so the range runs from "12340001" to
                // "12348999".
                strStart = strDate.Replace("/", "") + "0001";
                strEnd = strDate.Replace("/", "") + "8999";


                //■予約テーブルより採番
                StringBuilder sb = new StringBuilder();
                List<System.Data.SqlClient.SqlParameter> paras = new List<System.Data.SqlClient.SqlParameter>();
                DataTable dtRecord = new DataTable();

                sb.AppendLine("\r\n");
                sb.AppendLine("SELECT\r\n");
                sb.AppendLine("    MAX(予約コード) AS 予約コードMAX \r\n");
                sb.AppendLine("FROM \r\n");
                sb.AppendLine("    予約テーブル WITH(NOLOCK) \r\n");
                sb.AppendLine("WHERE \r\n");
                sb.AppendLine("    予約コード BETWEEN @予約コード開始 AND @予約コード終了\r\n");
                sb.AppendLine("");

                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード開始", System.Data.SqlDbType.Char), strStart));
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード終了", System.Data.SqlDbType.Char), strEnd));

                }
                Utility.SelectSQL(sb, dtRecord, paras);

                // The first source is 予約テーブL through SelectSQL. If it has no code in the range,
                // the start value becomes the floor, so the final result is start plus one,
                // "12340002" in the example. This method therefore never returns serial 0001.
                if (dtRecord.Rows.Count > 0 && dtRecord.Rows[0]["予約コードMAX"].ToString() != "")
                {
                    strNewCode = dtRecord.Rows[0]["予約コードMAX"].ToString();
                }
                else
                {
                    strNewCode = strStart;
                }

                //■予約キャンセルテーブルより採番
                sb = new StringBuilder();
                paras = new List<System.Data.SqlClient.SqlParameter>();
                dtRecord = new DataTable();

                sb.AppendLine("\r\n");
                sb.AppendLine("SELECT\r\n");
                sb.AppendLine("    MAX(予約コード) AS 予約コードMAX \r\n");
                sb.AppendLine("FROM \r\n");
                sb.AppendLine("    予約キャンセルテーブル WITH(NOLOCK) \r\n");
                sb.AppendLine("WHERE \r\n");
                sb.AppendLine("    予約コード BETWEEN @予約コード開始 AND @予約コード終了\r\n");
                sb.AppendLine("");

                {
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード開始", System.Data.SqlDbType.Char), strStart));
                    paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード終了", System.Data.SqlDbType.Char), strEnd));

                }
                Utility.SelectSQL(sb, dtRecord, paras);

                // The candidate is replaced only when this table's max is numerically larger. The
                // comparison uses double.Parse, not string order.
                if ((dtRecord.Rows.Count > 0 && dtRecord.Rows[0]["予約コードMAX"].ToString() != "") && (double.Parse(strNewCode) < double.Parse(dtRecord.Rows[0]["予約コードMAX"].ToString())))
                {
                    strNewCode = dtRecord.Rows[0]["予約コードMAX"].ToString();
                }

                // When H_WEBRESERVE is "1", the same two tables are also read through
                // SelectSQL_WEB, limited to rows whose 店舗コード equals Global.g_ShopCode, and their
                // max can raise the candidate further.
                if (Global.GetHensuData(Global.H_WEBRESERVE) == "1")
                {
                    //■予約テーブルより採番
                    sb = new StringBuilder();
                    paras = new List<System.Data.SqlClient.SqlParameter>();
                    dtRecord = new DataTable();

                    sb.AppendLine("\r\n");
                    sb.AppendLine("SELECT\r\n");
                    sb.AppendLine("    MAX(予約コード) AS 予約コードMAX \r\n");
                    sb.AppendLine("FROM \r\n");
                    sb.AppendLine("    予約テーブル WITH(NOLOCK) \r\n");
                    sb.AppendLine("WHERE \r\n");
                    sb.AppendLine("    予約コード BETWEEN @予約コード開始 AND @予約コード終了 AND\r\n");
                    sb.AppendLine("    店舗コード = @店舗コード\r\n");
                    sb.AppendLine("");

                    {
                        paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード開始", System.Data.SqlDbType.Char), strStart));
                        paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード終了", System.Data.SqlDbType.Char), strEnd));
                        paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("店舗コード", System.Data.SqlDbType.Char), Global.g_ShopCode));

                    }
                    Utility.SelectSQL_WEB(sb, dtRecord, paras);

                    if ((dtRecord.Rows.Count > 0 && dtRecord.Rows[0]["予約コードMAX"].ToString() != "") && (double.Parse(strNewCode) < double.Parse(dtRecord.Rows[0]["予約コードMAX"].ToString())))
                    {
                        strNewCode = dtRecord.Rows[0]["予約コードMAX"].ToString();
                    }

                    //■予約キャンセルテーブルより採番
                    sb = new StringBuilder();
                    paras = new List<System.Data.SqlClient.SqlParameter>();
                    dtRecord = new DataTable();

                    sb.AppendLine("\r\n");
                    sb.AppendLine("SELECT\r\n");
                    sb.AppendLine("    MAX(予約コード) AS 予約コードMAX \r\n");
                    sb.AppendLine("FROM \r\n");
                    sb.AppendLine("    予約キャンセルテーブル WITH(NOLOCK) \r\n");
                    sb.AppendLine("WHERE \r\n");
                    sb.AppendLine("    予約コード BETWEEN @予約コード開始 AND @予約コード終了 AND\r\n");
                    sb.AppendLine("    店舗コード = @店舗コード\r\n");
                    sb.AppendLine("");

                    {
                        paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード開始", System.Data.SqlDbType.Char), strStart));
                        paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("予約コード終了", System.Data.SqlDbType.Char), strEnd));
                        paras.Add(Utility.SqlParameterCreate(new System.Data.SqlClient.SqlParameter("店舗コード", System.Data.SqlDbType.Char), Global.g_ShopCode));

                    }
                    Utility.SelectSQL_WEB(sb, dtRecord, paras);

                    if ((dtRecord.Rows.Count > 0 && dtRecord.Rows[0]["予約コードMAX"].ToString() != "") && (double.Parse(strNewCode) < double.Parse(dtRecord.Rows[0]["予約コードMAX"].ToString())))
                    {
                        strNewCode = dtRecord.Rows[0]["予約コードMAX"].ToString();
                    }

                }
                // The result is the highest code plus one, formatted with plain ToString and no
                // padding. For example, a max of "12340042" gives "12340043". A leading zero at
                // the start of the code would be dropped.
                strNewCode = (double.Parse(strNewCode) + 1).ToString();

                return strNewCode;


            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                return "";
            }
        }
    }
}
