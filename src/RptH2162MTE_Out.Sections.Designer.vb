Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

    Private WithEvents TextBox220 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox221 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox222 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox223 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox224 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox225 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Line22 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents TextBox226 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox227 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox228 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox229 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox230 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox231 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox232 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox233 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox234 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox235 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox236 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox237 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox238 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox239 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox240 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox241 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox242 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox243 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox244 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox245 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox246 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox247 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox252 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox253 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox254 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox255 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl調整金額タイトル As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl調整金額 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lblその他在高合計 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl出金合計 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_kin As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_Tai As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_Kai As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMenzei As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txtMen_Kai As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtMEN_TAI As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtMEN_KIN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl前受金 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt前受金 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lblレジ入金 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox248 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lblレジ出金 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox249 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox250 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox251 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lblPoint_Ht2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblPoint_Ht1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txtPoint_Ht1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtPoint_Ht2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtNYK_11_KIN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtNYK_11_KAI As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtNYK_11_NM As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtSYK_11_KIN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtSYK_11_NM As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtSYK_11_KAI As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lblH63 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH64 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt95_kin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt96_kin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lblH65 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH66 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox256 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox257 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox258 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox259 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox260 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox261 As GrapeCity.ActiveReports.SectionReportModel.TextBox

    Public Sub New()
        MyBase.New()
        Me.mintI = 0
        Me.i = 1
        Me.mintDetailMax = gdtbMain.Rows.Count
        Me.PageHeader = Nothing
        Me.GroupHeader1 = Nothing
        Me.Detail = Nothing
        Me.GroupFooter1 = Nothing
        Me.PageFooter = Nothing
        InitializeComponent()
    End Sub

    Public WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

End Class
