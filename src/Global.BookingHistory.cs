/*
 * Snapshots one reservation into a history table, then calls the daily totals refresh. The work
 * runs as three database steps in a fixed order. First it reads today's highest history key and
 * derives the next one. Next it loads the reservation by code with SELECT *. When a row comes
 * back, it builds and runs one parameterized INSERT. That INSERT has a fixed core plus optional
 * column groups, each switched on either by a ColumnChk call against the history table or by a
 * GetHensuData setting.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text;

namespace Classes
{
    public partial class Global
    {
        /// <summary>
        /// Copies the current row of 予約テーブル for strRsvCode into 予約更新履歴テーブル under a new 更新予約コード,
        /// tagging it with strKbn as 更新区分, and then always calls Update日次集計テーブル, even when no
        /// reservation row was found. Any exception is written to the error log and swallowed, so
        /// callers cannot tell whether the history row was written.
        /// </summary>
        public static void Insert予約更新履歴テーブル(string strRsvCode, string strKbn)
        {
            // Everything from reading the maximum code through to the daily totals runs inside
            // this try. A failure at any step skips every later step, including the daily totals
            // refresh.
            try
            {
                //予約更新履歴テーブル insert

                List<SqlParameter> objSql = new List<SqlParameter>();
                // Holds the MAX result first. It is replaced by a new instance before the
                // reservation query, so the Rows[0] reads further down come only from 予約テーブル.
                DataTable dtTable = new DataTable();
                // Receives the new 更新予約コード from one of the two branches below. It is used only as
                // the value of the 更新予約コード parameter of the INSERT.
                String strWhere_W = "";

                //本日分の最大コードを取得
                objSql = new List<SqlParameter>();
                // The LIKE pattern is today's date followed by %, so it matches only codes issued
                // today. The sequence therefore restarts each day.
                objSql.Add(Utility.SqlParameterCreate(new SqlParameter("更新予約コード", SqlDbType.Char), DateTime.Now.ToString("yyyyMMdd") + "%"));

                // Utility.SelectSQL and Utility.UpdateSQL are both handed StringBuilders, so each
                // statement's text is built in one. This variable is replaced with a new builder
                // before each of the two later statements.
                StringBuilder sqlSrch = new StringBuilder();
                // WITH(NOLOCK) lets this read proceed without waiting on locks that other sessions
                // hold on 予約更新履歴テーブル.
                sqlSrch.Append(@"
SELECT
    MAX(更新予約コード) as MaxCode
FROM
    予約更新履歴テーブル WITH(NOLOCK)
WHERE
    更新予約コード LIKE @更新予約コード
");

                // The code below reads the MaxCode column of the first row, so it relies on this
                // call putting the aliased result into dtTable. If the stored maximum is not a
                // plain integer string, Int64.Parse throws, and the catch block ends the method
                // before the reservation is even read. Once the day's four sequence digits reach
                // 9999, adding one carries into the date digits: the sequence becomes 0000 and the
                // last date digit goes up by one.
                Utility.SelectSQL(sqlSrch, dtTable, objSql);

                // MAX over no matching rows still returns one row, holding NULL, and ToString
                // gives "" for that. So the empty-string test, not the row count, is what catches
                // the first history row of the day.
                if (dtTable.Rows.Count > 0 && dtTable.Rows[0]["MaxCode"].ToString() != "")
                {
                    // The next code is the day's highest code plus one, worked on as an Int64. For
                    // example, 202405150007 becomes 202405150008. Two callers that both read the
                    // same maximum before either inserts will build the same code. The read uses
                    // NOLOCK, so it can also see uncommitted rows.
                    strWhere_W = (Int64.Parse(dtTable.Rows[0]["MaxCode"].ToString()) + 1).ToString();
                }
                else
                {

                    // The first code of a day is the date followed by a four-digit sequence, so
                    // the initial value is yyyyMMdd plus 0001. For example, 202405150001.
                    strWhere_W = DateTime.Now.ToString("yyyyMMdd") + "0001";
                }

                //予約テーブルからデータ取得

                objSql = new List<SqlParameter>();
                // This list replaces the MAX query's list, so @更新予約コード is not carried into this
                // SELECT. Only @予約コード is bound, from strRsvCode as given.
                objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.Char), strRsvCode));

                // A fresh table is needed here; without it, Rows[0] below could still be the
                // MaxCode row left by the first query.
                dtTable = new DataTable();
                // A new builder is needed because Append on the old one would add this SELECT to
                // the end of the MAX query text.
                sqlSrch = new StringBuilder();
                // SELECT * returns every column, and each Rows[0][name] lookup below names its
                // column explicitly. DataRow throws ArgumentException for a name the result lacks,
                // so every column read unconditionally must exist in 予約テーブル, or the catch block
                // takes over. If the code matched more than one row, only Rows[0] is copied.
                sqlSrch.Append(@" SELECT * FROM 予約テーブル WITH(NOLOCK) WHERE 予約コード = @予約コード ");

                // With zero rows, none of the ColumnChk or GetHensuData calls below run, and the
                // method goes straight to the totals refresh.
                Utility.SelectSQL(sqlSrch, dtTable, objSql);

                // If no reservation row matches, nothing is inserted, but the daily totals are
                // still refreshed after this block.
                if (dtTable.Rows.Count > 0)
                {
                    //2023.06.01
                    //予約更新履歴テーブルに性別列が存在するかチェック
                    Boolean 性別ChkFlg = Global.ColumnChk("予約更新履歴テーブル", "性別");
                    //2023.08.22
                    //予約更新履歴テーブルに男女指名列が存在するかチェック
                    Boolean 男女指名ChkFlg = Global.ColumnChk("予約更新履歴テーブル", "男女指名");
                    //2024.04.12
                    //予約更新履歴テーブルにasmobi会員登録FLG列が存在するかチェック
                    Boolean ASMOBI会員登録FLGChkFlg = Global.ColumnChk("予約更新履歴テーブル", "asmobi会員登録FLG");
                    //2025.01.08
                    //予約更新履歴テーブルにレッスンコード列が存在するかチェック
                    Boolean レッスンコードChkFlg = Global.ColumnChk("予約更新履歴テーブル", "レッスンコード");
                    //2025.01.08
                    //予約更新履歴テーブルに予約連番列が存在するかチェック
                    Boolean 予約連番ChkFlg = Global.ColumnChk("予約更新履歴テーブル", "予約連番");
                    //2025.01.08
                    //予約更新履歴テーブルにWEB予約表示日時列が存在するかチェック
                    Boolean WEB予約表示日時 = Global.ColumnChk("予約更新履歴テーブル", "WEB予約表示日時");

                    // Starts a third parameter list, for the INSERT. The SELECT's @予約コード is
                    // dropped here and added again from the fetched row.
                    objSql = new List<SqlParameter>();
                    sqlSrch = new StringBuilder();
                    // The fixed part of the column list is matched position by position with the
                    // fixed part of the VALUES list. Adding or moving a column here needs the same
                    // edit there, plus a parameter of the same name further down. The " + @" join
                    // only splits the literal in two and adds no text of its own.
                    sqlSrch.Append(@"
INSERT INTO
	予約更新履歴テーブル
(
	更新予約コード,
	予約コード,
	顧客コード,
	顧客名,
	予約日,
	予約時間,
	受付日,
	受付時間,
	来店時間,
	開始時間,
	終了時間,
	技術コード,
	技術者コード,
	受付者コード,
	新規区分,
	指名区分,
	予約区分,
	店舗コード,
	技術合計,
	商品合計,
	マス目,
	カナ名,
	電話番号,
	仮売上_FLG,
	予約時間_sub,
	技術コード_sub,
	技術者コード_sub,
	マス目_sub,
	来店動機,
	お直しFLG,
	メモ,
	予約分数,
	椅子コード,
	予約分数_sub,
	椅子コード_sub,
	予約時間_sub2,
	技術コード_sub2,
	技術者コード_sub2,
	マス目_sub2,
	予約分数_sub2,
	椅子コード_sub2,
	指名区分_sub,
	指名区分_sub2,
	予約時間_sub3,
	技術コード_sub3,
	技術者コード_sub3,
	マス目_sub3,
	予約分数_sub3,
	椅子コード_sub3,
	指名区分_sub3,
	予約時間_sub4,
	技術コード_sub4,
	技術者コード_sub4,
	マス目_sub4,
	予約分数_sub4,
	椅子コード_sub4,
	指名区分_sub4,
	予約時間_sub5,
	技術コード_sub5,
	技術者コード_sub5,
	マス目_sub5,
	予約分数_sub5,
	椅子コード_sub5,
	指名区分_sub5," + @"
	コメント,
	キャンセル待ちFLG,
	時間チェック対象,
	椅子コード_前,
	椅子コード_後,
	椅子コード_sub_前,
	椅子コード_sub_後,
	椅子コード_sub2_前,
	椅子コード_sub2_後,
	椅子コード_sub3_前,
	椅子コード_sub3_後,
	椅子コード_sub4_前,
	椅子コード_sub4_後,
	椅子コード_sub5_前,
	椅子コード_sub5_後,
	グループ,
	紹介者コード,
	紹介者,
	誕生年,
	誕生月,
	誕生日,
	WEB送信日,
	枠,
	枠1,
	枠2,
	枠3,
	枠4,
	枠5,
");
                    // Every optional column block must be appended in the same order in three
                    // places: the column list, the VALUES list (from line 363) and the parameter
                    // list (from line 541), each time under the same condition. If the column and
                    // VALUES lists fall out of step, values land in the wrong columns. A
                    // placeholder without a matching parameter fails the insert.
                    if (WEB予約表示日時)
                    {
                        // WEB予約表示日時 is the first optional column, so @WEB予約表示日時 must likewise be
                        // the first optional placeholder after @枠5 in the VALUES list.
                        sqlSrch.Append(" WEB予約表示日時, ");
                    }
                    // 性別 is read from the reservation row at line 547. The check here only
                    // confirms the history table has the column, so the reservation table must
                    // have it too, or the row lookup throws.
                    if (性別ChkFlg)
                    {
                        sqlSrch.Append(" 性別, ");
                    }
                    // The flag variable is written ASMOBI, but the column checked and appended is
                    // asmobi会員登録FLG. That same lower-case spelling is used for the placeholder and
                    // for the reservation-row lookup.
                    if (ASMOBI会員登録FLGChkFlg)
                    {
                        sqlSrch.Append(" asmobi会員登録FLG, ");
                    }
                    //2023.08.22
                    if (男女指名ChkFlg)
                    {
                        // This block adds six columns, 男女指名 and 男女指名1 to 男女指名5, all gated by the
                        // single check on 男女指名.
                        sqlSrch.Append(@"
    男女指名,
	男女指名1,
	男女指名2,
	男女指名3,
	男女指名4,
	男女指名5,
");
                    }
                    // The レッスンコード check also switches on the sub6 to sub9 slot columns. All of
                    // these columns are assumed to exist together once レッスンコード is present.
                    if (レッスンコードChkFlg)
                    {
                        // This block adds twenty-nine columns: レッスンコード plus seven per slot for
                        // sub6 to sub9. Each slot lists 予約時間, 技術コード, 技術者コード, マス目, 予約分数, 椅子コード and
                        // 指名区分, in that order.
                        sqlSrch.Append(@"
	レッスンコード,
	予約時間_sub6,
	技術コード_sub6,
	技術者コード_sub6,
	マス目_sub6,
	予約分数_sub6,
	椅子コード_sub6,
	指名区分_sub6,
	予約時間_sub7,
	技術コード_sub7,
	技術者コード_sub7,
	マス目_sub7,
	予約分数_sub7,
	椅子コード_sub7,
	指名区分_sub7,
	予約時間_sub8,
	技術コード_sub8,
	技術者コード_sub8,
	マス目_sub8,
	予約分数_sub8,
	椅子コード_sub8,
	指名区分_sub8,
	予約時間_sub9,
	技術コード_sub9,
	技術者コード_sub9,
	マス目_sub9,
	予約分数_sub9,
	椅子コード_sub9,
	指名区分_sub9,
");
                    }
                    // The 予約連番 check also switches on the 予約施術 and 予約施術1 to 5 columns, on the same
                    // all-or-nothing basis.
                    if (予約連番ChkFlg)
                    {
                        // 予約連番 comes after the six 予約施術 columns, and the VALUES and parameter
                        // blocks keep that same order.
                        sqlSrch.Append(@"
	予約施術,
	予約施術1,
	予約施術2,
	予約施術3,
	予約施術4,
	予約施術5,
	予約連番,
");
                    }

                    //2024.12.18 予約者ID追加
                    if (Global.GetHensuData(Global.H_YOYAKU_KIND) == "1" || Global.GetHensuData(Global.H_YOYAKU_KIND) == "3")
                    {
                        // Unlike the blocks above, 予約者ID is gated by a setting, not by ColumnChk.
                        // Whenever GetHensuData returns "1" or "3" here, both the history table
                        // and the reservation table need a 予約者ID column.
                        sqlSrch.Append(@" 予約者ID, ");
                    }

                    //2026.01.12 反響顧客コード追加
                    if (Global.GetHensuData(Global.H_RESPONSE) == "1")
                    {
                        // 反響顧客コード follows the same pattern as 予約者ID. It is gated only by the
                        // H_RESPONSE setting being "1", with no column check on either table.
                        sqlSrch.Append(@" 反響顧客コード, ");
                    }

                    // 更新区分 is appended last. That way every optional block above it can end with a
                    // trailing comma, and the column list still closes cleanly.
                    sqlSrch.Append(@"
    更新区分
)
VALUES
(
	@更新予約コード,
	@予約コード,
	@顧客コード,
	@顧客名,
	@予約日,
	@予約時間,
	@受付日,
	@受付時間,
	@来店時間,
	@開始時間,
	@終了時間,
	@技術コード,
	@技術者コード,
	@受付者コード,
	@新規区分,
	@指名区分,
	@予約区分,
	@店舗コード,
	@技術合計,
	@商品合計,
	@マス目,
	@カナ名,
	@電話番号,
	@仮売上_FLG,
	@予約時間_sub,
	@技術コード_sub,
	@技術者コード_sub,
	@マス目_sub,
	@来店動機,
	@お直しFLG,
	@メモ,
	@予約分数,
	@椅子コード,
	@予約分数_sub,
	@椅子コード_sub,
	@予約時間_sub2,
	@技術コード_sub2,
	@技術者コード_sub2,
	@マス目_sub2,
	@予約分数_sub2,
	@椅子コード_sub2,
	@指名区分_sub,
	@指名区分_sub2,
	@予約時間_sub3,
	@技術コード_sub3,
	@技術者コード_sub3,
	@マス目_sub3,
	@予約分数_sub3,
	@椅子コード_sub3,
	@指名区分_sub3,
	@予約時間_sub4,
	@技術コード_sub4,
	@技術者コード_sub4,
	@マス目_sub4,
	@予約分数_sub4,
	@椅子コード_sub4,
	@指名区分_sub4,
	@予約時間_sub5,
	@技術コード_sub5,
	@技術者コード_sub5,
	@マス目_sub5,
	@予約分数_sub5,
	@椅子コード_sub5,
	@指名区分_sub5," + @"
	@コメント,
	@キャンセル待ちFLG,
	@時間チェック対象,
	@椅子コード_前,
	@椅子コード_後,
	@椅子コード_sub_前,
	@椅子コード_sub_後,
	@椅子コード_sub2_前,
	@椅子コード_sub2_後,
	@椅子コード_sub3_前,
	@椅子コード_sub3_後,
	@椅子コード_sub4_前,
	@椅子コード_sub4_後,
	@椅子コード_sub5_前,
	@椅子コード_sub5_後,
	@グループ,
	@紹介者コード,
	@紹介者,
	@誕生年,
	@誕生月,
	@誕生日,
	@WEB送信日,
	@枠,
	@枠1,
	@枠2,
	@枠3,
	@枠4,
	@枠5,
");
                    // From here the optional placeholders repeat the column blocks above in the
                    // same sequence and under the same flags. Each ends in a comma, so @更新区分 can
                    // close the list.
                    if (WEB予約表示日時)
                    {
                        sqlSrch.Append(" @WEB予約表示日時, ");
                    }
                    if (性別ChkFlg)
                    {
                        sqlSrch.Append(" @性別, ");
                    }
                    if (ASMOBI会員登録FLGChkFlg)
                    {
                        sqlSrch.Append(" @asmobi会員登録FLG, ");
                    }
                    //2023.08.22
                    if (男女指名ChkFlg)
                    {
                        // Six placeholders, in the same order as the 男女指名 columns.
                        sqlSrch.Append(@"
    @男女指名,
	@男女指名1,
	@男女指名2,
	@男女指名3,
	@男女指名4,
	@男女指名5,
");
                    }
                    if (レッスンコードChkFlg)
                    {
                        // Placeholders for レッスンコード and the sub6 to sub9 slots, keeping the
                        // per-slot order of the column list.
                        sqlSrch.Append(@"
	@レッスンコード,
	@予約時間_sub6,
	@技術コード_sub6,
	@技術者コード_sub6,
	@マス目_sub6,
	@予約分数_sub6,
	@椅子コード_sub6,
	@指名区分_sub6,
	@予約時間_sub7,
	@技術コード_sub7,
	@技術者コード_sub7,
	@マス目_sub7,
	@予約分数_sub7,
	@椅子コード_sub7,
	@指名区分_sub7,
	@予約時間_sub8,
	@技術コード_sub8,
	@技術者コード_sub8,
	@マス目_sub8,
	@予約分数_sub8,
	@椅子コード_sub8,
	@指名区分_sub8,
	@予約時間_sub9,
	@技術コード_sub9,
	@技術者コード_sub9,
	@マス目_sub9,
	@予約分数_sub9,
	@椅子コード_sub9,
	@指名区分_sub9,
");
                    }
                    if (予約連番ChkFlg)
                    {
                        // Seven placeholders, with @予約連番 last, as in the column block.
                        sqlSrch.Append(@"
	@予約施術,
	@予約施術1,
	@予約施術2,
	@予約施術3,
	@予約施術4,
	@予約施術5,
	@予約連番,
");
                    }

                    //2024.12.18 予約者ID追加
                    if (Global.GetHensuData(Global.H_YOYAKU_KIND) == "1" || Global.GetHensuData(Global.H_YOYAKU_KIND) == "3")
                    {
                        // Repeats the setting test used for the column list, so the placeholder is
                        // added together with the 予約者ID column.
                        sqlSrch.Append(@" @予約者ID, ");
                    }

                    //2026.01.12 反響顧客コード追加
                    if (Global.GetHensuData(Global.H_RESPONSE) == "1")
                    {
                        // Repeats the H_RESPONSE test from the column list so that @反響顧客コード is
                        // added together with its column.
                        sqlSrch.Append(@" @反響顧客コード, ");
                    }

                    // The VALUES list closes with @更新区分, matching the last entry of the column
                    // list.
                    sqlSrch.Append(@"	@更新区分)");

                    // The key derived in the MAX step is bound here. From this point on, the order
                    // in which parameters are added does not change the SQL text; only the set of
                    // names present matters.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("更新予約コード", SqlDbType.Char), strWhere_W));
                    // The reservation code comes from the fetched row, not from strRsvCode, and it
                    // is the one value here not passed through DbNullChk.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.Char), dtTable.Rows[0]["予約コード"].ToString()));
                    // Each copied column goes through ToString first. A NULL in the reservation
                    // row comes out of DBNull.ToString as an empty string, so DbNullChk receives
                    // "" rather than DBNull for missing values.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["顧客コード"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("顧客名", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["顧客名"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約日", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約日"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("受付日", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["受付日"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("受付時間", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["受付時間"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("来店時間", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["来店時間"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("開始時間", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["開始時間"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("終了時間", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["終了時間"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("受付者コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["受付者コード"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("新規区分", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["新規区分"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約区分", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約区分"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["店舗コード"].ToString())));
                    // 技術合計 and 商品合計 are the only parameters sent as VarChar. Every other column is
                    // sent as Char.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術合計", SqlDbType.VarChar), Utility.DbNullChk(dtTable.Rows[0]["技術合計"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("商品合計", SqlDbType.VarChar), Utility.DbNullChk(dtTable.Rows[0]["商品合計"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("カナ名", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["カナ名"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("電話番号", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["電話番号"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("仮売上_FLG", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["仮売上_FLG"].ToString())));
                    // The unnumbered _sub slot is split in the lists. Its time, technique,
                    // technician and マス目 values come here, and its 予約分数_sub and 椅子コード_sub follow
                    // after メモ and the main slot's values.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("来店動機", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["来店動機"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("お直しFLG", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["お直しFLG"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("メモ", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["メモ"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub2"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub2"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub2"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub2"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub2"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub2"].ToString())));
                    // 指名区分_sub is grouped with 指名区分_sub2 after the sub2 slot, not with the other
                    // _sub values. This matches where it sits in both SQL lists.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub2"].ToString())));
                    // The sub3, sub4 and sub5 slots each copy the same seven values in one fixed
                    // order, the same order the レッスンコード block uses for sub6 to sub9.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub4"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub5"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("コメント", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["コメント"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("キャンセル待ちFLG", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["キャンセル待ちFLG"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("時間チェック対象", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["時間チェック対象"].ToString())));
                    // The 前 and 後 variants of 椅子コード are copied for the main slot and for _sub
                    // through _sub5, in the same pairs and order as the column list.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_前", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_前"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_後", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_後"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub_前", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub_前"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub_後", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub_後"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2_前", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub2_前"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2_後", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub2_後"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3_前", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub3_前"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3_後", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub3_後"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4_前", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub4_前"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4_後", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub4_後"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5_前", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub5_前"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5_後", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub5_後"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("グループ", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["グループ"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["紹介者コード"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["紹介者"].ToString())));
                    // The birth date goes in as three separate Char parameters, 誕生年, 誕生月 and 誕生日,
                    // each copied from its own column.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("誕生年", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["誕生年"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("誕生月", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["誕生月"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("誕生日", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["誕生日"].ToString())));
                    // WEB送信日 is never copied from the reservation. It is always passed through
                    // DbNullChk with an empty string.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("WEB送信日", SqlDbType.Char), Utility.DbNullChk("")));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("枠", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["枠"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("枠1", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["枠1"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("枠2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["枠2"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("枠3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["枠3"].ToString())));
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("枠4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["枠4"].ToString())));
                    // 枠5 is the last unconditional value copied from the row. The 更新区分 parameter
                    // after it comes from the caller instead.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("枠5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["枠5"].ToString())));
                    // Here strKbn is passed as given, with no DbNullChk applied.
                    objSql.Add(Utility.SqlParameterCreate(new SqlParameter("更新区分", SqlDbType.Char), strKbn));
                    // SQL Server matches parameters by name, not by position. So these conditional
                    // parameters can be added after 更新区分 even though their columns come before it.
                    if (WEB予約表示日時)
                    {
                        // Each conditional parameter reads its column from the reservation row. A
                        // flag that is true because the history table has the column therefore
                        // still needs that column in 予約テーブル. Otherwise the lookup throws, and the
                        // catch block skips both the insert and the totals refresh.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("WEB予約表示日時", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["WEB予約表示日時"].ToString())));
                    }
                    if (性別ChkFlg)
                    {
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("性別", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["性別"].ToString())));
                    }
                    if (ASMOBI会員登録FLGChkFlg)
                    {
                        // Reads asmobi会員登録FLG from the reservation row under the same lower-case
                        // name used for the column and placeholder.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("asmobi会員登録FLG", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["asmobi会員登録FLG"].ToString())));
                    }
                    if (男女指名ChkFlg)
                    {
                        // Binds the six 男女指名 values that the two SQL blocks above expect, reading
                        // each from the reservation row.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["男女指名"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名1", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["男女指名1"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["男女指名2"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["男女指名3"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["男女指名4"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["男女指名5"].ToString())));
                    }
                    if (レッスンコードChkFlg)
                    {
                        // レッスンコード and all of sub6 to sub9 are copied together. A reservation that
                        // uses none of those slots still sends whatever those columns currently
                        // hold.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("レッスンコード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["レッスンコード"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub6", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub6"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub7", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub7"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub8", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub8"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約時間_sub9"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術コード_sub9"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["技術者コード_sub9"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["マス目_sub9"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約分数_sub9"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["椅子コード_sub9"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub9", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["指名区分_sub9"].ToString())));
                    }
                    if (予約連番ChkFlg)
                    {
                        // Binds the six 予約施術 values and 予約連番, the seven names the 予約連番 blocks in
                        // the column and VALUES lists refer to.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約施術"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術1", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約施術1"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術2", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約施術2"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術3", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約施術3"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術4", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約施術4"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術5", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約施術5"].ToString())));
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約連番", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約連番"].ToString())));
                    }

                    //2024.12.18 予約者ID追加
                    if (Global.GetHensuData(Global.H_YOYAKU_KIND) == "1" || Global.GetHensuData(Global.H_YOYAKU_KIND) == "3")
                    {
                        // Under the same "1" or "3" setting, 予約者ID is looked up by name in the
                        // reservation row. With any other setting it is neither listed, bound nor
                        // read.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["予約者ID"].ToString())));
                    }

                    //2026.01.12 反響顧客コード追加
                    if (Global.GetHensuData(Global.H_RESPONSE) == "1")
                    {
                        // When H_RESPONSE is not "1", 反響顧客コード is left out of the column list, the
                        // VALUES list and the parameters. The history row then gets whatever the
                        // table supplies for an omitted column.
                        objSql.Add(Utility.SqlParameterCreate(new SqlParameter("反響顧客コード", SqlDbType.Char), Utility.DbNullChk(dtTable.Rows[0]["反響顧客コード"].ToString())));
                    }

                    // This one insert is the only write to the history table. Whether it succeeds
                    // or fails, the flow then moves on to the daily totals.
                    Utility.UpdateSQL(sqlSrch, objSql);

                }

                //日次集計テーブル更新
                Update日次集計テーブル();
            }
            catch (Exception exp)
            {
                // The exception goes only to the log. Nothing is rethrown.
                Utility.ErrLog(exp.ToString());
            }
        }
    }
}
