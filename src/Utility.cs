/*
 * Wraps SQL Server access and file logging for the application as static helpers. Local queries go
 * through SqlOpen, which builds a new connection from the static fields and takes the server name
 * from Global on each call; SelectSQL and UpdateSQL open that connection and dispose it per call.
 * Web access goes through SqlOpenWeb, which reads two server addresses from an ini file and calls
 * LoginCheck. LoginCheck looks up the store's server, database and credentials in an
 * authentication database and stores them in the *Web fields, and SqlConnectWeb then connects with
 * them. The shared static sqlcn is reopened and closed by several of these methods, so their call
 * order matters. Log, ErrLog and the parameter-script builders write what was run, and its
 * failures, to text files.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using System.Windows.Forms;
using System.Configuration;
using System.IO;
using System.Runtime.InteropServices;
using Classes;
using System.Data.OleDb;

namespace Classes
{
    /// <summary>
    /// 共通クラス(共通関数の定義)
    /// </summary>
    public class Utility
    {

        /// <summary>
        /// Lock object used by Log so that appends from concurrent threads to the same dated log
        /// file run one at a time.
        /// </summary>
        static Object _locker = new Object();

        //---プロパティ
        //  接続文字列定義(サーバー)
        public static string DataSource = "";
        //  接続文字列定義(データベース)
        public static string InitialCatalog = "dramevelSQL";
        //  接続文字列定義(ユーザー？)
        public static string UserID = "sa";
        //  接続文字列定義(パスワード？)
        public static string Password = "PASSWORD_PLACEHOLDER";

        /// <summary>
        /// Shared web connection. SqlConnectWeb reassigns its connection string and opens it,
        /// SelectSQL_WEB runs queries on it, and LoginCheck closes it. Because it is a single
        /// static instance, a later call can re-point it at another database.
        /// </summary>
        public static SqlConnection sqlcn = new SqlConnection();

        /// <summary>
        /// Connection used by ProcessStart and ProcessEnd; SqlOpen replaces it with a new, unopened
        /// instance.
        /// </summary>
        public static SqlConnection connection;

        /// <summary>
        /// LoginCheck passes this login and the password below to SqlConnectWeb to reach the
        /// authentication database.
        /// </summary>
        public const string SQL_NINSYO_ID = "NinsyoID";
        /// <summary>
        /// Read once during static initialization. If the app setting is missing, ToString on null
        /// throws, and the type fails to initialize.
        /// </summary>
        public static string SQL_NINSYO_PASS = ConfigurationManager.AppSettings["認証"].ToString();

        //---プロパティ(WEB用)	
        //  WEB用　接続文字列定義(サーバー)
        public static string DataSourceWeb = "";
        /// <summary>
        /// Secondary server address. LoginCheck tries it only when the primary authentication
        /// connection fails and the two addresses differ.
        /// </summary>
        public static string DataSourceWeb2 = "";
        //  WEB用　接続文字列定義(データベース)
        public static string InitialCatalogWeb = "";
        //  WEB用　接続文字列定義(ユーザー？)
        public static string UserIDWeb = "";
        //  WEB用　接続文字列定義(パスワード？)
        public static string PasswordWeb = "";

        //---WEB用コネクション
        public static SqlCommand sqlcommand = new SqlCommand();

        //---DLL定義(アプリケーション用Iniファイルの値取得)
        //   iniファイルから文字列型の値を取得する
        [DllImport("KERNEL32.DLL")]
        public static extern int GetPrivateProfileString(
            string lpAppName,
            string lpKeyName,
            string lpDefault,
            System.Text.StringBuilder lpReturnedString,
            int nSize,
            string lpFileName);

        //   iniファイルに文字列型の値を書き込む
        [DllImport("KERNEL32.DLL")]
        public static extern uint WritePrivateProfileString(
            string lpAppName,
            string lpKeyName,
            string lpString,
            string lpFileName);

        //   iniファイルから整数型の値を取得する
        [DllImport("KERNEL32.DLL")]
        public static extern int GetPrivateProfileInt(
            string lpAppName,
            string lpKeyName,
            int nDefault,
            string lpFileName);

        /// <summary>
        /// Maps null or "" to SqlString.Null so the result can be used as a parameter value that
        /// stores NULL. Any other string is returned unchanged and untrimmed: " " stays " ".
        /// </summary>
        public static Object DbNullChk(string data)
        {
            try
            {
                if (data != null && data != String.Empty)
                {
                    return data;
                }
                else
                {
                    return SqlString.Null;
                }
            }
            catch (Exception ex)
            {
                ErrLog(ex.ToString());
                return null;
            }
        }


        /// <summary>
        /// 文字列の場合、空文字列もしくはnullの場合は空文字を返す
        /// </summary>
        /// <param name="chk"></param>
        /// <returns></returns>
        public static string NullChk(string chk)
        {
            // Trims non-empty input. A whitespace-only value such as "   " passes the check and
            // trims to "", so every blank input ends up as "".
            if (!String.IsNullOrEmpty(chk))
            {

                return chk.Trim();
            }
            else
            {
                return "";
            }
        }
        /// <summary>
        /// 数値を0に置き換える
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static double NullChk0(object data)
        {
            try
            {
                double s = 0;
                bool isNumeric = false;
                //小数点に対応できるよう、すべてdouble型に変更
                //変換エラー時、0とする
                if (data != null)
                {
                    // Parses the value's ToString with the current culture. "12.5" gives 12.5,
                    // "abc" gives 0, and DBNull.Value gives "", which fails to parse and returns
                    // 0.
                    isNumeric = double.TryParse(data.ToString(), out s);
                    if (isNumeric)
                    {
                        return s;
                    }
                    else
                    {
                        return 0;
                    }
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                ErrLog(ex.ToString());
                return 0;
            }
        }

        /// <summary>
        /// ログファイルの出力
        /// </summary>
        /// <param name="value"></param>
        /// <param name="name"></param>
        public static void Log(string value, string name, DataSet ds = null)
        {

            // The LogFolder app setting must exist, or ToString on null throws. The folder is
            // created if it is missing.
            var log_folder = ConfigurationManager.AppSettings["LogFolder"].ToString();
            if (!Directory.Exists(log_folder))
                Directory.CreateDirectory(log_folder);

            DateTime now = DateTime.Now;

            // The DataSet is serialized with its schema only into memory, and only the byte length
            // of that stream goes into the header. The XML itself is not written to the file; with
            // no DataSet the length is 0.
            var m = new MemoryStream();
            if (ds != null)
            {
                ds.WriteXml(m, XmlWriteMode.WriteSchema);
            }

            // One file per name per day, named "name@yyyy-MM-dd.log" under the log folder, so
            // calls with the same name on the same day append to one file.
            string log_file_full_path = ConfigurationManager.AppSettings["LogFolder"].ToString() + string.Format("/{0}@{1:yyyy-MM-dd}.log", name, now);
            var ps = System.Diagnostics.Process.GetCurrentProcess();
            // The header is a millisecond timestamp followed by the DataSet byte length,
            // right-aligned in 12 columns with thousands separators (0 prints as 11 spaces then
            // "0"). The value follows on its own lines.
            var writeText = string.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1,12:#,##0}]：{2}", now, m.Length, "\r\n" + value + "\r\n");

            lock (_locker)
            {
                // Appends in Shift-JIS inside the lock, so the Japanese table and column names in
                // SQL text keep the same encoding as ErrLog.
                File.AppendAllText(log_file_full_path, writeText, Encoding.GetEncoding("shift-jis"));
            }
        }

        /// <summary>
        /// ログファイルの出力
        /// </summary>
        /// <param name="value"></param>
        /// <param name="name"></param>
        public static void Log(string value, string name, List<SqlParameter> spc = null, DataSet ds = null)
        {


            // Prefixes the message with a comment block naming the connection target and a
            // Declare/Set script for the parameters, so the logged SQL can be run by hand. The
            // (DataSet)null cast selects the first overload; a bare null would be ambiguous
            // between the two.
            Log(Log_dbSelectionToString() + Log_spcToString(spc) + value, name, (DataSet)null);

        }

        /// <summary>
        /// Writes only when Global.g_IniFilePath is non-empty. The path is joined by plain
        /// concatenation, so g_IniFilePath must end with a directory separator. The write is not
        /// guarded by _locker.
        /// </summary>
        public static void ErrLog(string ErrMsg)
        {
            if (Global.g_IniFilePath != "")
            {
                //---エラーメッセージ(技術情報)---//
                ErrMsg = System.DateTime.Now.ToString("yyyy年MM月dd日 HH:mm:ss - ") + ErrMsg;
                System.Text.Encoding enc = System.Text.Encoding.GetEncoding("Shift_JIS");

                string Err_FilePath = Global.g_IniFilePath + @"Err.log";

                System.IO.StreamWriter writer = new System.IO.StreamWriter(Err_FilePath, true, enc);
                writer.WriteLine(ErrMsg);
                writer.Close();
            }

        }

        /// <summary>
        /// クエリファイル生成
        /// </summary>
        private static string Log_dbSelectionToString()
        {
            var str = new StringBuilder();
            str.AppendLine("/*");
            str.AppendLine("[接続先]-[Server]");
            str.AppendLine(DataSource);
            str.AppendLine("[接続先]-[DB]");
            str.AppendLine(InitialCatalog);
            str.AppendLine("*/");
            return str.ToString();
        }

        /// <summary>
        /// パラメーターからQueryを作成する(SQL Server用)
        /// </summary>
        /// <param name="spc"></param>
        /// <returns></returns>
        private static string Log_spcToString(List<SqlParameter> spc)
        {
            // For each parameter, emits a line such as "Declare @店舗コード VarChar(10); Set @店舗コード =
            // 'A01';". The type name is the SqlDbType enum name. A null list yields "".
            var str = new StringBuilder();
            if (spc != null)
            {
                for (int i = 0; i < spc.Count; i++)
                {
                    str.AppendFormat("Declare @{0} {1}", spc[i].ParameterName, spc[i].SqlDbType);

                    //varchar,cahrの場合はサイズを追加
                    switch (spc[i].SqlDbType)
                    {
                        case SqlDbType.Char:
                        case SqlDbType.VarChar:
                        case SqlDbType.NChar:
                        case SqlDbType.NVarChar:
                        case SqlDbType.Binary:
                        case SqlDbType.VarBinary:
                            // Sized types show the parameter's Size. A parameter created without a
                            // size shows (0).
                            str.AppendFormat("({0})", spc[i].Size);
                            break;
                        case SqlDbType.Decimal:
                            // Decimal shows precision and scale, for example a parameter built
                            // with precision 10 and scale 2 prints decimal(10,2) as
                            // "Decimal(10,2)".
                            str.AppendFormat("({0},{1})", spc[i].Precision, spc[i].Scale);
                            break;
                        default:

                            break;
                    }

                    switch (spc[i].SqlDbType)
                    {
                        case SqlDbType.BigInt:
                        case SqlDbType.Int:
                        case SqlDbType.Bit:

                        case SqlDbType.SmallInt:
                        case SqlDbType.TinyInt:

                        case SqlDbType.Real:
                        case SqlDbType.Float:
                        case SqlDbType.Decimal:

                        case SqlDbType.Money:
                        case SqlDbType.SmallMoney:
                            // Numeric types print the value unquoted, for example "Set @件数 = 5;".
                            // A null Value prints the literal null.
                            str.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : spc[i].Value, "\r\n");
                            break;
                        default:
                            // Every other type, including dates and strings, is wrapped in single
                            // quotes using the value's ToString.
                            str.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : "'" + spc[i].Value + "'", "\r\n");
                            break;
                    }
                }
            }

            return str.ToString();
        }

        /// <summary>
        /// データベース接続
        /// </summary>
        public static SqlConnection SqlOpen()
        {
            // Re-reads the server name from Global on every call, so a changed setting takes
            // effect on the next connection. The returned connection is not opened; callers must
            // call Open before executing a command, as SelectSQL and UpdateSQL do.
            DataSource = Global.GetHensuData(Global.H_MSDE_CODE);
            connection = new SqlConnection();
            SqlConnection sqlConnection = new SqlConnection(
                string.Format("Data Source={0}; Initial Catalog={1}; Persist Security Info=True; User ID={2}; Password={3};"
                , DataSource, InitialCatalog, UserID, Password
                ));

            return sqlConnection;

        }

        /// <summary>
        /// パラメーター作成
        /// </summary>
        /// <param name="sp"></param>
        /// <param name="value"></param>
        /// <param name="precision"></param>
        /// <param name="scale"></param>
        /// <returns></returns>
        public static SqlParameter SqlParameterCreate(SqlParameter sp, object value, Byte precision = 0, Byte scale = 0)
        {
            // Returns the same instance it receives, so it can be passed inline to List.Add.
            // Precision and scale are applied only to Decimal parameters; other types ignore them.
            sp.Value = value;

            if (sp.SqlDbType == SqlDbType.Decimal)
            {
                sp.Precision = precision;
                sp.Scale = scale;
            }

            return sp;
        }


        /// <summary>
        /// パラメータ化SQL(Select用)
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlQuery"></param>
        /// <param name="spc"></param>
        /// <param name="dtSet"></param>
        public static void SqlGetPS(SqlConnection sqlConnection, string sqlQuery, List<SqlParameter> spc, DataSet dtSet)
        {
            // Builds a runnable log script (query, parameter declarations, query) and then fills
            // the DataSet through a data adapter.
            var build = new StringBuilder();

            using (SqlCommand cmd = new SqlCommand())
            {
                cmd.Connection = sqlConnection;
                cmd.CommandText = sqlQuery;
                // A timeout of 0 makes the command wait without limit.
                cmd.CommandTimeout = 0;
                build.AppendLine(sqlQuery);

                //パラメータがあった場合、セットする
                if (spc.Count > 0)
                {
                    cmd.Parameters.Clear();

                    for (int i = 0; i < spc.Count; i++)
                    {


                        build.AppendFormat("Declare @{0} {1}", spc[i].ParameterName, spc[i].SqlDbType);

                        //varchar,cahrの場合はサイズを追加
                        switch (spc[i].SqlDbType)
                        {
                            case SqlDbType.Char:
                            case SqlDbType.VarChar:
                            case SqlDbType.NChar:
                            case SqlDbType.NVarChar:
                            case SqlDbType.Binary:
                            case SqlDbType.VarBinary:
                                build.AppendFormat("({0})", spc[i].Size);
                                break;
                            case SqlDbType.Decimal:
                                build.AppendFormat("({0},{1})", spc[i].Precision, spc[i].Scale);
                                break;
                            default:

                                break;
                        }

                        switch (spc[i].SqlDbType)
                        {
                            case SqlDbType.BigInt:
                            case SqlDbType.Int:
                            case SqlDbType.Bit:

                            case SqlDbType.SmallInt:
                            case SqlDbType.TinyInt:

                            case SqlDbType.Real:
                            case SqlDbType.Float:
                            case SqlDbType.Decimal:

                            case SqlDbType.Money:
                            case SqlDbType.SmallMoney:
                                build.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : spc[i].Value, "\r\n");
                                break;
                            default:
                                build.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : "'" + spc[i].Value + "'", "\r\n");
                                break;
                        }

                        // ADO.NET sends NULL only for DBNull.Value, so null values are replaced
                        // before adding. This changes the caller's parameter objects. A
                        // SqlParameter can belong to only one command's collection, so pass
                        // freshly created parameters for each call.
                        if (spc[i].Value == null) spc[i].Value = DBNull.Value;
                        cmd.Parameters.Add(spc[i]);
                    }
                }

                build.AppendLine(sqlQuery);

                // The log is written before execution, so the statement is on record even if Fill
                // throws.
                Log(build.ToString(), "sql", (DataSet)null);

                SqlDataAdapter sqlAdapter = new SqlDataAdapter();
                sqlAdapter.SelectCommand = cmd;
                // If the connection is closed, Fill opens it and closes it again afterwards; an
                // already open connection is left open.
                sqlAdapter.Fill(dtSet);
            }
        }


        /// <summary>
        /// パラメータ化SQL(Select用)
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlQuery"></param>
        /// <param name="spc"></param>
        /// <param name="dtTable"></param>
        public static void SqlGetPS(SqlConnection sqlConnection, string sqlQuery, List<SqlParameter> spc, DataTable dtTable)
        {
            // Same flow as the DataSet overload, but the log script holds the parameter
            // declarations followed by the query once.
            var build = new StringBuilder();

            using (SqlCommand cmd = new SqlCommand())
            {
                cmd.Connection = sqlConnection;
                cmd.CommandText = sqlQuery;
                cmd.CommandTimeout = 0;

                //パラメータがあった場合、セットする
                if (spc.Count > 0)
                {
                    cmd.Parameters.Clear();

                    for (int i = 0; i < spc.Count; i++)
                    {


                        build.AppendFormat("Declare @{0} {1}", spc[i].ParameterName, spc[i].SqlDbType);

                        //varchar,cahrの場合はサイズを追加
                        switch (spc[i].SqlDbType)
                        {
                            case SqlDbType.Char:
                            case SqlDbType.VarChar:
                            case SqlDbType.NChar:
                            case SqlDbType.NVarChar:
                            case SqlDbType.Binary:
                            case SqlDbType.VarBinary:
                                build.AppendFormat("({0})", spc[i].Size);
                                break;
                            case SqlDbType.Decimal:
                                build.AppendFormat("({0},{1})", spc[i].Precision, spc[i].Scale);
                                break;
                            default:

                                break;
                        }

                        switch (spc[i].SqlDbType)
                        {
                            case SqlDbType.BigInt:
                            case SqlDbType.Int:
                            case SqlDbType.Bit:

                            case SqlDbType.SmallInt:
                            case SqlDbType.TinyInt:

                            case SqlDbType.Real:
                            case SqlDbType.Float:
                            case SqlDbType.Decimal:

                            case SqlDbType.Money:
                            case SqlDbType.SmallMoney:
                                build.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : spc[i].Value, "\r\n");
                                break;
                            default:
                                build.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : "'" + spc[i].Value + "'", "\r\n");
                                break;
                        }

                        if (spc[i].Value == null) spc[i].Value = DBNull.Value;
                        cmd.Parameters.Add(spc[i]);
                    }
                }

                build.AppendLine(sqlQuery);

                Log(build.ToString(), "sql", (DataSet)null);

                SqlDataAdapter sqlAdapter = new SqlDataAdapter();
                sqlAdapter.SelectCommand = cmd;
                // Rows are added to the caller's table, which is not cleared first.
                sqlAdapter.Fill(dtTable);
            }
        }


        /// <summary>
        /// パラメータ化SQL(Update,Insert用)
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlQuery"></param>
        /// <param name="spc"></param>
        /// <param name="recordCount"></param>
        public static void SqlComPS(SqlConnection sqlConnection, string sqlQuery, List<SqlParameter> spc, ref int recordCount)
        {
            // Same logging and parameter handling as SqlGetPS, but ExecuteNonQuery is used, and it
            // requires the connection to be open already.
            var build = new StringBuilder();


            using (SqlCommand cmd = new SqlCommand())
            {

                cmd.Connection = sqlConnection;
                cmd.CommandText = sqlQuery;
                cmd.CommandTimeout = 0;

                //パラメータがあった場合、セットする
                if (spc.Count > 0)
                {
                    cmd.Parameters.Clear();

                    for (int i = 0; i < spc.Count; i++)
                    {
                        build.AppendFormat("Declare @{0} {1}", spc[i].ParameterName, spc[i].SqlDbType);

                        //varchar,cahrの場合はサイズを追加
                        switch (spc[i].SqlDbType)
                        {
                            case SqlDbType.Char:
                            case SqlDbType.VarChar:
                            case SqlDbType.NChar:
                            case SqlDbType.NVarChar:
                            case SqlDbType.Binary:
                            case SqlDbType.VarBinary:
                                build.AppendFormat("({0})", spc[i].Size);
                                break;
                            case SqlDbType.Decimal:
                                build.AppendFormat("({0},{1})", spc[i].Precision, spc[i].Scale);
                                break;
                            default:

                                break;
                        }

                        switch (spc[i].SqlDbType)
                        {
                            case SqlDbType.BigInt:
                            case SqlDbType.Int:
                            case SqlDbType.Bit:

                            case SqlDbType.SmallInt:
                            case SqlDbType.TinyInt:

                            case SqlDbType.Real:
                            case SqlDbType.Float:
                            case SqlDbType.Decimal:

                            case SqlDbType.Money:
                            case SqlDbType.SmallMoney:
                                build.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : spc[i].Value, "\r\n");
                                break;
                            default:
                                build.AppendFormat("; Set @{0} = {1};{2}", spc[i].ParameterName, spc[i].Value == null ? "null" : "'" + spc[i].Value + "'", "\r\n");
                                break;
                        }

                        if (spc[i].Value == null) spc[i].Value = DBNull.Value;
                        cmd.Parameters.Add(spc[i]);
                    }
                }

                build.AppendLine(sqlQuery);

                Log(build.ToString(), "sql", (DataSet)null);

                // recordCount receives the number of rows affected. For statements that affect no
                // rows, such as DDL, ExecuteNonQuery returns -1.
                recordCount = cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// SELECT文
        /// </summary>
        /// <param name="strSQL"></param>
        /// <returns></returns>
        public static DataTable SelectSQL(StringBuilder strSQL, DataTable dt, List<SqlParameter> spc = null)
        {
            // Opens a fresh local connection per call and loads the reader into the caller's
            // table, then returns that same table. On any error it logs and returns null, but dt
            // may already hold partial rows. Null parameter values are not converted to DBNull
            // here.
            try
            {

                using (SqlConnection sqlcn = SqlOpen())
                {
                    sqlcn.Open();
                    if (spc == null)
                    {
                        spc = new List<SqlParameter>();
                    }

                    using (SqlCommand sqlCommand = new SqlCommand())
                    {
                        sqlCommand.Connection = sqlcn;
                        sqlCommand.CommandText = strSQL.ToString();

                        for (int i = 0; i < spc.Count; i++)
                        {
                            sqlCommand.Parameters.Add(spc[i]);
                        }
                        using (var sdr = sqlCommand.ExecuteReader())
                        {

                            dt.Load(sdr);
                        }
                    }
                }
                return dt;
            }
            catch (Exception ex)
            {
                ErrLog(ex.ToString());
                // Uses the List<SqlParameter> overload, so the failed statement is logged with its
                // connection block and parameter script.
                Log(strSQL.ToString(), "SQL", spc);

                return null;
            }
        }


        /// <summary>
        /// UPDATE、INSERT文
        /// SQL文により、処理の判定を行ってくれる優れもの。
        /// </summary>
        /// <param name="strSQL"></param>
        /// <returns></returns>
        public static bool UpdateSQL(StringBuilder strSQL, List<SqlParameter> spc = null)
        {
            // Runs the statement in its own transaction on a fresh local connection. If
            // ExecuteNonQuery throws, Commit is skipped and disposing the transaction rolls it
            // back.
            try
            {

                using (SqlConnection sqlcn = SqlOpen())
                {
                    sqlcn.Open();
                    if (spc == null)
                    {
                        spc = new List<SqlParameter>();
                    }

                    using (SqlTransaction trn = sqlcn.BeginTransaction())
                    {
                        using (SqlCommand sqlCommand = new SqlCommand())
                        {
                            sqlCommand.Connection = sqlcn;
                            sqlCommand.CommandText = strSQL.ToString();
                            sqlCommand.Transaction = trn;
                            for (int i = 0; i < spc.Count; i++)
                            {
                                sqlCommand.Parameters.Add(spc[i]);
                            }
                            int result = sqlCommand.ExecuteNonQuery();
                            trn.Commit();

                            // Returns true whenever the command ran and committed, even if zero
                            // rows matched; the affected row count is not checked.
                            return true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ErrLog(ex.ToString());
                Log(strSQL.ToString(), "SQL", spc);

                return false;
            }
        }

        /// <summary>
        /// データベース接続(WEB用)
        /// </summary>
        public static SqlConnection SqlOpenWeb()
        {
            // Reads the two server addresses from the fixed ini path under section SQLSERVER. When
            // the file or key is missing, GetPrivateProfileString writes the built-in default into
            // the buffer.
            SqlConnection sqlConnection = new SqlConnection();


            System.Text.StringBuilder sTemp = new System.Text.StringBuilder(256);
            GetPrivateProfileString("SQLSERVER",
                "ADDRESS", "203.0.113.10", sTemp, sTemp.Capacity, @"C:\front\CycleSend\CycleSendPro.ini");
            // An empty result keeps the previous DataSourceWeb value rather than clearing it.
            if (sTemp.Length > 0)
            {
                DataSourceWeb = sTemp.ToString();
            }

            sTemp = new System.Text.StringBuilder(256);
            GetPrivateProfileString("SQLSERVER",
                "ADDRESS2", "203.0.113.11", sTemp, sTemp.Capacity, @"C:\front\CycleSend\CycleSendPro.ini");
            if (sTemp.Length > 0)
            {
                DataSourceWeb2 = sTemp.ToString();
            }


            // LoginCheck resolves the store's database and credentials into the *Web fields.
            // SqlConnectWeb then opens the shared sqlcn on that database and returns a separate,
            // unopened connection; null is returned if either step fails.
            if (LoginCheck())
            {
                sqlConnection = SqlConnectWeb(DataSourceWeb, InitialCatalogWeb, UserIDWeb, PasswordWeb);
                if (sqlConnection != null) { return sqlConnection; }
            }

            return null;

        }

        /// <summary>
        /// 緊急停止中フラグ呼び出し
        /// </summary>
        public static bool LoginCheck()
        {
            // Step one is a local check of the emergency stop flag. If the first row holds "1",
            // the method returns false before any web access is tried.
            System.Text.StringBuilder sql = new System.Text.StringBuilder();
            System.Data.DataTable dt_Chk = new System.Data.DataTable();
            sql.Append("\r\nselect" +
                "\r\n        緊急停止" +
                "\r\n    from " +
                "\r\n        管理テーブル" +
                "\r\n                        ");
            // SelectSQL fills the same dt_Chk object it is given. If the query fails, the table
            // stays empty, the flag check is skipped and processing continues.
            SelectSQL(sql, dt_Chk);

            if (dt_Chk.Rows.Count > 0)
            {
                if (dt_Chk.Rows[0]["緊急停止"].ToString() == "1")
                {
                    return false;
                }
            }

            try
            {
                SqlConnection sqlConnection = new SqlConnection();
                DataTable Table = new DataTable();
                System.Text.StringBuilder strSQL = new System.Text.StringBuilder();
                List<SqlParameter> sp = new List<SqlParameter>();

                // Credentials are cleared first, so a lookup that finds no row leaves them empty
                // instead of stale.
                UserIDWeb = "";
                PasswordWeb = "";

                //会社コードの取得
                string Shop = Global.g_ShopCode.Substring(0, 7);

                // SqlConnectWeb leaves sqlcn open on the authentication database. Because sqlcn is
                // not closed, SelectSQL_WEB runs the lookup there instead of calling SqlOpenWeb
                // again.
                sqlConnection = SqlConnectWeb(DataSourceWeb, "認証", SQL_NINSYO_ID, SQL_NINSYO_PASS);
                if (sqlConnection != null)
                {
                    strSQL.AppendLine(@"
SELECT 
    サーバ名,
    DB名,
    [ID],
    [PASSWORD]
FROM
    T_DB管理,
    T_サーバ管理
WHERE
    店舗コード = @店舗コード
AND
    T_DB管理.サーバID = T_サーバ管理.サーバID");

                    // The store code is bound as a VarChar parameter, and the query joins the DB
                    // table to the server table by server ID.
                    sp.Add(SqlParameterCreate(new System.Data.SqlClient.SqlParameter("店舗コード", System.Data.SqlDbType.VarChar), Global.g_ShopCode));

                    SelectSQL_WEB(strSQL, Table, sp);
                    sp.Clear();

                    if (Table.Rows.Count > 0)
                    {
                        // DataRow column lookup falls back to a case-insensitive match, so "Id"
                        // and "Password" resolve to the [ID] and [PASSWORD] columns.
                        DataSourceWeb = Table.Rows[0]["サーバ名"].ToString();
                        InitialCatalogWeb = Table.Rows[0]["DB名"].ToString();
                        UserIDWeb = Table.Rows[0]["Id"].ToString();
                        PasswordWeb = Table.Rows[0]["Password"].ToString();
                    }


                    // Closes the authentication connection so the next SqlConnectWeb can re-point
                    // sqlcn at the store database.
                    if (sqlcn.State == ConnectionState.Open)
                    {
                        sqlcn.Close();
                    }
                    // Returns true once the primary authentication server accepted the connection,
                    // whether or not a row matched the store code.
                    return true;

                }
                // The secondary address is tried only when it differs; if both addresses are equal
                // and the primary failed, execution falls through to return false.
                if (DataSourceWeb != DataSourceWeb2)
                {
                    sqlConnection = SqlConnectWeb(DataSourceWeb2, "認証", SQL_NINSYO_ID, SQL_NINSYO_PASS);
                    if (sqlConnection != null)
                    {
                        strSQL.AppendLine(@"
SELECT 
    サーバ名,
    DB名,
    [ID],
    [PASSWORD]
FROM
    T_DB管理,
    T_サーバ管理
WHERE
    店舗コード = @店舗コード
AND
    T_DB管理.サーバID = T_サーバ管理.サーバID
");

                        sp.Add(SqlParameterCreate(new System.Data.SqlClient.SqlParameter("店舗コード", System.Data.SqlDbType.VarChar), Global.g_ShopCode));

                        // Reuses Table. SelectSQL_WEB clears it before loading, so only the
                        // secondary server's result remains.
                        SelectSQL_WEB(strSQL, Table, sp);
                        sp.Clear();

                        if (Table.Rows.Count > 0)
                        {
                            DataSourceWeb = Table.Rows[0]["サーバ名"].ToString();
                            InitialCatalogWeb = Table.Rows[0]["DB名"].ToString();
                            UserIDWeb = Table.Rows[0]["Id"].ToString();
                            PasswordWeb = Table.Rows[0]["Password"].ToString();
                        }

                        if (sqlcn.State == ConnectionState.Open)
                        {
                            sqlcn.Close();
                        }
                    }
                    // Returns true once the secondary address has been tried, whether or not its
                    // connection succeeded.
                    return true;
                }

            }
            catch (Exception ex)
            {
                ErrLog(ex.ToString());
            }

            // Reached when both addresses are the same and the primary failed, or when an
            // exception was caught.
            return false;
        }


        /// <summary>
        /// SQL接続(WEB用)
        /// </summary>
        /// <returns></returns>
        public static SqlConnection SqlConnectWeb(string DataSource, string InitialCatalog, string UserID, string Password)
        {
            // Opens the shared sqlcn as a reachability test and leaves it open on success, then
            // returns a separate, unopened connection built from the same string. On failure it
            // returns null, with sqlcn closed if it had opened.
            try
            {
                // ConnectionString can only be changed while the connection is closed, so sqlcn is
                // closed first.
                if (sqlcn.State == ConnectionState.Open)
                {
                    sqlcn.Close();
                }

                sqlcn.ConnectionString = string.Format("Data Source={0}; Initial Catalog={1}; Persist Security Info=True; User ID={2}; Password={3};"
                    , DataSource, InitialCatalog, UserID, Password
                    );

                sqlcn.Open();

                SqlConnection sqlConnection = new SqlConnection(
                string.Format("Data Source={0}; Initial Catalog={1}; Persist Security Info=True; User ID={2}; Password={3};"
                , DataSource, InitialCatalog, UserID, Password)
                );



                return sqlConnection;
            }
            catch
            {
                if (sqlcn.State == ConnectionState.Open)
                {
                    sqlcn.Close();
                }

                return null;
            }
        }

        /// <summary>
        /// Select文
        /// Selectを自動で判定し、Datatatableを返してくれる優れもの
        /// </summary>
        /// <param name="strSQL"></param>
        /// <returns></returns>
        public static DataTable SelectSQL_WEB(StringBuilder strSQL, DataTable Table, List<SqlParameter> spc = null)
        {
            // Runs a query on the shared sqlcn. If sqlcn is closed, SqlOpenWeb runs the full
            // LoginCheck and reconnect, which leaves sqlcn open on the store database.
            try
            {

                if (sqlcn.State == System.Data.ConnectionState.Closed)
                {
                    SqlOpenWeb();
                }
                if (spc == null)
                {
                    spc = new List<SqlParameter>();
                }

                // If the connect attempt still left sqlcn closed, null is returned. Setting Table
                // to null affects only this local reference, not the caller's table.
                if (sqlcn.State == System.Data.ConnectionState.Closed)
                {
                    Table = null;
                    return Table;
                }


                // Assigns the static sqlcommand field and disposes it at the end of the block.
                using (sqlcommand = new SqlCommand())
                {

                    sqlcommand.CommandText = strSQL.ToString();
                    sqlcommand.Connection = sqlcn;

                    for (int i = 0; i < spc.Count; i++)
                    {
                        sqlcommand.Parameters.Add(spc[i]);
                    }

                    using (var sdr = sqlcommand.ExecuteReader())
                    {
                        // Existing rows are cleared before loading, so the table holds only this
                        // result. LoginCheck depends on this when it reuses its table for the
                        // secondary lookup.
                        Table.Clear();

                        Table.Load(sdr);

                        sdr.Close();
                    }


                }
                return Table;

            }
            catch (Exception ex)
            {
                // The statement and its parameter script are logged before the exception text.
                Log(strSQL.ToString(), "SQL", spc);
                ErrLog(ex.ToString());

                return null;
            }


        }

        /// <summary>
        /// UPDATE、INSERT文
        /// SQL文により、処理の判定を行ってくれる優れもの。
        /// </summary>
        /// <param name="strSQL"></param>
        /// <returns></returns>
        public static bool UpdateSQL_WEB(StringBuilder strSQL, List<SqlParameter> spc = null)
        {
            // SqlOpenWeb runs the emergency stop check and the credential lookup on every call,
            // then returns an unopened connection. A null result returns false; a using statement
            // on a null reference does not throw on dispose.
            try
            {

                using (SqlConnection sqlConnection = SqlOpenWeb())
                {

                    if (sqlConnection == null)
                    {
                        return false;
                    }
                    sqlConnection.Open();
                    if (spc == null)
                    {
                        spc = new List<SqlParameter>();
                    }

                    // Same commit-or-roll-back pattern as UpdateSQL, applied to the store's web
                    // database.
                    using (SqlTransaction trn = sqlConnection.BeginTransaction())
                    {
                        using (SqlCommand sqlCommand = new SqlCommand())
                        {
                            sqlCommand.Connection = sqlConnection;
                            sqlCommand.CommandText = strSQL.ToString();
                            sqlCommand.Transaction = trn;
                            for (int i = 0; i < spc.Count; i++)
                            {
                                sqlCommand.Parameters.Add(spc[i]);
                            }
                            int result = sqlCommand.ExecuteNonQuery();
                            trn.Commit();

                        }
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                Log(strSQL.ToString(), "SQL", spc);
                ErrLog(ex.ToString());

                return false;
            }
        }
        /// <summary>
        /// パラメーター作成
        /// </summary>
        /// <param name="sp"></param>
        /// <param name="value"></param>
        /// <param name="precision"></param>
        /// <param name="scale"></param>
        /// <returns></returns>
        public static OleDbParameter OleDbParameterCreate(OleDbParameter sp, object value, Byte precision = 0, Byte scale = 0)
        {
            // OleDb counterpart of SqlParameterCreate: it sets the value, applies precision and
            // scale only to Decimal, and returns the same instance.
            sp.Value = value;

            if (sp.OleDbType == OleDbType.Decimal)
            {
                sp.Precision = precision;
                sp.Scale = scale;
            }

            return sp;
        }

        /// <summary>
        /// 処理開始
        /// </summary>
        /// <param name="name"></param>
        public static void ProcessStart(string name)
        {
            // Records the start of a named process under the configured 処理ID. It runs on the
            // static connection, which must already be open because ExecuteNonQuery requires it.
            var key = System.Configuration.ConfigurationManager.AppSettings["処理ID"].ToString();
            var spc = new List<SqlParameter>();

            // Char sizes equal the value lengths, so a name such as "集計" becomes Char(2) and
            // carries no padding.
            spc.Add(SqlParameterCreate(new SqlParameter("ID", SqlDbType.Char, key.Length), key));
            spc.Add(SqlParameterCreate(new SqlParameter("名称", SqlDbType.Char, name.Length), name));

            //処理中テーブルの生成
            var sql = @"
update
        処理中テーブル
    set
        開始年月日 = getdate(),
        開始日時 = getdate()
    where
        ID = @ID and
        名称 = @名称
;

if @@rowcount = 0
    begin
        insert into 処理中テーブル
        (
             ID,  名称, 開始年月日,  開始日時
        )
        values
        (
            @ID, @名称,  getdate(), getdate()
        )
    end
;
";

            using (SqlCommand cmd = new SqlCommand())
            {
                cmd.Connection = connection;
                cmd.CommandText = sql;
                // A 10-second limit, unlike the unlimited timeout used by SqlGetPS and SqlComPS.
                cmd.CommandTimeout = 10;

                for (int i = 0; i < spc.Count; i++)
                {
                    cmd.Parameters.Add(spc[i]);
                }
                // The SQL and its parameter script are logged before execution.
                Log(sql, "sql", spc);
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// 処理終了
        /// </summary>
        /// <param name="name"></param>
        /// <param name="remarks"></param>
        public static void ProcessEnd(string name, string remarks = "")
        {

            // Closes the process started by ProcessStart. It copies the in-progress row into the
            // history table with the current time as its end time, then deletes the row. If no
            // matching row exists, both statements affect zero rows.
            var key = System.Configuration.ConfigurationManager.AppSettings["処理ID"].ToString();
            var spc = new List<SqlParameter>();

            spc.Add(SqlParameterCreate(new SqlParameter("ID", SqlDbType.Char, key.Length), key));
            spc.Add(SqlParameterCreate(new SqlParameter("名称", SqlDbType.Char, name.Length), name));
            // The ?? guard keeps Length from throwing when remarks is null; the value passed on is
            // still remarks itself.
            spc.Add(SqlParameterCreate(new SqlParameter("備考", SqlDbType.Char, (remarks ?? "").Length), remarks));

            var sql = @"
insert into 処理実行履歴テーブル
(
        ID, 名称, 開始年月日,              終了年月日,  備考
)
select
        ID, 名称, 開始年月日, getdate() as 終了年月日, @備考
    from
        処理中テーブル
    where
        ID = @ID and
        名称 = @名称
;

delete from
        処理中テーブル
    where
        ID = @ID and
        名称 = @名称
;
";

            using (SqlCommand cmd = new SqlCommand())
            {
                // Uses the same static connection as ProcessStart, which must be open. Both
                // statements run in one batch without an explicit transaction.
                cmd.Connection = connection;
                cmd.CommandText = sql;
                cmd.CommandTimeout = 10;

                for (int i = 0; i < spc.Count; i++)
                {
                    cmd.Parameters.Add(spc[i]);
                }

                // The SQL is logged before execution, so the statement and its parameters are on
                // record even if ExecuteNonQuery throws.
                Log(sql, "sql", spc);

                cmd.ExecuteNonQuery();
            }

        }

    }
}
