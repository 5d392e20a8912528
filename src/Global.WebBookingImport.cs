/*
 * Copies one store's online bookings and online cancellations from the web database into the local
 * store database. Rows are read and marked through the Utility *_WEB helpers, and local rows are
 * written through the plain SelectSQL and UpdateSQL helpers. The store comes from the shared
 * g_ShopCode field and the date floor from GetFrontDate, so both must be ready before the call.
 * Each web booking is checked, resolved against the local customer and staff masters, inserted if
 * absent and then marked. Each web cancellation is then matched, renumbered, copied, deleted
 * locally and marked, and two web status tables are updated last.
 */
namespace Classes {
	using System;
	using System.Collections.Generic;
	using System.Text;
	using System.Data;
	using System.Data.SqlClient;

	public partial class Global {
		/// <summary>
		/// お電話名リストWEB側から予約テーブルへ登録する処理
		/// </summary>
		public static bool WebYoyakuInsert(string strDate) {
			// Imports this store's online bookings from the web database into the local booking
			// table, then moves cancelled online bookings into the local cancellation table.
			// Finally it clears the store's update flag and stamps the processing start time on
			// the web side. strDate must be in a form whose "/" can be stripped to give the
			// yyyyMMdd prefix of booking codes. Returns false only when an exception is logged.
			try {
				// The four sets of builder, parameter list and table are declared once and then
				// reassigned at each step. sb, lp, tbWEB and tbTENPO serve the booking import. The
				// numbered sets serve mainly the cancellation loop, where tbTENPO2 and tbTENPO4
				// are reused for unrelated queries.
				StringBuilder sb = new StringBuilder();
				StringBuilder sb2 = new StringBuilder();
				StringBuilder sb3 = new StringBuilder();
				StringBuilder sb4 = new StringBuilder();
				List<SqlParameter> lp = new List<SqlParameter>();
				List<SqlParameter> lp2 = new List<SqlParameter>();
				List<SqlParameter> lp3 = new List<SqlParameter>();
				List<SqlParameter> lp4 = new List<SqlParameter>();
				// tbWEB first holds the web booking rows and is later replaced by the web deletion
				// rows. Code placed after the cancellation section can no longer read the bookings
				// from it.
				DataTable tbWEB = new DataTable();
				// tbTENPO changes meaning as the method runs. It holds the local existence check
				// for a booking code, then the local customer match, and in the cancellation loop
				// the local booking being cancelled. Any code that reads tbTENPO.Rows[0] must know
				// which query last filled it.
				DataTable tbTENPO = new DataTable();
				// tbTENPO2 holds the web customer row during the import and the cancellation-table
				// lookup later on.
				DataTable tbTENPO2 = new DataTable();
				// tbTENPO4 holds the local customer check during the import and the MAX
				// booking-code results during renumbering.
				DataTable tbTENPO4 = new DataTable();

				//予約データの取得
				sb.AppendLine(@"
SELECT
    *
FROM
    予約テーブル WITH(NOLOCK)
WHERE
    RIGHT(予約コード, 4) >= 9000 AND
    (予約取得日時 IS NULL OR
    予約コード LIKE @予約コード) AND
    予約日 > @予約日 AND
    店舗コード = @店舗コード
");
				// Stripping "/" from a yyyy/MM/dd date gives a yyyyMMdd prefix, so the pattern
				// matches every booking code of that day. Rows of that day are pulled again even
				// if they were already imported, which is why the insert below is guarded by a
				// local existence check.
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), strDate.Replace("/", "") + "%"));
				// Only bookings dated later than three months before the front date are read. A
				// front date in yyyy/MM/dd form is compared as text in the same format.
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約日", SqlDbType.VarChar), DateTime.Parse(GetFrontDate()).AddMonths(-3).ToString("yyyy/MM/dd")));
				// The same g_ShopCode value filters this web select, is written as the local 店舗コード
				// and keys every web-side update below. It is read again at each of those steps,
				// so a change during the run would split the work across stores.
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), g_ShopCode));
				// The query also keeps only codes whose last four digits are 9000 or more. This is
				// the web range, which the cancellation step later tells apart from the lower
				// local range.
				Utility.SelectSQL_WEB(sb, tbWEB, lp);

				#region 予約テーブルへ登録
				// The value is replaced at the top of each loop iteration with the current web
				// row's 暗号コード. Whether it is empty decides, field by field, between plain copies
				// and the Cryptlight calls for phone, birth month and day, and email.
				string list_crypt_key = "";
				// This first instance is never used, because a new one is created for every web
				// row before any DeCrypt or EnCrypt call.
				Cryptlight cl = new Cryptlight();

				// Every web row is marked as imported at the end of its iteration, whether it was
				// inserted or was already present locally.
				for (int i = 0; i < tbWEB.Rows.Count; i++) {
					#region 顧客マスタに予約番号が存在しているか確認
					// The builder, list and table are recreated for each row. AppendLine would
					// otherwise add this row's SQL to the previous row's insert and update text,
					// and the parameter list would still hold the old values.
					sb = new StringBuilder();
					lp = new List<SqlParameter>();
					tbTENPO = new DataTable();

					// 暗号化の取得
					list_crypt_key = tbWEB.Rows[i]["暗号コード"].ToString();
					// 顧客情報を復号化する
					cl = new Cryptlight();

					// The local check matches on 予約コード alone, with no 店舗コード condition. Only the
					// row count of the result is used, and the selected 顧客コード value is never read.
					sb.AppendLine(" SELECT 顧客コード FROM 予約テーブル WITH(NOLOCK) WHERE 予約コード = @予約コード ");
					// The code is read from the web row as text. The same value becomes the local
					// 予約コード and is used to mark the web row, so all three steps refer to one code.
					lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), tbWEB.Rows[i]["予約コード"].ToString()));
					// A booking code that already exists locally is never inserted again. This
					// keeps repeated runs over the same day from duplicating bookings.
					Utility.SelectSQL(sb, tbTENPO, lp);
					#endregion

					// When the booking already exists locally, everything down to the insert is
					// skipped and the loop goes straight to marking the web row.
					if (tbTENPO.Rows.Count == 0) {
						//予約テーブルにデータが無い場合

						#region WEBから顧客情報を取得
						sb = new StringBuilder();
						lp = new List<SqlParameter>();
						tbTENPO2 = new DataTable();
						// The web customer is fetched by the web row's 顧客コード. For a web row that
						// carries the literal 新規, this queries that text as if it were a code.
						sb.AppendLine(" SELECT * FROM 顧客マスタ WITH(NOLOCK) WHERE 顧客コード = @顧客コード ");
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.VarChar), tbWEB.Rows[i]["顧客コード"].ToString()));
						// The customer is looked up on the web side first. If the web master has
						// no such code, nothing is copied and the booking is still inserted with
						// the web customer code.
						Utility.SelectSQL_WEB(sb, tbTENPO2, lp);
						// Only the first matching web customer row is used below.
						if (tbTENPO2.Rows.Count > 0) {
							#region 店舗に顧客情報が無い場合顧客情報を登録する
							// New objects are created for the local customer check so that it
							// stays separate from the web query just run.
							sb = new StringBuilder();
							lp = new List<SqlParameter>();
							tbTENPO4 = new DataTable();

							// The query text matches the web lookup, but it is sent through
							// SelectSQL instead of SelectSQL_WEB, so it reads the local master.
							sb.AppendLine(" SELECT * FROM 顧客マスタ WITH(NOLOCK) WHERE 顧客コード = @顧客コード ");
							// The code is taken from the web customer row just read, which matched
							// the same web 顧客コード. The local and web masters are therefore compared
							// on one code value.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.VarChar), tbTENPO2.Rows[0]["顧客コード"].ToString()));
							// Same customer code, but queried against the local master, to decide
							// whether the web customer must be copied in.
							Utility.SelectSQL(sb, tbTENPO4, lp);

							//受け取ってきた顧客コードが店舗に存在していなかったら、顧客コードを新規にして登録をしなおす。
							if (tbTENPO4.Rows.Count == 0) {
								// Copies the web customer row into the local master only when the
								// code is absent locally.
								Insert顧客マスタFromWEB(tbTENPO2.Rows[0]);
							}

							#endregion
						}

						#endregion

						#region この店舗の顧客情報に予約者の電話番号が存在しているか確認
						// フォローコード is reset to empty for every booking, so a match found for an
						// earlier row can never carry into this one.
						string フォローコード = "";
						sb = new StringBuilder();
						lp = new List<SqlParameter>();
						// Recreating tbTENPO discards the booking existence result from the top of
						// the loop. From here on, tbTENPO holds local customer rows.
						tbTENPO = new DataTable();

						// The column list covers every field that is later read from tbTENPO in
						// this branch: 顧客コード and 顧客名 for the customer override, 電話番号 for the
						// phone, and 誕生年, 誕生月 and 誕生日 for the birth fields. Any new read of
						// another column needs that column added here.
						sb.AppendLine(@"
SELECT
    顧客コード,
    顧客名,
    電話番号,
    誕生年,
    誕生月,
    誕生日
FROM
    顧客マスタ WITH(NOLOCK)
");

						// 予約テーブルに保存する顧客コードが新規の場合で、レコサロ、リザビア、BeautyMeristの場合は、予約者IDで検索する。
						if (tbWEB.Rows[i]["顧客コード"].ToString() == "新規" && (tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾚｺｻﾛ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾘｻﾞﾋﾞｱ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "BeautyMerist")) {
							// This path is chosen when the web code is 新規 and the source is ﾚｺｻﾛ,
							// ﾘｻﾞﾋﾞｱ or BeautyMerist, and the match is made on 予約者ID instead of
							// the code. Example: a ﾘｻﾞﾋﾞｱ row with code 新規 whose 予約者ID matches a
							// local row makes that row's 顧客コード the フォローコード.
							sb.AppendLine(" WHERE 予約者ID = @予約者ID ");
							// 予約者ID is read from the web row as text and compared by plain
							// equality. An empty value therefore matches local customers whose
							// 予約者ID is also empty.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.VarChar), tbWEB.Rows[i]["予約者ID"].ToString()));
						}
						else {
							// Every other booking is matched by its web 顧客コード. That includes 新規
							// rows from other sources, which look up the text 新規 in the local
							// master.
							sb.AppendLine(" WHERE 顧客コード = @顧客コード ");
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.VarChar), tbWEB.Rows[i]["顧客コード"].ToString()));
						}

						// The result decides three things below: the customer code and name
						// override, the source of the phone and birth fields, and, through
						// フォローコード, the value of 新規区分.
						Utility.SelectSQL(sb, tbTENPO, lp);
						// When several local customers share the 予約者ID, only the first returned
						// row is used.
						if (tbTENPO.Rows.Count > 0) {
							// 顧客に登録されているフォローコードを退避しておく
							if (tbWEB.Rows[i]["顧客コード"].ToString() == "新規" && (tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾚｺｻﾛ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾘｻﾞﾋﾞｱ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "BeautyMerist")) {
								// フォローコード stays empty unless a local customer was found by 予約者ID.
								// It later decides both which customer is written and whether 新規区分
								// is blanked.
								フォローコード = tbTENPO.Rows[0]["顧客コード"].ToString();
							}
						}
						#endregion


						#region 予約登録
						// The insert reuses sb and lp after the customer query. Each @name in
						// VALUES needs exactly one parameter in lp. The lp.Add calls need not
						// follow the column order, because SqlClient binds parameters by name.
						// WEB予約表示日時 is filled by the local server's GETDATE().
						sb = new StringBuilder();
						lp = new List<SqlParameter>();
						sb.Append(@"
INSERT INTO
    予約テーブル
(
    店舗コード,
    予約コード,
    顧客コード,
    電話番号,
    予約時間,
    予約分数,
    顧客名,
    予約日,
    受付日,
    受付時間,
    来店時間,
    開始時間,
    終了時間,
    マス目,
    技術コード,
    技術者コード,
    椅子コード,
    新規区分,
    指名区分,
    予約区分,
    仮売上_FLG,
    受付者コード,
    予約時間_sub,
    予約分数_sub,
    マス目_sub,
    技術コード_sub,
    技術者コード_sub,
    椅子コード_sub,
    予約時間_sub2,
    予約分数_sub2,
    マス目_sub2,
    技術コード_sub2,
    技術者コード_sub2,
    椅子コード_sub2,
    来店動機,
    紹介者コード,
    紹介者,
    誕生年,
    誕生月,
    誕生日,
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
    指名区分_sub5,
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
    メモ,
    カナ名,
    Web予約区分,
    PCe_mailアドレス,
    顧客性別,
    予約者ID,
    クーポン情報,
    予約ID,
    性別,
    予約施術,
    asmobi会員登録FLG,
    枠,
    枠1,
    枠2,
    枠3,
    枠4,
    枠5,
    男女指名,
    男女指名1,
    男女指名2,
    男女指名3,
    男女指名4,
    男女指名5,
    グループ,
    WEB予約表示日時
)
VALUES
(
    @店舗コード,
    @予約コード,
    @顧客コード,
    @電話番号,
    @予約時間,
    @予約分数,
    @顧客名,
    @予約日,
    @受付日,
    @受付時間,
    @来店時間,
    @開始時間,
    @終了時間,
    @マス目,
    @技術コード,
    @技術者コード,
    @椅子コード,
    @新規区分,
    @指名区分,
    @予約区分,
    @仮売上_FLG,
    @受付者コード,
    @予約時間_sub,
    @予約分数_sub,
    @マス目_sub,
    @技術コード_sub,
    @技術者コード_sub,
    @椅子コード_sub,
    @予約時間_sub2,
    @予約分数_sub2,
    @マス目_sub2,
    @技術コード_sub2,
    @技術者コード_sub2,
    @椅子コード_sub2,
    @来店動機,
    @紹介者コード,
    @紹介者,
    @誕生年,
    @誕生月,
    @誕生日,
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
    @指名区分_sub5,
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
    @メモ,
    @カナ名,
    @Web予約区分,
    @PCe_mailアドレス,
    @顧客性別,
    @予約者ID,
    @クーポン情報,
    @予約ID,
    @性別,
    @予約施術,
    @asmobi会員登録FLG,
    @枠,
    @枠1,
    @枠2,
    @枠3,
    @枠4,
    @枠5,
    @男女指名,
    @男女指名1,
    @男女指名2,
    @男女指名3,
    @男女指名4,
    @男女指名5,
    @グループ,
    GETDATE()
)
");
						// Store code always comes from g_ShopCode, not from the web row.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.Char), g_ShopCode));
						// The web 予約コード is kept unchanged, so the local booking stays in the
						// 9000-and-above web range that was selected at the start.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.Char), tbWEB.Rows[i]["予約コード"].ToString()));
						// A customer matched by 予約者ID replaces the web "新規" code and name with the
						// local customer's code and name.
						if (tbTENPO.Rows.Count > 0 && フォローコード != "" && (tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾚｺｻﾛ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾘｻﾞﾋﾞｱ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "BeautyMerist")) {
							// フォローコード is only ever set for these three sources, so the repeated
							// source test in the condition above does not narrow the branch any
							// further.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.Char), tbTENPO.Rows[0]["顧客コード"].ToString()));
							// The name also follows the local customer, so the booking stores the
							// name on file rather than the web row's 顧客名.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客名", SqlDbType.Char), tbTENPO.Rows[0]["顧客名"].ToString()));
						}
						else {
							// In every other case both code and name come from the web row. This
							// includes bookings whose local customer was found by 顧客コード, where
							// only the phone and birth fields can take local values.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.Char), tbWEB.Rows[i]["顧客コード"].ToString()));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客名", SqlDbType.Char), tbWEB.Rows[i]["顧客名"].ToString()));
						}
						// PC、レコサロ、リザビアではない場合顧客テーブルを見る
						if (tbTENPO.Rows.Count > 0 && (tbWEB.Rows[i]["WEB予約区分"].ToString() != "PC" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "ﾚｺｻﾛ" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "ﾘｻﾞﾋﾞｱ" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "BeautyMerist" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "HPB")) {
							// Example: a WEB本社 booking whose 顧客コード matches a local customer stores
							// that customer's phone. A PC or HPB booking stores the web phone even
							// when a local customer exists.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("電話番号", SqlDbType.Char), Utility.DbNullChk(tbTENPO.Rows[0]["電話番号"].ToString())));
						}
						else if (list_crypt_key == "") {
							// Without a row key, the web phone is stored exactly as read.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("電話番号", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["電話番号"].ToString())));
						}
						else {
							// The phone goes through DeCrypt with the row key. Birth month, birth
							// day and email below go through EnCrypt with the same key, so the
							// direction differs by field.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("電話番号", SqlDbType.Char), Utility.DbNullChk(cl.DeCrypt(list_crypt_key, tbWEB.Rows[i]["電話番号"].ToString()))));
						}
						// These scheduling fields are copied straight from the web row under
						// identical column names, with no conversion or range check.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["予約時間"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["予約分数"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約日", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["予約日"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("受付日", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["受付日"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("受付時間", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["受付時間"].ToString())));
						// 来店時間, 開始時間 and 終了時間 are copied as text, without any check that they are
						// in order.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("来店時間", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["来店時間"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("開始時間", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["開始時間"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("終了時間", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["終了時間"].ToString())));
						// マス目 and 技術コード are likewise copied verbatim.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("マス目", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["マス目"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["技術コード"].ToString())));
						// The web row holds a staff 社員番号. It is translated into the local 従業者コード,
						// and only staff flagged 予約 = '1' qualify. An empty value or an unmatched
						// number is written as an empty code rather than failing the row.
						if (tbWEB.Rows[i]["技術者コード"].ToString() == "") {
							// An empty 社員番号 skips the staff lookup entirely.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// A separate builder, list and table keep this lookup away from sb and
							// lp, which are still being filled for the insert.
							StringBuilder sb99 = new StringBuilder();
							List<SqlParameter> lp99 = new List<SqlParameter>();
							DataTable tb99 = new DataTable();
							sb99.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 AND 予約 = '1' ");
							// The web 技術者コード value is sent as the 社員番号 to look up.
							lp99.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["技術者コード"].ToString()));
							Utility.SelectSQL(sb99, tb99, lp99);
							// When several staff rows match, only the first row's 従業者コード is used.
							if (tb99.Rows.Count > 0) {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード", SqlDbType.Char), Utility.DbNullChk(tb99.Rows[0]["従業者コード"].ToString())));
							}
							else {
								// The insert still runs with an empty stylist code, so a booking
								// can be stored locally with no stylist assigned.
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						// The same chair value also decides 新規区分 just below.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード"].ToString())));

						// 新規区分 is blanked when a local customer was matched by 予約者ID, or when the
						// chair code is empty or "0". Only otherwise is the web value kept.
						if ((フォローコード != "" && フォローコード != null) || (tbWEB.Rows[i]["椅子コード"].ToString() == "" || tbWEB.Rows[i]["椅子コード"].ToString() == "0")) {
							// Example: a web row with 椅子コード "0" and 新規区分 "1" is stored with 新規区分
							// empty. With 椅子コード "3" and no フォローコード, the same row keeps "1".
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("新規区分", SqlDbType.VarChar), Utility.DbNullChk("")));
						}
						else {
							// The web value survives only when there is no 予約者ID match and the
							// chair code is neither empty nor "0".
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("新規区分", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["新規区分"].ToString())));
						}
						// 指名区分, 予約区分 and 仮売上_FLG pass through unchanged from the web row.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["指名区分"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約区分", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約区分"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("仮売上_FLG", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["仮売上_FLG"].ToString())));
						// The receptionist is resolved by 社員番号 like the stylists, but without the
						// 予約 = '1' filter, so any staff member can match.
						if (tbWEB.Rows[i]["受付者コード"].ToString() == "") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("受付者コード", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// The receptionist lookup has its own builder, list and table, like
							// the stylist lookup, so the insert's parameters stay untouched.
							StringBuilder sb4_1 = new StringBuilder();
							List<SqlParameter> lp4_1 = new List<SqlParameter>();
							DataTable tb4_1 = new DataTable();
							sb4_1.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 ");
							lp4_1.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["受付者コード"].ToString()));
							Utility.SelectSQL(sb4_1, tb4_1, lp4_1);
							// The first match wins. An unknown 社員番号 gives an empty receptionist
							// code rather than an error.
							if (tb4_1.Rows.Count > 0) {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("受付者コード", SqlDbType.Char), Utility.DbNullChk(tb4_1.Rows[0]["従業者コード"].ToString())));
							}
							else {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("受付者コード", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						// For the first sub slot, the time, length, grid and technique codes are
						// copied as-is. Only its stylist goes through the 社員番号 lookup.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約時間_sub"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約分数_sub"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["マス目_sub"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["技術コード_sub"].ToString())));
						// The same 社員番号 → 従業者コード translation is repeated for each sub slot, and
						// each falls back to an empty code when nothing matches.
						if (tbWEB.Rows[i]["技術者コード_sub"].ToString() == "") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// sb98, lp98 and tb98 exist only inside this block, so each slot's
							// lookup starts from empty objects.
							StringBuilder sb98 = new StringBuilder();
							List<SqlParameter> lp98 = new List<SqlParameter>();
							DataTable tb98 = new DataTable();
							sb98.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 AND 予約 = '1' ");
							lp98.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["技術者コード_sub"].ToString()));
							Utility.SelectSQL(sb98, tb98, lp98);
							if (tb98.Rows.Count > 0) {
								// As for the main slot, only the first matching 従業者コード is taken.
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub", SqlDbType.Char), Utility.DbNullChk(tb98.Rows[0]["従業者コード"].ToString())));
							}
							else {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub"].ToString())));
						// The second sub slot follows the same pattern: plain copies, then the
						// stylist lookup, then the chair.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約時間_sub2"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約分数_sub2"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["マス目_sub2"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["技術コード_sub2"].ToString())));
						if (tbWEB.Rows[i]["技術者コード_sub2"].ToString() == "") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub2", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// This is the same filtered lookup as the main stylist, applied to the
							// second sub slot.
							StringBuilder sb97 = new StringBuilder();
							List<SqlParameter> lp97 = new List<SqlParameter>();
							DataTable tb97 = new DataTable();
							sb97.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 AND 予約 = '1' ");
							lp97.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["技術者コード_sub2"].ToString()));
							Utility.SelectSQL(sb97, tb97, lp97);
							if (tb97.Rows.Count > 0) {
								// An unmatched or unflagged 社員番号 again gives an empty code instead
								// of stopping the row.
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub2", SqlDbType.Char), Utility.DbNullChk(tb97.Rows[0]["従業者コード"].ToString())));
							}
							else {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub2", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						// The second sub slot's chair is copied unchanged and, unlike the main
						// 椅子コード, has no effect on 新規区分.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub2"].ToString())));
						// 来店動機 and the referrer code and name are copied from the web row without
						// any lookup.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("来店動機", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["来店動機"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["紹介者コード"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("紹介者", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["紹介者"].ToString())));

						// Birth year, month and day come from the local customer under the same
						// source rule as the phone number.
						if (tbTENPO.Rows.Count > 0 && (tbWEB.Rows[i]["WEB予約区分"].ToString() != "PC" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "ﾚｺｻﾛ" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "ﾘｻﾞﾋﾞｱ" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "BeautyMerist" && tbWEB.Rows[i]["WEB予約区分"].ToString() != "HPB")) {
							// The local birth values are written as stored locally, with no
							// EnCrypt call.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生年", SqlDbType.Char), Utility.DbNullChk(tbTENPO.Rows[0]["誕生年"].ToString())));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生月", SqlDbType.Char), Utility.DbNullChk(tbTENPO.Rows[0]["誕生月"].ToString())));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生日", SqlDbType.Char), Utility.DbNullChk(tbTENPO.Rows[0]["誕生日"].ToString())));
						}
						else {
							// On the web-data path the birth year is always written empty.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生年", SqlDbType.Char), Utility.DbNullChk("")));
							// Month and day are copied as-is when there is no key or the source is
							// ﾚｺｻﾛ, ﾘｻﾞﾋﾞｱ or BeautyMerist.
							if (list_crypt_key == "" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾚｺｻﾛ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾘｻﾞﾋﾞｱ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "BeautyMerist") {
								// Example: a ﾚｺｻﾛ booking that has a row key still stores month
								// and day unchanged. A PC booking with a key stores their EnCrypt
								// results.
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生月", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["誕生月"].ToString())));
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生日", SqlDbType.Char), Utility.DbNullChk(tbWEB.Rows[i]["誕生日"].ToString())));
							}
							else {
								// Otherwise month and day are encrypted with the row's key before
								// storing. A null result is stored as an empty string.
								String 誕生月 = cl.EnCrypt(list_crypt_key, tbWEB.Rows[i]["誕生月"].ToString()) ?? "";
								String 誕生日 = cl.EnCrypt(list_crypt_key, tbWEB.Rows[i]["誕生日"].ToString()) ?? "";
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生月", SqlDbType.Char), Utility.DbNullChk(誕生月)));
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("誕生日", SqlDbType.Char), Utility.DbNullChk(誕生日)));
							}
						}

						// The designation flags for sub slots 1 and 2, and then sub slot 3's time
						// and technique code, are copied as-is.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["指名区分_sub"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["指名区分_sub2"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約時間_sub3"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["技術コード_sub3"].ToString())));
						// The third sub slot's マス目, 予約分数 and 椅子コード are added after its stylist
						// lookup. Because binding is by name, this order does not affect the
						// insert.
						if (tbWEB.Rows[i]["技術者コード_sub3"].ToString() == "") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub3", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// The third sub slot's stylist uses the same 予約 = '1' lookup with the
							// same empty fallback.
							StringBuilder sb96 = new StringBuilder();
							List<SqlParameter> lp96 = new List<SqlParameter>();
							DataTable tb96 = new DataTable();
							sb96.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 AND 予約 = '1' ");
							lp96.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["技術者コード_sub3"].ToString()));
							Utility.SelectSQL(sb96, tb96, lp96);
							if (tb96.Rows.Count > 0) {
								// Only the first matching row is used here as well.
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub3", SqlDbType.Char), Utility.DbNullChk(tb96.Rows[0]["従業者コード"].ToString())));
							}
							else {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub3", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["マス目_sub3"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約分数_sub3"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub3"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["指名区分_sub3"].ToString())));
						// The fourth sub slot keeps the same arrangement of plain copies around
						// the stylist lookup.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約時間_sub4"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["技術コード_sub4"].ToString())));
						if (tbWEB.Rows[i]["技術者コード_sub4"].ToString() == "") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub4", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// This is the fourth sub slot's filtered staff lookup, with its own
							// local objects.
							StringBuilder sb95 = new StringBuilder();
							List<SqlParameter> lp95 = new List<SqlParameter>();
							DataTable tb95 = new DataTable();
							sb95.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 AND 予約 = '1' ");
							lp95.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["技術者コード_sub4"].ToString()));
							Utility.SelectSQL(sb95, tb95, lp95);
							if (tb95.Rows.Count > 0) {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub4", SqlDbType.Char), Utility.DbNullChk(tb95.Rows[0]["従業者コード"].ToString())));
							}
							else {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub4", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["マス目_sub4"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約分数_sub4"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub4"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["指名区分_sub4"].ToString())));
						// The fifth sub slot is the last one, since the insert's column list stops
						// at _sub5.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約時間_sub5"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["技術コード_sub5"].ToString())));
						if (tbWEB.Rows[i]["技術者コード_sub5"].ToString() == "") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub5", SqlDbType.Char), Utility.DbNullChk("")));
						}
						else {
							// This is the fifth sub slot's filtered staff lookup, with the same
							// empty-code fallback.
							StringBuilder sb94 = new StringBuilder();
							List<SqlParameter> lp94 = new List<SqlParameter>();
							DataTable tb94 = new DataTable();
							sb94.AppendLine(" SELECT 従業者コード FROM 従業者マスタ WITH(NOLOCK) WHERE 社員番号 = @社員番号 AND 予約 = '1' ");
							lp94.Add(Utility.SqlParameterCreate(new SqlParameter("社員番号", SqlDbType.VarChar), tbWEB.Rows[i]["技術者コード_sub5"].ToString()));
							Utility.SelectSQL(sb94, tb94, lp94);
							if (tb94.Rows.Count > 0) {
								// The first matching 従業者コード is used.
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub5", SqlDbType.Char), Utility.DbNullChk(tb94.Rows[0]["従業者コード"].ToString())));
							}
							else {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub5", SqlDbType.Char), Utility.DbNullChk("")));
							}
						}
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["マス目_sub5"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約分数_sub5"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub5"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["指名区分_sub5"].ToString())));
						// コメント, キャンセル待ちFLG and 時間チェック対象 pass through unchanged.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("コメント", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["コメント"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("キャンセル待ちFLG", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["キャンセル待ちFLG"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("時間チェック対象", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["時間チェック対象"].ToString())));
						// The before and after chair codes for the main slot and each of the five
						// sub slots are copied verbatim. Unlike 椅子コード, they play no part in 新規区分.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_前", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_前"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_後", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_後"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub_前", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub_前"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub_後", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub_後"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2_前", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub2_前"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2_後", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub2_後"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3_前", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub3_前"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3_後", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub3_後"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4_前", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub4_前"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4_後", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub4_後"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5_前", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub5_前"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5_後", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["椅子コード_sub5_後"].ToString())));

						// メモ and カナ名 are copied unchanged for every source.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("メモ", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["メモ"].ToString())));
						
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("カナ名", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["カナ名"].ToString())));

						// Web予約区分, email and gender are carried over only for these six sources.
						// "WEB本社" keeps its 区分 but gets empty email and gender, and every other
						// source gets all three empty.
						if (tbWEB.Rows[i]["WEB予約区分"].ToString() == "PC" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾚｺｻﾛ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾘｻﾞﾋﾞｱ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "BeautyMerist" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "HPB" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "yoga") {
							// The stored value is read using the column name Web予約区分, which is
							// spelled differently from the WEB予約区分 tested in the condition.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("Web予約区分", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["Web予約区分"].ToString())));

							// The local PCe_mailアドレス column is filled from the web 携帯e_mailアドレス
							// column. It is encrypted with the row key when one is present.
							if (list_crypt_key == "") {
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("PCe_mailアドレス", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["携帯e_mailアドレス"].ToString())));
							}
							else {
								String PCe_mailアドレス = cl.EnCrypt(list_crypt_key, tbWEB.Rows[i]["携帯e_mailアドレス"].ToString()) ?? "";
								lp.Add(Utility.SqlParameterCreate(new SqlParameter("PCe_mailアドレス", SqlDbType.VarChar), Utility.DbNullChk(PCe_mailアドレス)));
							}
							// 顧客性別 is copied only for these six sources.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客性別", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["顧客性別"].ToString())));
						}
						else if (tbWEB.Rows[i]["WEB予約区分"].ToString() == "WEB本社") {
							// WEB本社 keeps its source marker but gets no contact data.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("Web予約区分", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["Web予約区分"].ToString())));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("PCe_mailアドレス", SqlDbType.VarChar), Utility.DbNullChk("")));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客性別", SqlDbType.VarChar), Utility.DbNullChk("")));
						}
						else {
							// The comparisons are exact ordinal string matches, so any variation
							// in the spelling, width or case of a source name ends up in this
							// branch.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("Web予約区分", SqlDbType.VarChar), Utility.DbNullChk("")));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("PCe_mailアドレス", SqlDbType.VarChar), Utility.DbNullChk("")));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("顧客性別", SqlDbType.VarChar), Utility.DbNullChk("")));
						}
						// 予約者ID and 予約ID are kept only for ﾚｺｻﾛ, ﾘｻﾞﾋﾞｱ and BeautyMerist. Coupon
						// information is kept for those three plus PC and HPB.
						if (tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾚｺｻﾛ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "ﾘｻﾞﾋﾞｱ" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "BeautyMerist") {
							// yoga and WEB本社 keep Web予約区分 above, but they get 予約者ID, クーポン情報 and
							// 予約ID all empty here.
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約者ID"].ToString())));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("クーポン情報", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["クーポン情報"].ToString())));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約ID", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約ID"].ToString())));
						}
						else if (tbWEB.Rows[i]["WEB予約区分"].ToString() == "PC" || tbWEB.Rows[i]["WEB予約区分"].ToString() == "HPB") {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.VarChar), Utility.DbNullChk("")));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("クーポン情報", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["クーポン情報"].ToString())));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約ID", SqlDbType.VarChar), Utility.DbNullChk("")));
						}
						else {
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約者ID", SqlDbType.VarChar), Utility.DbNullChk("")));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("クーポン情報", SqlDbType.VarChar), Utility.DbNullChk("")));
							lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約ID", SqlDbType.VarChar), Utility.DbNullChk("")));
						}
						// 性別 is copied for every source, independently of the 顧客性別 handled above.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("性別", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["性別"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約施術"].ToString())));
						// 予約施術 and asmobi会員登録FLG are copied for every source. Only the
						// source-specific fields above vary.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("asmobi会員登録FLG", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["asmobi会員登録FLG"].ToString())));

						//枠設定
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("枠", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["枠"].ToString())));
						// 枠 and 枠1 to 枠5 are copied one to one.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("枠1", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["枠1"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("枠2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["枠2"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("枠3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["枠3"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("枠4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["枠4"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("枠5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["枠5"].ToString())));

						//男女指名
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["男女指名"].ToString())));
						// 男女指名 and its five numbered variants, and グループ after them, are copied one
						// to one.
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名1", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["男女指名1"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名2", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["男女指名2"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名3", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["男女指名3"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名4", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["男女指名4"].ToString())));
						lp.Add(Utility.SqlParameterCreate(new SqlParameter("男女指名5", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["男女指名5"].ToString())));

						lp.Add(Utility.SqlParameterCreate(new SqlParameter("グループ", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["グループ"].ToString())));

						//予約登録
						Utility.UpdateSQL(sb, lp);
						#endregion
					}
					#region WEB取込済みにする
					// Stamping 予約取得日時 and the host name on the web side takes the row out of the
					// "not yet fetched" set. Later runs then see it only through the same-day LIKE
					// clause.
					lp = new List<SqlParameter>();

					// This is built after the if block, so it runs both for inserted bookings and
					// for bookings that were already present.
					sb = new StringBuilder();
					// Unlike the local existence check, this update also filters by 店舗コード.
					sb.Append(@"
UPDATE
	予約テーブル
SET
    予約取得日時 = GETDATE(),
    ホスト名 = @ホスト名
WHERE
    店舗コード = @店舗コード AND
    予約コード = @予約コード
");
					// MachineName records the host that ran this import.
					lp.Add(Utility.SqlParameterCreate(new SqlParameter("ホスト名", SqlDbType.VarChar), Utility.DbNullChk(System.Environment.MachineName)));
					lp.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(g_ShopCode)));
					// The update is keyed on both the store and the booking code, matching the
					// store filter of the original select.
					lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約コード"].ToString())));
					// The web row is marked only after the local insert has returned. An exception
					// before this point leaves the row unmarked, so it is fetched again next run.
					Utility.UpdateSQL_WEB(sb, lp);
					#endregion
				}
				#endregion

				#region キャンセルテーブルへ登録
				// Replacing tbWEB drops the booking rows, and from here on it holds the web
				// deletion rows.
				tbWEB = new DataTable();
				lp = new List<SqlParameter>();

				sb = new StringBuilder();
				// Only three columns are read. 予約コード finds the local booking, 更新日時 gives the
				// cancellation timestamp, and 予約日 gives the renumbering prefix.
				sb.Append(@"
SELECT
	予約コード,
    更新日時,
    予約日
FROM
    WEB予約削除テーブル
WHERE
    (予約取得日時 IS NULL OR 予約コード LIKE @予約コード) AND
    店舗コード = @店舗コード
");
				// Cancellations are selected with the same rule as bookings: not yet fetched, or
				// coded for strDate's day. No 9000 filter or date cutoff is applied here.
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(strDate.Replace("/", "") + "%")));
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(g_ShopCode)));
				Utility.SelectSQL_WEB(sb, tbWEB, lp);

				// Rows are processed in select order. Any exception stops the loop, so the rows
				// after it wait for the next run while earlier rows keep their marks.
				for (int i = 0; i < tbWEB.Rows.Count; i++) {
					// The cancellation date and time are both derived from the web 更新日時. The time
					// is stored against the fixed base date 1900/01/01, so only its clock part
					// carries meaning. A 更新日時 that DateTime.Parse cannot read aborts the whole run
					// into the catch.
					String ymd = DateTime.Parse(tbWEB.Rows[i]["更新日時"].ToString()).ToString("yyyy/MM/dd");
					// Example: a 更新日時 whose clock part is 14:05:09 gives a time of "1900/01/01
					// 14:05:09", and ymd becomes its own day in yyyy/MM/dd. Both parses read the
					// same text, so they describe one instant.
					String time = "1900/01/01 " + DateTime.Parse(tbWEB.Rows[i]["更新日時"].ToString()).ToString("HH:mm:ss");
					tbTENPO = new DataTable();
					// lp2 and sb2 are used only for this local booking lookup.
					lp2 = new List<SqlParameter>();

					// SELECT * is used because nearly every column of the local booking is copied
					// into the cancellation row. The match is on the code alone, with no store
					// condition.
					sb2 = new StringBuilder();
					sb2.Append(" SELECT * FROM 予約テーブル WITH(NOLOCK) WHERE 予約コード = @予約コード ");
					// The web deletion row's code is used as-is. It is the same code the booking
					// import wrote locally.
					lp2.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約コード"].ToString())));
					Utility.SelectSQL(sb2, tbTENPO, lp2);
					// A web cancellation with no matching local booking is skipped and left
					// unmarked on the web side, so it is seen again on later runs.
					if (tbTENPO.Rows.Count > 0) {
						// 行ロックがかかるため処理を外に出す。
						Insert予約更新履歴テーブル(tbWEB.Rows[i]["予約コード"].ToString(), "2");

						lp3 = new List<SqlParameter>();
						sb3 = new StringBuilder();
						sb3.Append(" SELECT * FROM 予約キャンセルテーブル WITH(NOLOCK) WHERE 予約コード = @予約コード ");
						lp3.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約コード"].ToString())));
						Utility.SelectSQL(sb3, tbTENPO2, lp3);
						// All remaining work for this deletion row happens inside this branch:
						// renumbering, the cancellation insert, the local delete and the web mark.
						// When the branch is not taken, the local booking stays and the web row
						// stays unmarked.
						if (tbTENPO2.Rows.Count > 0) {
							#region 予約番号の切替え
							lp4 = new List<SqlParameter>();
							sb4 = new StringBuilder();
							// MAX on a text column compares text. For codes of equal length made
							// only of digits, that ordering is the same as numeric order.
							sb4.Append(" SELECT MAX(予約コード) AS 予約コード FROM 予約テーブル WITH(NOLOCK) WHERE 予約コード LIKE @予約コード ");
							// Characters 9–12 of the booking code are its four-digit sequence. The
							// new cancellation code is numbered within the same range, below 9000
							// for local codes and 9000 or above for web codes, as the original
							// booking.
							if (int.Parse(tbTENPO.Rows[0]["予約コード"].ToString().Substring(8, 4)) < 9000) {
								// Example: a cancelled booking whose code ends in 0042 is
								// renumbered among codes ending below 9000. One ending in 9042 is
								// renumbered among codes ending at 9000 or above.
								sb4.Append(" AND RIGHT(予約コード, 4) < 9000 ");
							}
							else {
								sb4.Append(" AND RIGHT(予約コード, 4) >= 9000 ");
							}
							// The LIKE prefix is the booking day as yyyyMMdd, taken from the web
							// deletion row's 予約日.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(DateTime.Parse(tbWEB.Rows[i]["予約日"].ToString()).ToString("yyyyMMdd") + "%")));
							// A fresh table keeps this MAX result from being mixed with the
							// earlier customer lookup held in tbTENPO4.
							tbTENPO4 = new DataTable();
							Utility.SelectSQL(sb4, tbTENPO4, lp4);

							String 予約コード = "";
							// MAX over no rows still returns one row holding NULL, which ToString
							// renders as empty text. The empty-text test is therefore what detects
							// a day with no codes in the range.
							if (tbTENPO4.Rows.Count > 0 && tbTENPO4.Rows[0]["予約コード"].ToString() != "") {
								// Keeps the first nine characters of the highest code and adds one
								// to the last three. For example, a maximum of "XXXXXXXX9041"
								// gives "XXXXXXXX9042". A last part of 999 would produce a
								// four-digit "1000".
								予約コード = tbTENPO4.Rows[0]["予約コード"].ToString().Substring(0, 9) + (int.Parse(tbTENPO4.Rows[0]["予約コード"].ToString().Substring(9, 3)) + 1).ToString("000");
							}
							else {
								// With no existing code for that day and range, numbering restarts
								// at 001 under the cancelled booking's own nine-character prefix.
								予約コード = tbTENPO.Rows[0]["予約コード"].ToString().Substring(0, 9) + "001";
							}

							// A fresh builder and list are used for the second query, and the
							// range condition is rebuilt from the same booking code.
							lp4 = new List<SqlParameter>();
							sb4 = new StringBuilder();
							// The same next-number calculation is run against the cancellation
							// table, because the new code must not clash with codes already there
							// either.
							sb4.Append(" SELECT MAX(予約コード) AS 予約コード FROM 予約キャンセルテーブル WITH(NOLOCK) WHERE 予約コード LIKE @予約コード ");
							// The range is decided again from the cancelled booking's own code, so
							// both MAX queries search the same range.
							if (int.Parse(tbTENPO.Rows[0]["予約コード"].ToString().Substring(8, 4)) < 9000) {
								sb4.Append(" AND RIGHT(予約コード, 4) < 9000 ");
							}
							else {
								sb4.Append(" AND RIGHT(予約コード, 4) >= 9000 ");
							}
							// The prefix is the same as in the first query. It comes from the web
							// deletion row's 予約日, while the fallback below takes its prefix from
							// the cancelled booking's code.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(DateTime.Parse(tbWEB.Rows[i]["予約日"].ToString()).ToString("yyyyMMdd") + "%")));
							tbTENPO4 = new DataTable();
							Utility.SelectSQL(sb4, tbTENPO4, lp4);

							String 予約コード2 = "";
							// The increment is the same as above: the first nine characters are
							// kept and the last three are increased by one. Example: a
							// cancellation-table maximum ending 9017 gives a candidate ending
							// 9018.
							if (tbTENPO4.Rows.Count > 0 && tbTENPO4.Rows[0]["予約コード"].ToString() != "") {
								予約コード2 = tbTENPO4.Rows[0]["予約コード"].ToString().Substring(0, 9) + (int.Parse(tbTENPO4.Rows[0]["予約コード"].ToString().Substring(9, 3)) + 1).ToString("000");
							}
							else {
								予約コード2 = tbTENPO.Rows[0]["予約コード"].ToString().Substring(0, 9) + "001";
							}

							// Both candidates are numeric strings of equal length, so comparing
							// them as long values picks the later one. The larger of the two is
							// used so the new code is free in both tables.
							if (long.Parse(予約コード) < long.Parse(予約コード2)) {
								// Example: the booking table gives a candidate ending 9042 and the
								// cancellation table one ending 9018. 9042 is larger and is kept;
								// had the second candidate been larger, it would replace the
								// first.
								予約コード = 予約コード2;
							}
							#endregion


							#region 登録
							// VALUES has an @ parameter for every column except WEB削除FLG, which is
							// fixed to '1' in the SQL text.
							lp4 = new List<SqlParameter>();
							sb4 = new StringBuilder();
							sb4.Append(@"
INSERT INTO
    予約キャンセルテーブル
(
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
    指名区分_sub5,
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
    Web予約区分,
    WEB削除FLG,
    予約施術,
    asmobi会員登録FLG,
    グループ,
    性別,
    キャンセル日,
    キャンセル時間
)
VALUES
(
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
    @指名区分_sub5,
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
    @Web予約区分,
    '1',
    @予約施術,
    @asmobi会員登録FLG,
    @グループ,
    @性別,
    @キャンセル日,
    @キャンセル時間
)
");
							// The cancellation row gets the newly numbered code, while every other
							// field is copied from the local booking row.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(予約コード)));
							// Spaces are removed from the customer code because the local column
							// may come back padded.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("顧客コード", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["顧客コード"].ToString().Replace(" ", ""))));
							// The fields come from the local booking row in tbTENPO, not from the
							// web deletion row. Any value changed locally after the import is what
							// the cancellation keeps.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("顧客名", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["顧客名"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約日", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約日"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約時間"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("受付日", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["受付日"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("受付時間", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["受付時間"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("来店時間", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["来店時間"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("開始時間", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["開始時間"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("終了時間", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["終了時間"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術コード"].ToString())));
							// The stylist and receptionist codes here are the local 従業者コード values
							// stored on the booking, not web 社員番号 values.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術者コード"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("受付者コード", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["受付者コード"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("新規区分", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["新規区分"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["指名区分"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約区分", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約区分"].ToString())));
							// The store code is taken from the local booking row, whereas the
							// booking insert used g_ShopCode.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["店舗コード"].ToString())));
							// 技術合計 and 商品合計 are not among the columns the import insert writes.
							// For imported bookings, they hold values that the import did not set.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術合計", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術合計"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("商品合計", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["商品合計"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("マス目", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["マス目"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("カナ名", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["カナ名"].ToString())));
							// The phone copied here is the locally stored value. For a booking
							// imported here with a key, that is the DeCrypt output.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("電話番号", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["電話番号"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("仮売上_FLG", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["仮売上_FLG"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約時間_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術コード_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術者コード_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["マス目_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("来店動機", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["来店動機"].ToString())));
							// お直しFLG is another column the import insert does not write.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("お直しFLG", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["お直しFLG"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("メモ", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["メモ"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約分数"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約分数_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約時間_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術コード_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術者コード_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["マス目_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約分数_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["指名区分_sub"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub2", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["指名区分_sub2"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約時間_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術コード_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術者コード_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["マス目_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約分数_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub3", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["指名区分_sub3"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約時間_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術コード_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術者コード_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["マス目_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約分数_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub4", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["指名区分_sub4"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約時間_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約時間_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術コード_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術コード_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("技術者コード_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["技術者コード_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("マス目_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["マス目_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約分数_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約分数_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("指名区分_sub5", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["指名区分_sub5"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("コメント", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["コメント"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("キャンセル待ちFLG", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["キャンセル待ちFLG"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("時間チェック対象", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["時間チェック対象"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_前", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_前"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_後", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_後"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub_前", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub_前"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub_後", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub_後"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2_前", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub2_前"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub2_後", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub2_後"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3_前", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub3_前"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub3_後", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub3_後"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4_前", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub4_前"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub4_後", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub4_後"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5_前", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub5_前"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("椅子コード_sub5_後", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["椅子コード_sub5_後"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("Web予約区分", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["Web予約区分"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約施術", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["予約施術"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("asmobi会員登録FLG", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["asmobi会員登録FLG"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("グループ", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["グループ"].ToString())));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("性別", SqlDbType.VarChar), Utility.DbNullChk(tbTENPO.Rows[0]["性別"].ToString())));
							// ymd and time, both taken from 更新日時, become the cancellation date and
							// time.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("キャンセル日", SqlDbType.VarChar), Utility.DbNullChk(ymd)));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("キャンセル時間", SqlDbType.VarChar), Utility.DbNullChk(time)));
							// The cancellation row is written before the booking is deleted, so a
							// failure between the two steps leaves the booking in place rather
							// than losing it.
							Utility.UpdateSQL(sb4, lp4);

							sb4 = new StringBuilder();
							lp4 = new List<SqlParameter>();
							tbTENPO4 = new DataTable();

							// The delete has no store condition, and it runs only after the
							// cancellation insert has returned.
							sb4.AppendLine(" DELETE FROM 予約テーブル WHERE 予約コード = @予約コード ");
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約コード"].ToString())));
							// The local booking is removed by its original code, not by the new
							// cancellation code.
							Utility.UpdateSQL(sb4, lp4);
							// Fresh objects are used for the web-side mark.
							sb4 = new StringBuilder();
							lp4 = new List<SqlParameter>();
							tbTENPO4 = new DataTable();

							sb4.AppendLine(@" 
UPDATE 
    WEB予約削除テーブル 
SET 
    予約取得日時 = GETDATE(), 
    ホスト名 = @ホスト名 
WHERE 
    店舗コード = @店舗コード AND 
    予約コード = @予約コード 
");
							// This mark records host and time in the same way as the booking mark
							// above.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("ホスト名", SqlDbType.VarChar), Utility.DbNullChk(System.Environment.MachineName)));
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(g_ShopCode)));
							// The mark uses the original code, matching the deletion row just
							// processed.
							lp4.Add(Utility.SqlParameterCreate(new SqlParameter("予約コード", SqlDbType.VarChar), Utility.DbNullChk(tbWEB.Rows[i]["予約コード"].ToString())));
							// The web deletion row is marked as fetched only after both local
							// steps have completed.
							Utility.UpdateSQL_WEB(sb4, lp4);
							#endregion
						}
					}
				}
				#endregion

				#region WEB側更新OK
				// Deletion rows that did not pass the branch above do not stop this reset. The
				// flag is cleared even while such rows remain unmarked on the web side.
				sb = new StringBuilder();
				lp = new List<SqlParameter>();
				tbWEB = new DataTable();

				// Resets the store's update flag on the web side, after both imports have run
				// without an exception.
				sb.AppendLine(@" 
UPDATE 
    WEB予約更新確認テーブル 
SET 
    更新FLG = '0',
    更新日  = GETDATE()
WHERE 
    店舗コード = @店舗コード
");
				// If the table has no row for this store, the update changes no rows.
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(g_ShopCode)));
				Utility.UpdateSQL_WEB(sb, lp);
				#endregion

				#region 処理中にする
				sb = new StringBuilder();
				lp = new List<SqlParameter>();
				tbWEB = new DataTable();

				// Records the processing start time for this store, keyed by store code in the ID
				// column.
				sb.AppendLine(@" 
UPDATE 
    処理中テーブル 
SET 
    開始日時 = GETDATE()
WHERE 
    [ID] = @店舗コード
");
				// If no row has this store code as its ID, no row changes here.
				lp.Add(Utility.SqlParameterCreate(new SqlParameter("店舗コード", SqlDbType.VarChar), Utility.DbNullChk(g_ShopCode)));
				Utility.UpdateSQL_WEB(sb, lp);
				#endregion

				// true means both loops and both status updates finished. It says nothing about
				// how many rows were handled, and an empty web result also returns true.
				return true;
			}
			catch (Exception e) {
				// Any failure anywhere in the run is logged and reported as false. Rows processed
				// before the failure keep their imported marks.
				Utility.ErrLog(e.ToString());
				// false does not tell the caller which step failed, and the logged exception text
				// is the only detail recorded.
				return false;
			}
		}
	}
}
