' A GrapeCity ActiveReports section report that lays out a register report per store and register.
' When each detail band is formatted, a bookmark path of store then register is built from the
' header labels, and the band's fill colour is cleared. When the page header is formatted and
' gintRbnFlag2 is 1, a weather caption is fetched through gobjEigyo for the company, the store and
' the From date. Two private routines fill captions: one from the four gudt帳票ヘッダー項目Data rows,
' using built-in defaults for blank names, and one from the print-range form gFrmプリント範囲 and
' gudtラジオボックス項目Data. All of these read global state, which must be filled before the report
' formats.
Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>
    ''' ブックマーク追加
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format

        'ブックマーク
        Detail.AddBookmark("(店舗：" & lblH_TENPO_CD.Text & ")" & lblH_TENPO_NM.Text _
                                & "\(レジ：" & lblH_REGNO_CD.Text & ")" & lblH_REGNO_NM.Text)

        ' The detail band gets no fill color of its own.
        Detail.BackColor = System.Drawing.Color.Empty

    End Sub

    ''' <summary>
    ''' ヘッダー部制御
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageHeader.Format
        'No.3420 ADD 20121002
        If gintRbnFlag2 = 1 Then
            'No.3420 ADD 20121002
            Me.lblTENKI.Visible = True
            ' The label is cleared first, so a blank store code or a failed lookup leaves no
            ' weather text from an earlier page.
            lblTENKI.Text = ""

            ' In VB, comparing a String with Nothing treats Nothing as "", so a blank code skips
            ' the lookup, and CInt below never sees empty text.
            If Me.lblH_TENPO_CD.Text.Trim() <> Nothing Then

                ' The company, store and date are set on the shared object before Fnc日付_３天気名称 is
                ' called, and mstrTENKINM1 is read only when that call returns True.
                With gobjEigyo
                    .mintKAISYA = gintIni会社
                    .mintTENPO = CInt(Me.lblH_TENPO_CD.Text)
                    ' Every "/" is stripped from the From date before CInt, so "A/B/C" becomes
                    ' "ABC". Only the From date is used, so a ranged report shows the weather of
                    ' its first day.
                    .mintYMD = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))

                    If .Fnc日付_３天気名称() = True Then
                        lblTENKI.Text = "天候 : " + .mstrTENKINM1
                    End If
                End With
            End If
        End If
    End Sub

#Region "***** ヘッダー項目設定処理 *****"
    ''' <summary>
    ''' ヘッダー項目設定処理
    ''' </summary>
    ''' <remarks>ヘッダー項目の内容はDBより取得する</remarks>
    Private Sub subヘッダー項目設定処理()

        ' Row 1 maps names 1–19 and 26–30 to the same-numbered labels, and names 20–24 to the
        ' その他在高 captions.
        With gudt帳票ヘッダー項目Data(1)
            lblH1.Text = .mstrHeaderNm1
            lblH2.Text = .mstrHeaderNm2
            lblH3.Text = .mstrHeaderNm3
            lblH4.Text = .mstrHeaderNm4
            lblH5.Text = .mstrHeaderNm5
            lblH6.Text = .mstrHeaderNm6
            lblH7.Text = .mstrHeaderNm7
            lblH8.Text = .mstrHeaderNm8
            lblH9.Text = .mstrHeaderNm9
            lblH10.Text = .mstrHeaderNm10
            lblH11.Text = .mstrHeaderNm11
            lblH12.Text = .mstrHeaderNm12
            lblH13.Text = .mstrHeaderNm13
            lblH14.Text = .mstrHeaderNm14
            lblH15.Text = .mstrHeaderNm15
            lblH16.Text = .mstrHeaderNm16
            lblH17.Text = .mstrHeaderNm17
            lblH18.Text = .mstrHeaderNm18
            lblH19.Text = .mstrHeaderNm19
            lblその他在高.Text = .mstrHeaderNm20
            lblその他在高名称.Text = .mstrHeaderNm21
            lblその他在高枚数.Text = .mstrHeaderNm22
            lblその他在高金額.Text = .mstrHeaderNm23
            lblその他在高合計.Text = .mstrHeaderNm24
            lblH26.Text = .mstrHeaderNm26
            lblH27.Text = .mstrHeaderNm27
            lblH28.Text = .mstrHeaderNm28
            lblH29.Text = .mstrHeaderNm29
            lblH30.Text = .mstrHeaderNm30
        End With

        ' Row 2 feeds lblH31–lblH40 from names 1–10 and the withdrawal (出金) captions from names
        ' 25–29.
        With gudt帳票ヘッダー項目Data(2)
            lblH20.Text = .mstrHeaderNm20
            lblH21.Text = .mstrHeaderNm21
            lblH22.Text = .mstrHeaderNm22
            lblH23.Text = .mstrHeaderNm23
            lblH24.Text = .mstrHeaderNm24
            lbl出金タイトル.Text = .mstrHeaderNm25
            lbl出金項目.Text = .mstrHeaderNm26
            lbl出金回数.Text = .mstrHeaderNm27
            lbl出金金額.Text = .mstrHeaderNm28
            lbl出金合計.Text = .mstrHeaderNm29
            lblH31.Text = .mstrHeaderNm1
            lblH32.Text = .mstrHeaderNm2
            lblH33.Text = .mstrHeaderNm3
            lblH34.Text = .mstrHeaderNm4
            lblH35.Text = .mstrHeaderNm5
            lblH36.Text = .mstrHeaderNm6
            lblH37.Text = .mstrHeaderNm7
            lblH38.Text = .mstrHeaderNm8
            lblH39.Text = .mstrHeaderNm9
            lblH40.Text = .mstrHeaderNm10
            lblH44.Text = .mstrHeaderNm14
            Select Case gintRbnFlag2
                Case 1
                    lblH45.Text = "　日" & .mstrHeaderNm15
                Case 2
                    lblH45.Text = "　週" & .mstrHeaderNm15
                Case 3
                    lblH45.Text = "　月" & .mstrHeaderNm15
                Case 4
                    lblH45.Text = "４半" & .mstrHeaderNm15
                Case 5
                    lblH45.Text = "　年" & .mstrHeaderNm15
                Case 6
                    lblH45.Text = "期間" & .mstrHeaderNm15
            End Select
            lblZTKIN.Text = .mstrHeaderNm19

            ' Comparing with Nothing is true for both Nothing and "", so either gives the default.
            ' A name of spaces only is not equal to Nothing, so it passes and is trimmed to an
            ' empty caption.
            If .mstrHeaderNm16 = Nothing Then
                lblH60.Text = "上様"
            Else
                lblH60.Text = Trim(.mstrHeaderNm16)
            End If

            If .mstrHeaderNm17 = Nothing Then
                lblH61.Text = "顧客"
            Else
                lblH61.Text = Trim(.mstrHeaderNm17)

            End If

            If .mstrHeaderNm18 = Nothing Then
                lblH62.Text = "合計"
            Else
                lblH62.Text = Trim(.mstrHeaderNm18)
            End If

            ' lblH49 gets the same name 19 as lblZTKIN.
            lblH49.Text = .mstrHeaderNm19

            lbl調整金額タイトル.Text = .mstrHeaderNm30

        End With

        ' Unlike row 2, this row trims before testing, so a name of spaces only also falls back to
        ' the default.
        With gudt帳票ヘッダー項目Data(3)

            If Trim(.mstrHeaderNm13) = Nothing Then
                lblMenzei.Text = "───　免 税  項 目　───"
            Else
                lblMenzei.Text = .mstrHeaderNm13
            End If

            'Tender1
            If Trim(.mstrHeaderNm17) = Nothing Then
                ' When the row name is blank, the global tender name is used instead of a literal.
                lblMenzeiTender1.Text = gstrTen_1_Nm
            Else
                lblMenzeiTender1.Text = .mstrHeaderNm17
            End If

            'TenderX
            If Trim(.mstrHeaderNm18) = Nothing Then
                lblMenzeiTenderX.Text = gstrTen_X_Nm
            Else
                lblMenzeiTenderX.Text = .mstrHeaderNm18
            End If

            ' The resolved caption is then copied to the Tender1 and TenderX labels, so those
            ' copies must follow this If. The same holds for the two captions below.
            If Trim(.mstrHeaderNm14) = Nothing Then
                lblMen_Kai.Text = "免税取引回数"
            Else
                lblMen_Kai.Text = .mstrHeaderNm14
            End If
            'Tender1
            lblMen_Kai_Tender1.Text = lblMen_Kai.Text
            'TenderX
            lblMen_Kai_TenderX.Text = lblMen_Kai.Text

            If Trim(.mstrHeaderNm15) = Nothing Then
                lblMen_Tai.Text = "免税対象金額"
            Else
                lblMen_Tai.Text = .mstrHeaderNm15
            End If
            'Tender1
            lblMen_Tai_Tender1.Text = lblMen_Tai.Text
            'TenderX
            lblMen_Tai_TenderX.Text = lblMen_Tai.Text


            If Trim(.mstrHeaderNm16) = Nothing Then
                lblMen_kin.Text = "免税金額"
            Else
                lblMen_kin.Text = .mstrHeaderNm16
            End If
            'Tender1
            lblMen_kin_Tender1.Text = lblMen_kin.Text
            'TenderX
            lblMen_kin_TenderX.Text = lblMen_kin.Text

            ' Names 19–22 are copied with no fallback, so a blank name gives a blank label.
            lbl前受金.Text = .mstrHeaderNm19
            lblレジ入金.Text = .mstrHeaderNm20
            lblレジ出金.Text = .mstrHeaderNm21
            lblDkubn30.Text = .mstrHeaderNm22
        End With

        ' The = "" test also matches Nothing, but it does not trim, so a name of spaces only is
        ' printed as it is.
        With gudt帳票ヘッダー項目Data(4)
            If .mstrHeaderNm1 = "" Then
                lbl91.Text = "中止(売上)："
            Else
                lbl91.Text = .mstrHeaderNm1
            End If

            If .mstrHeaderNm2 = "" Then
                lbl92.Text = "中止(返品)："
            Else
                lbl92.Text = .mstrHeaderNm2
            End If

            If .mstrHeaderNm3 = "" Then
                lbl93.Text = "取消(売上)："
            Else
                lbl93.Text = .mstrHeaderNm3
            End If

            If .mstrHeaderNm4 = "" Then
                lbl94.Text = "取消(返品)："
            Else
                lbl94.Text = .mstrHeaderNm4
            End If

            ' Names 5–12 go to the lblH40_ labels with no defaults.
            lblH40_1.Text = .mstrHeaderNm5
            lblH40_2.Text = .mstrHeaderNm6
            lblH40_10.Text = .mstrHeaderNm7
            lblH40_11.Text = .mstrHeaderNm8
            lblH40_12.Text = .mstrHeaderNm9
            lblH40_13.Text = .mstrHeaderNm10
            lblH40_14.Text = .mstrHeaderNm11
            lblH40_15.Text = .mstrHeaderNm12

        End With

    End Sub
#End Region

#Region "***** 検索条件設定処理 *****"
    ''' <summary>
    ''' 検索条件設定処理
    ''' </summary>
    ''' <remarks>検索条件の内容はプリント範囲画面より取得する</remarks>
    Private Sub sub検索条件設定処理()

        Dim i As Integer

        ' Item 1 is the store range. mintFlag 1 shows the From part, and mintToTxtFlag 1 also
        ' shows the To part.
        With gFrmプリント範囲.gudt項目Data(1)

            If .mintFlag = 1 Then

                If .mintToTxtFlag = 1 Then
                    '段抜きの「から」のラベル
                    lbl1Kara.Visible = True

                    '段抜きの「まで」のラベル
                    lbl1To.Visible = True

                    lbl1To.Text = gFrmプリント範囲.txt店舗To.Text

                End If
                '項目(1)のラベル
                lbl1.Visible = True

                '段抜きの「から」のラベル
                lbl1From.Visible = True

                ' Asterisks are removed from the item name before it is printed.
                lbl1.Text = Replace(.mstrName, "*", "")
                lbl1From.Text = gFrmプリント範囲.txt店舗From.Text

                ' When the processing store is 99999 and both bounds are zero, the range prints as
                ' 0 to 99999. lbl1To gets this text even if it stayed hidden. CDbl throws on blank
                ' or non-numeric text.
                If gintIni処理店舗 = 99999 Then
                    If (CDbl(gFrmプリント範囲.txt店舗From.Text) = 0 And CDbl(gFrmプリント範囲.txt店舗To.Text) = 0) Then

                        lbl1From.Text = "0"
                        lbl1To.Text = "99999"

                    End If
                End If
            End If

        End With

        ' Item 3 is the date range, shown by the same two-flag rule as the store.
        With gFrmプリント範囲.gudt項目Data(3)
            If .mintFlag = 1 Then
                If .mintToTxtFlag = 1 Then
                    'ラベル段抜きの「から」
                    lbl2Kara.Visible = True

                    'ラベル段抜きの「まで」
                    lbl2To.Visible = True

                    lbl2To.Text = gFrmプリント範囲.txt日付To.Text

                End If

                'ラベル項目(3)
                lbl2.Visible = True

                'ラベル段抜きの「から」
                lbl2From.Visible = True

                lbl2.Text = Replace(.mstrName, "*", "")
                lbl2From.Text = gFrmプリント範囲.txt日付From.Text

                ' Period mode 6 forces the To date to show even when mintToTxtFlag is not 1.
                If gintRbnFlag2 = 6 Then
                    'ラベル段抜きの「から」
                    lbl2Kara.Visible = True

                    'ラベル段抜きの「まで」
                    lbl2To.Visible = True

                    lbl2To.Text = gFrmプリント範囲.txt日付To.Text

                End If

            End If
        End With

        '**************************************************
        'レジ
        '**************************************************
        With gFrmプリント範囲.gudt項目Data(15)

            ' Item 15 is the register range.
            If .mintFlag = 1 Then
                If .mintToTxtFlag = 1 Then
                    'ラベル段抜きの「から」
                    lbl3Kara.Visible = True

                    'ラベル段抜きの「まで」
                    lbl3To.Visible = True

                    lbl3To.Text = gFrmプリント範囲.txtレジTo.Text

                End If

                lbl3.Visible = True

                'ラベル段抜きの「から」
                lbl3From.Visible = True

                lbl3.Text = Replace(.mstrName, "*", "")
                lbl3From.Text = gFrmプリント範囲.txtレジFrom.Text

                ' There is no processing-store check here: zero in both bounds always prints as 0
                ' to 9999. Both texts go through CDbl even when only From is shown.
                If (CDbl(gFrmプリント範囲.txtレジFrom.Text) = 0 And CDbl(gFrmプリント範囲.txtレジTo.Text) = 0) Then
                    lbl3From.Text = "0"
                    lbl3To.Text = "9999"
                End If
            End If
        End With

        'レポートに対する各種設定処理
        For i = 1 To 2
            ' Only index 2 changes any label. Index 1 opens its entry and leaves everything as is.
            Select Case i
                Case 1
                    With gudtラジオボックス項目Data(i)
                    End With
                Case 2

                    With gudtラジオボックス項目Data(i)

                        If .mintFlag = 1 Then
                            '項目(2)のラベル
                            lbl12.Visible = True

                            ' The period mode picks the matching option name. For example, 4 gives
                            ' mstrGbxNm, two spaces, then mstrchkNm4. A value outside 1–6 leaves
                            ' lbl12 visible with its designer text.
                            Select Case gintRbnFlag2
                                Case 1
                                    lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                                Case 2
                                    lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                                Case 3
                                    lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                                Case 4
                                    lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                                Case 5
                                    lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                                Case 6
                                    lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                            End Select
                        End If
                    End With
            End Select
        Next
    End Sub

#End Region

End Class
