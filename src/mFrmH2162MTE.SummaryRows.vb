' Folds rows from several work tables into the summary table gdtbMain, adding their figures into
' rows keyed by TENPO and REGNO. Each driver loop hands every row of its work table to a row
' handler. The handler loads the row's keys into the shared gItemData and then, by the flags
' gblnItemRegno, gblnItemTenpo and gblnAllTenpo, finds or creates up to three target rows: (TENPO,
' REGNO), (TENPO, 9999) and (99999, 9999). Each target is passed to that handler's update method,
' which adds source values into columns chosen by a type or category code. The handlers overwrite
' gItemData's TENPO and REGNO as they go.
Option Strict Off
Option Explicit On

Imports System.Math
Imports GrapeCity.ActiveReports.Export.Pdf.Section

Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

    '============================================================================
    '   フォーム初期化制御変数
    '============================================================================

    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subRowMainP_Syori(ByVal dROW As DataRow)

        ' Turns one source row into additions on up to three gdtbMain rows. The two-element array
        ' is reused for every lookup below. Rows.Find matches its values against gdtbMain's
        ' primary key columns in their declared order, so that key must be TENPO then REGNO;
        ' without a primary key, Find throws.
        Dim keys As Object() = New Object(1) {}

        '----- 2009/09/16 INSERT_Start

        gItemData.intTENPO = dROW.Item("GTENPO")
        ' Under Option Strict Off these Object values convert implicitly to the gItemData fields;
        ' a DBNull or non-numeric value throws at this point.
        gItemData.intRegno = dROW.Item("GREGNO")
        ' TYPE is stored before any lookup because subMainP_Update picks its columns from
        ' gItemData.intType. The blocks below never change it, so all three target rows receive
        ' the same kind of figures.
        gItemData.intType = dROW.Item("TYPE")


        '----- 2009/09/16 INSERT_End

        '---- 出力順が「コード出力順」の場合 -----
        If gblnItemRegno = True Then

            ' REGNO 8888 is skipped only at this level, so such a row still feeds the per-TENPO
            ' and overall rows when those flags are set. Example: GTENPO 12 and GREGNO 8888 with
            ' all three flags on updates only (12, 9999) and (99999, 9999); with GREGNO 3 it also
            ' updates (12, 3).
            If gItemData.intRegno <> 8888 Then '----- 2009/09/24 INSERT

                keys(0) = gItemData.intTENPO
                keys(1) = gItemData.intRegno


                Dim RowM As DataRow

                ' Nothing means no row for this key has been accumulated yet, so one is created;
                ' otherwise the existing totals are added to.
                RowM = gdtbMain.Rows.Find(keys)

                If RowM Is Nothing Then
                    ' The amount columns of a new row must already hold a number, for example
                    ' through a column default, because the update method reads them with CDec,
                    ' which throws on DBNull.
                    RowM = gdtbMain.NewRow()
                    RowM.Item("TENPO") = gItemData.intTENPO
                    RowM.Item("REGNO") = gItemData.intRegno
                    ' The figures are filled in before Rows.Add, so the row enters the table
                    ' already holding its first amounts under a complete key.
                    subMainP_Update(dROW, RowM)
                    gdtbMain.Rows.Add(RowM)
                Else
                    subMainP_Update(dROW, RowM)

                End If

            End If
        End If

        '----- 2009/09/16 INSERT_Start

        If gblnItemTenpo = True Then

            ' REGNO is overwritten with 9999 so every source row of the same TENPO lands on one
            ' aggregate row (TENPO, 9999). This must come after the register-level block, which
            ' needs the row's real REGNO.
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno


            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainP_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainP_Update(dROW, RowM)

            End If

        End If

        '------ 2009/09/022 optall再チェック_Start
        If gblnAllTenpo = True Then

            ' Both key parts are replaced, collapsing every source row onto the single overall row
            ' (99999, 9999). This block runs last, so gItemData is left holding 99999 and 9999
            ' whenever gblnAllTenpo is set.
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno

            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainP_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainP_Update(dROW, RowM)

            End If

        End If
        '----- 2009/09/022 optall再チェック_End


        '----- 2009/09/16 INSERT_End

    End Sub

    '============================================================================
    '   機能      :dtbMain更新
    '
    '   返り値    :なし
    '   機能説明  :
    '   引数      :dROW  - DataBase出力レコードセットデータの現在行
    '   備考      :
    '============================================================================
    Private Sub subMainP_Update(ByVal dROW As DataRow, ByRef RowM As DataRow)

        ' Type 521 adds DATA11 and DATA12 into the _KURI pair, and type 522 adds them into the
        ' _ZAN pair. Any other type leaves the row as it is, though the caller still adds a newly
        ' created row to gdtbMain.
        Select Case gItemData.intType
            Case 521
                ' Example: PNT_KURI holding 150 with DATA11 = 30 becomes 180. CDec on both
                ' operands keeps the sum in Decimal.
                RowM.Item("PNT_KURI") = CDec(RowM.Item("PNT_KURI")) + CDec(dROW.Item("DATA11"))
                RowM.Item("PNK_KURI") = CDec(RowM.Item("PNK_KURI")) + CDec(dROW.Item("DATA12"))
            Case 522
                RowM.Item("PNT_ZAN") = CDec(RowM.Item("PNT_ZAN")) + CDec(dROW.Item("DATA11"))
                RowM.Item("PNK_ZAN") = CDec(RowM.Item("PNK_ZAN")) + CDec(dROW.Item("DATA12"))

        End Select

    End Sub
    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subdtbDataTN_To_dtbMain_Syori()

        Dim i As Integer

        ' Runs once per row of gdtbWorkTN in table order, and an empty table adds nothing. Totals
        ' only accumulate, so running this twice without clearing gdtbMain counts every row twice.
        For i = 0 To gdtbWorkTN.Rows.Count - 1

            subRowMainTN_Syori(gdtbWorkTN.Rows(i))

        Next

    End Sub

    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subRowMainTN_Syori(ByVal dROW As DataRow)

        ' Uses the same three-level find-or-create pattern as the P handler, with subMainTN_Update
        ' as the update step.
        Dim keys As Object() = New Object(1) {}

        '----- 2009/09/16 INSERT_Start

        gItemData.intTENPO = dROW.Item("GTENPO")
        ' TYPE is not read here, because subMainTN_Update routes by the row's GDATA5 instead, so
        ' gItemData.intType keeps whatever value was last stored in it.
        gItemData.intRegno = dROW.Item("GREGNO")


        '----- 2009/09/16 INSERT_End

        '---- 出力順が「コード出力順」の場合 -----
        If gblnItemRegno = True Then

            ' As in the P handler, REGNO 8888 is excluded only from the register-level row.
            If gItemData.intRegno <> 8888 Then '----- 2009/09/24 INSERT

                keys(0) = gItemData.intTENPO
                keys(1) = gItemData.intRegno


                Dim RowM As DataRow

                RowM = gdtbMain.Rows.Find(keys)

                If RowM Is Nothing Then
                    RowM = gdtbMain.NewRow()
                    RowM.Item("TENPO") = gItemData.intTENPO
                    RowM.Item("REGNO") = gItemData.intRegno
                    subMainTN_Update(dROW, RowM)
                    gdtbMain.Rows.Add(RowM)
                Else
                    subMainTN_Update(dROW, RowM)

                End If

            End If
        End If

        '----- 2009/09/16 INSERT_Start

        If gblnItemTenpo = True Then

            ' Forced to 9999 after the register-level block has used the real REGNO, so all rows
            ' of one TENPO share one aggregate row.
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno


            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainTN_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainTN_Update(dROW, RowM)

            End If

        End If


        '------ 2009/09/022 optall再チェック_Start
        If gblnAllTenpo = True Then

            ' Collapses every row onto (99999, 9999) and leaves those values in gItemData.
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno

            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainTN_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainTN_Update(dROW, RowM)

            End If

        End If
        '----- 2009/09/022 optall再チェック_End


    End Sub

    '============================================================================
    '   機能      :dtbMain更新
    '
    '   返り値    :なし
    '   機能説明  :
    '============================================================================
    Private Sub subMainTN_Update(ByVal dROW As DataRow, ByRef RowM As DataRow)

        Dim kubn As Integer
        Dim skmk As Integer
        Dim kai As Integer

        ' Read through implicit Integer conversion, so DBNull or non-numeric content throws.
        ' GDATA5 selects the column pair, DATA6 goes into the _KIN column and COUNT into the _KAI
        ' column.
        kubn = dROW.Item("GDATA5")
        skmk = dROW.Item("DATA6")
        kai = dROW.Item("COUNT")

        '*********************************
        '*  売上個数　売上金額
        '*********************************
        Select Case kubn
            ' Codes 1 to 4 map to the numbered URI_SNEBIK pairs and code 5 maps to the _S pair;
            ' other codes add nothing. Example: GDATA5 = 2, DATA6 = 500 and COUNT = 3 on a row
            ' holding 1000 and 4 gives URI_SNEBIK_2_KIN = 1500 and URI_SNEBIK_2_KAI = 7.
            Case 1
                RowM.Item("URI_SNEBIK_1_KIN") = CDec(RowM.Item("URI_SNEBIK_1_KIN")) + skmk
                RowM.Item("URI_SNEBIK_1_KAI") = CDec(RowM.Item("URI_SNEBIK_1_KAI")) + kai
            Case 2
                RowM.Item("URI_SNEBIK_2_KIN") = CDec(RowM.Item("URI_SNEBIK_2_KIN")) + skmk
                RowM.Item("URI_SNEBIK_2_KAI") = CDec(RowM.Item("URI_SNEBIK_2_KAI")) + kai
            Case 3
                RowM.Item("URI_SNEBIK_3_KIN") = CDec(RowM.Item("URI_SNEBIK_3_KIN")) + skmk
                RowM.Item("URI_SNEBIK_3_KAI") = CDec(RowM.Item("URI_SNEBIK_3_KAI")) + kai
            Case 4
                RowM.Item("URI_SNEBIK_4_KIN") = CDec(RowM.Item("URI_SNEBIK_4_KIN")) + skmk
                RowM.Item("URI_SNEBIK_4_KAI") = CDec(RowM.Item("URI_SNEBIK_4_KAI")) + kai
            Case 5
                RowM.Item("URI_SNEBIK_S_KIN") = CDec(RowM.Item("URI_SNEBIK_S_KIN")) + skmk
                RowM.Item("URI_SNEBIK_S_KAI") = CDec(RowM.Item("URI_SNEBIK_S_KAI")) + kai
        End Select


    End Sub
    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subdtbDataT_To_dtbMain_Syori()

        Dim i As Integer

        ' Feeds each row of gdtbWorkT, in table order, through subRowMainT_Syori; the additions
        ' pile onto whatever gdtbMain already holds from other tables.
        For i = 0 To gdtbWorkT.Rows.Count - 1

            subRowMainT_Syori(gdtbWorkT.Rows(i))

        Next

    End Sub
    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subRowMainT_Syori(ByVal dROW As DataRow)

        ' Uses the same three-level pattern, with subMainT_Update as the update step.
        Dim keys As Object() = New Object(1) {}
        '----- 2009/09/16 INSERT_Start

        gItemData.intTENPO = dROW.Item("GTENPO")
        gItemData.intRegno = dROW.Item("GREGNO")
        ' Read once so that subMainT_Update sees the same type for all three target rows.
        gItemData.intType = dROW.Item("TYPE")

        '----- 2009/09/16 INSERT_End

        '---- 出力順が「コード出力順」の場合 -----
        If gblnItemRegno = True Then

            ' REGNO 8888 gets no register-level row but still counts toward the aggregates below.
            If gItemData.intRegno <> 8888 Then '----- 2009/09/24 INSERT

                keys(0) = gItemData.intTENPO
                keys(1) = gItemData.intRegno

                Dim RowM As DataRow

                RowM = gdtbMain.Rows.Find(keys)

                If RowM Is Nothing Then
                    RowM = gdtbMain.NewRow()
                    RowM.Item("TENPO") = gItemData.intTENPO
                    RowM.Item("REGNO") = gItemData.intRegno
                    subMainT_Update(dROW, RowM)
                    gdtbMain.Rows.Add(RowM)
                Else
                    subMainT_Update(dROW, RowM)

                End If


            End If
        End If

        '----- 2009/09/16 INSERT_Start

        If gblnItemTenpo = True Then

            ' Must follow the register-level block, since it overwrites the shared REGNO.
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno

            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainT_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainT_Update(dROW, RowM)
            End If

        End If


        '------ 2009/09/022 optall再チェック_Start

        If gblnAllTenpo = True Then

            ' Last step, so the overall row (99999, 9999) receives every source row when the flag
            ' is on.
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno

            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainT_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainT_Update(dROW, RowM)
            End If

        End If

        '----- 2009/09/022 optall再チェック_End

        '----- 2009/09/16 INSERT_End

    End Sub
    '============================================================================
    '   機能      :dtbMain更新
    '
    '   返り値    :なし
    '   機能説明  :
    '   引数      :dROW  - DataBase出力レコードセットデータの現在行
    '   備考      :
    '============================================================================
    Private Sub subMainT_Update(ByVal dROW As DataRow, ByRef RowM As DataRow)

        ' Types 95, 96 and 97 feed the plain, _TEN1 and _TENX column sets. Each adds DATA1 to KAI,
        ' DATA9 to TAI and DATA3 to KIN, and other types change nothing.
        Select Case gItemData.intType
            Case 95

                RowM.Item("MEN_KAI") = CDec(RowM.Item("MEN_KAI")) + CDec(dROW.Item("DATA1"))
                RowM.Item("MEN_TAI") = CDec(RowM.Item("MEN_TAI")) + CDec(dROW.Item("DATA9"))
                RowM.Item("MEN_KIN") = CDec(RowM.Item("MEN_KIN")) + CDec(dROW.Item("DATA3"))

            Case 96
                ' Example: type 96 with DATA1 = 2, DATA9 = 5 and DATA3 = 800, on a row holding 10,
                ' 20 and 4000 in the _TEN1 columns, ends with 12, 25 and 4800.
                RowM.Item("MEN_KAI_TEN1") = CDec(RowM.Item("MEN_KAI_TEN1")) + CDec(dROW.Item("DATA1"))
                RowM.Item("MEN_TAI_TEN1") = CDec(RowM.Item("MEN_TAI_TEN1")) + CDec(dROW.Item("DATA9"))
                RowM.Item("MEN_KIN_TEN1") = CDec(RowM.Item("MEN_KIN_TEN1")) + CDec(dROW.Item("DATA3"))

            Case 97
                RowM.Item("MEN_KAI_TENX") = CDec(RowM.Item("MEN_KAI_TENX")) + CDec(dROW.Item("DATA1"))
                RowM.Item("MEN_TAI_TENX") = CDec(RowM.Item("MEN_TAI_TENX")) + CDec(dROW.Item("DATA9"))
                RowM.Item("MEN_KIN_TENX") = CDec(RowM.Item("MEN_KIN_TENX")) + CDec(dROW.Item("DATA3"))

        End Select
    End Sub
    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subdtbDataU_To_dtbMain_Syori()

        Dim i As Integer

        ' Processes gdtbWorkU rows in table order; an empty table leaves gdtbMain unchanged.
        For i = 0 To gdtbWorkU.Rows.Count - 1

            ' Both flags are reset to zero before each row, so handling of a row starts from the
            ' same flag state instead of the one the previous row left.
            mintInitFlag = 0
            mintInitFlag_Sub = 0
            subRowMainU_Syori(gdtbWorkU.Rows(i))

        Next

    End Sub

    '============================================================================
    '   機能      :出力帳票に出力
    '
    '   返り値    :なし
    '   機能説明  :出力帳票に出力を行う
    '============================================================================
    Private Sub subRowMainU_Syori(ByVal dROW As DataRow)

        ' Uses the same three-level find-or-create pattern, with subMainU_Update as the update
        ' step.
        Dim keys As Object() = New Object(1) {}

        '----- 2009/09/16 INSERT_Start

        gItemData.intTENPO = dROW.Item("GTENPO")
        gItemData.intRegno = dROW.Item("GREGNO")
        ' This handler loads more of the row into gItemData than the others: GKUBN, GDKUBN, KYAKU
        ' and GDELDATE. The blocks below change only TENPO and REGNO, so these fields stay as read
        ' for all three update calls.
        gItemData.intKubn = dROW.Item("GKUBN")
        gItemData.intDkubn = dROW.Item("GDKUBN")
        gItemData.intKyaku = dROW.Item("KYAKU")
        gItemData.intDeldate = dROW.Item("GDELDATE")

        '----- 2009/09/16 INSERT_End

        '---- 出力順が「コード出力順」の場合 -----
        If gblnItemRegno = True Then

            ' REGNO 8888 is again left out only at the register level.
            If gItemData.intRegno <> 8888 Then '----- 2009/09/24 INSERT

                keys(0) = gItemData.intTENPO
                keys(1) = gItemData.intRegno

                Dim RowM As DataRow

                RowM = gdtbMain.Rows.Find(keys)

                If RowM Is Nothing Then
                    RowM = gdtbMain.NewRow()
                    RowM.Item("TENPO") = gItemData.intTENPO
                    RowM.Item("REGNO") = gItemData.intRegno
                    subMainU_Update(dROW, RowM)
                    gdtbMain.Rows.Add(RowM)
                Else
                    subMainU_Update(dROW, RowM)

                End If

            End If
        End If

        '----- 2009/09/16 INSERT_Start

        If gblnItemTenpo = True Then

            ' Redirects the shared REGNO to 9999 for the per-TENPO aggregate; this must come after
            ' the register-level lookup.
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno

            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainU_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainU_Update(dROW, RowM)

            End If

        End If

        '------ 2009/09/022 optall再チェック_Start

        If gblnAllTenpo = True Then

            ' Replaces both keys for the overall row, so gItemData ends with 99999 and 9999 after
            ' this handler whenever gblnAllTenpo is set.
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999

            keys(0) = gItemData.intTENPO
            keys(1) = gItemData.intRegno

            Dim RowM As DataRow

            RowM = gdtbMain.Rows.Find(keys)

            If RowM Is Nothing Then
                RowM = gdtbMain.NewRow()
                RowM.Item("TENPO") = gItemData.intTENPO
                RowM.Item("REGNO") = gItemData.intRegno
                subMainU_Update(dROW, RowM)
                gdtbMain.Rows.Add(RowM)
            Else
                subMainU_Update(dROW, RowM)

            End If

        End If

        '----- 2009/09/022 optall再チェック_End


        '----- 2009/09/16 INSERT_End

    End Sub


End Class
