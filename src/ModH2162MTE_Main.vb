Imports Oracle.DataAccess.Client

''' <summary>
''' 会計売上詳細表Ｃ（H2162MTE）の共通変数
''' </summary>
Module ModH2162MTE_Main

    ''' <summary>
    ''' The report writes this value into its PGMID field.
    ''' </summary>
    Public Const gstrPGMID As String = "H2162MTE"

    '集計の１行分の項目
    Public Structure ItemData
        ''' <summary>
        ''' Plain value fields. gItemData holds the single instance of this type.
        ''' </summary>
        Dim intTENPO As Integer
        Dim intRegno As Integer
        Dim intNkubn As Integer
        Dim intType As Integer
        Dim intKubn As Integer
        Dim intDkubn As Integer
        Dim intKyaku As Integer
        Dim intDeldate As Integer
    End Structure

    '帳票ヘッダー項目名（画面定義の帳票ヘッダーＡ〜Ｄ）
    Public Structure 帳票ヘッダー項目
        ''' <summary>
        ''' 34 name slots per header line. The report reads element 4: slot 13 heads expired points
        ''' and slot 14 valid points, with fixed labels used when a slot is blank.
        ''' </summary>
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
        Dim mstrHeaderNm31 As String
        Dim mstrHeaderNm32 As String
        Dim mstrHeaderNm33 As String
        Dim mstrHeaderNm34 As String
    End Structure

    'メッセージ区分
    Public Enum MsgKbn
        ''' <summary>
        ''' Members carry the message numbers as their values, so 23 to 25 have no member here.
        ''' </summary>
        Msg20 = 20
        Msg21 = 21
        Msg22 = 22
        Msg26 = 26
        Msg27 = 27
    End Enum

    'ＤＢ接続と共通・マスタクラス
    Public mcnnMate As New OracleConnection
    ''' <summary>
    ''' One shared instance of each helper for the whole program. gobjTax and gobjTenpo have their
    ''' own mcnnMate fields, which are Nothing until set, and gobjTax needs its field set before
    ''' fnc税_get runs.
    ''' </summary>
    Public gobjCommDB As New clsCommDB.mclsCommDB
    Public gobjTenpo As New clsTenpo.mclsTenpo
    Public gobjRegmf As New clsRegmf.mclsRegmf
    Public gobjSystm As New clsSystm.mclsSystm
    Public gobjSname As New clsSname.mclsSname
    Public gobjEigyo As New clsEigyo.mclsEigyo
    Public gobjTax As New clsTax.mclsTax
    ''' <summary>
    ''' Until its fields are overwritten, the date helper uses Sunday as week start, April as fiscal
    ''' start, and month-end closing.
    ''' </summary>
    Public gobj日付管理 As New cls日付管理.mcls日付管理

    'プリント範囲画面と画面定義
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲
    ''' <summary>
    ''' VB array bounds are upper indexes, so (15) gives 16 elements, (2) three, (5) six and (4)
    ''' five. The report reads element 4 of the header array.
    ''' </summary>
    Public gudt項目Data(15) As Frmプリント範囲.mFrmプリント範囲.項目
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    ''' <summary>
    ''' The radio-button array reuses the checkbox item type.
    ''' </summary>
    Public gudtラジオボックス項目Data(2) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    Public gudtCommandData(5) As Frmプリント範囲.mFrmプリント範囲.Command項目
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目
    Public gHeaderTitle As String = ""
    ''' <summary>帳票の進捗を出すファンクションキーパネル</summary>
    Public gcntFP As cntFkeyPanel86.cntFkeyPanel86.CntFP

    'ファンクションキーの色
    Public gcolB表示 As Color = Color.LightSkyBlue
    ''' <summary>
    ''' Background and foreground pairs for each output kind: display, immediate print, PDF and CSV.
    ''' </summary>
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Plum
    Public gcolFＣＳＶ As Color = Color.Black

    '起動情報
    Public gstrVER As String = ""
    ''' <summary>
    ''' Used as a plain prefix to file names, with no separator added.
    ''' </summary>
    Public gstrAPL_PATH As String = ""
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    '初期設定
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    ''' <summary>
    ''' Only the value 1 changes the report paging; any other value keeps the per-page number.
    ''' </summary>
    Public gintIniTotalPage As Integer

    'マスタから読むフラグと値
    Public gintMultiTax As Integer
    Public gintTaxRate1 As Integer
    Public gintTaxRate2 As Integer
    ''' <summary>
    ''' The report turns the cancel rows on for 1; other values leave them as designed.
    ''' </summary>
    Public gintIni取消中止 As Integer
    Public gintDkubn30 As Integer
    Public gintDenpVoid As Integer
    Public gintTaxFree As Integer
    Public gintTaxFreeVal2 As Integer
    Public gintPoint_Tender As Integer
    Public gintOtherTender_Genkin As Integer
    ''' <summary>
    ''' The report treats any nonzero value in either point flag as on.
    ''' </summary>
    Public gintPrint_Point_Lose As Integer
    Public gintPrint_Point_Valid As Integer
    Public gintSyukei As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer

    '集計条件
    Public gintRbnFlag2 As Integer
    Public gblnItemRegno As Boolean
    Public gblnItemTenpo As Boolean
    Public gblnAllTenpo As Boolean
    ''' <summary>
    ''' From and To pairs for store, register and dates are Long, while the matching ItemData fields
    ''' are Integer.
    ''' </summary>
    Public glngSearchFromTenpo As Long
    Public glngSearchToTenpo As Long
    Public glngSearchFromRegno As Long
    Public glngSearchToRegno As Long
    Public glngSearchFromS_date As Long
    Public glngSearchToS_date As Long
    Public glngSearchFromZE_Date As Long
    Public gItemData As ItemData

    '集計テーブル
    Public gdtbMain As New DataTable
    Public gdtbSname As New DataTable
    Public gdtbWorkU As New DataTable
    Public gdtbWorkN As New DataTable
    Public gdtbWorkP As New DataTable
    Public gdtbWorkT As New DataTable
    Public gdtbWorkTN As New DataTable
    Public gdtbWorkPH As New DataTable

    '出力
    ''' <summary>1:プレビュー 2:印刷 3:ＰＤＦ</summary>
    Public gintPrintType As Integer
    ''' <summary>
    ''' Empty until set. The settings dialog stores the chosen printer here after saving it to file.
    ''' </summary>
    Public gstrPrinterNm As String = ""

    '名称
    Public gstrUri_Nebik_1_Nm, gstrUri_Nebik_2_Nm, gstrUri_Nebik_3_Nm, gstrUri_Nebik_4_Nm, gstrUri_Nebik_S_Nm As String
    ''' <summary>
    ''' In a Dim list that ends with a single As String, every name in the list is a String, not
    ''' just the last one.
    ''' </summary>
    Public gstrUri_Snebik_1_Nm, gstrUri_Snebik_2_Nm, gstrUri_Snebik_3_Nm, gstrUri_Snebik_4_Nm, gstrUri_Snebik_S_Nm As String
    Public gstrTen_1_Nm, gstrTen_2_Nm, gstrTen_3_Nm, gstrTen_4_Nm, gstrTen_5_Nm, gstrTen_6_Nm, gstrTen_7_Nm, gstrTen_8_Nm, gstrTen_9_Nm, gstrTen_10_Nm As String
    Public gstrTen_11_Nm, gstrTen_12_Nm, gstrTen_13_Nm, gstrTen_14_Nm, gstrTen_15_Nm, gstrTen_16_Nm, gstrTen_17_Nm, gstrTen_18_Nm, gstrTen_19_Nm, gstrTen_20_Nm As String
    Public gstrTenA_1_Nm, gstrTenA_2_Nm, gstrTenA_3_Nm, gstrTenA_4_Nm, gstrTenA_5_Nm, gstrTenA_6_Nm, gstrTenA_7_Nm, gstrTenA_8_Nm, gstrTenA_9_Nm, gstrTenA_10_Nm As String
    Public gstrTenA_11_Nm, gstrTenA_12_Nm, gstrTenA_13_Nm, gstrTenA_14_Nm, gstrTenA_15_Nm, gstrTenA_16_Nm, gstrTenA_17_Nm, gstrTenA_18_Nm, gstrTenA_19_Nm, gstrTenA_20_Nm As String
    Public gstrTen_X_Nm As String
    Public gstrNyk_1_Nm, gstrNyk_2_Nm, gstrNyk_3_Nm, gstrNyk_4_Nm, gstrNyk_5_Nm, gstrNyk_6_Nm, gstrNyk_7_Nm, gstrNyk_8_Nm, gstrNyk_9_Nm, gstrNyk_10_Nm As String
    Public gstrSyk_1_Nm, gstrSyk_2_Nm, gstrSyk_3_Nm, gstrSyk_4_Nm, gstrSyk_5_Nm, gstrSyk_6_Nm, gstrSyk_7_Nm, gstrSyk_8_Nm, gstrSyk_9_Nm, gstrSyk_10_Nm As String

End Module
