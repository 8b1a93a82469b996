' Sets up a section report before it reads any data. The settings come from process-wide flags and
' header data. The single DataInitialize handler runs in four stages. First it shows or hides
' optional blocks of controls: the page number, cancel/void rows, tax-free rows, multi-tax rows,
' deposit and advance-payment controls. Next it fills the point-heading labels, using custom names
' from element 4 of the header array or a built-in default. It then registers the full set of
' named fields that the layout binds to. Finally it resets the page, line and first-line state and
' writes the program ID, version, sequence and print time into the header fields.
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.Document

Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>
    ''' ActiveReports raises DataInitialize before the report begins fetching records, which is why
    ''' every Fields.Add call sits here rather than in a per-record handler. The If blocks for the
    ''' page total, cancel/void rows and tax-free rows only ever set controls to visible. When their
    ''' flag is off, those controls keep whatever visibility the designer gave them. The multi-tax
    ''' block later sets visibility both ways.
    ''' </summary>
    Private Sub RptH2162MTE_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        ' Only a value of exactly 1 triggers this branch. In it, Label6 is moved and the
        ' page-number text box gets a running summary over the whole report instead of one that
        ' restarts.
        If gintIniTotalPage = 1 Then
            'レポート中央揃え
            Label6.Left = 9.66

            '総括表：ページ番号設定
            txtTotalPage.SummaryRunning = GrapeCity.ActiveReports.SectionReportModel.SummaryRunning.All
            ' With the total-page summary in use, the per-page number box and its caption are
            ' hidden, so only the running total prints.
            txtPage.Visible = False
            Label5.Visible = False
        End If

        '取消中止印字フラグ＝”１”の時、印字
        If gintIni取消中止 = 1 Then
            line91.Visible = True
            line93.Visible = True
            lbl91.Visible = True
            txt91_kai.Visible = True
            txt91_kin.Visible = True
            lbl92.Visible = True
            txt92_kai.Visible = True
            txt92_kin.Visible = True
            lbl93.Visible = True
            txt93_kai.Visible = True
            txt93_kin.Visible = True
            lbl94.Visible = True
            txt94_kai.Visible = True
            txt94_kin.Visible = True
        End If

        ' The tax-free block has three tiers that nest. The base row needs gintTaxFree = 1, and
        ' the two tender rows are only considered inside it. If gintTaxFree is anything but 1,
        ' gintTaxFreeVal2 is ignored entirely.
        If gintTaxFree = 1 Then
            lblMenzei.Visible = True
            lblMen_Kai.Visible = True
            lblMen_Tai.Visible = True
            lblMen_kin.Visible = True
            txtMen_Kai.Visible = True
            txtMEN_TAI.Visible = True
            txtMEN_KIN.Visible = True

            ' gintTaxFreeVal2 acts as a count threshold. At 0 or below, only the base row shows.
            ' At 1, the base and Tender1 rows show. At 2 or more (for example 3), the base,
            ' Tender1 and TenderX rows all show.
            If gintTaxFreeVal2 > 0 Then
                lblMenzeiTender1.Visible = True
                lblMen_Kai_Tender1.Visible = True
                lblMen_Tai_Tender1.Visible = True
                lblMen_kin_Tender1.Visible = True
                txtMen_Kai_Tender1.Visible = True
                txtMEN_TAI_Tender1.Visible = True
                txtMEN_KIN_Tender1.Visible = True

                ' This test only runs when the outer test already passed, so TenderX can never
                ' appear without Tender1.
                If gintTaxFreeVal2 > 1 Then
                    lblMenzeiTenderX.Visible = True
                    lblMen_Kai_TenderX.Visible = True
                    lblMen_Tai_TenderX.Visible = True
                    lblMen_kin_TenderX.Visible = True
                    txtMen_Kai_TenderX.Visible = True
                    txtMEN_TAI_TenderX.Visible = True
                    txtMEN_KIN_TenderX.Visible = True
                End If
            End If
        End If


        ' Index 4 picks one entry from the header-data array. Every
        ' .mstrHeaderNm13/.mstrHeaderNm14 reference inside this With block reads that same entry.
        With gudt帳票ヘッダー項目Data(4)

            ' The two print flags give four cases, checked as nonzero or zero rather than equal to
            ' 1. Both set fills Ht1 with the lost-points heading and Ht2 with the valid-points
            ' heading. Lost only fills Ht1. Valid only also fills Ht1, as the comment inside that
            ' branch explains. Both zero blanks both labels.
            If gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid <> 0 Then
                '両方
                If Trim(.mstrHeaderNm13) = Nothing Then
                    ' Comparing a String to Nothing with = in VB treats Nothing as an empty
                    ' string. A header name that is Nothing, empty or all spaces (Trim("   ")
                    ' gives "") therefore falls back to the built-in heading text.
                    lblPoint_Ht1.Text = "失効ポイント"
                Else
                    ' The custom name is assigned untrimmed, so any leading or trailing spaces in
                    ' a non-blank name print as stored.
                    lblPoint_Ht1.Text = .mstrHeaderNm13
                End If

                ' The valid-points header name follows the same blank-or-custom rule, but in this
                ' branch it goes to the second slot.
                If Trim(.mstrHeaderNm14) = Nothing Then
                    lblPoint_Ht2.Text = "有効ポイント"
                Else
                    lblPoint_Ht2.Text = .mstrHeaderNm14
                End If
            ElseIf gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid = 0 Then
                '失効のみ　
                If Trim(.mstrHeaderNm13) = Nothing Then
                    ' In the lost-only case lblPoint_Ht2 is not assigned, so it keeps its designed
                    ' text.
                    lblPoint_Ht1.Text = "失効ポイント"
                Else
                    lblPoint_Ht1.Text = .mstrHeaderNm13
                End If

            ElseIf gintPrint_Point_Lose = 0 And gintPrint_Point_Valid <> 0 Then
                '有効のみ
                If Trim(.mstrHeaderNm14) = Nothing Then
                    ' When only valid points print, the label goes into the first slot (Ht1), not
                    ' Ht2, so the single printed heading sits in the first position. lblPoint_Ht2
                    ' is not touched in this branch and keeps its designed text.
                    lblPoint_Ht1.Text = "有効ポイント"
                Else
                    ' A non-blank valid-points name goes into Ht1, matching the fallback placement
                    ' just above.
                    lblPoint_Ht1.Text = .mstrHeaderNm14
                End If
            Else
                '両方OFFの場合
                lblPoint_Ht1.Text = ""
                ' Clearing both labels only empties their text; their visibility is not changed
                ' here.
                lblPoint_Ht2.Text = ""
            End If

        End With

        'デポジット印字
        lblDkubn30.Visible = False
        ' The deposit label and box are hidden unconditionally on every run. Their field
        ' ZAI_30_KIN is still registered below, so data for it can exist without printing.
        txtDkubn30.Visible = False
        '前受金額印字
        lbl前受金.Visible = False
        ' The advance-payment controls are likewise always hidden, while MAEUKE_KIN is still
        ' registered.
        txt前受金.Visible = False

        '検索条件設定
        sub検索条件設定処理()
        'ヘッダー項目設定処理
        subヘッダー項目設定処理()


        '帳票ヘッダー
        Me.Fields.Add("PGMID")                                   'プログラムＩＤ
        ' Each Fields.Add puts a named entry in the report's Fields collection. Layout controls
        ' bind to it by DataField, and code reads and writes it by name, as done with PGMID and
        ' VER further down. A name must be added before its Value is set. The spelling must also
        ' match the binding exactly, or the control stays empty.
        Me.Fields.Add("VER")                                     'プログラムバージョン
        Me.Fields.Add("SEQ")                                     'プリントシーケンス
        Me.Fields.Add("DATE")                                    '開始日
        Me.Fields.Add("TITLE")
        Me.Fields.Add("H_TENPO_CD")                              '店舗コード
        Me.Fields.Add("H_TENPO_NM")                              '店舗名
        Me.Fields.Add("H_REGNO_CD")                              'レジ№コード
        Me.Fields.Add("H_REGNO_NM")                              'レジ№名称
        Me.Fields.Add("HEAD_KEY")                               'ヘッドキー

        ' The sales section uses a fixed naming pattern, shown by the existing comments: _NM is a
        ' row's name, _KAI its count and _KIN its amount.
        Me.Fields.Add("URI_TOTAL_URI_KAI")                       '総売上回数
        Me.Fields.Add("URI_TOTAL_URI_KIN")                       '総売上金額
        Me.Fields.Add("URI_HENPIN_KAI")                          '返品額（取消・中止）回数
        Me.Fields.Add("URI_HENPIN_KIN")                          '返品額（取消・中止）金額
        ' Discount rows 1 to 4 each carry a name, a count and an amount. The S row after them
        ' holds the subtotal in the same three-part form.
        Me.Fields.Add("URI_NEBIK_1_NM")                           '値引き額（１）名称
        Me.Fields.Add("URI_NEBIK_1_KAI")                         '値引き額（１）回数
        Me.Fields.Add("URI_NEBIK_1_KIN")                         '値引き額（１）金額
        Me.Fields.Add("URI_NEBIK_2_NM")                           '値引き額（２）名称
        Me.Fields.Add("URI_NEBIK_2_KAI")                         '値引き額（２）回数
        Me.Fields.Add("URI_NEBIK_2_KIN")                         '値引き額（２）金額
        Me.Fields.Add("URI_NEBIK_3_NM")                           '値引き額（３）名称
        Me.Fields.Add("URI_NEBIK_3_KAI")                         '値引き額（３）回数
        Me.Fields.Add("URI_NEBIK_3_KIN")                         '値引き額（３）金額
        Me.Fields.Add("URI_NEBIK_4_NM")                           '値引き額（４）名称
        Me.Fields.Add("URI_NEBIK_4_KAI")                         '値引き額（４）回数
        Me.Fields.Add("URI_NEBIK_4_KIN")                         '値引き額（４）金額
        Me.Fields.Add("URI_NEBIK_S_NM")                          '値引き額（小計）名称
        Me.Fields.Add("URI_NEBIK_S_KAI")                         '値引き額（小計）回数
        Me.Fields.Add("URI_NEBIK_S_KIN")                         '値引き額（小計）金額
        ' The SNEBIK set repeats the discount layout, four rows plus the S subtotal, for discounts
        ' on total sales.
        Me.Fields.Add("URI_SNEBIK_1_NM")                         '総売り値引き額（１）名称
        Me.Fields.Add("URI_SNEBIK_1_KAI")                        '総売り値引き額（１）回数
        Me.Fields.Add("URI_SNEBIK_1_KIN")                        '総売り値引き額（１）金額
        Me.Fields.Add("URI_SNEBIK_2_NM")                         '総売り値引き額（２）名称
        Me.Fields.Add("URI_SNEBIK_2_KAI")                        '総売り値引き額（２）回数
        Me.Fields.Add("URI_SNEBIK_2_KIN")                        '総売り値引き額（２）金額
        Me.Fields.Add("URI_SNEBIK_3_NM")                         '総売り値引き額（３）名称
        Me.Fields.Add("URI_SNEBIK_3_KAI")                        '総売り値引き額（３）回数
        Me.Fields.Add("URI_SNEBIK_3_KIN")                        '総売り値引き額（３）金額
        Me.Fields.Add("URI_SNEBIK_4_NM")                         '総売り値引き額（４）名称
        Me.Fields.Add("URI_SNEBIK_4_KAI")                        '総売り値引き額（４）回数
        Me.Fields.Add("URI_SNEBIK_4_KIN")                        '総売り値引き額（４）金額
        Me.Fields.Add("URI_SNEBIK_S_NM")                                     '総売り値引き額（小計）名称
        Me.Fields.Add("URI_SNEBIK_S_KAI")                        '総売り値引き額（小計）回数
        Me.Fields.Add("URI_SNEBIK_S_KIN")                        '総売り値引き額（小計）金額
        ' The discount grand total has only a count and an amount; unlike the numbered and S rows,
        ' it has no _NM field.
        Me.Fields.Add("URI_NEBIK_SUM_KAI")                       '値引き額（合計）回数
        Me.Fields.Add("URI_NEBIK_SUM_KIN")                       '値引き額（合計）金額

        ' These three amount-only fields hold the net sales, consumption tax and tax-inclusive
        ' total.
        Me.Fields.Add("URI_J_URI_KIN")                           '純売上額
        Me.Fields.Add("URI_VAT_KIN")                             '消費税額
        Me.Fields.Add("URI_SUM_KIN")                                         '総売上額（税込）

        ' In-store sales rows 1 to 9 follow the name/count/amount pattern.
        Me.Fields.Add("TEN_1_NM")                                '店内売上（Ｆ１）名称
        Me.Fields.Add("TEN_1_KAI")                               '店内売上（Ｆ１）回数
        Me.Fields.Add("TEN_1_KIN")                               '店内売上（Ｆ１）金額
        Me.Fields.Add("TEN_2_NM")                                '店内売上（Ｆ２）名称
        Me.Fields.Add("TEN_2_KAI")                               '店内売上（Ｆ２）回数
        Me.Fields.Add("TEN_2_KIN")                               '店内売上（Ｆ２）金額
        Me.Fields.Add("TEN_3_NM")                                '店内売上（Ｆ３）名称
        Me.Fields.Add("TEN_3_KAI")                               '店内売上（Ｆ３）回数
        Me.Fields.Add("TEN_3_KIN")                               '店内売上（Ｆ３）金額
        Me.Fields.Add("TEN_4_NM")                                '店内売上（Ｆ４）名称
        Me.Fields.Add("TEN_4_KAI")                               '店内売上（Ｆ４）回数
        Me.Fields.Add("TEN_4_KIN")                               '店内売上（Ｆ４）金額
        Me.Fields.Add("TEN_5_NM")                                '店内売上（Ｆ５）名称
        Me.Fields.Add("TEN_5_KAI")                               '店内売上（Ｆ５）回数
        Me.Fields.Add("TEN_5_KIN")                               '店内売上（Ｆ５）金額
        Me.Fields.Add("TEN_6_NM")                                '店内売上（Ｆ６）名称
        Me.Fields.Add("TEN_6_KAI")                               '店内売上（Ｆ６）回数
        Me.Fields.Add("TEN_6_KIN")                               '店内売上（Ｆ６）金額
        Me.Fields.Add("TEN_7_NM")                                '店内売上（Ｆ７）名称
        Me.Fields.Add("TEN_7_KAI")                               '店内売上（Ｆ７）回数
        Me.Fields.Add("TEN_7_KIN")                               '店内売上（Ｆ７）金額
        Me.Fields.Add("TEN_8_NM")                                '店内売上（Ｆ８）名称
        Me.Fields.Add("TEN_8_KAI")                               '店内売上（Ｆ８）回数
        Me.Fields.Add("TEN_8_KIN")                               '店内売上（Ｆ８）金額
        Me.Fields.Add("TEN_9_NM")                                '店内売上（Ｆ９）名称
        Me.Fields.Add("TEN_9_KAI")                               '店内売上（Ｆ９）回数
        Me.Fields.Add("TEN_9_KIN")                               '店内売上（Ｆ９）金額
        ' Index 10 in this group is the subtotal row, not a tenth detail row.
        Me.Fields.Add("TEN_10_NM")                               '店内売上（小計）名称
        Me.Fields.Add("TEN_10_KAI")                              '店内売上（小計）回数
        Me.Fields.Add("TEN_10_KIN")                              '店内売上（小計）金額
        ' The group grand total has only a count and an amount.
        Me.Fields.Add("TEN_SUM_KAI")                             '店内売上（合計）回数
        Me.Fields.Add("TEN_SUM_KIN")                             '店内売上（合計）金額

        '店内引き落とし
        Me.Fields.Add("TEN_11_NM")                                '店内売上（Ｆ１）名称
        ' The second in-store group numbers its rows 11 to 20. Row 20 is the subtotal, just as row
        ' 10 is in the first group.
        Me.Fields.Add("TEN_11_KAI")                               '店内売上（Ｆ１）回数
        Me.Fields.Add("TEN_11_KIN")                               '店内売上（Ｆ１）金額
        Me.Fields.Add("TEN_12_NM")                                '店内売上（Ｆ２）名称
        Me.Fields.Add("TEN_12_KAI")                               '店内売上（Ｆ２）回数
        Me.Fields.Add("TEN_12_KIN")                               '店内売上（Ｆ２）金額
        Me.Fields.Add("TEN_13_NM")                                '店内売上（Ｆ３）名称
        Me.Fields.Add("TEN_13_KAI")                               '店内売上（Ｆ３）回数
        Me.Fields.Add("TEN_13_KIN")                               '店内売上（Ｆ３）金額
        Me.Fields.Add("TEN_14_NM")                                '店内売上（Ｆ４）名称
        Me.Fields.Add("TEN_14_KAI")                               '店内売上（Ｆ４）回数
        Me.Fields.Add("TEN_14_KIN")                               '店内売上（Ｆ４）金額
        Me.Fields.Add("TEN_15_NM")                                '店内売上（Ｆ５）名称
        Me.Fields.Add("TEN_15_KAI")                               '店内売上（Ｆ５）回数
        Me.Fields.Add("TEN_15_KIN")                               '店内売上（Ｆ５）金額
        Me.Fields.Add("TEN_16_NM")                                '店内売上（Ｆ６）名称
        Me.Fields.Add("TEN_16_KAI")                               '店内売上（Ｆ６）回数
        Me.Fields.Add("TEN_16_KIN")                               '店内売上（Ｆ６）金額
        Me.Fields.Add("TEN_17_NM")                                '店内売上（Ｆ７）名称
        Me.Fields.Add("TEN_17_KAI")                               '店内売上（Ｆ７）回数
        Me.Fields.Add("TEN_17_KIN")                               '店内売上（Ｆ７）金額
        Me.Fields.Add("TEN_18_NM")                                '店内売上（Ｆ８）名称
        Me.Fields.Add("TEN_18_KAI")                               '店内売上（Ｆ８）回数
        Me.Fields.Add("TEN_18_KIN")                               '店内売上（Ｆ８）金額
        Me.Fields.Add("TEN_19_NM")                                '店内売上（Ｆ９）名称
        Me.Fields.Add("TEN_19_KAI")                               '店内売上（Ｆ９）回数
        Me.Fields.Add("TEN_19_KIN")                               '店内売上（Ｆ９）金額
        Me.Fields.Add("TEN_20_NM")                               '店内売上（小計）名称
        Me.Fields.Add("TEN_20_KAI")                              '店内売上（小計）回数
        Me.Fields.Add("TEN_20_KIN")                              '店内売上（小計）金額
        ' These are the same two names as the first in-store group's totals. Any control bound to
        ' TEN_SUM_KAI or TEN_SUM_KIN reads one shared field, whichever group it sits in.
        Me.Fields.Add("TEN_SUM_KAI")                             '店内売上（合計）回数
        Me.Fields.Add("TEN_SUM_KIN")                             '店内売上（合計）金額

        '集計欄
        Me.Fields.Add("TENA_1_NM")                               '集計欄（Ｆ１）名称
        ' Tally rows 1 to 10 use the name/count/amount pattern. Here row 10 is a detail row, not a
        ' subtotal, and the total follows.
        Me.Fields.Add("TENA_1_KAI")                              '集計欄（Ｆ１）回数
        Me.Fields.Add("TENA_1_KIN")                              '集計欄（Ｆ１）金額
        Me.Fields.Add("TENA_2_NM")                               '集計欄（Ｆ２）名称
        Me.Fields.Add("TENA_2_KAI")                              '集計欄（Ｆ２）回数
        Me.Fields.Add("TENA_2_KIN")                              '集計欄（Ｆ２）金額
        Me.Fields.Add("TENA_3_NM")                               '集計欄（Ｆ３）名称
        Me.Fields.Add("TENA_3_KAI")                              '集計欄（Ｆ３）回数
        Me.Fields.Add("TENA_3_KIN")                              '集計欄（Ｆ３）金額
        Me.Fields.Add("TENA_4_NM")                               '集計欄（Ｆ４）名称
        Me.Fields.Add("TENA_4_KAI")                              '集計欄（Ｆ４）回数
        Me.Fields.Add("TENA_4_KIN")                              '集計欄（Ｆ４）金額
        Me.Fields.Add("TENA_5_NM")                               '集計欄（Ｆ５）名称
        Me.Fields.Add("TENA_5_KAI")                              '集計欄（Ｆ５）回数
        Me.Fields.Add("TENA_5_KIN")                              '集計欄（Ｆ５）金額
        Me.Fields.Add("TENA_6_NM")                               '集計欄（Ｆ６）名称
        Me.Fields.Add("TENA_6_KAI")                              '集計欄（Ｆ６）回数
        Me.Fields.Add("TENA_6_KIN")                              '集計欄（Ｆ６）金額
        Me.Fields.Add("TENA_7_NM")                               '集計欄（Ｆ７）名称
        Me.Fields.Add("TENA_7_KAI")                              '集計欄（Ｆ７）回数
        Me.Fields.Add("TENA_7_KIN")                              '集計欄（Ｆ７）金額
        Me.Fields.Add("TENA_8_NM")                               '集計欄（Ｆ８）名称
        Me.Fields.Add("TENA_8_KAI")                              '集計欄（Ｆ８）回数
        Me.Fields.Add("TENA_8_KIN")                              '集計欄（Ｆ８）金額
        Me.Fields.Add("TENA_9_NM")                               '集計欄（Ｆ９）名称
        Me.Fields.Add("TENA_9_KAI")                              '集計欄（Ｆ９）回数
        Me.Fields.Add("TENA_9_KIN")                              '集計欄（Ｆ９）金額
        Me.Fields.Add("TENA_10_NM")                              '集計欄（Ｆ10）名称
        Me.Fields.Add("TENA_10_KAI")                             '集計欄（Ｆ10）回数
        Me.Fields.Add("TENA_10_KIN")                             '集計欄（Ｆ10）金額
        Me.Fields.Add("TENA_SUM_KAI")                            '集計欄（合計）回数
        Me.Fields.Add("TENA_SUM_KIN")                            '集計欄（合計）金額

        '集計欄GROUP2
        Me.Fields.Add("TENA_11_NM")                               '集計欄（Ｆ１）名称
        ' The second tally group uses indexes 11 to 20 and reuses the TENA_SUM names, so both
        ' groups' total controls share those two fields.
        Me.Fields.Add("TENA_11_KAI")                              '集計欄（Ｆ１）回数
        Me.Fields.Add("TENA_11_KIN")                              '集計欄（Ｆ１）金額
        Me.Fields.Add("TENA_12_NM")                               '集計欄（Ｆ２）名称
        Me.Fields.Add("TENA_12_KAI")                              '集計欄（Ｆ２）回数
        Me.Fields.Add("TENA_12_KIN")                              '集計欄（Ｆ２）金額
        Me.Fields.Add("TENA_13_NM")                               '集計欄（Ｆ３）名称
        Me.Fields.Add("TENA_13_KAI")                              '集計欄（Ｆ３）回数
        Me.Fields.Add("TENA_13_KIN")                              '集計欄（Ｆ３）金額
        Me.Fields.Add("TENA_14_NM")                               '集計欄（Ｆ４）名称
        Me.Fields.Add("TENA_14_KAI")                              '集計欄（Ｆ４）回数
        Me.Fields.Add("TENA_14_KIN")                              '集計欄（Ｆ４）金額
        Me.Fields.Add("TENA_15_NM")                               '集計欄（Ｆ５）名称
        Me.Fields.Add("TENA_15_KAI")                              '集計欄（Ｆ５）回数
        Me.Fields.Add("TENA_15_KIN")                              '集計欄（Ｆ５）金額
        Me.Fields.Add("TENA_16_NM")                               '集計欄（Ｆ６）名称
        Me.Fields.Add("TENA_16_KAI")                              '集計欄（Ｆ６）回数
        Me.Fields.Add("TENA_16_KIN")                              '集計欄（Ｆ６）金額
        Me.Fields.Add("TENA_17_NM")                               '集計欄（Ｆ７）名称
        Me.Fields.Add("TENA_17_KAI")                              '集計欄（Ｆ７）回数
        Me.Fields.Add("TENA_17_KIN")                              '集計欄（Ｆ７）金額
        Me.Fields.Add("TENA_18_NM")                               '集計欄（Ｆ８）名称
        Me.Fields.Add("TENA_18_KAI")                              '集計欄（Ｆ８）回数
        Me.Fields.Add("TENA_18_KIN")                              '集計欄（Ｆ８）金額
        Me.Fields.Add("TENA_19_NM")                               '集計欄（Ｆ９）名称
        Me.Fields.Add("TENA_19_KAI")                              '集計欄（Ｆ９）回数
        Me.Fields.Add("TENA_19_KIN")                              '集計欄（Ｆ９）金額
        Me.Fields.Add("TENA_20_NM")                              '集計欄（Ｆ10）名称
        Me.Fields.Add("TENA_20_KAI")                             '集計欄（Ｆ10）回数
        Me.Fields.Add("TENA_20_KIN")                             '集計欄（Ｆ10）金額
        Me.Fields.Add("TENA_SUM_KAI")                            '集計欄（合計）回数
        Me.Fields.Add("TENA_SUM_KIN")                            '集計欄（合計）金額
        ' The adjustment entry has a title field and an amount field but no count.
        Me.Fields.Add("TENA_CYOSEI_TITLE")                     ' 過不足調整り(レート名入れ)
        Me.Fields.Add("TENA_CYOSEI_KIN")                       ' 過不足調整り額
        ' The ZAI fields are single values, one count and several amounts, not name/count/amount
        ' rows.
        Me.Fields.Add("ZAI_S_KAI")                               '室内（小計）(回数合計)
        Me.Fields.Add("ZAI_G_KIN")                             '組替収支 不足金額     （A-B）
        Me.Fields.Add("ZAI_J_KIN")                               '室内（純在高）金額
        Me.Fields.Add("ZAI_K_KIN")                               '現金（店内レジ）
        Me.Fields.Add("ZAI_KF_KIN")                              '過不足金額
        ' These two amount fields are registered even though the deposit controls were hidden
        ' above.
        Me.Fields.Add("ZAI_30_KIN")                                           'デポジット金額
        Me.Fields.Add("ZAI_291_KIN")                                         'クーポン釣銭不足金

        Me.Fields.Add("MAEUKE_KIN")                                          '前受金

        ' Deposit detail rows 1 to 10 follow the name/count/amount pattern.
        Me.Fields.Add("NYK_1_NM")                                '入金明細（Ｆ１）名称
        Me.Fields.Add("NYK_1_KAI")                               '入金明細（Ｆ１）回数
        Me.Fields.Add("NYK_1_KIN")                               '入金明細（Ｆ１）金額
        Me.Fields.Add("NYK_2_NM")                                '入金明細（Ｆ２）名称
        Me.Fields.Add("NYK_2_KAI")                               '入金明細（Ｆ２）回数
        Me.Fields.Add("NYK_2_KIN")                               '入金明細（Ｆ２）金額
        Me.Fields.Add("NYK_3_NM")                                '入金明細（Ｆ３）名称
        Me.Fields.Add("NYK_3_KAI")                               '入金明細（Ｆ３）回数
        Me.Fields.Add("NYK_3_KIN")                               '入金明細（Ｆ３）金額
        Me.Fields.Add("NYK_4_NM")                                '入金明細（Ｆ４）名称
        Me.Fields.Add("NYK_4_KAI")                               '入金明細（Ｆ４）回数
        Me.Fields.Add("NYK_4_KIN")                               '入金明細（Ｆ４）金額
        Me.Fields.Add("NYK_5_NM")                                '入金明細（Ｆ５）名称
        Me.Fields.Add("NYK_5_KAI")                               '入金明細（Ｆ５）回数
        Me.Fields.Add("NYK_5_KIN")                               '入金明細（Ｆ５）金額
        Me.Fields.Add("NYK_6_NM")                                '入金明細（Ｆ６）名称
        Me.Fields.Add("NYK_6_KAI")                               '入金明細（Ｆ６）回数
        Me.Fields.Add("NYK_6_KIN")                               '入金明細（Ｆ６）金額
        Me.Fields.Add("NYK_7_NM")                                '入金明細（Ｆ７）名称
        Me.Fields.Add("NYK_7_KAI")                               '入金明細（Ｆ７）回数
        Me.Fields.Add("NYK_7_KIN")                               '入金明細（Ｆ７）金額
        Me.Fields.Add("NYK_8_NM")                                '入金明細（Ｆ８）名称
        Me.Fields.Add("NYK_8_KAI")                               '入金明細（Ｆ８）回数
        Me.Fields.Add("NYK_8_KIN")                               '入金明細（Ｆ８）金額
        Me.Fields.Add("NYK_9_NM")                                '入金明細（Ｆ９）名称
        Me.Fields.Add("NYK_9_KAI")                               '入金明細（Ｆ９）回数
        Me.Fields.Add("NYK_9_KIN")                               '入金明細（Ｆ９）金額
        Me.Fields.Add("NYK_10_NM")                               '入金明細（Ｆ10）名称
        Me.Fields.Add("NYK_10_KAI")                              '入金明細（Ｆ10）回数
        Me.Fields.Add("NYK_10_KIN")                              '入金明細（Ｆ10）金額
        ' Row 11 carries only a count and an amount, with no name field, before the totals.
        Me.Fields.Add("NYK_11_KAI")                              '入金明細（寸不足）回数
        Me.Fields.Add("NYK_11_KIN")                              '入金明細（寸不足）金額
        Me.Fields.Add("NYK_SUM_KAI")                             '入金明細（合計）回数
        Me.Fields.Add("NYK_SUM_KIN")                             '入金明細（合計）金額

        ' The withdrawal details mirror the deposit layout exactly: rows 1 to 10 with names, row
        ' 11 without, then the totals.
        Me.Fields.Add("SYK_1_NM")                                '出金明細（Ｆ１）名称
        Me.Fields.Add("SYK_1_KAI")                               '出金明細（Ｆ１）回数
        Me.Fields.Add("SYK_1_KIN")                               '出金明細（Ｆ１）金額
        Me.Fields.Add("SYK_2_NM")                                '出金明細（Ｆ２）名称
        Me.Fields.Add("SYK_2_KAI")                               '出金明細（Ｆ２）回数
        Me.Fields.Add("SYK_2_KIN")                               '出金明細（Ｆ２）金額
        Me.Fields.Add("SYK_3_NM")                                '出金明細（Ｆ３）名称
        Me.Fields.Add("SYK_3_KAI")                               '出金明細（Ｆ３）回数
        Me.Fields.Add("SYK_3_KIN")                               '出金明細（Ｆ３）金額
        Me.Fields.Add("SYK_4_NM")                                '出金明細（Ｆ４）名称
        Me.Fields.Add("SYK_4_KAI")                               '出金明細（Ｆ４）回数
        Me.Fields.Add("SYK_4_KIN")                               '出金明細（Ｆ４）金額
        Me.Fields.Add("SYK_5_NM")                                '出金明細（Ｆ５）名称
        Me.Fields.Add("SYK_5_KAI")                               '出金明細（Ｆ５）回数
        Me.Fields.Add("SYK_5_KIN")                               '出金明細（Ｆ５）金額
        Me.Fields.Add("SYK_6_NM")                                '出金明細（Ｆ６）名称
        Me.Fields.Add("SYK_6_KAI")                               '出金明細（Ｆ６）回数
        Me.Fields.Add("SYK_6_KIN")                               '出金明細（Ｆ６）金額
        Me.Fields.Add("SYK_7_NM")                                '出金明細（Ｆ７）名称
        Me.Fields.Add("SYK_7_KAI")                               '出金明細（Ｆ７）回数
        Me.Fields.Add("SYK_7_KIN")                               '出金明細（Ｆ７）金額
        Me.Fields.Add("SYK_8_NM")                                '出金明細（Ｆ８）名称
        Me.Fields.Add("SYK_8_KAI")                               '出金明細（Ｆ８）回数
        Me.Fields.Add("SYK_8_KIN")                               '出金明細（Ｆ８）金額
        Me.Fields.Add("SYK_9_NM")                                '出金明細（Ｆ９）名称
        Me.Fields.Add("SYK_9_KAI")                               '出金明細（Ｆ９）回数
        Me.Fields.Add("SYK_9_KIN")                               '出金明細（Ｆ９）金額
        Me.Fields.Add("SYK_10_NM")                               '出金明細（Ｆ10）名称
        Me.Fields.Add("SYK_10_KAI")                              '出金明細（Ｆ10）回数
        Me.Fields.Add("SYK_10_KIN")                              '出金明細（Ｆ10）金額
        Me.Fields.Add("SYK_11_KAI")                              '出金明細（寸不足）回数
        Me.Fields.Add("SYK_11_KIN")                              '出金明細（寸不足）金額
        Me.Fields.Add("SYK_SUM_KAI")                             '出金明細（合計）回数
        Me.Fields.Add("SYK_SUM_KIN")                             '出金明細（合計）金額

        ' The T and N tax breakdowns each have three amounts: the taxable base (_URI), the tax
        ' (_TAX) and a subtotal (_URIS).
        Me.Fields.Add("VAT_T_TAXABLE_URI")                   '総売上構成比（消費税率19%）対象額
        Me.Fields.Add("VAT_T_TAXABLE_TAX")                   '総売上構成比（消費税率19%）消費税
        Me.Fields.Add("VAT_T_TAXABLE_URIS")                  '総売上構成比（消費税率19%）小計
        Me.Fields.Add("VAT_N_TAXABLE_URI")                   '総売上構成比（消費税率8%）対象額
        Me.Fields.Add("VAT_N_TAXABLE_TAX")                   '総売上構成比（消費税率8%）消費税
        Me.Fields.Add("VAT_N_TAXABLE_URIS")                  '総売上構成比（消費税率8%）小計

        ' The combined row uses the same URI/TAX/URIS triple.
        Me.Fields.Add("VAT_SUM_TAXABLE_URI")                 '総売上構成比（合計）対象額
        Me.Fields.Add("VAT_SUM_TAXABLE_TAX")                 '総売上構成比（合計）消費税
        Me.Fields.Add("VAT_SUM_TAXABLE_URIS")                '総売上構成比（合計）小計

        '軽減税率pt.5 add -st
        Me.Fields.Add("VAT_T_TAXABLE_TAX_1")
        ' The _1 and _2 suffixes split the T breakdown into two parts, each with its own rate
        ' field. VAT_T_TAXABLE_TAX_1 appears twice in this block.
        Me.Fields.Add("VAT_T_TAXABLE_TAX_2")
        Me.Fields.Add("VAT_T_TAX_RATE_1")
        Me.Fields.Add("VAT_T_TAX_RATE_2")
        Me.Fields.Add("VAT_T_TAXABLE_TAX_1")
        Me.Fields.Add("VAT_T_TAXABLE_URI_1")
        Me.Fields.Add("VAT_T_TAXABLE_URI_2")
        Me.Fields.Add("VAT_T_TAXABLE_URIS_1")
        Me.Fields.Add("VAT_T_TAXABLE_URIS_2")

        '客数単価情報
        Me.Fields.Add("PDC_URI")                                 ' 総売上額
        ' Customer and unit-price figures come in three parallel sets: no suffix, suffix 0 and
        ' suffix 1. Each set has the same five fields.
        Me.Fields.Add("PDC_KOSU")                                ' 入数
        Me.Fields.Add("PDC_KYAKU")                               ' 客数
        Me.Fields.Add("PDC_K_TANKA")                             ' 客単価
        Me.Fields.Add("PDC_A_TANKA")                             ' A単価
        '客数単価情報（現金〕
        Me.Fields.Add("PDC_URI0")                                ' 総売上額
        ' The 0-suffixed set repeats the five fields under separate names so it can bind
        ' independently.
        Me.Fields.Add("PDC_KOSU0")                               ' 入数
        Me.Fields.Add("PDC_KYAKU0")                              ' 客数
        Me.Fields.Add("PDC_K_TANKA0")                            ' 客単価
        Me.Fields.Add("PDC_A_TANKA0")                            ' A単価
        '客数定価情報（総売上額）
        Me.Fields.Add("PDC_URI1")                                ' 総売上額
        ' The 1-suffixed set is the third parallel copy.
        Me.Fields.Add("PDC_KOSU1")                               ' 入数
        Me.Fields.Add("PDC_KYAKU1")                              ' 客数
        Me.Fields.Add("PDC_K_TANKA1")                            ' 客単価
        Me.Fields.Add("PDC_A_TANKA1")                            ' A単価

        'ポイント
        Me.Fields.Add("PNT_ISSUE")
        ' The PNT and PNK point fields are registered without comments, so their controls are
        ' bound by these names alone.
        Me.Fields.Add("PNT_KURI")
        Me.Fields.Add("PNT_ADD")
        Me.Fields.Add("PNT_ADJUSTMENT")
        Me.Fields.Add("PNT_RETURN")
        Me.Fields.Add("PNT_ZAN")
        ' The PNK set has a carry, add, use and balance field, one fewer than the PNT set above.
        Me.Fields.Add("PNK_KURI")
        Me.Fields.Add("PNK_ADD")
        Me.Fields.Add("PNK_USE")
        Me.Fields.Add("PNK_ZAN")

        ' Unlike the earlier flag blocks, this one sets every listed control in both branches.
        ' Only a value of exactly 1 shows them; 0, 2 or any other value hides all twelve.
        If gintMultiTax = 1 Then
            lblH63.Visible = True
            lblH64.Visible = True
            lblH65.Visible = True
            lblH66.Visible = True
            txt95_kin.Visible = True
            txt96_kin.Visible = True
            TextBox256.Visible = True
            TextBox257.Visible = True
            TextBox258.Visible = True
            TextBox259.Visible = True
            TextBox260.Visible = True
            TextBox261.Visible = True
        Else
            ' The hidden state is set explicitly, so any value other than 1 overrides the designed
            ' visibility.
            lblH63.Visible = False
            lblH64.Visible = False
            lblH65.Visible = False
            lblH66.Visible = False
            txt95_kin.Visible = False
            txt96_kin.Visible = False
            TextBox256.Visible = False
            TextBox257.Visible = False
            TextBox258.Visible = False
            TextBox259.Visible = False
            TextBox260.Visible = False
            TextBox261.Visible = False
        End If

        'ポイント値引き対応
        Me.Fields.Add("POINT_HT1")
        ' These field names match the two point-heading labels set earlier.
        Me.Fields.Add("POINT_HT2")
        '取消・中止（1回目）
        Me.Fields.Add("CANCEL1_KAI")
        ' The cancel and void fields come in first and second occurrences, each a count and an
        ' amount pair.
        Me.Fields.Add("CANCEL1_KIN")
        '取消・中止（2回目）
        Me.Fields.Add("CANCEL2_KAI")
        Me.Fields.Add("CANCEL2_KIN")
        '処理中止・預り中止（1回目）
        Me.Fields.Add("VOID1_KAI")
        ' The void pairs repeat the count and amount form of the cancel pairs.
        Me.Fields.Add("VOID1_KIN")
        '処理中止・預り中止（2回目）
        Me.Fields.Add("VOID2_KAI")
        Me.Fields.Add("VOID2_KIN")
        ' The tax-free base row's three fields match the three text boxes shown when gintTaxFree =
        ' 1.
        Me.Fields.Add("MEN_KAI")
        Me.Fields.Add("MEN_TAI")
        Me.Fields.Add("MEN_KIN")

        ' The TEN1 fields back the Tender1 row, shown when gintTaxFreeVal2 > 0.
        Me.Fields.Add("MEN_KAI_TEN1")
        Me.Fields.Add("MEN_TAI_TEN1")
        Me.Fields.Add("MEN_KIN_TEN1")

        ' The TENX fields back the TenderX row, shown when gintTaxFreeVal2 > 1.
        Me.Fields.Add("MEN_KAI_TENX")
        Me.Fields.Add("MEN_TAI_TENX")
        Me.Fields.Add("MEN_KIN_TENX")

        ' クリア
        mintPage = 0

        ' mintPage and mintGyo go back to 0 and mbln1LinePrint to True on every initialization.
        ' Running the same report instance again therefore starts from these values, not from
        ' where the previous run stopped.
        mintGyo = 0

        ' This flag starts True on each run.
        mbln1LinePrint = True

        '帳票ヘッダー

        Me.Fields("PGMID").Value = gstrPGMID

        ' Values can be set here only because PGMID and VER were added above. Setting Value on a
        ' name not yet in the collection would not reach a registered field.
        Me.Fields("VER").Value = gstrVER

        ' The pattern "#######0" prints the sequence with no leading zeros but always at least one
        ' digit: 42 gives "42" and 0 gives "0". The DATE value set next keeps its literal Japanese
        ' text. The yyyy in its pattern forces a four-digit year, and HH gives a zero-padded
        ' 24-hour hour, so 9 p.m. prints as 21.
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")

        '印字項目（年）の「４桁表示」の設定
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        'フッター
        gcntFP.mcntFPintPbar(0) = Me.mintDetailMax

    End Sub


End Class
