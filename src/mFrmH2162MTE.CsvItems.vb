Imports GrapeCity.ActiveReports                 'ActiveReportsで使用

Imports GrapeCity.ActiveReports.Document.Section  'ActiveReportsで使用
Imports GrapeCity.ActiveReports.SectionReportModel 'ActiveReportsで使用


Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

#Region "ｃｓｖファイル出力系処理"

    ''' <summary>
    ''' <para>機能      : ＣＳＶファイル出力処理</para>
    ''' <para>返り値    : True=正常終了,False=エラー</para>
    ''' <para>機能説明  : データを１行ずつ出力する</para>
    ''' <para>備考      : </para>
    ''' </summary>
    Private Function fncCSV_Write_Item() As Boolean

        Dim intColCnt As Integer        '列数
        ' Stays True unless a line fails to write. Exceptions from bad column data are not caught
        ' here.
        fncCSV_Write_Item = True

        intColCnt = gdtbMain.Columns.Count

        ' Each DataRow of gdtbMain becomes one CSV line. Columns are read by name, so a column
        ' name that the table lacks raises an exception when that field is reached. CInt or CDec
        ' applied to a DBNull value raises InvalidCastException. This function catches neither, so
        ' such a row ends the export with an exception and does not return False.
        Dim dr As DataRow

        ' Holds the line for the current row only. Every field is appended with its own comma, and
        ' the finished string goes whole to pfcCSV_Write_Item at the end of the loop body, so a
        ' line is never split across writes.
        Dim strOutput As String         '書込み文字列

        ' Counts the rows started so far. It feeds the progress bar. If a write fails, it still
        ' holds the 1-based position of the row whose line was not written, because the function
        ' exits before the next increment.
        Dim intZinsu As Integer = 0

        ' These four totals are reassigned, not accumulated, on every row. Each line carries only
        ' its own row's deposits and withdrawals, never a running sum across registers.
        Dim decTENO_1_URI_S As Decimal = 0  '入金金額合計
        ' Gets the sum of SYK_1_KIN through SYK_11_KIN for the current row. It is written as its
        ' own column and is also added, not subtracted, into the combined cash column. For
        ' example, TENO_1_KIN 10000, ZAI_30_KIN 500, deposits 2000 and withdrawals 300 give 10000
        ' + 500 + 2000 + 300 = 12800.
        Dim decZAI_291_KIN_S As Decimal = 0 '出金金額合計
        ' Gets the sum of NYK_1_KAI through NYK_11_KAI. Because it is a Decimal written with
        ' Format "0", a count of 7 appears as "7", with no decimal places and no group separators.
        Dim decNYK_S As Decimal = 0 '入金点数合計
        ' Gets the sum of SYK_1_KAI through SYK_11_KAI and is formatted the same way as the
        ' deposit count. The eleven individual counts are still written later, so the total and
        ' its parts both appear on the line.
        Dim decSYK_S As Decimal = 0 '出金点数合計

        'ProgressBarの最大値,現在値を設定
        gFrmプリント範囲.CntFP.mcntFPintPbar(0) = gdtbMain.Rows.Count
        ' The progress bar maximum is the row count and the current value starts at 0. The counter
        ' below is raised before each redraw, so the last row shows the bar full.
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intZinsu

        ' Rows are handled in the order gdtbMain holds them, one output line per row, and this
        ' loop writes no header line. The store and register names, the nineteen paired t-過不足
        ' columns and the tender column are always present. Fields for ZAI_30_KIN, the two point
        ' values, cancel/void, tax-free and multi-rate tax appear only when their settings allow.
        ' Those settings are read again on every row.
        For Each dr In gdtbMain.Rows

            ' Counted before display, so the first row shows 1 of n, not 0.
            intZinsu = intZinsu + 1
            ' Element 1 of mcntFPintPbar receives the current count. Element 0, the maximum, was
            ' set once before the loop from the row count, so after the last row the two are
            ' equal.
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intZinsu
            ' The progress display is redrawn once per row, before that row's line is built. A
            ' failure on row n therefore leaves the bar showing n, even though that row was not
            ' written.
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

            ' Cleared for every row. Every field below is followed by a comma, so each finished
            ' line ends with a trailing comma.
            strOutput = ""
            '店コード
            If CInt(dr("TENPO")) = 99999 Then
                ' A store code of 99999 marks the all-stores total row. Its store-code column is
                ' left empty and its store-name column reads 店舗合計. Such a line therefore starts
                ' ",店舗合計," followed by the REGNO value and then 全店合計 in the register-name column.
                strOutput = strOutput & ","
                ' No store-name lookup is made for the total row, so the store-name and message
                ' functions are not called for it.
                strOutput = strOutput & "店舗合計" & ","

            Else
                ' The store code is written as the column value's ToString, exactly as stored and
                ' without padding. The CInt conversion is used only for the comparisons and the
                ' lookups.
                strOutput = strOutput & dr("TENPO").ToString & ","


                ' An empty store name is replaced by the text of message 87. The lookup is only
                ' used when it succeeds.
                If gFrmプリント範囲.fncTenpo_Nm_Get(CInt(dr("TENPO"))) = "" Then
                    ' fncTenpo_Nm_Get is called once here to test for an empty name. When the name
                    ' is not empty, it is called again to write it, so each ordinary row looks up
                    ' its store name twice with the same code.
                    With gobjCommDB
                        ' FncGET_MSG leaves the message text in mstrMsg_1 on gobjCommDB. Inside
                        ' this With block that member is read straight after the call.
                        If .FncGET_MSG(87, 87) = True Then
                            strOutput = strOutput & .mstrMsg_1 & ","
                        End If
                    End With
                Else
                    ' Second call with the same store code. Its result is appended as the store
                    ' name.
                    strOutput = strOutput & gFrmプリント範囲.fncTenpo_Nm_Get(CInt(dr("TENPO"))) & ","

                End If
            End If

            'レジ番号
            strOutput = strOutput & dr("REGNO").ToString & ","

            'レジ名称
            If CInt(dr("TENPO")) = 99999 Then
                ' The 99999 store test comes before the 9999 register test. An all-stores row
                ' therefore always gets 全店合計 here, whatever its REGNO holds, while its store-name
                ' column reads 店舗合計.
                strOutput = strOutput & "全店合計" & ","
            ElseIf CInt(dr("REGNO")) = 9999 Then
                ' For a real store, register number 9999 marks that store's subtotal row. It gets
                ' the fixed text 店舗合計, and no register lookup is made.
                strOutput = strOutput & "店舗合計" & ","
            Else
                ' ReDim without Preserve gives a fresh, empty element for each row, so no name or
                ' key from the previous register remains set. Company, store and register are then
                ' filled in as the lookup key.
                ReDim gobjRegmf.mudtREGMF(0)

                ' This element serves as the lookup key and is also where the register name is
                ' read after the call.
                With gobjRegmf.mudtREGMF(0)
                    ' The company code comes from gintIni会社, not from the row. Every lookup in a
                    ' run therefore uses the same company with the row's store and register.
                    .mintKAISYA = gintIni会社            'ini取得
                    .mintTENPO = CInt(dr("TENPO"))
                    .mintCD = CInt(dr("REGNO"))

                    ' When the register lookup returns False, the text of message 87 is used as
                    ' the name, the same fallback used for a missing store name.
                    If gobjRegmf.fncレジ集配信_get() = True Then
                        ' mstrNM is read from the same mudtREGMF(0) element that carried the key,
                        ' and only after fncレジ集配信_get has returned True.
                        strOutput = strOutput & .mstrNM & ","
                    Else
                        ' This With gobjCommDB sits inside With gobjRegmf.mudtREGMF(0). Here a
                        ' leading dot refers to gobjCommDB, so .mstrMsg_1 is the message text, not
                        ' a field of the register record.
                        With gobjCommDB
                            If .FncGET_MSG(87, 87) = True Then
                                strOutput = strOutput & .mstrMsg_1 & ","
                            End If
                        End With
                    End If
                End With

            End If
            '総売上点数
            strOutput = strOutput & dr("URI_TOTAL_URI_KAI").ToString & ","

            '総売上金額
            strOutput = strOutput & dr("URI_TOTAL_URI_KIN").ToString & ","

            '返品売上点数
            strOutput = strOutput & dr("URI_HENPIN_KAI").ToString & ","

            '返品売上金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_HENPIN_KIN").ToString & ","

            '値引き１点数
            strOutput = strOutput & dr("URI_NEBIK_1_KAI").ToString & ","

            '値引き１金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_NEBIK_1_KIN").ToString & ","

            '値引き２点数
            strOutput = strOutput & dr("URI_NEBIK_2_KAI").ToString & ","

            '値引き２金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_NEBIK_2_KIN").ToString & ","

            '値引き３点数
            strOutput = strOutput & dr("URI_NEBIK_3_KAI").ToString & ","

            '値引き３金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_NEBIK_3_KIN").ToString & ","

            '値引き４点数
            strOutput = strOutput & dr("URI_NEBIK_4_KAI").ToString & ","

            '値引き４金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_NEBIK_4_KIN").ToString & ","

            '値引き計点数
            strOutput = strOutput & dr("URI_NEBIK_S_KAI").ToString & ","

            '値引き計金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_NEBIK_S_KIN").ToString & ","

            'ＳＰ値引き値引き１点数
            strOutput = strOutput & dr("URI_SNEBIK_1_KAI").ToString & ","

            'ＳＰ値引き値引き１値引金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_SNEBIK_1_KIN").ToString & ","

            'ＳＰ値引き値引き２点数
            strOutput = strOutput & dr("URI_SNEBIK_2_KAI").ToString & ","

            'ＳＰ値引き値引き２値引金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_SNEBIK_2_KIN").ToString & ","

            'ＳＰ値引き値引き３点数
            strOutput = strOutput & dr("URI_SNEBIK_3_KAI").ToString & ","

            'ＳＰ値引き値引き３値引金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_SNEBIK_3_KIN").ToString & ","

            'ＳＰ値引き値引き４点数
            strOutput = strOutput & dr("URI_SNEBIK_4_KAI").ToString & ","

            'ＳＰ値引き値引き４値引金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_SNEBIK_4_KIN").ToString & ","

            'ＳＰ値引き計点数
            strOutput = strOutput & dr("URI_SNEBIK_S_KAI").ToString & ","

            'ＳＰ値引き計金額（金額を入れるべき箇所（ﾏｲﾅｽを付ける）】
            strOutput = strOutput & dr("URI_SNEBIK_S_KIN").ToString & ","

            'USER>TRNA〆済合計金額
            strOutput = strOutput & Decimal.Add(CDec(dr("URI_TOTAL_URI_KIN")), CDec(dr("URI_HENPIN_KIN"))).ToString & ","

            'キャッシャーチェックシートの外税金額
            strOutput = strOutput & dr("URI_VAT_KIN").ToString & ","


            'ＴＥＮ１：点数－仮ＲＥガイドー現計ー正味売上
            strOutput = strOutput & dr("TEN_1_KAI").ToString & ","
            'ＴＥＮ１：金額－仮ＲＥガイドー現計ー正味売上
            strOutput = strOutput & dr("TEN_1_KIN").ToString & ","

            'ＴＥＮ２：点数－仮ＲＥガイドー現計ー内税対象額
            strOutput = strOutput & dr("TEN_2_KAI").ToString & ","
            'ＴＥＮ２：金額－仮ＲＥガイドー現計ー内税対象額
            strOutput = strOutput & dr("TEN_2_KIN").ToString & ","

            'ＴＥＮ３：点数－仮ＲＥガイドー現計ー外税対象額
            strOutput = strOutput & dr("TEN_3_KAI").ToString & ","
            'ＴＥＮ３：金額－仮ＲＥガイドー現計ー外税対象額
            strOutput = strOutput & dr("TEN_3_KIN").ToString & ","

            'ＴＥＮ４：点数－仮ＲＥガイドー現計ー売上金額
            strOutput = strOutput & dr("TEN_4_KAI").ToString & ","
            'ＴＥＮ４：金額－仮ＲＥガイドー現計ー売上金額
            strOutput = strOutput & dr("TEN_4_KIN").ToString & ","

            'ＴＥＮ５：点数－仮ＲＥガイドー現計ーレシート売
            strOutput = strOutput & dr("TEN_5_KAI").ToString & ","
            'ＴＥＮ５：金額－仮ＲＥガイドー現計ーレシート売
            strOutput = strOutput & dr("TEN_5_KIN").ToString & ","

            'ＴＥＮ６：点数－仮ＲＥガイドー現計ー税抜売上
            strOutput = strOutput & dr("TEN_6_KAI").ToString & ","
            'ＴＥＮ６：金額－仮ＲＥガイドー現計ー税抜売上
            strOutput = strOutput & dr("TEN_6_KIN").ToString & ","

            'ＴＥＮ７：点数－仮ＲＥガイドー現計ー返品金額
            strOutput = strOutput & dr("TEN_7_KAI").ToString & ","
            'ＴＥＮ７：金額－仮ＲＥガイドー現計ー返品金額
            strOutput = strOutput & dr("TEN_7_KIN").ToString & ","
            '点数－仮ＲＥガイドー現計ー旧Preﾊﾟｰｾﾝﾄ対象額
            strOutput = strOutput & dr("TEN_8_KAI").ToString & ","
            '金額－仮ＲＥガイドー現計ー旧Preﾊﾟｰｾﾝﾄ対象額
            strOutput = strOutput & dr("TEN_8_KIN").ToString & ","
            '点数－仮ＲＥガイドー現計ー新Preﾊﾟｰｾﾝﾄ対象額
            strOutput = strOutput & dr("TEN_9_KAI").ToString & ","
            '金額－仮ＲＥガイドー現計ー新Preﾊﾟｰｾﾝﾄ対象額
            strOutput = strOutput & dr("TEN_9_KIN").ToString & ","
            't-back01枚数
            strOutput = strOutput & dr("TEN_10_KAI").ToString & ","
            't-back01金額
            strOutput = strOutput & dr("TEN_10_KIN").ToString & ","
            't-back02枚数
            strOutput = strOutput & dr("TEN_11_KAI").ToString & ","
            't-back02金額
            strOutput = strOutput & dr("TEN_11_KIN").ToString & ","
            't-back03枚数
            strOutput = strOutput & dr("TEN_12_KAI").ToString & ","
            't-back03金額
            strOutput = strOutput & dr("TEN_12_KIN").ToString & ","
            't-back04枚数
            strOutput = strOutput & dr("TEN_13_KAI").ToString & ","
            't-back04金額
            strOutput = strOutput & dr("TEN_13_KIN").ToString & ","
            't-back05枚数
            strOutput = strOutput & dr("TEN_14_KAI").ToString & ","
            't-back05金額
            strOutput = strOutput & dr("TEN_14_KIN").ToString & ","
            't-back06枚数
            strOutput = strOutput & dr("TEN_15_KAI").ToString & ","
            't-back06金額
            strOutput = strOutput & dr("TEN_15_KIN").ToString & ","
            'ＴＥＮ１６：点数－仮ＲＥガイドー現計ー外貨券１
            strOutput = strOutput & dr("TEN_16_KAI").ToString & ","
            'ＴＥＮ１６：金額－仮ＲＥガイドー現計ー外貨券１
            strOutput = strOutput & dr("TEN_16_KIN").ToString & ","
            'ＴＥＮ１７：点数－仮ＲＥガイドー現計ー外貨券２
            strOutput = strOutput & dr("TEN_17_KAI").ToString & ","
            'ＴＥＮ１７：金額－仮ＲＥガイドー現計ー外貨券２
            strOutput = strOutput & dr("TEN_17_KIN").ToString & ","
            't-ｸｰﾎﾟﾝ01枚数
            strOutput = strOutput & dr("TEN_18_KAI").ToString & ","
            't-ｸｰﾎﾟﾝ01金額
            strOutput = strOutput & dr("TEN_18_KIN").ToString & ","
            't-ｸｰﾎﾟﾝ02枚数
            strOutput = strOutput & dr("TEN_19_KAI").ToString & ","
            't-ｸｰﾎﾟﾝ02金額
            strOutput = strOutput & dr("TEN_19_KIN").ToString & ","


            't-現金84枚数
            strOutput = strOutput & dr("TEN_20_KAI").ToString & ","
            't-現金84金額
            strOutput = strOutput & dr("TEN_20_KIN").ToString & ","


            'TENA_CYOKA_FLG_2~20：点数－仮ＲＥガイドー過不足　クーポン
            '過不足勘定チェックフラグ・仮レジ釣り銭準備金除外フラグの確認を追加

            't-過不足01点数・金額
            If CInt(dr("TENA_CYOKA_FLG_2")) = 2 Or CInt(dr("TENA_CYOKA_FLG_2")) = 1 Then
                ' When the check flag for slot 2 is 1 or 2, the count and the amount are copied
                ' from the row. For example, flag 2, KAI 3 and KIN 1500 append "3,1500,". The flag
                ' is converted with CInt, so a DBNull flag raises an exception.
                strOutput = strOutput & dr("TENA_2_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_2_KIN").ToString & ","
            Else
                ' For any other flag value, such as 0, two literal zeros are written, giving
                ' "0,0,". The slot keeps its two columns whatever the flag is, so later columns
                ' stay in the same place.
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足02点数・金額
            If CInt(dr("TENA_CYOKA_FLG_3")) = 2 Or CInt(dr("TENA_CYOKA_FLG_3")) = 1 Then
                ' Slots 3 to 20 follow the same rule as slot 2, each with its own
                ' TENA_CYOKA_FLG_n. Each slot is decided independently of the others.
                strOutput = strOutput & dr("TENA_3_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_3_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足03点数・金額
            If CInt(dr("TENA_CYOKA_FLG_4")) = 2 Or CInt(dr("TENA_CYOKA_FLG_4")) = 1 Then
                strOutput = strOutput & dr("TENA_4_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_4_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足04点数・金額
            If CInt(dr("TENA_CYOKA_FLG_5")) = 2 Or CInt(dr("TENA_CYOKA_FLG_5")) = 1 Then
                strOutput = strOutput & dr("TENA_5_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_5_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足05点数・金額
            If CInt(dr("TENA_CYOKA_FLG_6")) = 2 Or CInt(dr("TENA_CYOKA_FLG_6")) = 1 Then
                strOutput = strOutput & dr("TENA_6_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_6_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足06点数・金額
            If CInt(dr("TENA_CYOKA_FLG_7")) = 2 Or CInt(dr("TENA_CYOKA_FLG_7")) = 1 Then
                strOutput = strOutput & dr("TENA_7_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_7_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足07点数・金額
            If CInt(dr("TENA_CYOKA_FLG_8")) = 2 Or CInt(dr("TENA_CYOKA_FLG_8")) = 1 Then
                strOutput = strOutput & dr("TENA_8_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_8_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足08点数・金額
            If CInt(dr("TENA_CYOKA_FLG_9")) = 2 Or CInt(dr("TENA_CYOKA_FLG_9")) = 1 Then
                strOutput = strOutput & dr("TENA_9_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_9_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足09点数・金額
            If CInt(dr("TENA_CYOKA_FLG_10")) = 2 Or CInt(dr("TENA_CYOKA_FLG_10")) = 1 Then
                strOutput = strOutput & dr("TENA_10_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_10_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足10点数・金額
            If CInt(dr("TENA_CYOKA_FLG_11")) = 2 Or CInt(dr("TENA_CYOKA_FLG_11")) = 1 Then
                strOutput = strOutput & dr("TENA_11_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_11_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足11点数・金額
            If CInt(dr("TENA_CYOKA_FLG_12")) = 2 Or CInt(dr("TENA_CYOKA_FLG_12")) = 1 Then
                strOutput = strOutput & dr("TENA_12_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_12_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足12点数・金額
            If CInt(dr("TENA_CYOKA_FLG_13")) = 2 Or CInt(dr("TENA_CYOKA_FLG_13")) = 1 Then
                strOutput = strOutput & dr("TENA_13_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_13_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足13点数・金額
            If CInt(dr("TENA_CYOKA_FLG_14")) = 2 Or CInt(dr("TENA_CYOKA_FLG_14")) = 1 Then
                strOutput = strOutput & dr("TENA_14_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_14_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足14点数・金額
            If CInt(dr("TENA_CYOKA_FLG_15")) = 2 Or CInt(dr("TENA_CYOKA_FLG_15")) = 1 Then
                strOutput = strOutput & dr("TENA_15_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_15_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足15点数・金額
            If CInt(dr("TENA_CYOKA_FLG_16")) = 2 Or CInt(dr("TENA_CYOKA_FLG_16")) = 1 Then
                strOutput = strOutput & dr("TENA_16_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_16_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足16点数・金額
            If CInt(dr("TENA_CYOKA_FLG_17")) = 2 Or CInt(dr("TENA_CYOKA_FLG_17")) = 1 Then
                strOutput = strOutput & dr("TENA_17_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_17_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足17点数・金額
            If CInt(dr("TENA_CYOKA_FLG_18")) = 2 Or CInt(dr("TENA_CYOKA_FLG_18")) = 1 Then
                strOutput = strOutput & dr("TENA_18_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_18_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足18点数・金額
            If CInt(dr("TENA_CYOKA_FLG_19")) = 2 Or CInt(dr("TENA_CYOKA_FLG_19")) = 1 Then
                strOutput = strOutput & dr("TENA_19_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_19_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-過不足19点数・金額
            If CInt(dr("TENA_CYOKA_FLG_20")) = 2 Or CInt(dr("TENA_CYOKA_FLG_20")) = 1 Then
                ' Slot 20 is the last of the nineteen slots, 2 through 20. Together they always
                ' contribute 38 columns to the line.
                strOutput = strOutput & dr("TENA_20_KAI").ToString & ","
                strOutput = strOutput & dr("TENA_20_KIN").ToString & ","
            Else
                strOutput = strOutput & "0" & ","
                strOutput = strOutput & "0" & ","
            End If
            't-調整金額
            strOutput = strOutput & dr("TENA_CYOSEI_KIN").ToString & ","

            '在高-中止点数
            strOutput = strOutput & dr("ZAI_S_KAI").ToString & ","

            '在高－中止金額順２
            strOutput = strOutput & dr("ZAI_J_KIN").ToString & ","


            '在高－中止金額順３[291]-枚数291
            strOutput = strOutput & Format(dr("ZAI_291_KIN"), "0") & ","

            '入金金額合計
            decTENO_1_URI_S = CDec(dr("NYK_1_KIN")) + CDec(dr("NYK_2_KIN")) + CDec(dr("NYK_3_KIN")) + CDec(dr("NYK_4_KIN")) + CDec(dr("NYK_5_KIN")) + CDec(dr("NYK_6_KIN")) + CDec(dr("NYK_7_KIN")) + CDec(dr("NYK_8_KIN")) + CDec(dr("NYK_9_KIN")) + CDec(dr("NYK_10_KIN")) + CDec(dr("NYK_11_KIN"))

            '出金金額合計
            decZAI_291_KIN_S = CDec(dr("SYK_1_KIN")) + CDec(dr("SYK_2_KIN")) + CDec(dr("SYK_3_KIN")) + CDec(dr("SYK_4_KIN")) + CDec(dr("SYK_5_KIN")) + CDec(dr("SYK_6_KIN")) + CDec(dr("SYK_7_KIN")) + CDec(dr("SYK_8_KIN")) + CDec(dr("SYK_9_KIN")) + CDec(dr("SYK_10_KIN")) + CDec(dr("SYK_11_KIN"))

            '入金点数合計
            decNYK_S = CDec(dr("NYK_1_KAI")) + CDec(dr("NYK_2_KAI")) + CDec(dr("NYK_3_KAI")) + CDec(dr("NYK_4_KAI")) + CDec(dr("NYK_5_KAI")) + CDec(dr("NYK_6_KAI")) + CDec(dr("NYK_7_KAI")) + CDec(dr("NYK_8_KAI")) + CDec(dr("NYK_9_KAI")) + CDec(dr("NYK_10_KAI")) + CDec(dr("NYK_11_KAI"))

            '出金点数合計
            decSYK_S = CDec(dr("SYK_1_KAI")) + CDec(dr("SYK_2_KAI")) + CDec(dr("SYK_3_KAI")) + CDec(dr("SYK_4_KAI")) + CDec(dr("SYK_5_KAI")) + CDec(dr("SYK_6_KAI")) + CDec(dr("SYK_7_KAI")) + CDec(dr("SYK_8_KAI")) + CDec(dr("SYK_9_KAI")) + CDec(dr("SYK_10_KAI")) + CDec(dr("SYK_11_KAI"))

            'TENO_1金額 + 在高30金額 + 入金金額合計 + 出金金額合計
            strOutput = strOutput & Format(CDec(dr("TENO_1_KIN")) + CDec(dr("ZAI_30_KIN")) + decTENO_1_URI_S + decZAI_291_KIN_S, "0") & ","
            '入金点数合計
            strOutput = strOutput & Format(decNYK_S, "0") & ","
            '入金金額合計
            strOutput = strOutput & Format(decTENO_1_URI_S, "0") & ","
            '出金点数合計
            strOutput = strOutput & Format(decSYK_S, "0") & ","
            '出金金額合計
            strOutput = strOutput & Format(decZAI_291_KIN_S, "0") & ","
            '在高－30金額
            If gintDkubn30 = 1 Then
                ' The ZAI_30_KIN column is written only when gintDkubn30 is 1; otherwise it is
                ' left out and every later field moves one column earlier. ZAI_30_KIN is still
                ' added into the combined cash total above, whatever this setting is.
                strOutput = strOutput & dr("ZAI_30_KIN").ToString & ","
            End If
            '在高－過不足[K]-金額（過不足）
            strOutput = strOutput & dr("ZAI_K_KIN").ToString & ","
            '在庫－釣り準備金不足
            strOutput = strOutput & dr("ZAI_KF_KIN").ToString & ","

            '年月日-入金枚数1
            strOutput = strOutput & dr("NYK_1_KAI").ToString & ","
            '年月日-入金金額1
            strOutput = strOutput & dr("NYK_1_KIN").ToString & ","
            '年月日-入金枚数2
            strOutput = strOutput & dr("NYK_2_KAI").ToString & ","
            '年月日-入金金額2
            strOutput = strOutput & dr("NYK_2_KIN").ToString & ","
            '年月日-入金枚数3
            strOutput = strOutput & dr("NYK_3_KAI").ToString & ","
            '年月日-入金金額3
            strOutput = strOutput & dr("NYK_3_KIN").ToString & ","
            '年月日-入金枚数4
            strOutput = strOutput & dr("NYK_4_KAI").ToString & ","
            '年月日-入金金額4
            strOutput = strOutput & dr("NYK_4_KIN").ToString & ","
            '年月日-入金枚数5
            strOutput = strOutput & dr("NYK_5_KAI").ToString & ","
            '年月日-入金金額5
            strOutput = strOutput & dr("NYK_5_KIN").ToString & ","
            '年月日-入金枚数6
            strOutput = strOutput & dr("NYK_6_KAI").ToString & ","
            '年月日-入金金額6
            strOutput = strOutput & dr("NYK_6_KIN").ToString & ","
            '年月日-入金枚数7
            strOutput = strOutput & dr("NYK_7_KAI").ToString & ","
            '年月日-入金金額7
            strOutput = strOutput & dr("NYK_7_KIN").ToString & ","
            '年月日-入金枚数8
            strOutput = strOutput & dr("NYK_8_KAI").ToString & ","
            '年月日-入金金額8
            strOutput = strOutput & dr("NYK_8_KIN").ToString & ","
            '年月日-入金枚数9
            strOutput = strOutput & dr("NYK_9_KAI").ToString & ","
            '年月日-入金金額9
            strOutput = strOutput & dr("NYK_9_KIN").ToString & ","
            '年月日-入金枚数10
            strOutput = strOutput & dr("NYK_10_KAI").ToString & ","
            '年月日-入金金額10
            strOutput = strOutput & dr("NYK_10_KIN").ToString & ","
            '年月日-入金枚数11
            strOutput = strOutput & dr("NYK_11_KAI").ToString & ","
            '年月日-入金金額11
            strOutput = strOutput & dr("NYK_11_KIN").ToString & ","


            '年月日-出金枚数1
            strOutput = strOutput & dr("SYK_1_KAI").ToString & ","
            '年月日-出金金額1
            strOutput = strOutput & dr("SYK_1_KIN").ToString & ","
            '年月日-出金枚数2
            strOutput = strOutput & dr("SYK_2_KAI").ToString & ","
            '年月日-出金金額2
            strOutput = strOutput & dr("SYK_2_KIN").ToString & ","
            '年月日-出金枚数3
            strOutput = strOutput & dr("SYK_3_KAI").ToString & ","
            '年月日-出金金額3
            strOutput = strOutput & dr("SYK_3_KIN").ToString & ","
            '年月日-出金枚数4
            strOutput = strOutput & dr("SYK_4_KAI").ToString & ","
            '年月日-出金金額4
            strOutput = strOutput & dr("SYK_4_KIN").ToString & ","
            '年月日-出金枚数5
            strOutput = strOutput & dr("SYK_5_KAI").ToString & ","
            '年月日-出金金額5
            strOutput = strOutput & dr("SYK_5_KIN").ToString & ","
            '年月日-出金枚数6
            strOutput = strOutput & dr("SYK_6_KAI").ToString & ","
            '年月日-出金金額6
            strOutput = strOutput & dr("SYK_6_KIN").ToString & ","
            '年月日-出金枚数7
            strOutput = strOutput & dr("SYK_7_KAI").ToString & ","
            '年月日-出金金額7
            strOutput = strOutput & dr("SYK_7_KIN").ToString & ","
            '年月日-出金枚数8
            strOutput = strOutput & dr("SYK_8_KAI").ToString & ","
            '年月日-出金金額8
            strOutput = strOutput & dr("SYK_8_KIN").ToString & ","
            '年月日-出金枚数9
            strOutput = strOutput & dr("SYK_9_KAI").ToString & ","
            '年月日-出金金額9
            strOutput = strOutput & dr("SYK_9_KIN").ToString & ","
            '年月日-出金枚数10
            strOutput = strOutput & dr("SYK_10_KAI").ToString & ","
            '年月日-出金金額10
            strOutput = strOutput & dr("SYK_10_KIN").ToString & ","
            '年月日-出金枚数11
            strOutput = strOutput & dr("SYK_11_KAI").ToString & ","
            '年月日-出金金額11
            strOutput = strOutput & dr("SYK_11_KIN").ToString & ","

            '外税明細－課税対象－売上額（内税）
            strOutput = strOutput & dr("VAT_T_TAXABLE_URI").ToString & ","
            '外税明細－課税対象－消費税（外税）
            strOutput = strOutput & dr("VAT_T_TAXABLE_TAX").ToString & ","
            '外税明細－課税対象－売上額（外税）
            strOutput = strOutput & dr("VAT_T_TAXABLE_URIS").ToString & ","
            '外税明細－非課税対象－売上額（内税）
            strOutput = strOutput & dr("VAT_N_TAXABLE_URI").ToString & ","
            '外税明細－非課税対象－消費税（外税）
            strOutput = strOutput & dr("VAT_N_TAXABLE_TAX").ToString & ","
            '外税明細－非課税対象－売上額（外税）
            strOutput = strOutput & dr("VAT_N_TAXABLE_URIS").ToString & ","

            ' Taxable plus non-taxable sales. This total is written as its own column and is the
            ' numerator for both averages below.
            Dim Total_VAT As Decimal = 0
            ' Adds the VAT_T_TAXABLE_URI and VAT_N_TAXABLE_URI columns only; the URIS columns are
            ' not part of it. For example, 8000 taxable and 2000 non-taxable give 10000.
            Total_VAT = CDec(dr("VAT_T_TAXABLE_URI")) + CDec(dr("VAT_N_TAXABLE_URI"))

            '外税明細－売上金額合計
            strOutput = strOutput & Total_VAT.ToString & ","
            'PDC個数
            strOutput = strOutput & dr("PDC_KOSU").ToString & ","
            'PDC客数
            strOutput = strOutput & dr("PDC_KYAKU").ToString & ","

            '客単価
            If Total_VAT = 0 Or CDec(dr("PDC_KYAKU")) = 0 Then
                ' Or is not short-circuiting, so CDec(PDC_KYAKU) is evaluated even when Total_VAT
                ' is 0. A zero total or a zero customer count writes "0" and avoids a division by
                ' zero.
                strOutput = strOutput & "0" & ","
            Else
                ' Fix truncates toward zero. For example, 10000 / 3 = 3333.33 is written as
                ' "3333", and a negative total of -10 / 3 gives -3. Fix on a Decimal returns a
                ' Decimal, so ToString prints no fraction here.
                strOutput = strOutput & Fix(Total_VAT / CDec(dr("PDC_KYAKU"))).ToString & ","
            End If


            '個数単価
            If Total_VAT = 0 Or CDec(dr("PDC_KOSU")) = 0 Then
                ' The same guard as the per-customer average, using PDC_KOSU as the divisor.
                ' Either value being zero writes "0".
                strOutput = strOutput & "0" & ","
            Else
                ' Per-item average, truncated the same way. For example, 10000 / 7 = 1428.57 is
                ' written as "1428".
                strOutput = strOutput & Fix(Total_VAT / CDec(dr("PDC_KOSU"))).ToString & ","
            End If

            'PNT-理論前
            strOutput = strOutput & Format(dr("PNT_KURI"), "0") & ","
            'PNT-増加
            strOutput = strOutput & Format(dr("PNT_ADD"), "0") & ","
            'PNT-調整
            strOutput = strOutput & Format(dr("PNT_ADJUSTMENT"), "0") & ","
            'PNT-返品
            strOutput = strOutput & Format(dr("PNT_RETURN"), "0") & ","
            'PNT-理論残
            strOutput = strOutput & Format(dr("PNT_ZAN"), "0") & ","
            'PNK-理論前
            strOutput = strOutput & Format(dr("PNK_KURI"), "0") & ","
            'PNK-増加
            strOutput = strOutput & Format(dr("PNK_ADD"), "0") & ","
            '現金回収（売上）

            Select Case gintPoint_Tender

                ' gintPoint_Tender chooses which single tender amount fills this column. For
                ' example, a setting of 4 writes TEN_4_KIN.
                Case 1
                    strOutput = strOutput & Format(dr("TEN_1_KIN"), "0") & ","
                Case 2
                    strOutput = strOutput & Format(dr("TEN_2_KIN"), "0") & ","
                Case 3
                    strOutput = strOutput & Format(dr("TEN_3_KIN"), "0") & ","
                Case 4
                    strOutput = strOutput & Format(dr("TEN_4_KIN"), "0") & ","
                Case 5
                    strOutput = strOutput & Format(dr("TEN_5_KIN"), "0") & ","
                Case 6
                    strOutput = strOutput & Format(dr("TEN_6_KIN"), "0") & ","
                Case 7
                    strOutput = strOutput & Format(dr("TEN_7_KIN"), "0") & ","
                Case 8
                    strOutput = strOutput & Format(dr("TEN_8_KIN"), "0") & ","
                Case 9
                    strOutput = strOutput & Format(dr("TEN_9_KIN"), "0") & ","
                Case 10
                    strOutput = strOutput & Format(dr("TEN_10_KIN"), "0") & ","
                ' Only settings 1 to 10 read a tender column. Any other value, including 0 and
                ' tender numbers 11 to 20, writes "0". The column is present either way, so the
                ' layout does not depend on this setting.
                Case Else
                    strOutput = strOutput & "0" & ","
            End Select

            'PNK-残金
            strOutput = strOutput & Format(dr("PNK_ZAN"), "0") & ","

            ' Writes zero, one or two point columns depending on the two settings. When both are
            ' on, POINT_LOSE always comes before POINT_VALID, and when both are 0 nothing is
            ' written here.
            If gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid <> 0 Then
                'PN-消滅ポイント
                strOutput = strOutput & Format(dr("POINT_LOSE"), "0") & ","
                'PN-失効ポイント
                strOutput = strOutput & Format(dr("POINT_VALID"), "0") & ","

            ElseIf gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid = 0 Then
                'PN-消滅ポイント
                strOutput = strOutput & Format(dr("POINT_LOSE"), "0") & ","

            ElseIf gintPrint_Point_Lose = 0 And gintPrint_Point_Valid <> 0 Then

                'PN-失効ポイント
                strOutput = strOutput & Format(dr("POINT_VALID"), "0") & ","
            End If

            '取消・中止
            If gintIni取消中止 = 1 Then
                ' The cancel and void block adds eight columns only when gintIni取消中止 is 1. The
                ' order is CANCEL1, CANCEL2, VOID1, VOID2, each as count then amount. With format
                ' "#0" a zero still prints as "0".
                strOutput = strOutput & Format(dr("CANCEL1_KAI"), "#0") & ","
                strOutput = strOutput & Format(dr("CANCEL1_KIN"), "#0") & ","
                strOutput = strOutput & Format(dr("CANCEL2_KAI"), "#0") & ","
                strOutput = strOutput & Format(dr("CANCEL2_KIN"), "#0") & ","
                strOutput = strOutput & Format(dr("VOID1_KAI"), "#0") & ","
                strOutput = strOutput & Format(dr("VOID1_KIN"), "#0") & ","
                strOutput = strOutput & Format(dr("VOID2_KAI"), "#0") & ","
                strOutput = strOutput & Format(dr("VOID2_KIN"), "#0") & ","
            End If
            '免税
            If gintTaxFree = 1 Then
                ' When gintTaxFree is 1, three columns are added in the order count, MEN_TAI,
                ' amount. Any other value omits all three.
                strOutput = strOutput & Format(dr("MEN_KAI"), "0") & ","
                strOutput = strOutput & Format(dr("MEN_TAI"), "0") & ","
                strOutput = strOutput & Format(dr("MEN_KIN"), "0") & ","
            End If

            '２経税対応
            If gintMultiTax = 1 Then
                ' When gintMultiTax is 1, six columns are added, grouped by field rather than by
                ' rate: both tax values, then both URI values, then both URIS values. Any other
                ' value omits the whole group.
                strOutput = strOutput & Format(dr("VAT_T_TAXABLE_TAX_1"), "0") & ","
                strOutput = strOutput & Format(dr("VAT_T_TAXABLE_TAX_2"), "0") & ","
                strOutput = strOutput & Format(dr("VAT_T_TAXABLE_URI_1"), "0") & ","
                strOutput = strOutput & Format(dr("VAT_T_TAXABLE_URI_2"), "0") & ","
                strOutput = strOutput & Format(dr("VAT_T_TAXABLE_URIS_1"), "0") & ","
                strOutput = strOutput & Format(dr("VAT_T_TAXABLE_URIS_2"), "0") & ","
            End If
            ' Each line is written as soon as it is built. On the first failed write, message 20
            ' is shown if it can be read, the function returns False and stops. Lines already
            ' written for earlier rows stay written.
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strOutput) = True Then
            Else
                ' gobjCommDB is used again here, this time to read the message for a failed write.
                With gobjCommDB
                    ' The message is shown only if message 20 can be read. Either way the function
                    ' still returns False and stops.
                    If .FncGET_MSG(MsgKbn.Msg20, MsgKbn.Msg20) = True Then
                        ' MsgBox is modal, so the export halts at this point until the user
                        ' dismisses it.
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' The caller sees False only from a failed write. A table with no rows writes
                ' nothing and returns True.
                fncCSV_Write_Item = False
                ' Leaves the loop at once. The remaining rows are neither formatted nor written,
                ' and the progress bar stays at the failing row's position.
                Exit Function
            End If

        Next

    End Function
#End Region

End Class
