/*
 * Global holds the program's shared static settings and a set of small database helpers.
 * GetHensuList opens whichever local Access file it finds under C:\front and reads the shop code,
 * the customer-code start and the drawer port. It then loads that shop's code/value pairs into
 * HensuList, which GetHensuData searches using the H_ code constants. GetHensuList must therefore
 * run before GetHensuData, which iterates HensuList without a null check. The other helpers go
 * through Utility to the SQL Server database: they read the processing date, upsert a row in
 * 排他テーブル, check whether a column exists, and read one column from 管理テーブル.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Data;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Windows.Forms;

namespace Classes
{
    public partial class Global
    {
        /// <summary>
        /// Filled from 会員番号 in 管理テーブル by GetHensuList and used there as the key for the 変数テーブル
        /// query.
        /// </summary>
        public static string g_ShopCode;
        /// <summary>
        /// Filled from 顧客コード開始 in the same 管理テーブル read as g_ShopCode.
        /// </summary>
        public static string g_CusCodeStart;
        public static string g_Cancel;
        public static string g_Arte;
        public static string g_IniFilePath;
        public static string g_MsdeServer;
        /// <summary>
        /// Filled from ドロアcomport in the last query of GetHensuList; when that query returns
        /// several rows, the last row read is the one kept.
        /// </summary>
        public static string g_DPortName;
        public static string gMstKind;
        public static string p_Disp_name;
        /// <summary>
        /// Starts as 無し, so no next page is selected until code elsewhere in Global sets one.
        /// </summary>
        public static Global.enumUc enumNextPage = enumUc.無し;

        /// <summary>
        /// Stays null until GetHensuList runs, and GetHensuData iterates it without a null check.
        /// If neither Access file exists, GetHensuList leaves it as an empty list, and every lookup
        /// then returns "".
        /// </summary>
        public static List<Hensu> HensuList;

        /// <summary>
        /// Each H_ constant is a 変数テーブル コード passed to GetHensuData. The match is exact string
        /// equality, so the leading zeros count: "00001" finds the H_MULTI row, but "1" finds
        /// nothing and yields "". The declarations are not in code order (H_MENU_TYPE "31003" sits
        /// among the 70000s), but each value appears on only one constant.
        /// </summary>
        public const string H_MULTI = "00001";
        public const string H_MSDE_CODE = "00004";
        public const string H_FAIRY_KAIHI_CD = "15900";
        public const string H_YOYA_TIME = "20001";
        public const string H_SYOUKAI_DISP = "20005";
        public const string H_STAFFCARD = "20014";
        public const string H_TANKA_UPDATE = "20015";
        public const string H_PRICARD = "20016";
        public const string H_SabisuCARD = "20017";
        public const string H_PointUpFuka = "20020";
        public const string H_ENDTIME = "20021";
        public const string H_PRIHAKKO_NO = "20022";
        public const string H_STAFFCARD_STOP = "20023";
        public const string H_ATPOINT_KETA = "30004";
        public const string H_BRANCH_MODEL = "30010";
        public const string H_RECEIPT_PATTERN = "30011";
        public const string H_DISTRIBUTE_MODEL = "30012";
        public const string H_UKE_RECEIPT_PATTERN = "30013";
        public const string H_APKOUTEISU = "30014";
        public const string H_RECPT_WIDTH = "30015";
        public const string H_MATEOS_KIND = "31001";
        public const string H_NEBIKI_KIRISUTE_KETA = "50001";
        public const string H_CSTCD_MANUAL = "50002";
        public const string H_SIMEI_BUTTON = "61001";
        public const string H_YOYAKU_BUTTON = "61002";
        public const string H_SEX_MAN = "61004";
        public const string H_TIPTOP = "61005";
        public const string H_RESERVATION_CHAIR = "61007";
        public const string H_DOLOA_FLG = "61009";
        public const string H_KOKYAKU_HOGO = "61010";
        public const string H_KOKYAKU_CSV = "61011";
        public const string H_PERSONAL_DATA_SECURITY = "61013";
        public const string H_DLMODE = "61014";
        public const string H_AZURA_365 = "61015";
        public const string H_CARD_STOP = "61016";
        public const string H_YUSEN = "61017";
        public const string H_ICHIRAN_FALSE = "61020";
        public const string H_REWRITE_CARD = "70002";
        public const string H_PLU_TYPE = "70003";
        public const string H_RECEIPT_TYPE = "70004";
        public const string H_CASHDRW_TYPE = "70005";
        public const string H_CARDTYPE = "70006";
        public const string H_MENU_TYPE = "31003";
        public const string H_FRONT_CLOSE = "20013";
        public const string H_REWRITE_CHK_NAIYO = "50004";
        public const string H_REWRITE_DATA_NAIYO = "50005";
        public const string H_TICKET_USE = "90001";
        public const string H_TICKET_HONSYA_USE = "90002";
        public const string H_TANAOROSHI_GOSA = "50003";
        public const string H_STAFF_DL = "61008";
        public const string H_TREAT_KIND = "90003";
        public const string H_EST_MODE = "90004";
        public const string H_BARCODE_MODE = "90005";
        public const string H_BARCODE_USE = "90006";
        public const string H_YOYAKU_YOKO = "90007";
        public const string H_APHELP = "90008";
        public const string H_YOYAKARIENT = "90009";
        public const string H_GANBAN = "90010";
        public const string H_POINTZEIUM = "90011";
        public const string H_ASHIPUM = "90012";
        public const string H_RPTNEBIKINM = "90013";
        public const string H_CTIUSE = "90014";
        public const string H_WEBRESERVE = "90015";
        public const string H_JIDOHACHU = "90016";
        public const string H_NIPPO_UP = "90017";
        public const string H_NIPPO_DEL = "90018";
        public const string H_YOYAKU_SHOKAI = "90019";
        public const string H_KARUTE_PARM = "90020";
        public const string H_DOWN_GISHO_READ = "90021";
        public const string H_DOWN_GISHO_WRITE = "90022";
        public const string H_OTHER_SHOP_MEM_NEW = "90023";
        public const string H_JIDOHACHU_F12 = "90024";
        public const string H_KEITAI_QR = "90025";
        public const string H_KARUTE_PIC = "90026";
        public const string H_SETMENU = "90027";
        public const string H_CATUSE = "90028";
        public const string H_KAMOTEKI = "90029";
        public const string H_NEWMSTKETA = "90030";
        public const string H_YOYAKARUTE = "90031";
        public const string H_WEBMSG = "90032";
        public const string H_HATUBAN = "90033";
        public const string H_ESPDL = "90034";
        public const string H_RECEIPT_MIT = "90035";
        public const string H_COURSE_USE = "90036";
        public const string H_KAKEURI_USE = "90037";
        public const string H_QRNAME = "90038";
        public const string H_TIKEKETA = "90039";
        public const string H_NICHIONBACK = "90040";
        public const string H_HAITAKIDOU = "90041";
        public const string H_SHIMEIFEE_CHK = "90042";
        public const string H_FMR_UP = "90043";
        public const string H_MOBICO = "90044";
        public const string H_USERHP = "90045";
        public const string H_YOYAKU_KAISHI = "90046";
        public const string H_FRONTSYU_DORRIRIA = "90047";
        public const string H_WEBHONSHA_NO = "90048";
        public const string H_EST_MOTOKIN = "90049";
        public const string H_PRI_DORRIRIA = "90050";
        public const string H_FELICA = "90051";
        public const string H_FELICA_KINTAI = "90052";
        public const string H_ISU_CHECK = "90053";
        public const string H_Yokyaku_NG = "90054";
        public const string H_SCAT = "90055";
        public const string H_DM_STOP = "90056";
        public const string H_GJYUTUMST_FIVE = "90057";
        public const string H_SINKI_SEI = "90058";
        public const string H_UriageStop = "90059";
        public const string H_SHINKI_NONAME = "90060";
        public const string H_Front_Ins = "90061";
        public const string H_JIDOTURISEN = "90062";
        public const string H_DANCE = "90063";
        public const string H_KOSU_NAME = "90064";
        public const string H_KAIKEI_HISU = "90065";
        public const string H_FELICA_READ = "90066";
        public const string H_KAIIN_NEBIKI = "90067";
        public const string H_ROYAL_PRIPE = "90068";
        public const string H_ROYAL_PRIPE_HONSHA = "90069";
        public const string H_AKA_DEN = "90070";
        public const string H_SUTADIO = "90071";
        public const string H_SHIFUT_TODAY = "90072";
        public const string H_PRI_PointRate_GI = "90073";
        public const string H_PRI_PointRate_TEN = "90074";
        public const string H_Tiket_500 = "90075";
        public const string H_PRI_ART = "90076";
        public const string H_RECEIPT_MUL = "90077";
        public const string H_2008BK = "90078";
        public const string H_RAITEN_KETA = "90079";
        public const string H_KOKYAKU10KETA = "90080";
        public const string H_DATE_CHECK = "90081";
        public const string H_SETNEBIKI = "90082";
        public const string H_SETNEBIKI_MEI = "90083";
        public const string H_TIKEKETA5 = "90084";
        public const string H_RAITEN_MUST = "90085";
        public const string H_MOTOJYUNBI = "90086";
        public const string H_HAYA_YOYAKU = "90097";
        public const string H_KARUTE_EXCEL = "90090";
        public const string H_YAMA_YOYAKU = "90087";
        public const string H_YAMA_RYOUSU = "90088";
        public const string H_AKA_KIKAN = "90091";
        public const string H_AKAGURO_KIKAN = "90092";
        public const string H_asmobi_Test = "90093";
        public const string H_TAMAPOCHI = "90094";
        public const string H_KaikeiRecipt_Defau = "90095";
        public const string H_IMP_H1311 = "90096";
        public const string H_Tike_Zan = "90100";
        public const string H_Tike_Yukokigen = "90101";
        public const string H_KAKE_RPT = "90102";
        public const string H_KAKE_DRA = "90103";
        public const string H_COURSE_NEW = "90201";
        public const string H_LOCALBACK = "90202";
        public const string H_DATEYEAR = "90207";
        public const string H_SEIFUMEI = "90208";
        public const string H_SUTADIO_LIST = "90209";
        public const string H_SUTADIO_SHIFUT = "90210";
        public const string H_SUTADIO_YOYAKU_MST = "90211";
        public const string H_OUTTAX = "90212";
        public const string H_YOYAKU_PLURAL = "90104";
        public const string H_YOYAKU_KIND = "90105";
        public const string H_YOYAKUSYA_ID = "90106";
        public const string H_COSE_BAITAI = "90203";
        public const string H_COSE_MOVE = "90204";
        public const string H_COSE_RENT = "90205";
        public const string H_KAKEURI_AUTO = "90206";
        public const string H_RESPONSE = "90213";
        public const string H_COSE0 = "90214";
        public const string H_ISHUCOL = "90215";
        public const string H_SHOTANKAFALSE = "90216";
        public const string H_SHOTANKAMSTFALSE = "90217";
        public const string H_NARISU = "90218";
        public const string H_BARCODE_09AZ = "90219";
        public const string H_KOKYAKU_CD_START = "90221";
        public const string H_2NRBIKI = "90222";
        public const string H_JOUMON = "90223";

        public const string H_MailButton = "90224";
        public const string H_MonitSize = "90225";
        public const string H_TENTEN         = "90227";
        public const string H_FAQ            = "90229";
        public const string H_NARISU_Item    = "90230";
        public const string H_N2             = "90231";
        public const string H_COURSE_NOCHANGE= "90232";
        public const string H_COURSE_JIDODEN = "90233";
        public const string H_MODORU_MESSAGE = "90234";
        public const string H_CHUKBN_FORE    = "90235";
        public const string H_KosuYukoCheck  = "90236";
        public const string H_TRIMMING       = "90237";
        public const string H_NebikiMotoMainasu = "90239";
        public const string H_JidoNebikiSet  = "90238";
        public const string H_BeforMonth     = "90240";
        public const string H_TRIMMING_URL   = "90241";

        public const string H_Art_Item       = "90242";
        public const string H_POINTBAISURENDO = "90243";
        public const string H_KINTAIGAISYUTUSAINYUU3  = "90244";
        public const string H_APP            = "90254";
        public const string H_DOTNET         = "90601";

        /// <summary>
        /// Reads run in a fixed order on one open connection: the 管理テーブル row first, then the 変数テーブル
        /// rows for that shop code, then the drawer port. The 変数テーブル query depends on g_ShopCode
        /// being set by the first read.
        /// </summary>
        public static void GetHensuList()
        {
            // The list is replaced before the file check, so even the early return below leaves an
            // empty list rather than null or stale entries.
            HensuList = new List<Hensu>();
            Hensu hensu;
            OleDbConnection cn = new OleDbConnection();
            // File choice: when both .mdb and .accdb exist, the .mdb is opened through the ACE
            // 12.0 provider. When only the .mdb exists, it is opened through Jet 4.0. When only
            // the .accdb exists, that file is opened through ACE.
            if (System.IO.File.Exists("C:\\front\\Astaff.mdb"))
            {
                if (System.IO.File.Exists("C:\\front\\Astaff.accdb"))
                {
                    cn.ConnectionString =
                        "Provider=Microsoft.ACE.OLEDB.12.0;" +
                        "Data Source=C:\\front\\Astaff.mdb;" +
                        "Persist Security Info=False;" +
                        "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;";
                }
                else
                {
                    cn.ConnectionString =
                        "Provider=Microsoft.JET.OLEDB.4.0;" +
                        "Data Source=C:\\front\\Astaff.mdb;" +
                        "Persist Security Info=False;" +
                        "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;";
                }
            }
            else if (System.IO.File.Exists("C:\\front\\Astaff.accdb"))
            {
                cn.ConnectionString =
                    "Provider=Microsoft.ACE.OLEDB.12.0;" +
                    "Data Source=C:\\front\\Astaff.accdb;" +
                    "Persist Security Info=False;" +
                    "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;";
            }
            else
            {
                // With neither file present, the shop code, customer-code start and port keep
                // their previous values and no exception is raised.
                return;
            }
            // The using block disposes the connection on every exit path, including exceptions
            // from Open or any of the readers.
            using (cn)
            {
                cn.Open();
                using (var cmd = new OleDbCommand())
                {
                    cmd.Connection = cn;
                    cmd.CommandText = "SELECT 会員番号, 顧客コード開始 FROM 管理テーブル";
                    using (var rd = cmd.ExecuteReader())
                    {
                        // When 管理テーブル has several rows, each row overwrites the previous one, so
                        // the last row read decides the shop code and customer-code start.
                        while (rd.Read())
                        {
                            g_ShopCode = rd[0].ToString();
                            g_CusCodeStart = rd[1].ToString();
                        }
                    }
                }
                // Only shop codes longer than six characters and starting with "000030" are
                // checked. For example, "0000301" sets g_TreatKind to "DORRIRIA", while "000030"
                // itself (length 6) or "1000301" leaves it unchanged.
                if (g_ShopCode.Length > 6 && g_ShopCode.Substring(0, 6) == "000030")
                {
                    g_TreatKind = "DORRIRIA";
                }
                List<OleDbParameter> paramList = new List<OleDbParameter>();
                using (var cmd = new OleDbCommand())
                {
                    cmd.Connection = cn;
                    // OleDb binds parameters by position rather than by name, so this single
                    // parameter fills @会員番号 in the query text below.
                    paramList.Add(Utility.OleDbParameterCreate(new OleDbParameter("会員番号", OleDbType.Char), g_ShopCode));
                    cmd.Parameters.Add(paramList[0]);
                    // ORDER BY コード puts the entries in code order. Because GetHensuData stops at
                    // the first match, a duplicated code resolves to the row that sorts first.
                    cmd.CommandText = "SELECT コード, 変数 FROM 変数テーブル WHERE 会員番号 = @会員番号 ORDER BY コード";
                    HensuList.Clear();
                    using (var rd = cmd.ExecuteReader())
                    {
                        while (rd.Read())
                        {
                            hensu = new Hensu();
                            hensu.Code = rd[0].ToString();
                            hensu.Data = rd[1].ToString();
                            HensuList.Add(hensu);
                        }
                    }
                }
                using (var cmd = new OleDbCommand())
                {
                    cmd.Connection = cn;
                    // A separate query on the still-open connection. It runs after the 変数テーブル
                    // reader has been disposed, so only one reader is open at a time.
                    cmd.CommandText = "SELECT ドロアcomport FROM 管理テーブル";
                    using (var rd = cmd.ExecuteReader())
                    {
                        while (rd.Read())
                        {
                            g_DPortName = rd[0].ToString();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A linear search that stops at the first entry whose Code equals strCode and returns its
        /// Data. It returns "" when no entry matches, so a missing setting and a stored empty value
        /// look the same to the caller.
        /// </summary>
        public static string GetHensuData(string strCode)
        {
            string strData = "";
            foreach (Hensu hensu in HensuList)
            {
                if (hensu.Code == strCode)
                {
                    strData = hensu.Data;
                    break;
                }
            }
            return strData;
        }

        /// <summary>
        /// Returns the first 処理日 in 管理テーブル as a date string. It returns "" when the table has no
        /// rows, and also when the query or the date parse fails, after logging the exception.
        /// </summary>
        public static string GetFrontDate()
        {
            try
            {
                string strDate = "";
                List<SqlParameter> paramList = new List<SqlParameter>();
                DataTable dt = new DataTable();
                string sql = " SELECT 処理日 FROM 管理テーブル WITH(NOLOCK) ";
                using (SqlConnection cn = Utility.SqlOpen())
                {
                    cn.Open();
                    using (SqlCommand cmd = new SqlCommand())
                    {
                        cmd.Connection = cn;
                        cmd.CommandText = sql;
                        // paramList is always empty here, so this loop adds nothing and the query
                        // runs without parameters.
                        for (int i = 0; i < paramList.Count; i++)
                        {
                            cmd.Parameters.Add(paramList[i]);
                        }
                        using (SqlDataReader sdr = cmd.ExecuteReader())
                        {
                            dt.Load(sdr);
                        }
                    }
                }
                if (dt.Rows.Count > 0)
                {
                    // DateTime.Parse reads the value using the current culture. In the format
                    // "yyyy/MM/dd", the "/" is the culture's date separator, so the output always
                    // has a four-digit year, a two-digit month and a two-digit day, and the
                    // separator follows the machine's culture.
                    strDate = DateTime.Parse(dt.Rows[0]["処理日"].ToString()).ToString("yyyy/MM/dd");
                }
                return strDate;
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                // Callers cannot tell a failed read from an empty table, because both give "".
                return "";
            }
        }

        // 排他ファイルをセットする
        public static void HaitaSet(string strName, string strKind)
        {
            // Writes strKind as the 状況区分 for 処理名 strName. It first selects the existing row, then
            // inserts when none is found and updates otherwise, so each call leaves one row per
            // name holding the latest kind.
            try
            {
                StringBuilder sb = new StringBuilder();
                DataTable dt = new DataTable();

                sb.AppendLine(@"
select
    状況区分
from
    排他テーブル
where
    処理名=@処理名
                                ");
                List<SqlParameter> paramList = new List<SqlParameter>();
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("処理名", SqlDbType.VarChar), strName));
                // Only the row count of this result is used to choose between insert and update.
                // The 状況区分 value that is read is not looked at.
                Utility.SelectSQL(sb, dt, paramList);

                sb = new StringBuilder();
                // Zero rows selects the insert. One or more rows selects the update, which sets
                // every row with that 処理名 to strKind.
                if (dt.Rows.Count == 0)
                {
                    sb.Append(@"
insert into 排他テーブル
(
    処理名, 状況区分
)
values
(
    @処理名, @状況区分
)
                                ");
                }
                else
                {
                    sb.Append(@"
update 
    排他テーブル
set
    状況区分 = @状況区分
where
    処理名 = @処理名
                                ");
                }
                // A new parameter list with new SqlParameter objects is built for the write
                // statement, which needs both 処理名 and 状況区分.
                paramList = new List<SqlParameter>();
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("処理名", SqlDbType.VarChar), strName));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("状況区分", SqlDbType.VarChar), strKind));
                Utility.UpdateSQL(sb, paramList);
            }
            catch (Exception ex)
            {
                // Errors are logged and swallowed, so the caller gets no sign that the flag was
                // not written.
                Utility.ErrLog(ex.ToString());
            }
        }

        // 項目が存在するかを返す
        public static bool ColumnChk(string strTable, string strColumn)
        {
            // COLUMNPROPERTY returns NULL when the table or column does not exist, and 0 or 1 for
            // AllowsNull when it does. NULL reads back as DBNull, whose ToString is "", so a
            // non-empty value means the column exists. For example, an existing nullable column
            // gives "1" and the method returns true.
            try
            {
                DataTable dt = new DataTable();

                List<SqlParameter> paramList = new List<SqlParameter>();
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("テーブル名", SqlDbType.Char), strTable));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("カラム名", SqlDbType.Char), strColumn));
                StringBuilder sb = new StringBuilder();
                sb.Append("SELECT COLUMNPROPERTY(object_id(@テーブル名), @カラム名, 'AllowsNull')");

                Utility.SelectSQL(sb, dt, paramList);

                // A missing row is treated the same as a NULL result.
                if (dt.Rows.Count > 0 && dt.Rows[0][0].ToString() != "")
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
                // Returns false on any exception, so a failed query looks the same as a missing
                // column.
                return false;
            }
        }

        // 項目が存在するかを返す
        public static bool ColumnChkWeb(string strTable, string strColumn)
        {
            try
            {
                DataTable dt = new DataTable();

                List<SqlParameter> paramList = new List<SqlParameter>();
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("テーブル名", SqlDbType.Char), strTable));
                paramList.Add(Utility.SqlParameterCreate(new SqlParameter("カラム名", SqlDbType.Char), strColumn));
                StringBuilder sb = new StringBuilder();
                sb.Append("SELECT COLUMNPROPERTY(object_id(@テーブル名), @カラム名, 'AllowsNull')");

                // Same existence check as ColumnChk, but run through SelectSQL_WEB, so object_id
                // is resolved in whatever database that helper connects to.
                Utility.SelectSQL_WEB(sb, dt, paramList);

                if (dt.Rows.Count > 0 && dt.Rows[0][0].ToString() != "")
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
                // As in ColumnChk, an exception is logged and reported as false.
                return false;
            }
        }

        /// <summary>
        /// Returns the value of the named column from the first row of 管理テーブル as a string. It
        /// returns "" when the table is empty, when the column value is null, or when the query
        /// fails.
        /// </summary>
        public static string getdata_managementTable(string columnname) 
        {
            StringBuilder sb = new StringBuilder();
            // The name is wrapped in square brackets and each "]" is doubled, so it stays a single
            // quoted identifier. For example, "a]b" becomes [a]]b]. A null name becomes "[]",
            // which the query rejects; that failure is logged and the method returns "".
            sb.Append(@"select [" + (columnname ?? "").Replace("]", "]]") + "] from 管理テーブル");
            DataTable selectData = new DataTable();
            try
            {
                // A failure here is logged along with the SQL text, and execution continues with
                // an empty table, for which "" is returned.
                Utility.SelectSQL(sb, selectData);
            }
            catch (Exception ex)
            {
                Utility.ErrLog(ex.ToString());
                Utility.Log(sb.ToString(), "SQL");
            }
            // The result column carries the unquoted name, so indexing by columnname finds it.
            // Only the first row is read, and a DBNull value converts to "".
            return selectData.Rows.Count > 0 ? selectData.Rows[0][columnname].ToString() : "";
        }

    }
}
