Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

    '''<summary>
    '''出力カウンタ
    '''</summary>
    Private mintI As Integer

    '''<summary>
    '''出力カウンタ
    '''</summary>
    Private i As Integer

    '''<summary>
    '''行数保管用
    '''</summary>
    Private mintGyo As Integer

    '''<summary>
    '''出力行
    '''</summary>
    Private mintDataMax As Integer

    '''<summary>
    '''出力行(ディテール)
    '''</summary>
    Private mintDetailMax As Integer

    '''<summary>
    '''ヘッダー情報出力行
    '''</summary>
    Private mintMaxPage As Integer

    '''<summary>
    '''現在ページ
    '''</summary>
    Private mintPage As Integer
    '''<summary>
    '''1行改行フラグ
    '''</summary>
    Private mbln1LinePrint As Boolean

    Dim decOtherTender_Turi As Decimal        '釣銭

    Private mRow_Main As DataRow    '取得レコードセット用

    Private txtHead As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblDATE As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txtPGMID As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtVer As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtSEQ As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtPage As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtTotalPage As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Label19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH_TENPO_CD As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH_TENPO_NM As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl1Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl2Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl4Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl3Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl1From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl1To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl2From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl2To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl3From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl4From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl3To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl4To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl5Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl6Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl5From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl6From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl5To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl6To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl7Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl8Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl7From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl8From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl7To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl8To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl9Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl9From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl10From As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl9To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl10To As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl10Kara As GrapeCity.ActiveReports.SectionReportModel.Label
    Private LineHead As GrapeCity.ActiveReports.SectionReportModel.Line
    Private lbl12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lbl11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Label As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH_REGNO_CD As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH_REGNO_NM As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblTENKI As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox59 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox43 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox44 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox45 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox46 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox47 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox48 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox49 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox50 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox51 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox52 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox53 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox54 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox55 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox56 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox58 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox60 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox61 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox62 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox122 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox123 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox124 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox125 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox126 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox127 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox128 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox129 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox130 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox131 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox57 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox85 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox86 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox65 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH40_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH40_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH40_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH40 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox83 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox84 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox63 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox64 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox66 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox67 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox68 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox69 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox70 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox71 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox72 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox73 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox74 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox75 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox76 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox77 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox78 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox79 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox80 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox81 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox132 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox133 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox134 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox135 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox136 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox137 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox138 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox139 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox140 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox141 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox82 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox36 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox18 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox19 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox20 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox21 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox22 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox23 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox24 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox25 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox26 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox27 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox28 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox29 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox30 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox31 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox32 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox33 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox34 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox35 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox37 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox112 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox113 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox114 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox115 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox116 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox117 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox118 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox119 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox120 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox121 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox38 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox39 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox111 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox110 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox109 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox108 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox107 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox106 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox105 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox104 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox103 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox102 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtARARI_10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtARARI_11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtKOSU_9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtURKEI_10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtURKEI_9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtKOSU_10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtURKEI_11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox14 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox144 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox92 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox91 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH33 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox142 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox89 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox88 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private TextBox15 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox16 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH29 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH30 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH28 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH27 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txtKOSU_12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtKOSU_11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtURKEI_12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtARARI_12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtMAKER_KEY As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH26 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH34 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH35 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH36 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH37 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH38 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH39 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH44 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH46 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH47 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH49 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH48 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH50 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line5 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line6 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line As GrapeCity.ActiveReports.SectionReportModel.Line
    Private TextBox17 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private Line8 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line9 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line10 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line11 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line12 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line13 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line14 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private TextBox40 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox41 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox42 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private Line16 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private TextBox87 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox90 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox93 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox94 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox95 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox96 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox97 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox98 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox99 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox100 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox101 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txtTENPO_KEY As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox143 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private Line15 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line17 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private Line7 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private TextBox145 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH51 As GrapeCity.ActiveReports.SectionReportModel.Label
    '2016/07/19 ADD BEGIN
    Private line91 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private txt91_kai As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lbl91 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txt91_kin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    '2016/07/19 ADD END
    '2016/07/09 ADD BEGIN
    Private txt93_kai As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lbl93 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txt93_kin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private line93 As GrapeCity.ActiveReports.SectionReportModel.Line
    '2016/07/09 ADD END
    '2016/07/01 ADD BEGIN
    Private txt92_kai As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lbl92 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txt92_kin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private txt94_kai As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lbl94 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txt94_kin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    '2016/07/01 ADD END
    Private TextBox147 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox148 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox149 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox150 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox151 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox152 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox153 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox154 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox155 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox156 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH60 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH61 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblH62 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblDkubn30 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txtDkubn30 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private TextBox146 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private lblH45 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private lblZTKIN As GrapeCity.ActiveReports.SectionReportModel.Label
    Private txtZTKIN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private Line4 As GrapeCity.ActiveReports.SectionReportModel.Line
End Class
