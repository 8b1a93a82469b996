' Collects the data for a print run from the range-selection form and leaves it sorted in
' gdtbMain. The main routine first copies the form's checkboxes and text boxes into shared globals
' and clears the work tables. It then sets up gobj日付管理 to compute period bounds, loads
' register-master rows, and caches caption names. After that it runs a chain of fetch functions,
' each gated on the previous one succeeding. FncUriage_Data_Get builds one six-branch UNION ALL
' query over URTZT, each branch filtered by FncSql_Where_Set. It loads the result into gdtbWorkU
' and merges it into gdtbMain through subdtbDataU_To_dtbMain_Syori. Progress is reported through
' CntFP: mcntFPintPbar(0) holds the step total, mcntFPintPbar(1) holds the current step,
' cntsubFP_Disp(6) redraws the bar and cntsubFP_Disp(5) shows mcntFPstrMsg.
Option Strict Off
Option Explicit On
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.Extensibility.Rendering
Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

#Region " 変数定義 "
#End Region

#Region " プリント実行処理 "
    ''' <summary>
    ''' プリント実行処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subプリント実行処理()

        Dim sort As String
        Dim blnRtn As Boolean
        Dim dtbTmp As DataTable
        Dim dtvSort As DataView
        Dim drvTmp As DataRowView

        ' Sort key applied to gdtbMain's DefaultView at the end, so the TENPO and REGNO columns
        ' must exist in gdtbMain by then.
        sort = "TENPO , REGNO "
        ' Success flag for the whole chain. Each later stage runs only while it is still True, so
        ' the first failing fetch skips the remaining fetches, the sort and the point retrieval.
        ' The progress reset further down runs either way.
        blnRtn = True

        With gFrmプリント範囲

            ' The bar is sized for 6 steps and starts at step 1. Steps 2 to 6 are set before each
            ' stage, and element 0 is set back to 0 when the work ends.
            .CntFP.mcntFPintPbar(0) = 6
            .CntFP.mcntFPintPbar(1) = 1
            '2022/05 ☆
            Call .CntFP.cntsubFP_Disp(6)

            ' Message 37 is shown only if the lookup succeeds; otherwise mcntFPstrMsg keeps
            ' whatever text it already held.
            If gobjCommDB.FncGET_MSG(37, 37) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            ' Forces a repaint so the bar and message appear before the long, synchronous queries
            ' below block the form.
            Call gFrmプリント範囲.Refresh()

            'タイトル用にチェックボックスの内容をグローバル変数にセット
            gblnItemRegno = .chk1_1.Checked
            ' These three flags feed both the report titles and the register-master fetch below,
            ' so they must be set before that call.
            gblnItemTenpo = .chk1_2.Checked
            gblnAllTenpo = .chk1_3.Checked


            'WORK用の変数初期化
            gdtbMain.Clear()
            ' Emptying gdtbMain and the work tables here keeps rows from an earlier print from
            ' carrying over into this run.
            gdtbWorkU.Clear()
            gdtbWorkN.Clear()
            gdtbWorkP.Clear()
            gdtbWorkT.Clear()

            ' All search bounds start at 0. Only the S_date pair is assigned again, by the Select
            ' Case below; the store and register bounds stay 0 in this routine.
            glngSearchFromTenpo = 0
            glngSearchToTenpo = 0
            glngSearchFromRegno = 0
            glngSearchToRegno = 0
            glngSearchFromS_date = 0
            glngSearchToS_date = 0

            ' The date manager needs its week start, fiscal start and closing day before the range
            ' functions run. Start and end are both taken from txt日付From with slashes removed, so
            ' "yyyy/MM/dd" text becomes an eight-digit yyyyMMdd number through an implicit
            ' conversion allowed by Option Strict Off.
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日
            gobj日付管理.mintStartDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.mintEndDate = Replace(.txt日付From.Text, "/", "")
            ' These calls fill the week, month, quarter and year bounds that the Select Case
            ' reads, so they must follow the property assignments above.
            gobj日付管理.Fnc日付範囲取得()
            gobj日付管理.Fnc年月範囲取得()

            ' Record count is reset here and read again from gdtbMain only when every stage has
            ' succeeded.
            mdecRec_Cnt = 0

            ' Register-master rows are loaded only when the first item's flag is 1; otherwise
            ' gdtbMain stays empty after the clear above. CInt throws if any of the range boxes
            ' holds empty or non-numeric text.
            If gudt項目Data(0).mintFlag = 1 Then
                gobjRegmf.mintKaisya = gintIni会社
                ' With a processing store of 99999 the From–To store range is used as entered. For
                ' any other store, the To bound is replaced by txt店舗From, so only that single
                ' store is requested.
                If gintIni処理店舗 = 99999 Then
                    gobjRegmf.FncREGMF_DataTable_Get_1(gdtbMain,
                                                               gblnItemRegno,
                                                               gblnItemTenpo,
                                                               gblnAllTenpo,
                                                               CInt(.txt店舗From.Text),
                                                               CInt(.txt店舗To.Text),
                                                               CInt(.txtレジFrom.Text),
                                                               CInt(.txtレジTo.Text))
                Else
                    gobjRegmf.FncREGMF_DataTable_Get_1(gdtbMain,
                                                               gblnItemRegno,
                                                               gblnItemTenpo,
                                                               gblnAllTenpo,
                                                               CInt(.txt店舗From.Text),
                                                               CInt(.txt店舗From.Text),
                                                               CInt(.txtレジFrom.Text),
                                                               CInt(.txtレジTo.Text))

                End If
            End If

            '売上売上値引名称取得
            gstrUri_Nebik_1_Nm = fnc名称取得(25, 1)
            gstrUri_Nebik_2_Nm = fnc名称取得(25, 2)
            gstrUri_Nebik_3_Nm = fnc名称取得(25, 3)
            gstrUri_Nebik_4_Nm = fnc名称取得(25, 4)
            gstrUri_Nebik_S_Nm = fnc名称取得(25, 5)

            '占有売上値引名称取得
            gstrUri_Snebik_1_Nm = fnc名称取得(26, 1)
            gstrUri_Snebik_2_Nm = fnc名称取得(26, 2)
            gstrUri_Snebik_3_Nm = fnc名称取得(26, 3)
            gstrUri_Snebik_4_Nm = fnc名称取得(26, 4)
            gstrUri_Snebik_S_Nm = fnc名称取得(26, 5)

            '課税売上名称取得
            gstrTen_1_Nm = fnc名称取得(7, 1)
            gstrTen_2_Nm = fnc名称取得(7, 2)
            gstrTen_3_Nm = fnc名称取得(7, 3)
            gstrTen_4_Nm = fnc名称取得(7, 4)
            gstrTen_5_Nm = fnc名称取得(7, 5)
            gstrTen_6_Nm = fnc名称取得(7, 6)
            gstrTen_7_Nm = fnc名称取得(7, 7)
            gstrTen_8_Nm = fnc名称取得(7, 8)
            gstrTen_9_Nm = fnc名称取得(7, 9)
            gstrTen_10_Nm = fnc名称取得(7, 10)
            gstrTen_11_Nm = fnc名称取得(7, 11)
            gstrTen_12_Nm = fnc名称取得(7, 12)
            gstrTen_13_Nm = fnc名称取得(7, 13)
            gstrTen_14_Nm = fnc名称取得(7, 14)
            gstrTen_15_Nm = fnc名称取得(7, 15)
            gstrTen_16_Nm = fnc名称取得(7, 16)
            gstrTen_17_Nm = fnc名称取得(7, 17)
            gstrTen_18_Nm = fnc名称取得(7, 18)
            gstrTen_19_Nm = fnc名称取得(7, 19)
            gstrTen_20_Nm = fnc名称取得(7, 20)
            '非課税売上名称取得
            gstrTenA_1_Nm = fnc名称取得(7, 1)
            gstrTenA_2_Nm = fnc名称取得(7, 2)
            gstrTenA_3_Nm = fnc名称取得(7, 3)
            gstrTenA_4_Nm = fnc名称取得(7, 4)
            gstrTenA_5_Nm = fnc名称取得(7, 5)
            gstrTenA_6_Nm = fnc名称取得(7, 6)
            gstrTenA_7_Nm = fnc名称取得(7, 7)
            gstrTenA_8_Nm = fnc名称取得(7, 8)
            gstrTenA_9_Nm = fnc名称取得(7, 9)
            gstrTenA_10_Nm = fnc名称取得(7, 10)
            gstrTenA_11_Nm = fnc名称取得(7, 11)
            gstrTenA_12_Nm = fnc名称取得(7, 12)
            gstrTenA_13_Nm = fnc名称取得(7, 13)
            gstrTenA_14_Nm = fnc名称取得(7, 14)
            gstrTenA_15_Nm = fnc名称取得(7, 15)
            gstrTenA_16_Nm = fnc名称取得(7, 16)
            gstrTenA_17_Nm = fnc名称取得(7, 17)
            gstrTenA_18_Nm = fnc名称取得(7, 18)
            gstrTenA_19_Nm = fnc名称取得(7, 19)
            gstrTenA_20_Nm = fnc名称取得(7, 20)
            '免税名称取得
            If gintTaxFreeVal2 > 0 Then
                gstrTen_X_Nm = fnc名称取得(7, gintTaxFreeVal2)
            Else
                gstrTen_X_Nm = String.Empty
            End If

            '入金名称取得
            gstrNyk_1_Nm = fnc名称取得(23, 1)
            gstrNyk_2_Nm = fnc名称取得(23, 2)
            gstrNyk_3_Nm = fnc名称取得(23, 3)
            gstrNyk_4_Nm = fnc名称取得(23, 4)
            gstrNyk_5_Nm = fnc名称取得(23, 5)
            gstrNyk_6_Nm = fnc名称取得(23, 6)
            gstrNyk_7_Nm = fnc名称取得(23, 7)
            gstrNyk_8_Nm = fnc名称取得(23, 8)
            gstrNyk_9_Nm = fnc名称取得(23, 9)
            gstrNyk_10_Nm = fnc名称取得(23, 10)

            '支払名称取得
            gstrSyk_1_Nm = fnc名称取得(24, 1)
            gstrSyk_2_Nm = fnc名称取得(24, 2)
            gstrSyk_3_Nm = fnc名称取得(24, 3)
            gstrSyk_4_Nm = fnc名称取得(24, 4)
            gstrSyk_5_Nm = fnc名称取得(24, 5)
            gstrSyk_6_Nm = fnc名称取得(24, 6)
            gstrSyk_7_Nm = fnc名称取得(24, 7)
            gstrSyk_8_Nm = fnc名称取得(24, 8)
            gstrSyk_9_Nm = fnc名称取得(24, 9)
            gstrSyk_10_Nm = fnc名称取得(24, 10)


            ' gintRbnFlag2 picks the period and each case sets inclusive yyyyMMdd bounds. Case 1
            ' uses the same day for both bounds, cases 2 to 5 take bounds from the date manager,
            ' and case 6 uses the From and To boxes. Any other value leaves both bounds at 0 from
            ' the reset above.
            Select Case gintRbnFlag2
                Case 1 '1:売上日別 or 4:入金 
                    ' CLng throws if the date text is not numeric once the slashes are removed.
                    glngSearchFromS_date = CLng(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
                    glngSearchToS_date = CLng(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
                Case 2 '週別
                    glngSearchFromS_date = gobj日付管理.mintStart週日付
                    glngSearchToS_date = gobj日付管理.mintEnd週日付
                Case 3 '月別
                    glngSearchFromS_date = gobj日付管理.mintStart月日付
                    glngSearchToS_date = gobj日付管理.mintEnd月日付
                Case 4 '四半期別
                    glngSearchFromS_date = gobj日付管理.mintStart４半日付
                    glngSearchToS_date = gobj日付管理.mintEnd４半日付
                Case 5 '年別
                    glngSearchFromS_date = gobj日付管理.mintStart年日付
                    glngSearchToS_date = gobj日付管理.mintEnd年日付

                    '2020/11
                    glngSearchFromZE_Date = Format(CDate(Format(gobj日付管理.mintStart年日付, "0000/00/00")).AddDays(-1), "yyyyMMdd")
                Case 6 '期間別
                    glngSearchFromS_date = CLng(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
                    glngSearchToS_date = CLng(Replace(gFrmプリント範囲.txt日付To.Text, "/", ""))
            End Select

            ' Step 2, the sales fetch. Its result decides whether every later stage runs.
            If blnRtn = True Then

                '2021/02
                .CntFP.mcntFPintPbar(1) = 2
                '2022/05 ☆
                Call .CntFP.cntsubFP_Disp(6)

                'WORKTABLE(売上、売上値引)売上データ取得処理　-->　メインデータテーブルへ売上データ取得
                blnRtn = FncUriage_Data_Get()

            End If

            '非課税型売上データ取得
            If blnRtn = True Then
                '2021/02
                .CntFP.mcntFPintPbar(1) = 3
                '2022/05 ☆
                Call .CntFP.cntsubFP_Disp(6)
                '非課税売上の場合
                If gintTaxFree = 1 Then
                    'WORKTABLE(売上、売上値引)売上データ取得処理　-->　メインデータテーブルへ売上データ取得
                    blnRtn = FncTaxFree_Data_Get()
                End If
            End If

            '値引きデータ取得処理
            If blnRtn = True Then
                '2021/02
                .CntFP.mcntFPintPbar(1) = 4
                '2022/05 ☆
                Call .CntFP.cntsubFP_Disp(6)

                'WORKTABLE(売上、売上値引)よりデータ取得　-->　メインデータテーブル　合計行作成
                blnRtn = FncNebik_Data_Get()

                ' The discount totals are built only after the per-row discount fetch has
                ' succeeded.
                If blnRtn = True Then
                    'WORKTABLE(売上、売上値引)よりデータ取得　-->　メインデータテーブル　合計行作成
                    blnRtn = FncTotalNebik_Data_Get()
                End If
            End If

            '2020/11 この処理無意味なんだよな... 何の為にあったのやら
            If blnRtn = True Then
                .CntFP.mcntFPintPbar(1) = 5
                Call .CntFP.cntsubFP_Disp(6)
                If gintRbnFlag2 = 5 Then

                End If
            End If

            '最後にソート処理
            If blnRtn = True Then
                '2021/02
                .CntFP.mcntFPintPbar(1) = 6
                '2022/05 ☆
                Call .CntFP.cntsubFP_Disp(6)


                ' Sorts by copying. The view's Sort orders the rows, Clone gives an empty table
                ' with the same schema, and ImportRow copies each row in view order. The old table
                ' is then cleared and the global is pointed at the new one, so any other reference
                ' to the old table now sees it empty.
                dtvSort = gdtbMain.DefaultView
                dtbTmp = gdtbMain.Clone
                dtvSort.Sort = sort
                '2020/11
                For Each drvTmp In dtvSort
                    dtbTmp.ImportRow(drvTmp.Row)
                Next
                gdtbMain.Clear()
                gdtbMain = dtbTmp
            End If


            '2021/02
            .CntFP.mcntFPstrMsg = ""
            ' The message and bar are reset whether or not the stages succeeded.
            Call .CntFP.cntsubFP_Disp(5)

            .CntFP.mcntFPintPbar(0) = 0
            '2022/05 ☆
            Call .CntFP.cntsubFP_Disp(6)

            If blnRtn = True Then


                ' Rows are counted after the sort, so the count matches what will be printed.
                mdecRec_Cnt = gdtbMain.Rows.Count

                ' With zero rows, message 15 is shown if it can be fetched and focus returns to
                ' the store box if it is enabled, or to the date box otherwise. blnRtn stays True,
                ' so the point retrieval below still runs on the empty data.
                If mdecRec_Cnt = 0 Then               '処理件数が０件なら

                    If gobjCommDB.FncGET_MSG(15, 15) = True Then
                        MsgBox(gobjCommDB.mstrMsg_1)
                    End If
                    If gFrmプリント範囲.txt店舗From.Enabled = True Then
                        Call gFrmプリント範囲.txt店舗From.Focus()
                    Else
                        Call gFrmプリント範囲.txt日付From.Focus()
                    End If

                    '2021/02
                    .CntFP.mcntFPintPbar(1) = 0
                    '2022/05 ☆
                    Call .CntFP.cntsubFP_Disp(6)
                End If

            End If

            '2022/01
            If blnRtn = True Then
                'ポイント(負け)の取得
                blnRtn = fncGetPoint_LOSE()

            End If
            ' The valid-point fetch runs only if the losing-point fetch succeeded.
            If blnRtn = True Then
                'ポイント(有効)の取得
                blnRtn = fncGetPoint_VALID()

            End If

        End With

    End Sub
#End Region

#Region " 売上データ取得処理  -->　メインデータテーブルへ売上、売上値引データ取得処理 "
    ''' <summary>
    ''' 売上データ取得処理 WORKTABLE(売上、売上値引)売上データ取得処理　-->　メインデータテーブルへ売上データ取得 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncUriage_Data_Get() As Boolean

        ' Stays True unless FncDATA_Get reports failure. The merge sub's own outcome is not
        ' checked.
        Dim blnRetCode As Boolean
        Dim strSelect As String

        blnRetCode = True
        strSelect = ""

        ' Branch 1 covers rows with KYAKU 0, excluding KUBN 23 and 24 and DKUBN 101, grouped by
        ' store, register, KUBN, DKUBN and DELDATE. COUNT is the source row count. DATA5 and DATA8
        ' to DATA10 are 0 here because branch 2 supplies them.
        strSelect = strSelect & " SELECT  "
        strSelect = strSelect & "       NVL(A.TENPO   ,0) AS GTENPO "
        strSelect = strSelect & "      ,NVL(A.REGNO   ,0) AS GREGNO "
        strSelect = strSelect & "      ,NVL(A.KUBN    ,0) AS GKUBN "
        strSelect = strSelect & "      ,NVL(A.DKUBN   ,0) AS GDKUBN "
        strSelect = strSelect & "      ,NVL(A.DELDATE ,0) AS GDELDATE "
        strSelect = strSelect & "      ,0              AS KYAKU "
        strSelect = strSelect & "      ,COUNT(*)       AS COUNT "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA1,0)) AS DATA1 "
        ' The CASE may test KUBN and DKUBN because both are grouping columns. The group where both
        ' equal 1 gets DATA2 of 0, and branch 4 emits rows keyed KUBN 1, DKUBN 1 carrying negated
        ' DATA2 values instead.
        strSelect = strSelect & "      ,CASE WHEN ( KUBN = 1 AND DKUBN = 1 ) THEN 0 ELSE SUM(NVL(A.DATA2,0) ) END AS DATA2 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA3,0)) AS DATA3 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA4,0)) AS DATA4 "
        strSelect = strSelect & "      ,0                   AS DATA5 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA6,0)) AS DATA6 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA7,0)) AS DATA7 "
        strSelect = strSelect & "      ,0                    AS DATA8 "
        strSelect = strSelect & "      ,0                    AS DATA9 "
        strSelect = strSelect & "      ,0                    AS DATA10 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA11,0)) AS DATA11 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA12,0)) AS DATA12 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA13,0)) AS DATA13 "
        strSelect = strSelect & " FROM  URTZT A " & vbCrLf '2021/02

        ' Called once per branch so every SELECT gets the same filters. The returned text must
        ' open a WHERE clause, because the conditions appended after it start with AND.
        strSelect = strSelect & FncSql_Where_Set()

        strSelect = strSelect & " AND A.KYAKU = 0 AND A.KUBN NOT IN ( 23, 24)" & vbCrLf '2021/02
        strSelect = strSelect & " AND A.DKUBN <> 101 "
        strSelect = strSelect & " GROUP BY A.TENPO , A.REGNO , A.KUBN ,  A.DKUBN , A.DELDATE " & vbCrLf '2021/02
        ' UNION ALL keeps duplicate rows. Every branch must yield 20 columns in the same order,
        ' because the union matches columns by position and not by alias.
        strSelect = strSelect & " UNION ALL "
        strSelect = strSelect & " SELECT  "
        strSelect = strSelect & "       NVL(A.TENPO   ,0) AS GTENPO "
        strSelect = strSelect & "      ,NVL(A.REGNO   ,0) AS GREGNO "
        strSelect = strSelect & "      ,NVL(A.KUBN    ,0) AS GKUBN "
        strSelect = strSelect & "      ,NVL(A.DKUBN   ,0) AS GDKUBN "
        strSelect = strSelect & "      ,NVL(A.DELDATE ,0) AS GDELDATE "
        strSelect = strSelect & "      ,0                         AS KYAKU "
        strSelect = strSelect & "      ,0                         AS COUNT "
        strSelect = strSelect & "      ,0                         AS DATA1 "
        strSelect = strSelect & "      ,0                         AS DATA2 "
        strSelect = strSelect & "      ,0                         AS DATA3 "
        strSelect = strSelect & "      ,0                         AS DATA4 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA5,0))  AS DATA5 "
        strSelect = strSelect & "      ,0                         AS DATA6 "
        strSelect = strSelect & "      ,0                         AS DATA7 "
        ' DATA8 is not aggregated here, so it must appear in this branch's GROUP BY. That gives
        ' separate rows for DATA8 values 1 and 2.
        strSelect = strSelect & "      ,NVL(A.DATA8,0)       AS DATA8 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA9,0))  AS DATA9 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA10,0)) AS DATA10 "
        strSelect = strSelect & "      ,0                         AS DATA11 "
        strSelect = strSelect & "      ,0                         AS DATA12 "
        strSelect = strSelect & "      ,0                         AS DATA13 "
        ' Branch 2 joins SNAME rows for the company with MAIN 7 and VALUE1 1, matching SUB to
        ' DKUBN, so only those DKUBN values contribute DATA5, DATA9 and DATA10. gintIni会社 is
        ' concatenated straight into the SQL text.
        strSelect = strSelect & " FROM  URTZT A INNER JOIN ( "
        strSelect = strSelect & " SELECT * FROM SNAME WHERE KAISYA = " & gintIni会社 & " AND MAIN = 7 AND VALUE1 = 1 ) " & " S "
        strSelect = strSelect & " ON ( A.KAISYA = S.KAISYA AND A.DKUBN = S.SUB ) " & vbCrLf '2021/02

        strSelect = strSelect & FncSql_Where_Set()

        strSelect = strSelect & " AND A.KYAKU = 0 AND DATA8 IN ( 1, 2 ) "
        strSelect = strSelect & " AND A.DKUBN <> 101 "
        strSelect = strSelect & " GROUP BY A.TENPO , A.REGNO , A.KUBN ,  A.DKUBN , A.DELDATE , A.DATA8 " & vbCrLf '2021/02
        strSelect = strSelect & " UNION ALL "
        strSelect = strSelect & " SELECT  "
        strSelect = strSelect & "       NVL(A.TENPO   ,0) AS GTENPO "
        strSelect = strSelect & "      ,NVL(A.REGNO   ,0) AS GREGNO "
        strSelect = strSelect & "      ,NVL(A.KUBN    ,0) AS GKUBN "
        strSelect = strSelect & "      ,NVL(A.DKUBN   ,0) AS GDKUBN "
        strSelect = strSelect & "      ,NVL(A.DELDATE ,0) AS GDELDATE "
        ' Branch 3 covers rows with KYAKU above 0, summing all 13 data columns. The constant KYAKU
        ' of 1 lets the merge tell these rows apart from the KYAKU 0 branches.
        strSelect = strSelect & "      ,1              AS KYAKU "
        strSelect = strSelect & "      ,COUNT(*)       AS COUNT "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA1,0)) AS DATA1 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA2,0)) AS DATA2 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA3,0)) AS DATA3 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA4,0)) AS DATA4 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA5,0)) AS DATA5 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA6,0)) AS DATA6 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA7,0)) AS DATA7 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA8,0)) AS DATA8 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA9,0)) AS DATA9 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA10,0)) AS DATA10 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA11,0)) AS DATA11 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA12,0)) AS DATA12 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA13,0)) AS DATA13 "
        strSelect = strSelect & " FROM  URTZT A "

        strSelect = strSelect & FncSql_Where_Set()

        strSelect = strSelect & " AND A.KYAKU > 0 "
        strSelect = strSelect & " AND A.DKUBN <> 101 "
        '2021/02
        strSelect = strSelect & " GROUP BY A.TENPO , A.REGNO , A.KUBN , A.DKUBN , A.DELDATE " & vbCrLf

        strSelect = strSelect & " UNION ALL "
        strSelect = strSelect & " SELECT  "
        ' Branch 4 behaves like NVL through COALESCE. It takes rows with DATA8 of 1 and DKUBN
        ' above 1 and relabels them as KUBN 1, DKUBN 1 with DATA2 negated. For example, two rows
        ' with DKUBN 3 and DATA2 of 100 and 50 produce one row with DATA2 of -150.
        strSelect = strSelect & "       COALESCE(A.TENPO   ,0)      AS GTENPO "
        strSelect = strSelect & "      ,COALESCE(A.REGNO   ,0)      AS GREGNO "
        strSelect = strSelect & "      ,1                           AS GKUBN "
        strSelect = strSelect & "      ,1                           AS GDKUBN "
        strSelect = strSelect & "      ,COALESCE(A.DELDATE ,0)      AS GDELDATE "
        strSelect = strSelect & "      ,0                           AS KYAKU "
        strSelect = strSelect & "      ,0                           AS COUNT "
        strSelect = strSelect & "      ,0                           AS DATA1 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA2*-1,0)) AS DATA2 "
        strSelect = strSelect & "      ,0                           AS DATA3 "
        strSelect = strSelect & "      ,0                           AS DATA4 "
        strSelect = strSelect & "      ,0                           AS DATA5 "
        strSelect = strSelect & "      ,0                           AS DATA6 "
        strSelect = strSelect & "      ,0                           AS DATA7 "
        strSelect = strSelect & "      ,0                           AS DATA8 "
        strSelect = strSelect & "      ,0                           AS DATA9 "
        strSelect = strSelect & "      ,0                           AS DATA10 "
        strSelect = strSelect & "      ,0                           AS DATA11 "
        strSelect = strSelect & "      ,0                           AS DATA12 "
        strSelect = strSelect & "      ,0                           AS DATA13 "
        strSelect = strSelect & " FROM  URTZT A " & vbCrLf '2021/02

        strSelect = strSelect & FncSql_Where_Set()

        strSelect = strSelect & " AND DATA8 = 1 AND DKUBN > 1  "
        '2021/02
        strSelect = strSelect & " AND A.DKUBN <> 101 "
        ' Grouping still uses the original KUBN and DKUBN, so one store, register and date can
        ' produce several rows that all carry GKUBN 1 and GDKUBN 1.
        strSelect = strSelect & " GROUP BY A.TENPO , A.REGNO , A.KUBN , A.DKUBN , A.DELDATE "

        strSelect = strSelect & " UNION ALL " & vbCrLf
        ' Branch 5 covers exactly KUBN 23 and 24, which branch 1 excludes, so those rows are not
        ' counted twice across the two branches.
        strSelect = strSelect & " SELECT  "
        strSelect = strSelect & "       COALESCE(A.TENPO   ,0) AS GTENPO "
        strSelect = strSelect & "      ,COALESCE(A.REGNO   ,0) AS GREGNO "
        strSelect = strSelect & "      ,COALESCE(A.KUBN    ,0) AS GKUBN "

        ' gintSyukei chooses the value reported as GDKUBN. With 1, rows that differ in DKUBN but
        ' share DATA11 collapse into one group.
        If gintSyukei = 0 Then
            '通常集計
            strSelect = strSelect & "      ,COALESCE(A.DKUBN  ,0) AS GDKUBN "
        Else
            '通常集計→再集計
            strSelect = strSelect & "      ,COALESCE(A.DATA11  ,0) AS GDKUBN "
        End If

        strSelect = strSelect & "      ,COALESCE(A.DELDATE ,0) AS GDELDATE "
        strSelect = strSelect & "      ,0              AS KYAKU "
        strSelect = strSelect & "      ,COUNT(*)       AS COUNT "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA1,0)) AS DATA1 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA6,0)) AS DATA2 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA3,0)) AS DATA3 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA4,0)) AS DATA4 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA6,0)) AS DATA6 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA6,0)) AS DATA6 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA7,0)) AS DATA7 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA6,0)) AS DATA8 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA6,0)) AS DATA9 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA6,0)) AS DATA10 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA11,0)) AS DATA11 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA12,0)) AS DATA12 "
        strSelect = strSelect & "      ,SUM(COALESCE(A.DATA13,0)) AS DATA13 "
        strSelect = strSelect & " FROM  URTZT A " & vbCrLf '2021/02

        strSelect = strSelect & FncSql_Where_Set()

        strSelect = strSelect & " AND A.KYAKU = 0 AND A.KUBN IN ( 23, 24)" & vbCrLf '2021/02
        strSelect = strSelect & " AND A.DKUBN <> 101 "

        ' This GROUP BY must follow the same gintSyukei choice as the select list above; otherwise
        ' the grouped column and the selected column would not match and the query would be
        ' invalid.
        If gintSyukei = 0 Then
            '通常集計
            strSelect = strSelect & " GROUP BY A.TENPO , A.REGNO , A.KUBN ,  A.DKUBN , A.DELDATE " & vbCrLf '2021/02
        Else
            '通常集計→再集計
            strSelect = strSelect & " GROUP BY A.TENPO , A.REGNO , A.KUBN ,  A.DATA11 , A.DELDATE " & vbCrLf '2021/02
        End If

        strSelect = strSelect & " UNION ALL "
        ' Branch 6 covers only DKUBN 101 rows with nonzero DATA2, which every other branch
        ' excludes, and it applies no KYAKU filter. DATA1 and DATA2 are grouped rather than
        ' summed, so each distinct DATA1/DATA2 pair yields its own row with COUNT 0.
        strSelect = strSelect & " SELECT  "
        strSelect = strSelect & "       NVL(A.TENPO   ,0) AS GTENPO "
        strSelect = strSelect & "      ,NVL(A.REGNO   ,0) AS GREGNO "
        strSelect = strSelect & "      ,NVL(A.KUBN    ,0) AS GKUBN "
        strSelect = strSelect & "      ,NVL(A.DKUBN   ,0) AS GDKUBN "
        strSelect = strSelect & "      ,NVL(A.DELDATE ,0) AS GDELDATE "
        strSelect = strSelect & "      ,0              AS KYAKU "
        strSelect = strSelect & "      ,0              AS COUNT "
        strSelect = strSelect & "      ,NVL(A.DATA1   ,0) AS DATA1 "
        strSelect = strSelect & "      ,NVL(A.DATA2   ,0) AS DATA2 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA3,0)) AS DATA3 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA4,0)) AS DATA4 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA5,0)) AS DATA5 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA6,0)) AS DATA6 "
        strSelect = strSelect & "      ,SUM(NVL(A.DATA7,0)) AS DATA7 "
        strSelect = strSelect & "      ,0              AS DATA8 "
        strSelect = strSelect & "      ,0              AS DATA9 "
        strSelect = strSelect & "      ,0              AS DATA10 "
        strSelect = strSelect & "      ,0              AS DATA11 "
        strSelect = strSelect & "      ,0              AS DATA12 "
        strSelect = strSelect & "      ,0              AS DATA13 "
        strSelect = strSelect & " FROM  URTZT A "
        strSelect = strSelect & FncSql_Where_Set()
        strSelect = strSelect & " AND A.DKUBN = 101 "
        strSelect = strSelect & " AND A.DATA2 <> 0 "
        strSelect = strSelect & "   GROUP BY A.TENPO, A.REGNO,A.KUBN,A.DKUBN,A.DELDATE,A.DATA2,A.DATA1 "

        '抽出結果をWORKテーブル　ＵＮ（売上、売上値引）へ
        If FncDATA_Get(strSelect, gdtbWorkU) = True Then
            'WORK(売上、売上戻り)-->メインデータテーブルへ　売上集計
            Call subdtbDataU_To_dtbMain_Syori()
        Else
            blnRetCode = False
        End If

        Return blnRetCode

    End Function
#End Region

End Class
