' Builds Oracle SQL strings for sales summary figures (tax-free high-value sales, discounts,
' subtotal discounts, lost and valid points), runs each through FncDATA_Get into a shared work
' DataTable, and on success passes that table to a merge routine for the main data.
' FncSql_Where_Set builds the common WHERE clause from company, store range, register range and
' date range. It also rewrites the store search globals, which FncSql_Where_Set_P later reads, so
' the order of calls matters. gFrmプリント範囲_Out handles the range frame's button codes: it validates
' the input, runs the print processing, and then previews, prints, writes a PDF or writes a CSV,
' but only when records were found.
Option Strict Off
Option Explicit On

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.SectionReportModel
Imports GrapeCity.ActiveReports.Extensibility
Imports GrapeCity.ActiveReports.Design

Partial Public Class mFrmH2162MTE
	Inherits System.Windows.Forms.Form

	
	'2010/6/7 add start --------------------------------------------------------------------
	'2010/6/7 add end ----------------------------------------------------------------------------------------------------------------

	'=====================================================================================
	'機能     : FncTaxFree_Data_Get
	'返り値   : True   --> 取得成功,  False  --> 取得失敗
	'機能     : データ取得
	'備考     : 
	'----------------------------------------------------------------------
	'変更履歴 :
	'日  付   : ( 20100812 )
	'変更理由 : 消費税免除不対応の為修正
	'=====================================================================================
	Private Function FncTaxFree_Data_Get() As Boolean
		' Returns True unless FncDATA_Get reports a failure. Rows reach
		' subdtbDataT_To_dtbMain_Syori only through gdtbWorkT.
		Dim strSQL As String
		FncTaxFree_Data_Get = True

		'データ取得のＳＱＬ作成

		strSQL = ""
		'消費税免除対応
		If gintTaxFree = 1 Then
			'消費税免除高額対応
			strSQL = strSQL & " SELECT   "
			' Rows are grouped per store and register, and NVL turns null keys into 0. The
			' constant TYPE (95, 96 or 97) marks which branch produced each row, so rows with the
			' same store and register stay distinguishable after UNION ALL.
			strSQL = strSQL & "      NVL(A.TENPO,0) AS GTENPO "
			strSQL = strSQL & "     ,NVL(A.REGNO,0) AS GREGNO "
			strSQL = strSQL & "     ,95             AS TYPE "		'消費内税免除高額
			strSQL = strSQL & "     ,SUM(NVL(A.DATA1,0)) AS DATA1 "	'客数
			strSQL = strSQL & "     ,SUM(NVL(A.DATA3,0)) AS DATA3 "	'消費税（３％対象金額）
			strSQL = strSQL & "     ,SUM(NVL(A.DATA9,0)) AS DATA9 "	'消費内税免除高額税額（返金分）
			strSQL = strSQL & "FROM  URTZT A   "
			' FncSql_Where_Set returns text starting with " WHERE", so every extra filter is
			' appended with AND. Each call also resets the store search globals from the form.
			strSQL = strSQL & FncSql_Where_Set() & "  AND A.DELDATE = 0 "
			strSQL = strSQL & "AND A.KUBN  IN( 1,2 ) "
			strSQL = strSQL & "AND A.DKUBN  = 82 "
			strSQL = strSQL & " GROUP BY A.TENPO , A.REGNO "

			'登録区分がビットで立っているもの
			If gintTaxFreeVal2 > 0 Then

				'消費税免除対応（訂正基本）
				strSQL = strSQL & " UNION ALL "
				' UNION ALL keeps every branch's rows, so a receipt that matches the base query
				' and a correction branch is counted under both TYPE 95 and TYPE 96 or 97.
				strSQL = strSQL & " SELECT   "
				strSQL = strSQL & "      NVL(A.TENPO,0) AS GTENPO "
				strSQL = strSQL & "     ,NVL(A.REGNO,0) AS GREGNO "
				strSQL = strSQL & "     ,96             AS TYPE "		'消費内税免除高額訂正基本
				strSQL = strSQL & "     ,SUM(NVL(A.DATA1,0)) AS DATA1 "	'客数
				strSQL = strSQL & "     ,SUM(NVL(A.DATA3,0)) AS DATA3 "	'消費税（３％対象金額）
				strSQL = strSQL & "     ,SUM(NVL(A.DATA9,0)) AS DATA9 "	'消費内税免除高額税額（返金分）
				strSQL = strSQL & "FROM  URTZT A   "
				strSQL = strSQL & FncSql_Where_Set() & "  AND A.DELDATE = 0 "
				strSQL = strSQL & "AND A.KUBN  IN( 1,2 ) "
				strSQL = strSQL & "AND A.DKUBN  = 82 "
				' EXISTS keeps only DKUBN 82 rows whose receipt has a non-deleted DKUBN 1 row. The
				' receipt is matched on company, date, store, register, KUBN and DENP.
				strSQL = strSQL & "   AND EXISTS (  "
				strSQL = strSQL & "     SELECT "
				strSQL = strSQL & "       *  "
				strSQL = strSQL & "     FROM "
				strSQL = strSQL & "       URTZT B  "
				strSQL = strSQL & "     WHERE "
				strSQL = strSQL & "       A.KAISYA = B.KAISYA  "
				strSQL = strSQL & "       AND A.S_DATE = B.S_DATE  "
				strSQL = strSQL & "       AND A.TENPO = B.TENPO  "
				strSQL = strSQL & "       AND A.REGNO = B.REGNO  "
				strSQL = strSQL & "       AND A.KUBN = B.KUBN  "
				strSQL = strSQL & "       AND A.DENP = B.DENP  "
				strSQL = strSQL & "       AND B.DKUBN = 1 "
				strSQL = strSQL & "       AND B.DELDATE = 0 "
				strSQL = strSQL & "   ) "
				strSQL = strSQL & " GROUP BY A.TENPO , A.REGNO "

				'消費税免除対応（訂正追加）
				strSQL = strSQL & " UNION ALL "
				strSQL = strSQL & " SELECT   "
				strSQL = strSQL & "      NVL(A.TENPO,0) AS GTENPO "
				strSQL = strSQL & "     ,NVL(A.REGNO,0) AS GREGNO "
				strSQL = strSQL & "     ,97             AS TYPE "	'消費内税免除高額訂正追加
				strSQL = strSQL & "     ,SUM(NVL(A.DATA1,0)) AS DATA1 "	'客数
				strSQL = strSQL & "     ,SUM(NVL(A.DATA3,0)) AS DATA3 "	'消費税（３％対象金額）
				strSQL = strSQL & "     ,SUM(NVL(A.DATA9,0)) AS DATA9 "	'消費内税免除高額税額（返金分）
				strSQL = strSQL & "FROM  URTZT A   "
				strSQL = strSQL & FncSql_Where_Set() & "  AND A.DELDATE = 0 "
				strSQL = strSQL & "AND A.KUBN  IN( 1,2 ) "
				strSQL = strSQL & "AND A.DKUBN  = 82 "
				strSQL = strSQL & "   AND EXISTS (  "
				strSQL = strSQL & "     SELECT "
				strSQL = strSQL & "       *  "
				strSQL = strSQL & "     FROM "
				strSQL = strSQL & "       URTZT B  "
				strSQL = strSQL & "     WHERE "
				strSQL = strSQL & "       A.KAISYA = B.KAISYA  "
				strSQL = strSQL & "       AND A.S_DATE = B.S_DATE  "
				strSQL = strSQL & "       AND A.TENPO = B.TENPO  "
				strSQL = strSQL & "       AND A.REGNO = B.REGNO  "
				strSQL = strSQL & "       AND A.KUBN = B.KUBN  "
				strSQL = strSQL & "       AND A.DENP = B.DENP  "
				' The numeric setting is concatenated as the DKUBN to match. For example, a value
				' of 5 makes TYPE 97 sum DKUBN 82 rows whose receipt also has a live DKUBN 5 row.
				strSQL = strSQL & "       AND B.DKUBN = " & gintTaxFreeVal2
				strSQL = strSQL & "       AND B.DELDATE = 0 "
				strSQL = strSQL & "   ) "
				strSQL = strSQL & " GROUP BY A.TENPO , A.REGNO "

			End If

		End If

		' The merge runs only after a successful load. On failure the function returns False and
		' gdtbWorkT is not merged.
		If FncDATA_Get(strSQL, gdtbWorkT) Then
			'取得は成功したら
			Call subdtbDataT_To_dtbMain_Syori()
		Else
			FncTaxFree_Data_Get = False
		End If
		

	End Function


	'=====================================================================================
	'機能     : FncNebik_Data_Get
	'返り値   : True   --> 取得成功,  False  --> 取得失敗
	'機能     : 値引のデータを集計する
	'備考     : 
	'----------------------------------------------------------------------
	'変更履歴 :
	'日  付   : ( 20090608 )
	'変更理由 : 第２レベルの（値引コード）を集計する
	'日  付   : ( 20110916 )
	'変更理由 : NEBKSが必ず0しか入っていない状態でSKEIANBNに値が入っているデータがある
	'=====================================================================================

	Private Function FncNebik_Data_Get() As Boolean
		Dim strSQL As String
		FncNebik_Data_Get = True

		'データ取得のＳＱＬ作成

		strSQL = ""

        ' Groups discount rows per store, register and discount class NKUBN. The net discount is
        ' the NEBKS total minus the SKEIANBN total.
        strSQL = strSQL & " SELECT "
        strSQL = strSQL & "       NVL(A.TENPO,0) AS GTENPO  "
        strSQL = strSQL & "      ,NVL(A.REGNO,0) AS GREGNO  "
        strSQL = strSQL & "      ,NVL(A.NKUBN,0) AS GNKUBN  "
        strSQL = strSQL & "      ,+SUM(NVL(A.NEBKS   ,0)) "
        strSQL = strSQL & "       -SUM(NVL(A.SKEIANBN,0))  AS NEBIK "
        ' Each row with a positive NEBKS counts as -1 and every other row counts as +1. A null
        ' NEBKS fails the comparison and so falls to the else branch. Example: three rows with
        ' NEBKS 100, 0 and null give -1+1+1 = 1.
        strSQL = strSQL & "      , SUM( case when A.NEBKS > 0 then -1 else 1 end ) AS KAISU "
        strSQL = strSQL & " FROM  URTZM A "

		strSQL = strSQL & FncSql_Where_Set()
		strSQL = strSQL & " AND A.DELDATE = 0 "
		' Only MKUBN 0 or 1, NKUBN 1 to 5 and KUBN below 90 are summed. Rows outside these ranges
		' never reach gdtbWorkN.
		strSQL = strSQL & " AND A.MKUBN IN ( 0 , 1 ) "
		strSQL = strSQL & " AND A.NKUBN BETWEEN 1 AND 5 "
		strSQL = strSQL & " AND A.KUBN < 90 "
		strSQL = strSQL & " GROUP BY A.TENPO , A.REGNO , A.NKUBN  "

		'SQLは実行に成功したら
		If FncDATA_Get(strSQL, gdtbWorkN) Then
			' gdtbWorkN is merged only on success. Unlike the other work tables, it is not cleared
			' here afterwards.
			Call subdtbDataN_To_dtbMain_Syori()
		Else
			FncNebik_Data_Get = False
		End If

	End Function


	'=====================================================================================
	'機能     :FncTotalNebik_Data_Get
	'返り値   : True   --> 取得成功,  False  --> 取得失敗
	'機能     : 小計別値引科目のデータを収集する
	'備考     : 引数： 
	'変更履歴 :
	'日付   ：( 200060125 )
	'変更理由 : 値引科目の収集の際に、値引券以外をカウントしてしまう為、修正
	'         ： （値引券の場合のみカウントする）
	'=====================================================================================
	Private Function FncTotalNebik_Data_Get() As Boolean
		' gdtbWorkTN is cleared before the query and again after the merge, so its rows exist only
		' while subdtbDataTN_To_dtbMain_Syori runs.
		Dim strSQL As String
		FncTotalNebik_Data_Get = True

		'データ取得のＳＱＬ作成

		strSQL = ""

		'初期化
		gdtbWorkTN.Clear()

		' Two grouped branches share the key store, register and DATA5. KUBN 1 or 12 rows give a
		' positive COUNT, and KUBN 2 or 11 rows give a negated COUNT. DATA6 is summed without a
		' sign change in both branches.
		strSQL = strSQL & " SELECT  "
		strSQL = strSQL & "       Coalesce(A.TENPO   ,0)   AS GTENPO "
		strSQL = strSQL & "      ,Coalesce(A.REGNO   ,0)   AS GREGNO "
		strSQL = strSQL & "      ,Coalesce(A.DATA5   ,0)   AS GDATA5 "
		strSQL = strSQL & "      ,COUNT(*)                 AS COUNT "
		strSQL = strSQL & "      ,SUM(Coalesce(A.DATA6,0)) AS DATA6 "
		strSQL = strSQL & " FROM  URTZT A "

		'販計商品売上（合計前の一番最後のレコード）
		strSQL = strSQL & FncSql_Where_Set() & " AND A.KUBN IN ( 1 ,12 )"
		' Only rows with a positive DATA5 and DKUBN 0 take part. Rows without a DATA5 value are
		' therefore excluded, although the select list applies Coalesce to it.
		strSQL = strSQL & " AND A.DATA5 > 0 "
		strSQL = strSQL & " AND A.DKUBN = 0 "
		strSQL = strSQL & " GROUP BY A.TENPO , A.REGNO , A.DATA5 "

		'販計商品売上（合計前の一番最後のレコード）
		strSQL = strSQL & " UNION ALL "
		strSQL = strSQL & " SELECT  "
		strSQL = strSQL & "       Coalesce(A.TENPO   ,0)   AS GTENPO "
		strSQL = strSQL & "      ,Coalesce(A.REGNO   ,0)   AS GREGNO "
		strSQL = strSQL & "      ,Coalesce(A.DATA5   ,0)   AS GDATA5 "
		' Example: for one store, register and DATA5, four KUBN 1 rows and one KUBN 2 row give two
		' result rows, with COUNT 4 and COUNT -1.
		strSQL = strSQL & "      ,COUNT(*) * -1            AS COUNT "
		strSQL = strSQL & "      ,SUM(Coalesce(A.DATA6,0)) AS DATA6 "
		strSQL = strSQL & " FROM  URTZT A "

		strSQL = strSQL & FncSql_Where_Set() & " AND A.KUBN IN ( 2 ,11 )"
		strSQL = strSQL & " AND A.DATA5 > 0 "
		strSQL = strSQL & " AND A.DKUBN = 0 "
		strSQL = strSQL & " GROUP BY A.TENPO , A.REGNO , A.DATA5 "


		'SQLは実行に成功したら
		If FncDATA_Get(strSQL, gdtbWorkTN) Then
			' Runs only after a successful load. The Clear that follows runs in both outcomes.
			Call subdtbDataTN_To_dtbMain_Syori()
		Else
			FncTotalNebik_Data_Get = False
		End If

		'初期化
		gdtbWorkTN.Clear()

	End Function

	'=====================================================================================
	'機能     : FncSql_Where_Set
	'返り値   : 抽出条件のWHERE句
	'機能     : 抽出条件のWHERE句を作成する
	'変更履歴 :
	'日付   ：( 2010125 )
	'=====================================================================================
	Private Function FncSql_Where_Set() As String
		' The returned text always starts with " WHERE A.KAISYA = ..." and always ends with a date
		' condition. Store and register conditions are added only when their item flags are 1.
		Dim strReturn As String
		strReturn = ""
		'編集対象データの抽出を行う
		glngSearchFromTenpo = gFrmプリント範囲.txt店舗From.Text
		' The store globals are loaded from the form text boxes on every call, and Option Strict
		' Off lets the text convert implicitly. FncSql_Where_Set_P relies on these values later.
		glngSearchToTenpo = gFrmプリント範囲.txt店舗To.Text

		strReturn = " WHERE A.KAISYA = " & gintIni会社

		'店舗
		If gudt項目Data(1).mintFlag = 1 Then
			'プログラム内住所設定 ３/31 ADD START
			If gintIni処理店舗 = 99999 Then
				'0000,9999の場合は店舗指定してない 2006/11/7
				If (CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999) Then
				Else
					' When the processing store is 99999, the form range is kept as it stands.
					' Both branches of the inner If leave the globals at the form values.
					glngSearchFromTenpo = gFrmプリント範囲.txt店舗From.Text
					glngSearchToTenpo = gFrmプリント範囲.txt店舗To.Text
				End If
			Else  '選択した住所範囲店舗でスタートした場合はその店舗のみ集計を行う
				' Any other processing store forces a single-store search, which produces "AND
				' A.TENPO = " followed by that store.
				glngSearchFromTenpo = gintIni処理店舗
				glngSearchToTenpo = gintIni処理店舗
			End If

			' Exactly 0 to 99999 adds no store condition. Equal bounds give an equality test, for
			' example "A.TENPO = 5". Any other range gives BETWEEN, for example "BETWEEN 1 AND
			' 10".
			If (glngSearchFromTenpo = 0 And glngSearchToTenpo = 99999) Then
			ElseIf (glngSearchFromTenpo = glngSearchToTenpo) Then
				strReturn = strReturn & "  AND  A.TENPO = " & glngSearchFromTenpo
			Else
				strReturn = strReturn & "  AND  A.TENPO BETWEEN " & glngSearchFromTenpo & " AND " & glngSearchToTenpo
			End If
		End If

		'レジ
        If gudt項目Data(15).mintFlag = 1 Then
			' Registers are filtered only when item 15 is flagged. A range of 0 to 9999 means all
			' registers and adds nothing.
			glngSearchFromRegno = gFrmプリント範囲.txtレジFrom.Text
			glngSearchToRegno = gFrmプリント範囲.txtレジTo.Text
			If (glngSearchFromRegno = 0 And glngSearchToRegno = 9999) Then
			ElseIf (glngSearchFromRegno = glngSearchToRegno) Then
				strReturn = strReturn & "  AND  A.REGNO = " & glngSearchFromRegno
			Else
				strReturn = strReturn & "  AND  A.REGNO BETWEEN " & glngSearchFromRegno & " AND " & glngSearchToRegno
			End If
		End If
		'日付
		If glngSearchFromS_date = glngSearchToS_date Then
			' The date bounds come from globals that are not set here. Equal bounds produce an
			' equality test, and different bounds produce BETWEEN.
			strReturn = strReturn & "  AND  A.S_DATE = " & glngSearchFromS_date
		Else
			strReturn = strReturn & "  AND  A.S_DATE BETWEEN " & glngSearchFromS_date & " AND " & glngSearchToS_date
		End If

		FncSql_Where_Set = strReturn

	End Function

	''' <summary>
	''' Builds a fixed filter for KUBN 28, DKUBN 28 and register 8888 on the single date intDate.
	''' The store range comes from the globals last written by FncSql_Where_Set, so that function
	''' must have run first.
	''' </summary>
	Private Function FncSql_Where_Set_P(ByVal intDate As Integer) As String
		Dim strReturn As String
		strReturn = ""
		'編集対象データの抽出を行う
		strReturn = strReturn & " WHERE A.KAISYA = " & gintIni会社 & "  AND A.DELDATE = 0 "
		strReturn = strReturn & " AND A.KUBN  = 28 "
		strReturn = strReturn & " AND A.DKUBN = 28 "
		'店舗
		If (glngSearchFromTenpo = 0 And glngSearchToTenpo >= 99999) Then
		ElseIf (glngSearchFromTenpo = glngSearchToTenpo) Then
			strReturn = strReturn & "  AND  A.TENPO = " & glngSearchFromTenpo
		Else
			strReturn = strReturn & "  AND  A.TENPO BETWEEN " & glngSearchFromTenpo & " AND " & glngSearchToTenpo
		End If
		strReturn = strReturn & "  AND  A.REGNO = 8888 "
		'日付
		strReturn = strReturn & "  AND  A.S_DATE = " & intDate


		FncSql_Where_Set_P = strReturn
	End Function

	'=====================================================================================
	'機能     : fncGetPoint_LOSE
	'返り値   : True   --> 取得成功,  False  --> 取得失敗
	'機能     : 失効ポイントのデータを収集する
	'備考     : 引数：
	'変更履歴 :
	'日付     : ( 2017/08/15 )
	'変更理由 : 採算分はKMF_POINT_HISTから取得する
	'=====================================================================================
	Private Function fncGetPoint_LOSE() As Boolean
		Dim strSQL As String
		fncGetPoint_LOSE = True
		'データ取得のＳＱＬ作成
		strSQL = ""
		' Produces one total row with the fixed keys store 9999, register 999 and TYPE 600.
		' COALESCE returns 0 when no rows match, so the merge always receives a numeric value.
		strSQL = "   SELECT " & vbCrLf
		strSQL &= "           9999   AS GTENPO " & vbCrLf
		strSQL &= "          ,999    AS GREGNO " & vbCrLf
		strSQL &= "          ,600    AS TYPE " & vbCrLf
		strSQL &= "          ,COALESCE(SUM(POINT_LOSE   ),0) AS POINT_LOSE" & vbCrLf
		strSQL &= "  FROM   " & vbCrLf
		strSQL &= "           KMF_POINT_HIST A" & vbCrLf
		strSQL &= "  WHERE  " & vbCrLf
		strSQL &= "           KAISYA = " & gintIni会社.ToString() & vbCrLf
		strSQL &= "      AND  KUBN = 1 " & vbCrLf
		strSQL &= "      AND  DELDATE = 0 " & vbCrLf
		' Only company, KUBN 1, deletion and the date range are applied. The form's store and
		' register ranges have no effect on this total.
		strSQL &= "      AND  S_DATE BETWEEN " & glngSearchFromS_date & " AND " & glngSearchToS_date & vbCrLf
		'SQLは実行に成功したら
		If FncDATA_Get(strSQL, gdtbWorkPH) Then
			' gdtbWorkPH is shared with fncGetPoint_VALID, and it is cleared after each merge so
			' the TYPE 600 row cannot reach the next call.
			Call subdtbDataPH_To_dtbMain_Syori()
		Else
			fncGetPoint_LOSE = False
		End If
		'初期化
		gdtbWorkPH.Clear()
	End Function

	'=====================================================================================
	'機能     : fncGetPoint_VALID
	'返り値   : True   --> 取得成功,  False  --> 取得失敗
	'機能     : 有効ポイントのデータを収集する
	'備考     : 引数：
	'変更履歴 :
	'日付     : ( 2017/08/042 )
	'変更理由 : 商協金の変動率により計算するために値を変更
	'=====================================================================================
	Private Function fncGetPoint_VALID() As Boolean
		Dim strSQL As String
		fncGetPoint_VALID = True

		'データ取得のＳＱＬ作成

		strSQL = ""
		' Sums POINT_VALID from the KUBN 2 rows of the latest date on or before the end of the
		' search range. Example: rows exist for 20170801 and 20170815, and the end date is
		' 20170810, so the 20170801 rows are used.
		strSQL &= " SELECT  "
		strSQL &= "           9999   AS GTENPO " & vbCrLf
		strSQL &= "          ,999    AS GREGNO " & vbCrLf
		strSQL &= "          ,601    AS TYPE " & vbCrLf
		strSQL &= "          ,COALESCE(SUM(POINT_VALID),0) AS POINT_VALID" & vbCrLf
		strSQL &= " FROM "
		strSQL &= "           KMF_POINT_HIST A" & vbCrLf
		strSQL &= "           INNER JOIN (" & vbCrLf
		strSQL &= "             SELECT MAX(S_DATE) AS S_DATE " & vbCrLf
		strSQL &= "             FROM KMF_POINT_HIST" & vbCrLf
		strSQL &= "             WHERE KAISYA= " & gintIni会社.ToString() & " AND DELDATE=0 AND KUBN=2" & vbCrLf
		strSQL &= "                    AND  S_DATE <= " & glngSearchToS_date & vbCrLf
		' When no date qualifies, MAX returns null, the join matches nothing, and COALESCE yields
		' 0.
		strSQL &= "           ) B ON (A.S_DATE = B.S_DATE)" & vbCrLf
		strSQL &= "           WHERE KAISYA= " & gintIni会社.ToString() & " AND DELDATE=0 AND KUBN=2" & vbCrLf


		'SQLは実行に成功したら

		If FncDATA_Get(strSQL, gdtbWorkPH) Then
			' The result is tagged TYPE 601 with the same fixed store and register as the
			' lost-points row. Both rows go through the same merge routine, one call at a time.
			Call subdtbDataPH_To_dtbMain_Syori()
		Else
			fncGetPoint_VALID = False
		End If

		'初期化
		gdtbWorkPH.Clear()

	End Function


	'=====================================================================================
	'機能     : FncDATA_Get 
	'返り値   : True   --> 取得成功,  False  --> 取得失敗
	'機能     : データ選択ＳＱＬ文を発行してデータを取得しデータセットに持つ
	'備考     : 引数： strSQL  -I   データ取得するＳＱＬ文が入る
	'         : 引数： dtbTable-O   取得データをデータテーブルに設定
	'=====================================================================================
	Private Function FncDATA_Get(ByVal strSQL As String, ByRef dtbTable As DataTable) As Boolean
		' Runs strSQL on the shared command mcmdMate over mcnnMate and loads all rows into
		' dtbTable. Returns False after logging the program ID and the SQL text.
		Dim dtrReader As Oracle.DataAccess.Client.OracleDataReader   'DBｱｸｾｽ用

		FncDATA_Get = True

		dtrReader = Nothing                 'ﾃﾞｰﾀﾘｰﾀﾞｰ開放

		Try
			With mcmdMate
				.CommandText = strSQL
				.Connection = mcnnMate
			End With

			' If ExecuteReader throws, the Clear below is skipped and dtbTable keeps its earlier
			' rows, even though False is returned.
			dtrReader = mcmdMate.ExecuteReader

			' Clearing first keeps a previous query's rows from mixing with this result.
			dtbTable.Clear()
			'2011/06/08 add start -----------------------------------------------------------------------------------------------
			dtbTable.Load(dtrReader, LoadOption.PreserveChanges)


			'2011/06/08 add end -------------------------------------------------------------------------------------------------

		Catch ex As System.Exception
			Call gobjCommDB.psbログ出力ERR("," & gstrPGMID, strSQL, Nothing)
			FncDATA_Get = False
		End Try

		' The reader is closed in both the success path and the failure path, which frees the
		' shared command for the next query.
		If dtrReader IsNot Nothing Then
			dtrReader.Close()
		End If

	End Function

	'=====================================================================================
	'機能     :　範囲指定フレームを使用してのボタンイベント
	'返り値   : 
	'機能     : 
	'備考     : 
	'=====================================================================================
	Private Sub gFrmプリント範囲_Out(ByVal e As Int32)
		' e is the button code raised by the range frame. frmPrint is created up front and shown
		' only by the preview, print and PDF cases.
		Dim frmPrint As New mFrmRptPrint
		Dim rtn As Integer
		With gFrmプリント範囲
			' Resets the progress bar and clears the message area before any action.
			.CntFP.mcntFPintPbar(1) = 0
			.CntFP.cntsubFP_Disp(6)
			.CntFP.mcntFPstrMsg = ""
			.CntFP.cntsubFP_Disp(5)

			' Holds 0 when none of the six radio buttons is checked, otherwise 1 to 6. The value
			' is set before any case runs.
			gintRbnFlag2 = 0
			If gFrmプリント範囲.rbn2_1.Checked = True Then
				gintRbnFlag2 = 1
			ElseIf gFrmプリント範囲.rbn2_2.Checked = True Then
				gintRbnFlag2 = 2
			ElseIf gFrmプリント範囲.rbn2_3.Checked = True Then
				gintRbnFlag2 = 3
	        ElseIf gFrmプリント範囲.rbn2_4.Checked = True Then
	            gintRbnFlag2 = 4
			ElseIf gFrmプリント範囲.rbn2_5.Checked = True Then
				gintRbnFlag2 = 5
			ElseIf gFrmプリント範囲.rbn2_6.Checked = True Then
				gintRbnFlag2 = 6
			End If

			Select Case e

				Case 17
					' The settings dialog runs modally, and the frame display is refreshed
					' afterwards.
					Dim frmI As New FrmH2162MTE_設定
					frmI.ShowDialog()
					frmI = Nothing
					Call .CntFP.cntsubFP_Disp(1)

				Case 1 '閉じる
					' The staff code is copied back from the frame before both forms close.
					glngIni担当者 = .glngIni担当者
					.Close()
					Me.Close()

				Case 5 'プレビュー
					' Preview, print, PDF and CSV follow the same sequence: check the conditions,
					' run the print processing, then act only when mdecRec_Cnt is above 0.
					If fnc実行条件チェック() Then

						Call subプリント実行処理()

						If mdecRec_Cnt > 0 Then
							'プレビュー表示
							gintPrintType = 1
							frmPrint.ShowDialog()
							frmPrint = Nothing
						End If
					End If

				Case 6 'プリント
					If fnc実行条件チェック() Then

						Call subプリント実行処理()

						If mdecRec_Cnt > 0 Then
							'印刷
							With gobjCommDB
								' Message 24 is shown before printing and message 25 after the
								' print dialog closes.
								If .FncGET_MSG(24, 24) Then
									gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
								End If
							End With
							gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
							Call gFrmプリント範囲.CntFP.Refresh()

							gintPrintType = 2
							frmPrint.ShowDialog()
							frmPrint = Nothing

							With gobjCommDB
								If .FncGET_MSG(25, 25) Then
									gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
								End If
							End With
							gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
							Call gFrmプリント範囲.CntFP.Refresh()
						End If
					End If

				Case 7 'PDFファイル出力
					If fnc実行条件チェック() Then

						Call subプリント実行処理()

						If mdecRec_Cnt > 0 Then
							'PDF出力
							With gobjCommDB
								If .FncGET_MSG(28, 28) Then
									gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
								End If
							End With
							gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
							' The report form is shown only when fncPDFFile_Out returns status 0.
							' A cancel or error leaves the message set by that function.
							rtn = fncPDFFile_Out()
							If rtn = 0 Then
								gintPrintType = 3
			                    frmPrint.ShowDialog()
			                    frmPrint = Nothing
							End If
		                Else
							' When no records are found for PDF or CSV, the message area is
							' cleared. Preview and print leave it unchanged in that case.
							.CntFP.mcntFPstrMsg = ""
							.CntFP.cntsubFP_Disp(5)
						End If
					End If

				Case 8 'ＣＳＶ書出し
					If fnc実行条件チェック() Then

						Call subプリント実行処理()

						If mdecRec_Cnt > 0 Then
							Call subＣＳＶ書出処理()
						Else
							.CntFP.mcntFPstrMsg = ""
							.CntFP.cntsubFP_Disp(5)
						End If
					End If
			End Select
		End With
	End Sub

	''' <summary>
	''' Returns False and shows message 17 when the frame's error flag is on or none of the three
	''' checkboxes is ticked. The error-flag check comes first.
	''' </summary>
	Private Function fnc実行条件チェック() As Boolean
		fnc実行条件チェック = True
		With gFrmプリント範囲

			If .mblnERR_On = True Then
				With gobjCommDB
					If .FncGET_MSG(17, 17) Then
						gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
					End If
				End With
				.CntFP.cntsubFP_Disp(5)
				fnc実行条件チェック = False
				Exit Function
			End If

			If .chk1_1.Checked = False And .chk1_2.Checked = False And .chk1_3.Checked = False Then
				With gobjCommDB
					If .FncGET_MSG(17, 17) Then
						gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
					End If
				End With
				.CntFP.cntsubFP_Disp(5)
				fnc実行条件チェック = False
				Exit Function
			End If

		End With
	End Function

	'=====================================================================================
	'機能     :PDF出力
	'返り値   : 2 = CSV書出し中でエラー
	'機能     : PDFファイル作成
	'備考     : 
	'=====================================================================================
	Private Function fncPDFFile_Out() As Integer
		Dim intRtn As Integer

		'PDFファイル出力
		gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
		gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
		gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
		gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
		gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
		' The shared CSV writer is reused for the PDF. Its title, path, name and filter properties
		' must all be set before pfcCSV_Write_Main runs.
		Call gobjCommDB.pfcCSV_Write_Main()

		intRtn = gobjCommDB.mintCSV_Write_Status

		' Status 0 shows message 29, status 1 shows Msg21, status 2 shows message 23, and any
		' other status shows Msg20. The same value is returned so the caller knows whether to open
		' the report.
		Select Case intRtn
			Case 0
				With gobjCommDB
					If .FncGET_MSG(29, 29) Then
						gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
					End If
				End With
				gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
			Case 1
				With gobjCommDB
					If .FncGET_MSG(MsgKbn.Msg21, MsgKbn.Msg21) Then
						gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
					End If
					gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
				End With
			Case 2
				With gobjCommDB
					If .FncGET_MSG(23, 23) Then
						gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
					End If
					gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
				End With
			Case Else
				With gobjCommDB
					If .FncGET_MSG(MsgKbn.Msg20, MsgKbn.Msg20) Then
						gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
					End If
					gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
				End With
		End Select

		Return intRtn
	End Function

	'=====================================================================================
	'機能     : XML用の構造体の宣言
	'返り値   : なし
	'機能     : XmlSaveメソッドの引数として用いる
	'備考     : なし
	'------------------------------------------------------------------------------------------------
	'変更履歴 ：
	'２００９／７／２２ 変更 表示数２００に伴うタイトルヘッダーＡ～Ｄの拡張に伴う修正
	'=====================================================================================
	Public Structure XmlData
		''' <summary>
		''' Every member is a String, so numeric or flag settings must be converted to text before
		''' they are stored.
		''' </summary>
		Dim Xml名称 As String
		Dim Xmlタイトル As String

		Dim Xml店舗 As String
		Dim Xml年月 As String
		Dim Xml日付 As String
		Dim Xml大分類 As String
		Dim Xml分類 As String
		Dim Xml部門 As String
		Dim Xml仕入先 As String
		Dim Xmlメーカー As String
		Dim Xml商品 As String
		Dim Xml得意先 As String
		Dim Xml担当者 As String

		Dim Xmlクラス As String
		Dim Xml委託 As String
		Dim Xmlレポート As String
		Dim Xmlレジ As String

		Dim Xmlチェック1 As String
		Dim Xmlチェック2 As String
		Dim Xmlラジオ1 As String
		Dim Xmlラジオ2 As String

		Dim Xml帳票ヘッダーA As String
		Dim Xml帳票ヘッダーB As String
		Dim Xml帳票ヘッダーC As String
		Dim Xml帳票ヘッダーD As String
		Dim Xmlプリンター As String
	End Structure

End Class
