' Loads the screen definition for the accounting sales detail report and turns it into the shared
' item, checkbox, radio box, report header and command tables. subXml_画面定義_Read picks the XML
' path, reads it as Shift_JIS with the shared serializer, and writes a default definition through
' subXML_NoFile when no file exists. Either way, subXml_to_項目Data then splits each comma-separated
' field string and hands it to a per-kind converter. After the definitions are loaded,
' subCommand_処理 can check a default box from the first command argument. subGetSnameNM builds and
' fills the name table that fnc名称取得 looks up.
Imports Oracle.DataAccess.Client

Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

    '=====================================================
    '   変数
    '=====================================================

    '-----------------------------------------------------------------------------------------
    '   画面定義ファイル　Ｘｍｌシリアライズ
    '-----------------------------------------------------------------------------------------
    '   画面定義ファイル
    Private mstr画面定義_File As String = "\INI\H2162MTE_会計売上詳細表.xml"

    ''' <summary>
    ''' The same encoding is used to read and to write the definition file, so the full-width text
    ''' in the default strings survives being written and read back.
    ''' </summary>
    Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' A single serializer typed to mFrmH2162MTE.XmlData is shared by the read path and by
    ''' subXML_NoFile, so both handle the same element layout.
    ''' </summary>
    Dim serializer As System.Xml.Serialization.XmlSerializer =
        New System.Xml.Serialization.XmlSerializer(GetType(mFrmH2162MTE.XmlData))

    ' データテーブル
    Private mdecRec_Cnt As Decimal = 0          ' 件数カウント用(TRANデータ)
    ''' <summary>
    ''' The record counters are Decimal and start at zero.
    ''' </summary>
    Private mdecRec_Cnt_M As Decimal = 0        ' 件数カウント用(マスタデータ)
    Private mdecRec_Cnt_T As Decimal = 0        ' 件数カウント用(ＴＥＭＰデータ)

    ''' <summary>
    ''' mate起動用コマンド
    ''' </summary>
    Private mcmdMate As New OracleCommand

    '----------
    '   帳票
    '----------
    ' デ−タセット用の変数
    Private mudtOutTable_1 As New DataTable()

    ' 初期処理時のグローバル変数
    Private mintInitFlag As Integer = 0             ' 初期処理済フラグ(0:未処理,1:処理済)
    ''' <summary>
    ''' Despite the flag-style name, the comment describes this as an error counter, not a 0/1 flag.
    ''' </summary>
    Private mintInitFlag_Sub As Integer = 0         ' エラー発生カウンタ

    ' 共通関数 のグローバル変数
    Private mintTenpo As Integer = 0                ' 店舗コード
    ''' <summary>
    ''' mintTenpo, mintRegno and mintDenp are integer codes that start at zero.
    ''' </summary>
    Private mintRegno As Integer = 0                ' レジ番号
    Private mintDenp As Integer = 0                 ' 伝票番号


    '=========================================================================================
    '   名称    :   subCommand_処理
    '   機能    :   読込イメージデータ展開処理
    '   備考    :   
    '=========================================================================================
    Private Sub subCommand_処理()
        ' This works on radio box definition 2 of the print range form, not on this form's own
        ' checkbox table.
        With gFrmプリント範囲.gudtラジオボックス項目Data(2)
            ' A default is applied only when all eight check states are False and the box's flag
            ' is 1, so a choice that is already made is never overwritten. And and AndAlso share
            ' one precedence level, so the whole condition is evaluated left to right as one
            ' conjunction.
            If .mblnchkNm1_Chk = False And .mblnchkNm2_Chk = False And .mblnchkNm3_Chk = False And
               .mblnchkNm4_Chk = False And .mblnchkNm5_Chk = False And .mblnchkNm6_Chk = False And
               .mblnchkNm7_Chk = False And .mblnchkNm8_Chk = False AndAlso .mintFlag = 1 Then
                ' In VB a string compared with Nothing also equals the empty string, so both a
                ' missing and an empty first command argument fall through to the total option.
                If gudtCommandData(1).mstrConnand = Nothing Then
                    .mblnchkNm6_Chk = True      ' プリント店舗（合計）
                ElseIf IsNumeric(gudtCommandData(1).mstrConnand) = False Then
                    .mblnchkNm6_Chk = True      ' プリント店舗（合計）
                ElseIf CInt(gudtCommandData(1).mstrConnand) = 0 Then
                    .mblnchkNm6_Chk = True      ' プリント店舗（合計）
                Else
                    ' Argument values 1 to 5 check the matching box, and 6 or any other number
                    ' checks box 6. For example, "3" sets mblnchkNm3_Chk. CInt rounds fractional
                    ' text, so "1.5" becomes 2.
                    Select Case CInt(gudtCommandData(1).mstrConnand)
                        Case 1
                            .mblnchkNm1_Chk = True      ' 個別店舗
                        Case 2
                            .mblnchkNm2_Chk = True      ' レジ個別
                        Case 3
                            .mblnchkNm3_Chk = True      ' 店舗個別
                        Case 4
                            .mblnchkNm4_Chk = True      ' 店舗個別（date）
                        Case 5
                            .mblnchkNm5_Chk = True      ' 店舗個別（date）
                        Case 6
                            .mblnchkNm6_Chk = True      ' プリント店舗（合計）
                        Case Else
                            .mblnchkNm6_Chk = True      ' プリント店舗（合計）
                    End Select
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Adds the MAIN and SUB key columns and the NM column to gdtbSname, then has gobjSname fill
    ''' the table for the configured company. Columns.Add throws on a duplicate column name, so this
    ''' can run only once per table instance.
    ''' </summary>
    Private Sub subGetSnameNM()

        Dim strKey As String = ""               ' Key用

        Dim keys(1) As DataColumn               ' キー用変数

        ' 定義ファイルのキー設定
        keys(0) = gdtbSname.Columns.Add("MAIN", GetType(Integer))
        ' SUB is typed Long while MAIN is Integer. Together they form a composite primary key,
        ' which Rows.Find in fnc名称取得 depends on.
        keys(1) = gdtbSname.Columns.Add("SUB", GetType(Long))
        '主キーの設定
        gdtbSname.PrimaryKey = keys

        gdtbSname.Columns.Add("NM", GetType(String))

        ' The company code has to be assigned before the fill call, because the fill reads it from
        ' the object.
        With gobjSname
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSname)
        End With

    End Sub

    ''' <summary>
    ''' Looks up the NM column by the (MAIN, SUB) primary key. If no row matches, it returns the
    ''' text of message 87 instead. If that message cannot be fetched, it returns an empty string.
    ''' </summary>
    Private Function fnc名称取得(ByVal intMain As Integer, ByVal intSub As Integer) As String

        Dim str名称 As String = ""
        Dim NewRow As DataRow
        Dim keys(1) As Object

        ' The key array order must match the PrimaryKey order set in subGetSnameNM: MAIN first,
        ' then SUB.
        keys(0) = intMain
        keys(1) = intSub

        NewRow = gdtbSname.Rows.Find(keys)
        If NewRow Is Nothing Then
            With gobjCommDB
                If .FncGET_MSG(87, 87) = True Then
                    str名称 = .mstrMsg_1
                End If
            End With
        Else
            str名称 = CStr(NewRow("NM"))
        End If

        fnc名称取得 = str名称
    End Function

    '=========================================================================================
    '   名称    :   mFrmH2162MTE
    '   機能    :   コンストラクター
    '   備考    :   
    '=========================================================================================
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Chooses the definition file path, then either deserializes and applies the file or creates a
    ''' default file and applies that. It sets mstrXml画面定義_File, which subXML_NoFile later writes
    ''' to, so this must run before subXML_NoFile.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        With gobjCommDB
            ' With system type 1, the system directory copy takes priority, and the application
            ' path is used only when that copy is missing. Every other type goes straight to the
            ' application path.
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR & mstr画面定義_File
                If System.IO.File.Exists(mstrXml画面定義_File) = False Then
                    mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
                End If
            Else
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        End With

        ' Ｘmlファイルの存在確認 ＆ ロード
        If System.IO.File.Exists(mstrXml画面定義_File) = True Then
            ' The reader is opened before the Try, so only deserialization and conversion errors
            ' are handled by the Catch below.
            Dim objFileStream As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try

                ' The loaded object replaces mXml画面定義 completely. Field strings missing from the
                ' file come back as whatever the serializer leaves for absent elements.
                mXml画面定義 = CType(serializer.Deserialize(objFileStream), mFrmH2162MTE.XmlData)

                ' The file is closed before the conversion runs, so the file is no longer held
                ' open while the tables are being filled.
                objFileStream.Close()

                ' Conversion runs inside the Try, so a field string with too few commas (an index
                ' error) or a non-numeric value (an invalid cast) also ends in message 90 and
                ' closes the form.
                Call subXml_to_項目Data()

            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' The stream is closed again here because the Catch can be reached before the
                ' Close in the Try has run.
                objFileStream.Close()

                ' 処理終了
                Me.Close()
            End Try
        Else
            ' XMLファイルが存在しない場合の処理

            ' 新規作成処理
            Call subXML_NoFile()

            ' 作成したXMLデータを項目データへ復元
            Call subXml_to_項目Data()

        End If

    End Sub

    '=========================================================================================
    '   名称    :   subXML_NoFile
    '   機能    :   XMLファイルが存在しない場合の処理
    '   備考    :   
    '=========================================================================================
    Private Sub subXML_NoFile()

        ' ＸＭＬフィールドデータ初期化
        With mXml画面定義

            'Dummy,Name,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents,ToTxtFlag,InitFrom,InitTo,NnsMaxByte,CopyFlag,Memo1,Meno2,
            .Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"

            ' Each item row follows the column order in the comment above: Dummy, Name, Flag, Key,
            ' PosX, PosY and so on, with zero-padded numbers. For example, the store row gives
            ' InitFrom 0, InitTo 99999 and NnsMaxByte 5.
            .Xmlタイトル = "Dummy,           ,0000,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,会計売上詳細表Ｃ                                           ,                  ,"

            ' The rows for store, year-month, date and register carry Flag 0001. The other item
            ' rows carry 0000.
            .Xml店舗 = "Dummy,店舗コード*:   ,0001,003,0270,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"

            .Xml年月 = "Dummy,基準年月*:     ,0001,000,0270,0176,0002,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
            .Xml日付 = "Dummy,基準日付*:     ,0001,001,0270,0202,0003,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000007,00000000,日付を設定してください。                                   ,                  ,"

            .Xml大分類 = "Dummy,大分類*:     ,0000,004,0270,0234,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
            .Xml分類 = "Dummy,分類*:         ,0000,005,0270,0286,0000,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"

            .Xml部門 = "Dummy,部門*:         ,0000,006,0270,0336,0000,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"

            .Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0270,0386,0000,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
            .Xmlメーカー = "Dummy,メーカー*: ,0000,008,0270,0442,0000,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
            .Xml商品 = "Dummy,商品*:         ,0000,010,0270,0498,0000,0001,0101,00001,0000,商品　　              ,000000001,0000000000000,0999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
            .Xml得意先 = "Dummy,得意先*:     ,0000,012,0270,0554,0000,0001,0022,00001,0000,得意先　              ,000000001,0000000000000,0999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"

            .Xml担当者 = "Dummy,担当者*:   　,0000,011,0270,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"

            .Xmlクラス = "Dummy,クラス*:   　,0000,009,0270,0498,0000,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"

            .Xml委託 = "Dummy,委託   :     　,0000,019,0270,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"

            .Xmlレポート = "Dummy,レポート : ,0000,015,0270,0582,0000,0001,0999,00001,0000,レポート　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。　０－９９９９  　　       ,                  ,"
            .Xmlレジ = "Dummy,レジ番号 :     ,0001,020,0270,0234,0004,0001,0004,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"

            'Dummy,ラジオ1,Flag,PosX,PosY,Width,Height,使用Flag,チェック１X,チェック１Ｙ,チェック名称１,使用Flag,チェック２X,チェック２Ｙ,使用Flag,チェック３X,チェック３Ｙ,使用Flag,チェック４X,チェック４Ｙ,
            .Xmlチェック1 = "Use     ,1,プリント店舗,270,410,590,062,2,150,024,レジ個別,2,275,024,店舗個別,2,400,024,店舗合計,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

            ' The checkbox strings follow the comment above. Index 1 is the group flag, indexes 2
            ' to 6 are the name, position and size, and each of the six boxes then takes four
            ' fields: use flag, X, Y and caption.
            .Xmlチェック2 = "使用禁止,0,プリント店舗,222,400,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

            .Xmlラジオ1 = "　使用禁止,0,プリント明細,220,480,590,062,1,152,024,部門別  ,1,388,024,分類別  ,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

            ' Radio box 2 has its group flag set to 1 and lists six options with use flag 1,
            ' except the first option, which has 2.
            .Xmlラジオ2 = "　Dummy   ,1,期間指定    ,030,114,220,300,2,060,040,日 次   ,1,060,080,週      ,1,060,120,月　次  ,1,060,160,４半期  ,1,060,200,年　次  ,1,060,240,期間指定,"

            'Dummy,帳票ヘッダーＡ,項目名,回数,金額,総売上,返品,合　　計,税抜合計,消費税,税込額　,テンダー,項目名,回数,金額,合　　計,在高,現金在高,準備金,回収金,その他在高,項目名,枚数,金額,合　　計,合　　計,消費税計算,項目名,税抜売上,税金額,税込額,,
            .Xml帳票ヘッダーA = "Dummy,───　純　売　上　───,項目名,回数,金額,総売上,返品,合　　計,税抜合計,消費税,税込額　,───　テンダー　───,項目名,回数,金額,合　　計,───　在高　───,現金在高,準備金,回収金,───　その他在高　───,項目名,枚数,金額,合　　計,合　　計,───　消費税計算　───,項目名,税抜売上,税金額,税込額,,,,"

            'Dummy,帳票ヘッダーB,総額課税,非課税,合　　計,生産性分析,税抜売上,売上点数,客　数,客単価,平均単価,ポイント,ポイント還元,ポイント加算,ポイント調整,過不足金,精算回数,上様,顧客,合計,在高登録額,入金,項目名,回数,金額,合　　計,出金,項目名,回数,金額,合　　計,調整金額,,,,
            .Xml帳票ヘッダーB = "Dummy,総額課税,非課税,合　　計,───　生産性分析　───,税抜売上,売上点数,客　数,客単価,平均単価,───　ポイント分析　───,ポイント還元,ポイント加算,ポイント調整,過不足金,精算回数,上様,顧客,合計,在高登録額,───　入金　───,項目名,回数,金額,合　　計,───　出金　───,項目名,回数,金額,合　　計,調整金額,,,,"

            ' Header A and header B end with extra commas, which pad the split array. Header A,
            ' for example, splits into 35 elements, so index 34, which is read for header 1 only,
            ' still exists.
            .Xml帳票ヘッダーC = "Dummy,商品名称　,        ,金額　　　,　　　　　,　　　　　,          ,          ,　　　　  ,　　　　　,　　　　　,達成率　　,　　      ,───　免 税  項 目　───,免税取引回数,免税対象金額,免税金額,,,前受金,,,,,,,,,,,,,</Xml帳票ヘッダーC>"

            'Dummy,帳票ヘッダーD,中止(売上),中止(返品),取消(売上),取消(返品),ポイント,ポイント券,前残,ポイント加算,ポイント調整,ポイント還元,ポイント券利用,繰越残,,,,,,,,,,,,,,,,,,,,,,,,
            .Xml帳票ヘッダーD = "Dummy,中止(売上),中止(返品),取消(売上),取消(返品),ポイント,ポイント券,前残,ポイント加算,ポイント調整,ポイント還元,ポイント券利用,繰越残,,,,,,,,,,,,,,,,,,,,,,,,"

            '帳票プリンター（初期化）
            .Xmlプリンター = ""

            ' False means an existing file is overwritten rather than appended to. The target is
            ' the path chosen in subXml_画面定義_Read: with system type 1 and no file in either place,
            ' that is the application path. The INI folder must already exist there, or the writer
            ' throws.
            Dim objFileStream = New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
            serializer.Serialize(objFileStream, mXml画面定義)
            objFileStream.Close()

        End With

    End Sub

    '========================================================================================
    '   名称    :   subXml_to_項目Data
    '   機能    :   Xml形式定義 項目管理テーブルへ復元処理
    '   備考    :   
    '========================================================================================
    Private Sub subXml_to_項目Data()
        ' Each field string is split on commas, and the resulting array index matches the column
        ' position in the definition. Index 0 is always the Dummy or Use column, which the
        ' converters do not read.
        Dim strData() As String

        ' Item 0 gets a Home value of 14 before the title row is converted.
        gudt項目Data(0).mintHome = 14

        ' タイトルクラス
        strData = Split(mXml画面定義.Xmlタイトル, ",")
        ' Item indexes 0 to 15 are fixed: title, store, year-month, date, major category,
        ' category, department, supplier, maker, product, customer, staff, class, consignment,
        ' report and register. Screen code that reads gudt項目Data depends on this order.
        Call sub各項目定義変換処理(strData, 0)

        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml年月, ",")
        Call sub各項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml日付, ",")
        Call sub各項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml大分類, ",")
        Call sub各項目定義変換処理(strData, 4)

        strData = Split(mXml画面定義.Xml分類, ",")
        Call sub各項目定義変換処理(strData, 5)

        strData = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(strData, 6)

        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, 7)

        strData = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(strData, 8)

        strData = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(strData, 9)

        strData = Split(mXml画面定義.Xml得意先, ",")
        Call sub各項目定義変換処理(strData, 10)


        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, 11)

        strData = Split(mXml画面定義.Xmlクラス, ",")
        Call sub各項目定義変換処理(strData, 12)

        strData = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(strData, 13)


        strData = Split(mXml画面定義.Xmlレポート, ",")
        Call sub各項目定義変換処理(strData, 14)
        strData = Split(mXml画面定義.Xmlレジ, ",")
        Call sub各項目定義変換処理(strData, 15)

        ' チェックボックス①
        ' Name, Flag, PosX, PosY, Width, Height, 使用Flag, チェック１X, チェック１Ｙ, チェック名称１,
        ' 使用Flag, チェック２X, チェック２Ｙ,使用Flag, チェック３X, チェック３Ｙ,使用Flag, チェック４X, チェック４Ｙ,
        strData = Split(mXml画面定義.Xmlチェック1, ",")
        ' Checkbox definitions go into slots 1 and 2 and radio box definitions into slots 1 and 2
        ' of their tables. Slot 0 of these tables is not filled here.
        Call subチェックボックス定義変換処理(strData, 1)

        ' チェックボックス②
        strData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(strData, 2)

        ' ラジオボックス①
        strData = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(strData, 1)

        ' ラジオボックス②
        strData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(strData, 2)

        '帳票ヘッダーＡ
        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        ' Report headers A to D are stored in slots 1 to 4. Slot 1 is the only one that also
        ' receives names 31 to 34.
        Call sub帳票ヘッダー項目定義変換処理(strData, 1)
        '帳票ヘッダーＢ
        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 2)
        '帳票ヘッダーＣ
        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 3)
        '帳票ヘッダーＤ
        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 4)

        ' プリンター名を復元
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' The command string is split the same way as the field strings. An empty string still
        ' yields one empty element, which lands in command slot 1 and later makes subCommand_処理
        ' choose box 6.
        strData = Split(mstrCommand, ",")
        Call subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub

    '========================================================================================
    '   名称    :   subＣｏｍｍａｎｄ項目定義変換処理
    '   機能    :   Xml形式定義 項目管理テーブルへ復元処理
    '   備考    :   
    '========================================================================================
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        Dim intCNT As Integer

        ' Only the first five arguments are stored, in command slots 1 to 5. Extra arguments are
        ' ignored, and if fewer are supplied, the higher slots keep their earlier values.
        For intCNT = 0 To strData.GetUpperBound(0)
            Select Case intCNT
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next
    End Sub

    '========================================================================================
    '   名称    :   sub帳票ヘッダー項目定義変換処理
    '   機能    :   Xml形式定義 帳票ヘッダー項目へ復元処理
    '   備考    :   
    '========================================================================================
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        '    Name, 帳票ヘッダー項目名(文字列)
        With gudt帳票ヘッダー項目Data(intI)
            ' Index 0 is skipped, so header name n comes from element n. Every header string must
            ' split into at least 31 elements.
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
            ' Only header 1 reads elements 31 to 34, which is why header A's default string ends
            ' with padding commas.
            If intI = 1 Then
                .mstrHeaderNm31 = strData(31)
                .mstrHeaderNm32 = strData(32)
                .mstrHeaderNm33 = strData(33)
                .mstrHeaderNm34 = strData(34)
            End If

        End With
    End Sub

    '========================================================================================
    '   名称    :   subチェックボックス定義変換処理
    '   機能    :   Xml形式定義 チェックボックスクラス項目へ復元処理
    '   備考    :   
    '========================================================================================
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Name, Flag, PosX, PosY, Width, Height, 使用Flag, チェック１X, チェック１Ｙ, チェック名称１,
        ' 使用Flag, チェック２X, チェック２Ｙ,使用Flag, チェック３X, チェック３Ｙ,使用Flag, チェック４X, チェック４Ｙ,
        With gudtチェックボックス項目Data(intI)
            ' Every numeric field goes through CInt, so a blank or non-numeric field throws. When
            ' called from subXml_画面定義_Read, that error is caught there and closes the form.
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))
            ' The use flag is read twice: CBool makes any nonzero value such as "1" or "2" True,
            ' and the CInt test below treats only 2 as pre-checked. For example, "2" gives an
            ' enabled, checked box, "1" an enabled, unchecked one, and "0" a disabled one.
            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10)
            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14)
            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18)
            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22)
            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26)
            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30)

            ' These lines only ever set check states to True and never reset them, so a box
            ' checked earlier stays checked even if its use flag is no longer 2.
            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True
            End If
            If CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True
            End If
            If CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True
            End If
            If CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True
            End If
            If CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True
            End If
            If CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True
            End If
        End With

    End Sub

End Class
