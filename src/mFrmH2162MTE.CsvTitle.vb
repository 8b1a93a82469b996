' Builds the single header record for a register sales CSV export and hands it to the shared CSV
' writer. fncCSV_Write_Title joins fixed Japanese column titles with names looked up through
' fnc名称取得 and header-item names from gudt帳票ヘッダー項目Data. Each title is appended with its own
' trailing comma. Several column groups appear only when global settings allow: the
' settlement-count title chosen by gintRbnFlag2, the receivable-deposit column, the expired and
' valid point columns, the cancel and void columns, the tax-free columns and the multi-rate tax
' columns. Because of this, the column count and the position of every later column depend on
' those globals at the moment of the call. On a failed write it shows message 20 and returns
' False; otherwise it returns True.
Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '* メソッド名     : Function fncCSV_Write_Title
    '* 
    '* 機能           : CSVタイトル出力処理
    '* 
    '* 戻り値         : True - 正常終了
    '* 
    '* 引数           : なし
    '* 
    '* 機能説明       : 
    '* 
    '* 備考           : 
    '************************************************************************************************
    Private Function fncCSV_Write_Title() As Boolean

        ' Accumulates the whole header line; it starts empty so each section below appends in a
        ' fixed order.
        Dim strdata As String = ""

        'CSV書込みタイトル作成
        strdata = "店舗,店舗名称,ﾚｼﾞ番号,ﾚｼﾞ名称,"

        ' Gross sales and returns follow the store and register identity columns, and each metric
        ' is a count and amount pair.
        strdata = strdata & "純売上＿総売上＿回数,純売上＿総売上＿金額,純売上＿返品＿回数,純売上＿返品＿金額,"

        ' Ten named net-sales pairs: indexes 1 to 5 from name group 25, then 1 to 5 from group 26,
        ' each giving a count and an amount column. That makes 20 columns before the single
        ' net-total amount. An empty looked-up name still yields a column, with nothing between
        ' the two separators.
        strdata = strdata & "純売上＿" & fnc名称取得(25, 1) & "＿回数,純売上＿" & fnc名称取得(25, 1) & "＿金額," &
                      "純売上＿" & fnc名称取得(25, 2) & "＿回数,純売上＿" & fnc名称取得(25, 2) & "＿金額," &
                      "純売上＿" & fnc名称取得(25, 3) & "＿回数,純売上＿" & fnc名称取得(25, 3) & "＿金額," &
                      "純売上＿" & fnc名称取得(25, 4) & "＿回数,純売上＿" & fnc名称取得(25, 4) & "＿金額," &
                      "純売上＿" & fnc名称取得(25, 5) & "＿回数,純売上＿" & fnc名称取得(25, 5) & "＿金額," &
                      "純売上＿" & fnc名称取得(26, 1) & "＿回数,純売上＿" & fnc名称取得(26, 1) & "＿金額," &
                      "純売上＿" & fnc名称取得(26, 2) & "＿回数,純売上＿" & fnc名称取得(26, 2) & "＿金額," &
                      "純売上＿" & fnc名称取得(26, 3) & "＿回数,純売上＿" & fnc名称取得(26, 3) & "＿金額," &
                      "純売上＿" & fnc名称取得(26, 4) & "＿回数,純売上＿" & fnc名称取得(26, 4) & "＿金額," &
                      "純売上＿" & fnc名称取得(26, 5) & "＿回数,純売上＿" & fnc名称取得(26, 5) & "＿金額," &
                      "純売上＿純売上計＿金額,"

        '消費税対応修正 2019.02.18
        strdata = strdata & "純売上＿消費税＿金額,"

        '2014/09/02 ADD
        strdata = strdata & "テンダー＿" & fnc名称取得(7, 1) & "＿回数,テンダー＿" & fnc名称取得(7, 1) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 2) & "＿回数,テンダー＿" & fnc名称取得(7, 2) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 3) & "＿回数,テンダー＿" & fnc名称取得(7, 3) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 4) & "＿回数,テンダー＿" & fnc名称取得(7, 4) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 5) & "＿回数,テンダー＿" & fnc名称取得(7, 5) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 6) & "＿回数,テンダー＿" & fnc名称取得(7, 6) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 7) & "＿回数,テンダー＿" & fnc名称取得(7, 7) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 8) & "＿回数,テンダー＿" & fnc名称取得(7, 8) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 9) & "＿回数,テンダー＿" & fnc名称取得(7, 9) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 10) & "＿回数,テンダー＿" & fnc名称取得(7, 10) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 11) & "＿回数,テンダー＿" & fnc名称取得(7, 11) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 12) & "＿回数,テンダー＿" & fnc名称取得(7, 12) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 13) & "＿回数,テンダー＿" & fnc名称取得(7, 13) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 14) & "＿回数,テンダー＿" & fnc名称取得(7, 14) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 15) & "＿回数,テンダー＿" & fnc名称取得(7, 15) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 16) & "＿回数,テンダー＿" & fnc名称取得(7, 16) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 17) & "＿回数,テンダー＿" & fnc名称取得(7, 17) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 18) & "＿回数,テンダー＿" & fnc名称取得(7, 18) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 19) & "＿回数,テンダー＿" & fnc名称取得(7, 19) & "＿金額," &
                            "テンダー＿" & fnc名称取得(7, 20) & "＿回数,テンダー＿" & fnc名称取得(7, 20) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 2) & "＿枚数,その他在高＿" & fnc名称取得(7, 2) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 3) & "＿枚数,その他在高＿" & fnc名称取得(7, 3) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 4) & "＿枚数,その他在高＿" & fnc名称取得(7, 4) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 5) & "＿枚数,その他在高＿" & fnc名称取得(7, 5) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 6) & "＿枚数,その他在高＿" & fnc名称取得(7, 6) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 7) & "＿枚数,その他在高＿" & fnc名称取得(7, 7) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 8) & "＿枚数,その他在高＿" & fnc名称取得(7, 8) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 9) & "＿枚数,その他在高＿" & fnc名称取得(7, 9) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 10) & "＿枚数,その他在高＿" & fnc名称取得(7, 10) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 11) & "＿枚数,その他在高＿" & fnc名称取得(7, 11) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 12) & "＿枚数,その他在高＿" & fnc名称取得(7, 12) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 13) & "＿枚数,その他在高＿" & fnc名称取得(7, 13) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 14) & "＿枚数,その他在高＿" & fnc名称取得(7, 14) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 15) & "＿枚数,その他在高＿" & fnc名称取得(7, 15) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 16) & "＿枚数,その他在高＿" & fnc名称取得(7, 16) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 17) & "＿枚数,その他在高＿" & fnc名称取得(7, 17) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 18) & "＿枚数,その他在高＿" & fnc名称取得(7, 18) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 19) & "＿枚数,その他在高＿" & fnc名称取得(7, 19) & "＿金額," &
                            "その他在高＿" & fnc名称取得(7, 20) & "＿枚数,その他在高＿" & fnc名称取得(7, 20) & "＿金額," &
                            "その他在高＿調整金額 ,"

        'START 2014/11/26 CSV追加
        Select Case gintRbnFlag2
            ' Only one settlement-count title is added, picked by gintRbnFlag2 from 1 (day)
            ' through 6 (period). Any other value adds no column here, so every later column sits
            ' one place further left.
            Case 1
                strdata = strdata & "現金在高＿日精算回数,"
            Case 2
                strdata = strdata & "現金在高＿週精算回数,"
            Case 3
                strdata = strdata & "現金在高＿月精算回数,"
            Case 4
                strdata = strdata & "現金在高＿４半精算回数,"
            Case 5
                strdata = strdata & "現金在高＿年精算回数,"
            Case 6
                strdata = strdata & "現金在高＿期間精算回数,"
        End Select

        ' Reserve, collected and on-hand cash are amounts only, with no count columns.
        strdata = strdata & "現金在高＿準備金＿金額," &
                            "現金在高＿回収金＿金額," &
                            "現金在高＿現金在高金＿金額,"

        ' Register deposit and withdrawal each get a count and an amount, four columns in all.
        strdata = strdata & "現金在高＿レジ入金＿回数,現金在高＿レジ入金＿金額," &
                            "現金在高＿レジ出金＿回数,現金在高＿レジ出金＿金額,"

        ' The receivable-deposit column exists only when gintDkubn30 is exactly 1; 0 or any other
        ' value omits it.
        If gintDkubn30 = 1 Then
            strdata = strdata &
                              "現金在高＿売掛入金＿金額,"
        End If

        ' These two columns are added whatever the flag above holds, so their position shifts by
        ' one with gintDkubn30.
        strdata = strdata & "現金在高＿在高登録額＿金額,"
        ' The over/short amount always directly follows the registered balance amount.
        strdata = strdata & "現金在高＿過不足金＿金額,"

        '2014/09/02 ADD
        strdata = strdata & "入金＿" & fnc名称取得(23, 1) & "＿回数,入金＿" & fnc名称取得(23, 1) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 2) & "＿回数,入金＿" & fnc名称取得(23, 2) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 3) & "＿回数,入金＿" & fnc名称取得(23, 3) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 4) & "＿回数,入金＿" & fnc名称取得(23, 4) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 5) & "＿回数,入金＿" & fnc名称取得(23, 5) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 6) & "＿回数,入金＿" & fnc名称取得(23, 6) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 7) & "＿回数,入金＿" & fnc名称取得(23, 7) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 8) & "＿回数,入金＿" & fnc名称取得(23, 8) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 9) & "＿回数,入金＿" & fnc名称取得(23, 9) & "＿金額," &
                            "入金＿" & fnc名称取得(23, 10) & "＿回数,入金＿" & fnc名称取得(23, 10) & "＿金額," &
                            "入金＿その他＿回数,入金＿その他＿金額," &
                            "出金＿" & fnc名称取得(24, 1) & "＿回数,出金＿" & fnc名称取得(24, 1) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 2) & "＿回数,出金＿" & fnc名称取得(24, 2) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 3) & "＿回数,出金＿" & fnc名称取得(24, 3) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 4) & "＿回数,出金＿" & fnc名称取得(24, 4) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 5) & "＿回数,出金＿" & fnc名称取得(24, 5) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 6) & "＿回数,出金＿" & fnc名称取得(24, 6) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 7) & "＿回数,出金＿" & fnc名称取得(24, 7) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 8) & "＿回数,出金＿" & fnc名称取得(24, 8) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 9) & "＿回数,出金＿" & fnc名称取得(24, 9) & "＿金額," &
                            "出金＿" & fnc名称取得(24, 10) & "＿回数,出金＿" & fnc名称取得(24, 10) & "＿金額," &
                            "出金＿その他＿回数,出金＿その他＿金額,"

        'END 2014/11/26 CSV追加

        '消費税対応修正 2019.02.18
        strdata = strdata & "消費税計算＿総額課税＿税抜売上,消費税計算＿総額課税＿税金額,消費税計算＿総額課税＿税込額,"
        ' The non-taxable group uses the same three columns as the group above: pre-tax sales, tax
        ' amount and tax-included amount.
        strdata = strdata & "消費税計算＿非課税＿税抜売上,消費税計算＿非課税＿税金額,消費税計算＿非課税＿税込額,"

        ' The productivity figures are five single columns, not count and amount pairs.
        strdata = strdata & "生産性分析＿税抜売上,生産性分析＿売上点数,生産性分析＿客数,生産性分析＿客単価,生産性分析＿平均単価,"

        'START 2016/03/09 RSV2対応
        With gudt帳票ヘッダー項目Data(4)
            ' Each of these titles joins two names from header entry 4 with an underscore. Nm5 is
            ' paired with Nm7, Nm8, Nm9, Nm10 and Nm12; Nm6 is paired with Nm7, Nm10, Nm11 and
            ' Nm12, giving nine columns. An empty name still produces a column, titled by the
            ' other part alone.
            strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm7 & ","
            strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm8 & ","
            strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm9 & ","
            strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm10 & ","
            strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm12 & ","
            strdata = strdata & .mstrHeaderNm6 & "_" & .mstrHeaderNm7 & ","
            strdata = strdata & .mstrHeaderNm6 & "_" & .mstrHeaderNm10 & ","

            '# 0007552: CSVポイント関連 Start
            strdata = strdata & .mstrHeaderNm6 & "_" & .mstrHeaderNm11 & ","

            strdata = strdata & .mstrHeaderNm6 & "_" & .mstrHeaderNm12 & ","

            ' Two print flags decide the extra point columns. Both nonzero gives expired then
            ' valid; only gintPrint_Point_Lose gives expired; only gintPrint_Point_Valid gives
            ' valid; both zero gives neither. For example, Lose=1 and Valid=0 adds one column.
            If gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid <> 0 Then
                ' In VB, a string compared with Nothing is treated as compared with an empty
                ' string, so after Trim an empty or all-space Nm13 falls back to the default
                ' expired-point title under the Nm5 prefix.
                If Trim(gudt帳票ヘッダー項目Data(4).mstrHeaderNm13) = Nothing Then
                    strdata = strdata & .mstrHeaderNm5 & "_失効ポイント, "
                Else
                    strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm13 & ","
                End If

                ' The same fallback applies to Nm14, using the default valid-point title.
                If Trim(gudt帳票ヘッダー項目Data(4).mstrHeaderNm14) = Nothing Then
                    strdata = strdata & .mstrHeaderNm5 & "_有効ポイント, "
                Else
                    strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm14 & ","
                End If
            ElseIf gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid = 0 Then
                ' This is the expired-only case, with the same blank-name fallback as the branch
                ' above.
                If Trim(gudt帳票ヘッダー項目Data(4).mstrHeaderNm13) = Nothing Then
                    strdata = strdata & .mstrHeaderNm5 & "_失効ポイント, "
                Else
                    strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm13 & ","
                End If

            ElseIf gintPrint_Point_Lose = 0 And gintPrint_Point_Valid <> 0 Then
                ' This is the valid-only case, with the same blank-name fallback for Nm14.
                If Trim(gudt帳票ヘッダー項目Data(4).mstrHeaderNm14) = Nothing Then
                    strdata = strdata & .mstrHeaderNm5 & "_有効ポイント, "
                Else
                    strdata = strdata & .mstrHeaderNm5 & "_" & .mstrHeaderNm14 & ","
                End If
            End If

            '# 0007552: CSVポイント関連 End

            '0007564
            If gintIni取消中止 = 1 Then
                ' Cancel and void columns appear only when gintIni取消中止 is 1. Each of Nm1 to Nm4
                ' yields a count and amount pair, eight columns in total. These checks compare
                ' without Trim, so only an exactly empty name takes the default; a name made of
                ' spaces is used as given.
                If .mstrHeaderNm1 = "" Then
                    strdata = strdata & "中止(売上)_回数,"
                    strdata = strdata & "中止(売上)_金額,"
                Else
                    strdata = strdata & .mstrHeaderNm1 & "_回数,"
                    strdata = strdata & .mstrHeaderNm1 & "_金額,"
                End If
                ' This is the return-side void pair, defaulting when Nm2 is empty.
                If .mstrHeaderNm2 = "" Then
                    strdata = strdata & "中止(返品)_回数,"
                    strdata = strdata & "中止(返品)_金額,"
                Else
                    strdata = strdata & .mstrHeaderNm2 & "_回数,"
                    strdata = strdata & .mstrHeaderNm2 & "_金額,"
                End If
                ' This is the sales-side cancel pair, defaulting when Nm3 is empty.
                If .mstrHeaderNm3 = "" Then
                    strdata = strdata & "取消(売上)_回数,"
                    strdata = strdata & "取消(売上)_金額,"
                Else
                    strdata = strdata & .mstrHeaderNm3 & "_回数,"
                    strdata = strdata & .mstrHeaderNm3 & "_金額,"
                End If
                ' This is the return-side cancel pair, defaulting when Nm4 is empty.
                If .mstrHeaderNm4 = "" Then
                    strdata = strdata & "取消(返品)_回数,"
                    strdata = strdata & "取消(返品)_金額,"
                Else
                    strdata = strdata & .mstrHeaderNm4 & "_回数,"
                    strdata = strdata & .mstrHeaderNm4 & "_金額,"
                End If
            End If

            ' Tax-free columns are added only when gintTaxFree is exactly 1.
            If gintTaxFree = 1 Then
                ' The inner With reads header entry 3, not entry 4, so every dot member up to its
                ' End With refers to entry 3.
                With gudt帳票ヘッダー項目Data(3)
                    ' 項目名が未設定の場合はデフォルト設定
                    If Trim(.mstrHeaderNm23) = Nothing Then
                        ' This and the following defaults apply when a name is empty or all
                        ' spaces, through the Trim and Nothing comparison.
                        strdata = strdata & "免税取引回数,"
                    Else
                        strdata = strdata & .mstrHeaderNm23 & ","
                    End If
                    If Trim(.mstrHeaderNm24) = Nothing Then
                        strdata = strdata & "免税対象金額,"
                    Else
                        strdata = strdata & .mstrHeaderNm24 & ","
                    End If
                    If Trim(.mstrHeaderNm25) = Nothing Then
                        strdata = strdata & "免税金額,"
                    Else
                        strdata = strdata & .mstrHeaderNm25 & ","
                    End If
                End With
            End If

            '2019/09/16 車検対応
            If gintMultiTax = 1 Then
                ' Six multi-rate columns cover two rates each for tax, pre-tax and tax-included
                ' amounts, added only when gintMultiTax is 1. Since every title carries its own
                ' separator, the finished line ends with a separator rather than a title.
                strdata = strdata & "消費税額１,消費税額２,税抜金額１,税抜金額２,税込金額１,税込金額２,"
            End If
        End With
        'END 2016/03/09 RSV2対応

        'CSV1レコードの書込み

        If Not gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strdata) Then
            ' On a failed write, the text for message code Msg20 is fetched from the shared object
            ' and shown only if that fetch succeeds.
            With gobjCommDB
                If .FncGET_MSG(MsgKbn.Msg20, MsgKbn.Msg20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            ' The function returns False whether or not a message was shown. Because MsgBox is
            ' modal, this return happens only after the box is closed.
            fncCSV_Write_Title = False
        Else
            ' The function reports success only when the writer itself accepted the header line.
            fncCSV_Write_Title = True
        End If

    End Function

End Class
