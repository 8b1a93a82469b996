' Declares the controls of a GrapeCity ActiveReports section report as private WithEvents fields,
' grouped by #Region: text boxes, labels and lines. No field is created, positioned or filled
' here, so each holds Nothing until an instance is assigned to it, and code that reads one earlier
' gets a NullReferenceException. Because the fields are WithEvents, methods of this class can
' handle their events through Handles clauses, and assigning a new control to a field moves those
' handlers to it.
Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

#Region "外國紙幣"

    ''' <summary>
    ''' First of thirty text boxes in this region, TextBox157 through TextBox186 with no gaps. The
    ''' numbers are only names. Removing or renaming a field breaks every reference to it in this
    ''' class, including any Handles clause, since Handles needs a WithEvents field of that exact
    ''' name.
    ''' </summary>
    Private WithEvents TextBox157 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox158 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox159 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox160 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox161 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox162 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox163 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox164 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox165 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox166 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox167 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox168 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox169 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox170 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox171 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox172 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox173 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox174 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox175 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox176 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox177 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox178 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox179 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox180 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox181 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox182 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox183 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox184 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox185 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox186 As GrapeCity.ActiveReports.SectionReportModel.TextBox

#End Region

#Region "手形"


    ''' <summary>
    ''' First of two matching sets of seven controls, one suffixed Tender1 and one TenderX. Each set
    ''' has four labels and three text boxes built on the same stems, Men_kin, Men_Tai and Men_Kai,
    ''' plus a Menzei label. VB identifiers ignore case, so txtMEN_TAI and txtMen_Tai would be the
    ''' same name. A new field that differs from an existing one only in casing will not compile.
    ''' </summary>
    Private WithEvents lblMen_kin_Tender1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_Tai_Tender1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_Kai_Tender1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMenzeiTender1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txtMen_Kai_Tender1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtMEN_TAI_Tender1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtMEN_KIN_Tender1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' The TenderX set repeats the Tender1 set name for name, differing only in its suffix. A
    ''' control added to one set has no counterpart in the other unless it is declared there too.
    ''' </summary>
    Private WithEvents lblMen_kin_TenderX As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_Tai_TenderX As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMen_Kai_TenderX As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblMenzeiTenderX As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txtMen_Kai_TenderX As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtMEN_TAI_TenderX As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtMEN_KIN_TenderX As GrapeCity.ActiveReports.SectionReportModel.TextBox

#End Region

#Region "金種名称"

    ''' <summary>
    ''' Six labels: Label2 and five lblH40_ labels with suffixes 1, 2, 10, 14 and 15. The suffixes
    ''' are not consecutive, so code that builds these names from a running counter would not find
    ''' every one of them.
    ''' </summary>
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH40_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH40_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH40_10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH40_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblH40_15 As GrapeCity.ActiveReports.SectionReportModel.Label

#End Region

#Region "ポイント差引在高"

    ''' <summary>
    ''' KURI and ZAN text boxes for the PNT prefix. The same pair of suffixes appears again for the
    ''' PNK prefix below.
    ''' </summary>
    Private WithEvents txtPNT_KURI As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtPNT_ZAN As GrapeCity.ActiveReports.SectionReportModel.TextBox

#End Region

    ''' <summary>
    ''' These five text boxes and the controls after them sit outside any region. #Region only
    ''' groups lines in the editor, so it has no effect on the compiled class or on how the report
    ''' uses these fields.
    ''' </summary>
    Private WithEvents TextBox189 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox190 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Mirrors txtPNT_KURI and txtPNT_ZAN with the PNK prefix. The two pairs differ by one letter,
    ''' so take care to pick the right prefix when editing code that refers to either pair.
    ''' </summary>
    Private WithEvents txtPNK_KURI As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txtPNK_ZAN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox187 As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ''' <summary>
    ''' Four labels with 出金 names and two Line controls. A Line draws a rule on the report, has no
    ''' text, and only gets a position once one is assigned.
    ''' </summary>
    Private WithEvents lbl出金金額 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl出金回数 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl出金項目 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl出金タイトル As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Line18 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line19 As GrapeCity.ActiveReports.SectionReportModel.Line

#Region "棚卸調整　釣銭用在高"

    ''' <summary>
    ''' Four labels with その他在高 names, followed by two more Line controls. They follow the same
    ''' pattern of four labels and two lines as the 出金 group above.
    ''' </summary>
    Private WithEvents lblその他在高金額 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblその他在高枚数 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblその他在高名称 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lblその他在高 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Line20 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line21 As GrapeCity.ActiveReports.SectionReportModel.Line

    ''' <summary>
    ''' Thirty text boxes: TextBox188, then TextBox191 through TextBox219 with no gaps. Numbers 187,
    ''' 189 and 190 belong to the unregioned text boxes declared above, so the numbering alone does
    ''' not show which region a text box sits in.
    ''' </summary>
    Private WithEvents TextBox188 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox191 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox192 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox193 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox194 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox195 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox196 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox197 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox198 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox199 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox200 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox201 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox202 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox203 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox204 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox205 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox206 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox207 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox208 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox209 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox210 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox211 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox212 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox213 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox214 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox215 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox216 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox217 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox218 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox219 As GrapeCity.ActiveReports.SectionReportModel.TextBox

#End Region


End Class
