Imports GrapeCity.ActiveReports.SectionReportModel

Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>宣言された部品の名前と部品</summary>
    Private ReadOnly mCtl As New Dictionary(Of String, ARControl)
    ''' <summary>名前で使われない TextBox（項目を割り当てる）</summary>
    Private ReadOnly mFree As New Queue(Of TextBox)

    ''' <summary>
    ''' Height of one printed row; subRows advances y by it for each cell row.
    ''' </summary>
    Private Const ROW_H As Single = 0.16F

    ''' <summary>
    ''' 帳票のレイアウト：ページヘッダー（タイトル、ＩＤ、版、SEQ、印字日時、頁、検索条件、店舗・レジ）、
    ''' HEAD_KEY のグループ（集計行ごとに改ページ）、明細（純売上、テンダー、在高、その他在高、入金、出金、
    ''' 消費税計算、生産性分析、ポイント分析、取消・中止、免税）。どこにも置かない宣言部品は隠したまま作る。
    ''' </summary>
    Private Sub InitializeComponent()
        Me.PageHeader = New PageHeader With {.Name = "PageHeader", .Height = 0.95F}
        Me.GroupHeader1 = New GroupHeader With {.Name = "GroupHeader1", .Height = 0, .DataField = "HEAD_KEY", .NewPage = NewPage.Before}
        Me.Detail = New Detail With {.Name = "Detail", .Height = 6.7F}
        Me.GroupFooter1 = New GroupFooter With {.Name = "GroupFooter1", .Height = 0}
        Me.PageFooter = New PageFooter With {.Name = "PageFooter", .Height = 0}
        Me.Sections.AddRange(New Section() {PageHeader, GroupHeader1, Detail, GroupFooter1, PageFooter})

        ' 宣言されたすべての部品を隠して作る（WithEvents の部品は _名前 の裏のフィールド）
        For Each fi As Reflection.FieldInfo In GetType(RptH2162MTE_Out).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            If Not GetType(ARControl).IsAssignableFrom(fi.FieldType) Then Continue For
            Dim ctl As ARControl = CType(Activator.CreateInstance(fi.FieldType), ARControl)
            ctl.Name = fi.Name.TrimStart("_"c)
            ctl.Visible = False
            fi.SetValue(Me, ctl)
            mCtl.Add(ctl.Name, ctl)
        Next
        For Each ctl As ARControl In mCtl.Values
            ' TextBox248〜261 は下で名前で置くので除く
            If TypeOf ctl Is TextBox AndAlso System.Text.RegularExpressions.Regex.IsMatch(ctl.Name, "^(TextBox(\d{0,2}|1\d\d|2[0-3]\d|24[0-7])|txt(ARARI|KOSU|URKEI|MAKER)_\w*)$") Then
                mFree.Enqueue(CType(ctl, TextBox))
            End If
        Next

        '---- ページヘッダー
        fncPut(PageHeader, "txtHead:TITLE", 3.0F, 0, 5.1F, 0.3F, TextAlignment.Center)
        txtHead.Font = New Font(txtHead.Font.FontFamily, 14, FontStyle.Bold)
        fncPut(PageHeader, "lblDATE:DATE", 8.1F, 0, 3.0F, ROW_H, TextAlignment.Right)
        fncPut(PageHeader, "txtPGMID:PGMID", 8.1F, 0.16F, 0.9F, ROW_H, TextAlignment.Right)
        fncPut(PageHeader, "txtVer:VER", 9.0F, 0.16F, 0.9F, ROW_H, TextAlignment.Right)
        fncPut(PageHeader, "Label4", 9.9F, 0.16F, 0.4F, ROW_H, TextAlignment.Right, "SEQ")
        fncPut(PageHeader, "txtSEQ:SEQ", 10.3F, 0.16F, 0.8F, ROW_H, TextAlignment.Right)
        fncPut(PageHeader, "txtPage", 9.3F, 0.32F, 0.4F, ROW_H, TextAlignment.Right)
        fncPut(PageHeader, "Label5", 9.7F, 0.32F, 0.3F, ROW_H, TextAlignment.Left, "頁")
        fncPut(PageHeader, "Label6", 10.1F, 0.32F, 0.6F, ROW_H, TextAlignment.Right, "通し頁")
        fncPut(PageHeader, "txtTotalPage", 10.7F, 0.32F, 0.4F, ROW_H, TextAlignment.Right)
        txtPage.SummaryType = SummaryType.PageCount
        txtPage.SummaryRunning = SummaryRunning.Group
        txtTotalPage.SummaryType = SummaryType.PageCount
        txtTotalPage.SummaryRunning = SummaryRunning.All
        For i As Integer = 1 To 3
            Dim y As Single = 0.32F + (i - 1) * ROW_H
            fncPut(PageHeader, "-lbl" & i, 0, y, 0.8F, ROW_H)
            fncPut(PageHeader, "-lbl" & i & "From", 0.8F, y, 0.8F, ROW_H, TextAlignment.Right)
            fncPut(PageHeader, "-lbl" & i & "Kara", 1.6F, y, 0.2F, ROW_H, TextAlignment.Center, "～")
            fncPut(PageHeader, "-lbl" & i & "To", 1.8F, y, 0.8F, ROW_H, TextAlignment.Right)
        Next
        fncPut(PageHeader, "-lbl12", 0, 0.8F, 3.0F, ROW_H)
        fncPut(PageHeader, "Label19", 3.0F, 0.56F, 0.4F, 0.2F, TextAlignment.Left, "店舗")
        fncPut(PageHeader, "lblH_TENPO_CD:H_TENPO_CD", 3.4F, 0.56F, 0.5F, 0.2F, TextAlignment.Right)
        fncPut(PageHeader, "lblH_TENPO_NM:H_TENPO_NM", 4.0F, 0.56F, 1.9F, 0.2F)
        fncPut(PageHeader, "Label", 6.0F, 0.56F, 0.4F, 0.2F, TextAlignment.Left, "レジ")
        fncPut(PageHeader, "lblH_REGNO_CD:H_REGNO_CD", 6.4F, 0.56F, 0.4F, 0.2F, TextAlignment.Right)
        fncPut(PageHeader, "lblH_REGNO_NM:H_REGNO_NM", 6.9F, 0.56F, 1.6F, 0.2F)
        fncPut(PageHeader, "-lblTENKI", 8.6F, 0.56F, 1.6F, 0.2F)
        subLine(PageHeader, "LineHead", 0, 0.92F, 11.05F)
        fncPut(GroupHeader1, "-txtTENPO_KEY:HEAD_KEY", 0, 0, 1, 0)

        '---- 明細
        Dim w3 As Single() = {0.9F, 0.45F, 0.75F}
        Dim w4 As Single() = {0.6F, 0.5F, 0.5F, 0.5F}
        subRows(0, w3, "lblH1", "lblH2|lblH3|lblH4",
                "lblH5|URI_TOTAL_URI_KAI|URI_TOTAL_URI_KIN", "lblH6|URI_HENPIN_KAI|URI_HENPIN_KIN",
                "URI_NEBIK_1_NM|URI_NEBIK_1_KAI|URI_NEBIK_1_KIN", "URI_NEBIK_2_NM|URI_NEBIK_2_KAI|URI_NEBIK_2_KIN",
                "URI_NEBIK_3_NM|URI_NEBIK_3_KAI|URI_NEBIK_3_KIN", "URI_NEBIK_4_NM|URI_NEBIK_4_KAI|URI_NEBIK_4_KIN",
                "URI_NEBIK_S_NM|URI_NEBIK_S_KAI|URI_NEBIK_S_KIN",
                "URI_SNEBIK_1_NM|URI_SNEBIK_1_KAI|URI_SNEBIK_1_KIN", "URI_SNEBIK_2_NM|URI_SNEBIK_2_KAI|URI_SNEBIK_2_KIN",
                "URI_SNEBIK_3_NM|URI_SNEBIK_3_KAI|URI_SNEBIK_3_KIN", "URI_SNEBIK_4_NM|URI_SNEBIK_4_KAI|URI_SNEBIK_4_KIN",
                "URI_SNEBIK_S_NM|URI_SNEBIK_S_KAI|URI_SNEBIK_S_KIN", "=Line1",
                "lblH7|URI_NEBIK_SUM_KAI|URI_NEBIK_SUM_KIN", "lblH8||URI_SUM_KIN", "lblH9||URI_VAT_KIN", "lblH10||URI_J_URI_KIN",
                "-=line91", "-lbl91|-txt91_kai:CANCEL1_KAI|-txt91_kin:CANCEL1_KIN", "-lbl92|-txt92_kai:CANCEL2_KAI|-txt92_kin:CANCEL2_KIN",
                "-=line93", "-lbl93|-txt93_kai:VOID1_KAI|-txt93_kin:VOID1_KIN", "-lbl94|-txt94_kai:VOID2_KAI|-txt94_kin:VOID2_KIN", "",
                "-lblMenzei", "-lblMen_Kai||-txtMen_Kai:MEN_KAI", "-lblMen_Tai||-txtMEN_TAI:MEN_TAI", "-lblMen_kin||-txtMEN_KIN:MEN_KIN",
                "-lblMenzeiTender1", "-lblMen_Kai_Tender1||-txtMen_Kai_Tender1:MEN_KAI_TEN1",
                "-lblMen_Tai_Tender1||-txtMEN_TAI_Tender1:MEN_TAI_TEN1", "-lblMen_kin_Tender1||-txtMEN_KIN_Tender1:MEN_KIN_TEN1",
                "-lblMenzeiTenderX", "-lblMen_Kai_TenderX||-txtMen_Kai_TenderX:MEN_KAI_TENX",
                "-lblMen_Tai_TenderX||-txtMEN_TAI_TenderX:MEN_TAI_TENX", "-lblMen_kin_TenderX||-txtMEN_KIN_TenderX:MEN_KIN_TENX")
        Dim lst As New List(Of String) From {"lblH11", "lblH12|lblH13|lblH14"}
        For i As Integer = 1 To 20
            lst.Add("TEN_" & i & "_NM|TEN_" & i & "_KAI|TEN_" & i & "_KIN")
        Next
        lst.AddRange({"=Line2", "lblH15|TEN_SUM_KAI|TEN_SUM_KIN", "", "lblH16", "lblH45|ZAI_S_KAI|", "lblH18||ZAI_J_KIN",
                      "lblH19||ZAI_291_KIN", "lblH17||ZAI_G_KIN", "lblレジ入金|TextBox250:NYK_SUM_KAI|TextBox248:NYK_SUM_KIN",
                      "lblレジ出金|TextBox251:SYK_SUM_KAI|TextBox249:SYK_SUM_KIN", "-lblDkubn30||-txtDkubn30:ZAI_30_KIN",
                      "lblZTKIN||txtZTKIN:ZAI_K_KIN", "lblH44||ZAI_KF_KIN", "-lbl前受金||-txt前受金:MAEUKE_KIN"})
        subRows(1, w3, lst.ToArray())
        lst = New List(Of String) From {"lblその他在高", "lblその他在高名称|lblその他在高枚数|lblその他在高金額"}
        For i As Integer = 1 To 20
            lst.Add("TENA_" & i & "_NM|TENA_" & i & "_KAI|TENA_" & i & "_KIN")
        Next
        lst.AddRange({"=Line3", "lblその他在高合計|TENA_SUM_KAI|TENA_SUM_KIN", "lbl調整金額タイトル||lbl調整金額:TENA_CYOSEI_KIN", "",
                      "lblH40", "|lblH40_1|lblH40_2", "-lblH40_10|-txtPNT_KURI:PNT_KURI|-txtPNK_KURI:PNK_KURI",
                      "lblH40_11|PNT_ADD|PNK_ADD", "lblH40_12|PNT_ADJUSTMENT|", "lblH40_13|PNT_RETURN|", "lblH40_14||PNK_USE",
                      "-lblH40_15|-txtPNT_ZAN:PNT_ZAN|-txtPNK_ZAN:PNK_ZAN", "-lblPoint_Ht1||-txtPoint_Ht1:POINT_HT1",
                      "-lblPoint_Ht2||-txtPoint_Ht2:POINT_HT2"})
        subRows(2, w3, lst.ToArray())
        lst = New List(Of String) From {"lblH20", "lblH21|lblH22|lblH23"}
        For i As Integer = 1 To 10
            lst.Add("NYK_" & i & "_NM|NYK_" & i & "_KAI|NYK_" & i & "_KIN")
        Next
        lst.AddRange({"txtNYK_11_NM|txtNYK_11_KAI:NYK_11_KAI|txtNYK_11_KIN:NYK_11_KIN", "=Line5", "lblH24|NYK_SUM_KAI|NYK_SUM_KIN", "",
                      "lbl出金タイトル", "lbl出金項目|lbl出金回数|lbl出金金額"})
        For i As Integer = 1 To 10
            lst.Add("SYK_" & i & "_NM|SYK_" & i & "_KAI|SYK_" & i & "_KIN")
        Next
        lst.AddRange({"txtSYK_11_NM|txtSYK_11_KAI:SYK_11_KAI|txtSYK_11_KIN:SYK_11_KIN", "=Line18", "lbl出金合計|SYK_SUM_KAI|SYK_SUM_KIN"})
        subRows(3, w3, lst.ToArray())
        txtNYK_11_NM.Text = "その他"
        txtSYK_11_NM.Text = "その他"
        subRows(4, w4, "lblH26", "lblH27|lblH28|lblH29|lblH30",
                "lblH31|VAT_T_TAXABLE_URI|VAT_T_TAXABLE_TAX|VAT_T_TAXABLE_URIS",
                "lblH32|VAT_N_TAXABLE_URI|VAT_N_TAXABLE_TAX|VAT_N_TAXABLE_URIS", "=Line6",
                "lblH33|VAT_SUM_TAXABLE_URI|VAT_SUM_TAXABLE_TAX|VAT_SUM_TAXABLE_URIS",
                "-lblH63|-lblH64|-lblH65|-lblH66",
                "-TextBox256:VAT_T_TAX_RATE_1|-TextBox257:VAT_T_TAXABLE_URI_1|-txt95_kin:VAT_T_TAXABLE_TAX_1|-TextBox258:VAT_T_TAXABLE_URIS_1",
                "-TextBox259:VAT_T_TAX_RATE_2|-TextBox260:VAT_T_TAXABLE_URI_2|-txt96_kin:VAT_T_TAXABLE_TAX_2|-TextBox261:VAT_T_TAXABLE_URIS_2", "",
                "lblH34", "|lblH60|lblH61|lblH62",
                "lblH35|PDC_URI0|PDC_URI1|PDC_URI", "lblH36|PDC_KOSU0|PDC_KOSU1|PDC_KOSU", "lblH37|PDC_KYAKU0|PDC_KYAKU1|PDC_KYAKU",
                "lblH38|PDC_K_TANKA0|PDC_K_TANKA1|PDC_K_TANKA", "lblH39|PDC_A_TANKA0|PDC_A_TANKA1|PDC_A_TANKA", "",
                "-TENA_CYOSEI_TITLE|-PNT_ISSUE")
        lblH63.Text = "税率"
        lblH64.Text = "税抜売上"
        lblH65.Text = "税金額"
        lblH66.Text = "税込額"
    End Sub

    ''' <summary>
    ''' 明細の段 intCol に行を上から並べる。各行は "|" で区切ったセル：宣言部品名、"部品名:項目"（その部品に項目を割当て）、
    ''' 項目名（空いた TextBox に割当て）、"=線名"（横線）。先頭の "-" は隠して置く（帳票のコードが出す）。
    ''' </summary>
    Private Sub subRows(ByVal intCol As Integer, ByVal sngW As Single(), ByVal ParamArray strRows As String())
        ' Each detail column starts 2.24 further right and uses 2.1 of it, so column 4 runs from
        ' 8.96 to 11.06, matching the header rule that ends at 11.05.
        Dim x0 As Single = intCol * 2.24F
        Dim y As Single = 0.04F
        For Each strRow As String In strRows
            Dim strCells As String() = strRow.Split("|"c)
            ' A one-cell row starting with "=" after any "-" is a rule; the "-" stays in the name
            ' passed on, so subLine hides it, and y moves only 0.04.
            If strCells.Length = 1 AndAlso strCells(0).TrimStart("-"c).StartsWith("=") Then
                subLine(Detail, strCells(0).Replace("=", ""), x0, y + 0.02F, 2.1F)
                y += 0.04F
                Continue For
            End If
            Dim x As Single = x0
            For i As Integer = 0 To strCells.Length - 1
                ' A one-cell row spans the full 2.1; otherwise the i-th width is used. An empty
                ' cell places nothing but still advances x, and the row "" becomes a blank spacer
                ' row.
                Dim sngWidth As Single = If(strCells.Length = 1, 2.1F, sngW(i))
                If strCells(i) <> "" Then
                    Dim ctl As ARControl = fncPut(Detail, strCells(i), x, y, sngWidth, ROW_H,
                                                  If(i = 0, TextAlignment.Left, TextAlignment.Right))
                    ' One-cell rows are section titles, so they are centered and bold.
                    If strCells.Length = 1 Then ctl.Alignment = TextAlignment.Center
                    If strCells.Length = 1 Then ctl.Font = New Font(ctl.Font, FontStyle.Bold)
                End If
                x += sngWidth
            Next
            y += ROW_H
        Next
    End Sub

    ''' <summary>部品を置く。"部品名:項目" か 項目名だけ（空いた TextBox を使う）。先頭 "-" は隠す。</summary>
    Private Function fncPut(ByVal sec As Section, ByVal strCell As String, ByVal x As Single, ByVal y As Single,
                            ByVal w As Single, ByVal h As Single, Optional ByVal align As TextAlignment = TextAlignment.Left,
                            Optional ByVal strText As String = Nothing) As ARControl
        Dim blnHide As Boolean = strCell.StartsWith("-")
        ' The "-" is removed before the split, so "-lbl91" and "lbl91" find the same control.
        Dim strParts As String() = strCell.TrimStart("-"c).Split(":"c)
        Dim ctl As ARControl
        Dim strField As String = ""
        If mCtl.ContainsKey(strParts(0)) Then
            ctl = mCtl(strParts(0))
            If strParts.Length > 1 Then strField = strParts(1)
        Else
            ' An undeclared name is a data field: it takes the next TextBox from mFree, or a new
            ' one when the queue is empty, and binds it to that field.
            ctl = If(mFree.Count > 0, mFree.Dequeue(), New TextBox With {.Name = "txt" & strParts(0)})
            strField = strParts(0)
        End If
        If strField <> "" Then ctl.DataField = strField
        ctl.Left = x : ctl.Top = y : ctl.Width = w : ctl.Height = h
        ctl.Alignment = align
        ' This overrides the hidden state given in InitializeComponent, so only placed controls
        ' without "-" print.
        ctl.Visible = Not blnHide
        If strText IsNot Nothing Then ctl.Text = strText
        sec.Controls.Add(ctl)
        Return ctl
    End Function

    Private Sub subLine(ByVal sec As Section, ByVal strName As String, ByVal x As Single, ByVal y As Single, ByVal w As Single)
        Dim blnHide As Boolean = strName.StartsWith("-")
        ' An undeclared name makes this lookup throw.
        Dim ln As Line = CType(mCtl(strName.TrimStart("-"c)), Line)
        ln.X1 = x : ln.Y1 = y : ln.X2 = x + w : ln.Y2 = y
        ln.Visible = Not blnHide
        sec.Controls.Add(ln)
    End Sub
End Class
