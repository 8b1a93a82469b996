' Runs start-up and shutdown for a print-range report program. Its own window is tiny and
' disabled; the real screen is the shared print-range form. The Load handler runs common start-up
' and either opens a database connection or adopts one that is already open. It shares that
' connection with the global helper objects, then copies XML settings and master-table flags into
' globals. The Shown handler wires the print-range form's events, passes it the screen-definition
' data, sets up its header and function-key panels, and shows it modally. After that it closes
' this form, and the FormClosed handler writes settings back and releases the shared objects.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.Export


Imports System.Xml.Serialization
Imports NnsTextBox
Imports Oracle.DataAccess.Client
Imports Oracle.DataAccess.Types

Imports cntFkeyPanel86.cntFkeyPanel86
Imports cntHaedPanel86.cntHaedPanel86

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'DB接続をこの画面で開いたか
    Private mblnDBOpen As Boolean
    'XMLシリアライズする際のデータフォーマット
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' Public screen-definition settings. Shown reads its printer name, and a non-blank value is
    ''' placed in header slot 11.
    ''' </summary>
    Public mXml画面定義 As XmlData                                         'XML帳票設定(起動時処理用)

    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer

    ''' <summary>
    ''' Holds the raw command-line argument string captured during Load.
    ''' </summary>
    Private mstrCommand As String
    Private mstrSQL As String
    Private mdtb取得ﾃﾞｰﾀ As DataTable
    Private mintRowCo As Integer
    '初期処理フラグ
    '店舗番号
    '登録番号
    '伝票ID
    '分割発行処理_From
    Private mintSplitFrom As Integer
    '分割発行処理_To
    Private mintSplitTo As Integer
    '分割件数
    Private Const SPLIT_SPAN As Integer = 100000

    '********************************************************************************
    '    機能           :  ここで起動します。
    '********************************************************************************
    <STAThread()> _
      Public Shared Sub Main()
        ' Run opens a new instance of this form and returns only after that form has closed.
        System.Windows.Forms.Application.Run(New mFrmH2162MTE())
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Frees designer components only on an explicit dispose, not when finalization calls this
        ' with disposing False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'mFrmH2162MTE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(104, 19)
        Me.ControlBox = False
        Me.Enabled = False
        Me.ForeColor = System.Drawing.Color.White
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mFrmH2162MTE"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ResumeLayout(False)

    End Sub

    '********************************************************************************
    '機能 : Main_form
    '機能説明 : 起動時処理
    '********************************************************************************
    Private Sub mFrmH2162MTE_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        gstrVER = "Ver " + Me.ProductVersion
        '************************
        ' アプリケーションパス確認
        '************************
        'ADD　コマンド起動時処理
        '② パスを取得
        gstrAPL_PATH = Application.StartupPath
        ' The startup path is handed to the shared DB object before its common start routine is
        ' called.
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '************************
        '共通開始処理
        '************************
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' End stops the process at once, so FormClosed does not run and nothing is written
            ' back.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        '起動チェック
        '区分マスタのチェック（再度データを使用）
        If mcnnMate.State = ConnectionState.Closed Then
            ' No connection is open yet, so this form opens one and records that it owns it.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            ' The shared connection variable takes the connection the DB object just opened.
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            ' A connection was already open, so it is lent to the DB object and mblnDBOpen stays
            ' False; FormClosed then leaves it open.
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If
        ' Every helper object is given the same connection and DB object before any of the lookup
        ' calls below use them.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjEigyo.mcnnMate = gobjCommDB.mcnnMate
        gobjTax.mcnnMate = gobjCommDB.mcnnMate
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        gobjTenpo.mobjcommDB = gobjCommDB
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gobjEigyo.mobjcommDB = gobjCommDB
        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' Start date and time are taken from the database clock rather than the local machine.
        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '************************
        ' 初期設定取得
        '************************
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        ' CInt and CLng throw InvalidCastException if a setting holds non-numeric text, and
        ' nothing here catches it.
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
        gintIniTotalPage = CInt(gobjCommDB.Xml初期設定.XmlTotalPage)
        '****************************************************************************************
        'システム情報の取得
        gobjSystm.subシステム_Clear_All()
        ' Row 0 acts as both the lookup key and the result: the company number is set in it, and
        ' after a successful get its other fields are read back.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        'システム情報確保
        If gobjSystm.fncシステム_get() = True Then
            '税込方法 M_SYSTM
            gintMultiTax = gobjSystm.mudtSYSTM(0).mintMULTI_TAX
        End If

        '改正前、現在の消費税率を取得
        gobjTax.sub税_Clear_All()
        ' One tax record is reused for both lookups, first with code 1 and then with code 2. If a
        ' lookup fails, its rate global keeps whatever value it had before.
        gobjTax.mudtTAXMF(0).mintKAISYA = gintIni会社
        gobjTax.mudtTAXMF(0).mintCD = 1
        If gobjTax.fnc税_get() = True Then
            ' CInt rounds the decimal rate half to even, so 8.5 becomes 8 and 10.0 becomes 10.
            gintTaxRate1 = CInt(gobjTax.mudtTAXMF(0).mdecRITU2)
        End If
        gobjTax.mudtTAXMF(0).mintCD = 2
        If gobjTax.fnc税_get() = True Then
            gintTaxRate2 = CInt(gobjTax.mudtTAXMF(0).mdecRITU2)
        End If

        '****************************************************************************************
        gintIni取消中止 = 0
        With gobjSname
            .subその他名_Clear_All()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            ' The main key stays the same for every master-name lookup below; only the sub-key
            ' changes.
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 47
            '主キーセット
            If .fncその他名_get() = True Then
                ' Only VALUE1 is used here; it is converted to Integer with CInt.
                gintIni取消中止 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '****************************************************************************************
        gintDkubn30 = 0
        With gobjSname
            ' The record is cleared again here so that nothing left from the previous lookup goes
            ' into the key.
            .subその他名_Clear_All()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 232
            '主キーセット
            If .fncその他名_get() = True Then
                gintDkubn30 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '****************************************************************************************
        '伝票IDの無効処理のフラグ
        gintDenpVoid = 0
        ' This block and the ones after it set only company, main and sub keys on the record
        ' before calling get.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 317
            '主キーセット
            If .fncその他名_get() = True Then
                gintDenpVoid = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '****************************************************************************************
        '消費税金箇所と分類箇所の位置（税込み修正時）その他名称(999, 319)
        'フラグについては，その他名称のVALUE1に保存する
        gintTaxFree = 0
        gintTaxFreeVal2 = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 319
            '主キーセット
            If .fncその他名_get() = True Then
                gintTaxFree = CInt(.mudtSNAME(0).mdecVALUE1)
                ' This lookup reads two values, VALUE1 and VALUE2, into separate globals.
                gintTaxFreeVal2 = CInt(.mudtSNAME(0).mdecVALUE2)
            End If
        End With
        '****************************************************************************************
        '得点処理のフラグ
        gintPoint_Tender = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 363
            '主キーセット
            If .fncその他名_get() = True Then
                gintPoint_Tender = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '****************************************************************************************
        'その他券などの入力により釣金が発生するとき
        '        false:釣り銭として扱う。現金等は釣金として取り扱う。
        '        True:釣り銭として扱わない
        gintOtherTender_Genkin = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 333
            '主キーセット
            If .fncその他名_get() = True Then
                gintOtherTender_Genkin = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '****************************************************************************************
        '実績印字フラグ  現金扱い区分（その他名称マスタのVALUE2は入力現金区分）
        gintPrint_Point_Lose = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 5
            '主キーセット
            If .fncその他名_get() = True Then
                gintPrint_Point_Lose = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '****************************************************************************************
        '特定新聞紙の内容
        '        発行対象なしの実行区分
        '        発行対象ありの実行区分
        '        発行対象の開始と終了
        gintPrint_Point_Valid = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 6
            '主キーセット
            If .fncその他名_get() = True Then
                gintPrint_Point_Valid = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        'システム情報確保
        '売上集計の有無(0:あり/9:なし)
        gintSyukei = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 404
            '主キーセット
            If .fncその他名_get() = True Then
                gintSyukei = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        '************************
        '引数の取得
        '************************
        mstrCommand = Command()

        '************************
        ' 初期処理
        '************************
        subXml_画面定義_Read()                                      'XML読込

        '************************
        '期首、締日取得
        '************************
        With gobjSystm
            ' The system record is cleared and keyed by company again, and the fiscal-start and
            ' closing-day values are read from row 0.
            .subシステム_Clear_All()        '検索項目の初期化
            .mudtSYSTM(0).mintKAISYA = gintIni会社    '会社番号()

            .fncシステム_get()
            '期首取得
            gint期首 = .mudtSYSTM(0).mintHAJIME
            '締日取得
            gint締日 = .mudtSYSTM(0).mintSIME
        End With
        'FEP関連追加 2010.03.09
        'mudtOutTable_2保持メモリ↓、DataTable内容再取得
        subMainDataTable_Set()
        '2012.04.02  2175
        'その他名称マスタの正式名称，略称取得
        subGetSnameNM()

    End Sub

    '********************************************************************************
    '機能 : 
    '機能説明 : 終了処理
    '********************************************************************************
    Private Sub mFrmH2162MTE_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed


        '終了処理
        ''****************************************************************************************

        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")     'add     2010.04.14
        ' The operator number is written back zero-padded and the level as one digit: operator 42
        ' becomes "00042", level 3 becomes "3". Both are set before the common end routine runs.
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")   'add     2010.04.14
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()
        ' Closes the connection only when Load opened it; a borrowed connection stays open for its
        ' owner.
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If
        ''''↑CommDBを開放するとSystm、Taxも開放されるのかな・・
        gobjCommDB = Nothing
        ' Clears the global references, so any later use of these objects after the form closes
        ' would hit Nothing.
        gobjTenpo = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjSname = Nothing
        gobjEigyo = Nothing
        gobjTax = Nothing
        gFrmプリント範囲 = Nothing

    End Sub

    '********************************************************************************
    '機能 : KeyPressイベント
    '機能説明 : Enterキーで[Tab]キー（ｼﾌﾄTab)と同じ操作を実行（画面割り振りで仮実行チェックボックス時の使用予定）
    '********************************************************************************
    Private Sub mFrmH2162MTE_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview is True, so this form sees Enter first. Handled suppresses the Enter
        ' character, and a Tab is sent in its place.
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(vbTab)
        End If
    End Sub

    '********************************************************************************
    '機能 : Shownイベント
    '機能説明 : プリント範囲画面の設定と表示
    '********************************************************************************
    Private Sub mFrmH2162MTE_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Loop index used to copy the 24 function-key flags.
        Dim intCnt As Integer

        ' Shown fires once per form instance, so each handler below is attached to the shared
        ' print-range form only once.
        With gFrmプリント範囲
            'イベントの設定
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg

            '画面定義の受け渡し
            .mstr画面定義_File = mstr画面定義_File
            ' Arrays are reference types, so after these assignments the print-range form and this
            ' module hold the same arrays and see each other's changes.
            .gudtCommandData = gudtCommandData
            ' Both forms now refer to the same arrays, so the checkbox change made further down is
            ' seen by the print-range form.
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            .gudt項目Data = gudt項目Data

            '************************
            'ヘッダーパネル
            '************************
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd()
            ' The caption is set to a single space rather than left empty; the title is shown
            ' through the header panel instead.
            .Text = " "
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrPGMID
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            ' The "####0" format drops leading zeros but still shows a lone zero: 5 gives "5", and
            ' 0 gives "0".
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
            ' If the printer name is blank, slot 11 keeps whatever mcntHP_Init put there.
            If Len(mXml画面定義.Xmlプリンター.Trim()) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If
            .CntHP.mcntHP_Disp()

            '************************
            'ファンクションキーパネル
            '************************
            .CntFP.mcntFP_Init()
            ' Slot 0 and slot 1 are both enabled; slot 1 is labeled F1 (終了).
            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1"
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = Color.Black

            ' F3 is labeled and colored but shown disabled on the panel.
            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = Color.LightPink
            .CntFP.mcntFPcolFColor(3) = Color.Red

            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5"
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示

            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6"
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7"
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8"
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

            ' Slot 13 reuses the F1 label and slot 17 the F5 label, each 12 slots after its
            ' partner; both are shown disabled.
            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 "
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = Color.LightGray
            .CntFP.mcntFPcolFColor(13) = Color.Black

            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = Color.LightGray
            .CntFP.mcntFPcolFColor(17) = Color.Black

            ' Copies the panel's enabled flags for slots 1 to 24 into the form's Fkey array before
            ' the panel is drawn.
            For intCnt = 1 To 24
                .Fkey(intCnt) = .CntFP.mcntFPintF_FUNC(intCnt)
            Next
            .CntFP.cntsubFP_Disp(1)

            .mblnChk_Cancel = False
            ' Header slot 8 is redrawn zero-padded, so operator 42 shown earlier as "42" now reads
            ' "00042".
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            ' Every key configured above is set True in Fkey, including F3, 13 and 17, which the
            ' panel drew as disabled. subFkey_Function then applies these flags.
            .Fkey(1) = True
            .Fkey(3) = True
            .Fkey(5) = True
            .Fkey(6) = True
            .Fkey(7) = True
            .Fkey(8) = True
            .Fkey(13) = True
            .Fkey(17) = True
            .subFkey_Function()

            ' For any processing-store value other than 99999, the third check flag of checkbox
            ' item 1 is cleared before the dialog opens.
            If gintIni処理店舗 <> 99999 Then
                .gudtチェックボックス項目Data(1).mblnchkNm3_Chk = False
            End If

            '引数による処理
            subCommand_処理()

            ' ShowDialog blocks here until the print-range form closes. Close then raises
            ' FormClosed, which writes the settings back and releases the shared objects.
            .ShowDialog()
            Close()
        End With
    End Sub
End Class
