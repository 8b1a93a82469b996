Imports Oracle.DataAccess.Client
Imports cntFkeyPanel86.cntFkeyPanel86
Imports cntHaedPanel86.cntHaedPanel86

''' <summary>
''' プリント範囲画面：画面定義（gudt項目Data, チェックボックス・ラジオボックス）から入力欄を作り、
''' ファンクションキー（F1〜F12、Shift で 13〜24）で Frmプリント範囲_Out を起こす。
''' </summary>
Public Class mFrmプリント範囲
    Inherits Form

#Region "構造体"
    Public Structure Command項目
        Dim mstrConnand As String
    End Structure

    ''' <summary>
    ''' One group box of up to six check boxes or radio buttons from the screen definition: mintFlag
    ''' 1 shows the group, the location and size fields place the box, and each numbered item has a
    ''' show flag, X/Y, a caption and an initial checked state. subGroup_Add and subInit_Values read
    ''' these fields by building their names as strings, so renaming any numbered field breaks the
    ''' lookup at run time; only items 1 to 6 are read in this file.
    ''' </summary>
    Public Structure チェックボックス項目
        Dim mintFlag As Integer
        Dim mstrGbxNm As String
        Dim mintLocationX As Integer
        Dim mintLocationY As Integer
        Dim mintSizeWidth As Integer
        Dim mintSizeHeight As Integer
        Dim mblnchkNm1Flag As Boolean
        Dim mintchkNm1_X As Integer
        Dim mintchkNm1_Y As Integer
        Dim mstrchkNm1 As String
        Dim mblnchkNm2Flag As Boolean
        Dim mintchkNm2_X As Integer
        Dim mintchkNm2_Y As Integer
        Dim mstrchkNm2 As String
        Dim mblnchkNm3Flag As Boolean
        Dim mintchkNm3_X As Integer
        Dim mintchkNm3_Y As Integer
        Dim mstrchkNm3 As String
        Dim mblnchkNm4Flag As Boolean
        Dim mintchkNm4_X As Integer
        Dim mintchkNm4_Y As Integer
        Dim mstrchkNm4 As String
        Dim mblnchkNm5Flag As Boolean
        Dim mintchkNm5_X As Integer
        Dim mintchkNm5_Y As Integer
        Dim mstrchkNm5 As String
        Dim mblnchkNm6Flag As Boolean
        Dim mintchkNm6_X As Integer
        Dim mintchkNm6_Y As Integer
        Dim mstrchkNm6 As String
        Dim mblnchkNm1_Chk As Boolean
        Dim mblnchkNm2_Chk As Boolean
        Dim mblnchkNm3_Chk As Boolean
        Dim mblnchkNm4_Chk As Boolean
        Dim mblnchkNm5_Chk As Boolean
        Dim mblnchkNm6_Chk As Boolean
        Dim mblnchkNm7_Chk As Boolean
        Dim mblnchkNm8_Chk As Boolean
    End Structure

    ''' <summary>
    ''' One input item of the screen definition, stored in gudt項目Data at its item number. mintFlag 1
    ''' shows it, mintPosX/mintPosY place its label and boxes, mintToTxtFlag 1 shows the To box,
    ''' mlngInitFrom/mlngInitTo are the starting values for 店舗 and レジ, mintNnsMaxByte is the byte
    ''' limit and mstrMemo1 is the message shown on focus.
    ''' </summary>
    Public Structure 項目
        Dim mstrName As String
        Dim mintFlag As Integer
        Dim mintKey As Integer
        Dim mintPosX As Integer
        Dim mintPosY As Integer
        Dim mintIndex As Integer
        Dim mintTabStop As Integer
        Dim mintHome As Integer
        Dim mintOrder As Integer
        Dim mintNoteFlag As Integer
        Dim mstrNoteContents As String
        Dim mintToTxtFlag As Integer
        Dim mlngInitFrom As Long
        Dim mlngInitTo As Long
        Dim mintNnsMaxByte As Integer
        Dim mintCopyFlag As Integer
        Dim mstrMemo1 As String
        Dim mstrMemo2 As String
    End Structure
#End Region

#Region "イベント"
    ''' <summary>
    ''' The integer argument is the item number (1, 2, 3 or 15) for the text events, the key number
    ''' 1 to 24 for Frmプリント範囲_Out, and the button number 1 to 6 for the check and radio events.
    ''' </summary>
    Public Event Frmプリント範囲_ShownGo()
    Public Event Frmプリント範囲_Disp_New_Go()
    Public Event Frmプリント範囲_Out(ByVal e As Integer)
    Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
    Public Event Frmプリント範囲_Lost(ByVal e As Integer)
    Public Event Frmプリント範囲_Got(ByVal e As Integer)
    Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)
#End Region

    Public mstr画面定義_File As String = ""
    Public gudtCommandData() As Command項目
    ''' <summary>
    ''' Group arrays are read at indexes 1 and 2, and gudt項目Data at 1, 2, 3 and 15, so the caller
    ''' must fill them at least that far before the form loads.
    ''' </summary>
    Public gudtチェックボックス項目Data() As チェックボックス項目
    Public gudtラジオボックス項目Data() As チェックボックス項目
    Public gudt項目Data() As 項目
    ''' <summary>
    ''' Used by fncTenpo_Nm_Get, which does not open it; it must already be open.
    ''' </summary>
    Public mcnnMate As OracleConnection
    ''' <summary>
    ''' Load reads Xml初期設定 from this object without checking for Nothing, so it must be set before
    ''' the form is shown; subInit_Values alone allows it to be Nothing.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB

    Public CntHP As New CntHP
    ''' <summary>
    ''' WithEvents so that subFkey_Function can attach subFkey_Press to the panel's FkeyClick.
    ''' </summary>
    Public WithEvents CntFP As New CntFP
    ''' <summary>キー 1〜24 が使えるか</summary>
    Public Fkey(24) As Boolean
    ''' <summary>F3 中止が押された（次の Frmプリント範囲_Lost で読まれる）</summary>
    Public mblnChk_Cancel As Boolean
    ''' <summary>入力範囲に誤りがある</summary>
    Public mblnERR_On As Boolean
    ''' <summary>
    ''' Taken from Xml担当者 at Load (CLng of the default "00000" gives 0), changed only by fnc担当者_Set,
    ''' and used as the default in the Shift+F1 prompt.
    ''' </summary>
    Public glngIni担当者 As Long

    Public txt店舗From As New NnsTextBox.NnsTextBox
    Public txt店舗To As New NnsTextBox.NnsTextBox
    Public txt年月From As New NnsTextBox.NnsTextBox
    Public txt日付From As New NnsTextBox.NnsTextBox
    Public txt日付To As New NnsTextBox.NnsTextBox
    Public txtレジFrom As New NnsTextBox.NnsTextBox
    Public txtレジTo As New NnsTextBox.NnsTextBox

    ''' <summary>入力欄を持つ項目の番号（店舗 1、年月 2、日付 3、レジ 15）と From/To</summary>
    Private ReadOnly mintItems As Integer() = {1, 2, 3, 15}
    ''' <summary>
    ''' Keyed by item number; only 店舗 (1), 日付 (3) and レジ (15) have a To box, so any lookup in mtxtTo
    ''' for 年月 (2) must first check ContainsKey.
    ''' </summary>
    Private ReadOnly mtxtFrom As New Dictionary(Of Integer, TextBox)
    Private ReadOnly mtxtTo As New Dictionary(Of Integer, TextBox)
    ''' <summary>
    ''' Filled at Load only for shown items that have a To box; subTo_Disp keeps each "～" label's
    ''' visibility equal to its To box.
    ''' </summary>
    Private ReadOnly mlblKara As New Dictionary(Of Integer, Label)
    ''' <summary>
    ''' Indexed (group 1–2, button 1–6); index 0 in either dimension stays Nothing.
    ''' </summary>
    Private ReadOnly mchk(2, 6) As CheckBox
    Private ReadOnly mrbn(2, 6) As RadioButton

    ''' <summary>
    ''' All controls are created hidden here because positions come from the screen definition,
    ''' which the caller may assign after construction; Load places and shows them.
    ''' </summary>
    Public Sub New()
        Me.Text = " "
        Me.ClientSize = New Size(940, 600)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        ' KeyPreview lets OnKeyDown see function keys even while a text box has focus.
        Me.KeyPreview = True
        Me.BackColor = Color.FromArgb(224, 224, 224)
        Controls.Add(CntHP)
        Controls.Add(CntFP)
        mtxtFrom.Add(1, txt店舗From) : mtxtTo.Add(1, txt店舗To)
        mtxtFrom.Add(2, txt年月From)
        mtxtFrom.Add(3, txt日付From) : mtxtTo.Add(3, txt日付To)
        mtxtFrom.Add(15, txtレジFrom) : mtxtTo.Add(15, txtレジTo)
        For Each intItem As Integer In mintItems
            subTxt_Add(intItem, mtxtFrom(intItem), "From")
            If mtxtTo.ContainsKey(intItem) Then subTxt_Add(intItem, mtxtTo(intItem), "To")
        Next
        For i As Integer = 1 To 2
            For n As Integer = 1 To 6
                ' Copies declared inside the loop body, so each handler keeps the group and button
                ' numbers it was created for.
                Dim intI As Integer = i, intN As Integer = n
                mchk(i, n) = New CheckBox With {.Name = "chk" & i & "_" & n, .AutoSize = True, .Visible = False}
                AddHandler mchk(i, n).CheckedChanged, Sub() subChk_Changed(intI, intN)
                mrbn(i, n) = New RadioButton With {.Name = "rbn" & i & "_" & n, .AutoSize = True, .Visible = False}
                AddHandler mrbn(i, n).CheckedChanged, Sub() subRbn_Changed(intI, intN)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only chk1_1 to chk1_3 and rbn2_1 to rbn2_6 are exposed to the host; the other buttons are
    ''' reached only through the events.
    ''' </summary>
    Public ReadOnly Property chk1_1 As CheckBox
        Get
            Return mchk(1, 1)
        End Get
    End Property
    Public ReadOnly Property chk1_2 As CheckBox
        Get
            Return mchk(1, 2)
        End Get
    End Property
    Public ReadOnly Property chk1_3 As CheckBox
        Get
            Return mchk(1, 3)
        End Get
    End Property
    Public ReadOnly Property rbn2_1 As RadioButton
        Get
            Return mrbn(2, 1)
        End Get
    End Property
    Public ReadOnly Property rbn2_2 As RadioButton
        Get
            Return mrbn(2, 2)
        End Get
    End Property
    Public ReadOnly Property rbn2_3 As RadioButton
        Get
            Return mrbn(2, 3)
        End Get
    End Property
    Public ReadOnly Property rbn2_4 As RadioButton
        Get
            Return mrbn(2, 4)
        End Get
    End Property
    Public ReadOnly Property rbn2_5 As RadioButton
        Get
            Return mrbn(2, 5)
        End Get
    End Property
    ''' <summary>
    ''' When checked, subTo_Disp also shows the 日付 To box, and fncChk_Range then requires that From
    ''' is not after To.
    ''' </summary>
    Public ReadOnly Property rbn2_6 As RadioButton
        Get
            Return mrbn(2, 6)
        End Get
    End Property

    ''' <summary>
    ''' Names follow "txt" + item + kind, so the レジ From box becomes "txt15From".
    ''' </summary>
    Private Sub subTxt_Add(ByVal intItem As Integer, ByVal txt As TextBox, ByVal strKind As String)
        txt.Name = "txt" & intItem & strKind
        txt.Visible = False
        txt.Width = 110
        AddHandler txt.Enter, Sub() subTxt_Got(intItem)
        AddHandler txt.Leave, Sub() RaiseEvent Frmプリント範囲_Lost(intItem)
        ' The range check runs before Txtchg is raised, so a handler of that event already sees
        ' mblnERR_On updated for the new text.
        AddHandler txt.TextChanged, Sub()
                                        fncChk_Range()
                                        RaiseEvent Frmプリント範囲_Txtchg(intItem)
                                    End Sub
        Controls.Add(txt)
    End Sub

    ''' <summary>画面定義から入力欄・チェックボックス・ラジオボタンを並べ、初期値を入れる。</summary>
    Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        For Each intItem As Integer In mintItems
            Dim udt As 項目 = gudt項目Data(intItem)
            ' Items whose flag is not 1 get no label and keep their boxes hidden.
            If udt.mintFlag <> 1 Then Continue For
            ' Worked layout for an item at (20, 100): label at (20, 103), From box at (140, 100),
            ' "～" at (260, 103), To box at (290, 100).
            Controls.Add(New Label With {.Text = udt.mstrName.Trim(), .AutoSize = True, .Location = New Point(udt.mintPosX, udt.mintPosY + 3)})
            mtxtFrom(intItem).Location = New Point(udt.mintPosX + 120, udt.mintPosY)
            mtxtFrom(intItem).Visible = True
            ' The To box is only placed here; whether it shows is decided later by subTo_Disp.
            If mtxtTo.ContainsKey(intItem) Then
                mtxtTo(intItem).Location = New Point(udt.mintPosX + 270, udt.mintPosY)
                mlblKara(intItem) = New Label With {.Text = "～", .AutoSize = True, .Location = New Point(udt.mintPosX + 240, udt.mintPosY + 3)}
                Controls.Add(mlblKara(intItem))
            End If
            ' Only 店舗 and レジ get a byte limit; item 2 has no entry in mtxtTo, so this block must
            ' not run for it.
            If intItem <> 2 AndAlso intItem <> 3 Then
                CType(mtxtFrom(intItem), NnsTextBox.NnsTextBox).NnsMaxByte = udt.mintNnsMaxByte
                CType(mtxtTo(intItem), NnsTextBox.NnsTextBox).NnsMaxByte = udt.mintNnsMaxByte
            End If
        Next
        ' Check boxes and radio buttons of the same group number are separate controls, each in
        ' its own group box.
        For i As Integer = 1 To 2
            subGroup_Add(gudtチェックボックス項目Data(i), i, False)
            subGroup_Add(gudtラジオボックス項目Data(i), i, True)
        Next
        ' Runs after layout because subTo_Disp and fncChk_Range depend on the flags and on which
        ' radio button is checked.
        subInit_Values()
        CntFP.cntsubFP_Disp(1)
    End Sub

    Private Sub mFrmプリント範囲_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' The host's handler runs before the first focus is set, so it can still change which
        ' boxes are visible.
        RaiseEvent Frmプリント範囲_ShownGo()
        subFocus_First()
    End Sub

    ''' <summary>チェックボックス（またはラジオボタン）のグループを画面定義どおりに置く。</summary>
    Private Sub subGroup_Add(ByVal udt As チェックボックス項目, ByVal intI As Integer, ByVal blnRadio As Boolean)
        ' A group with a flag other than 1 is skipped entirely, and its buttons stay hidden and
        ' outside any group box.
        If udt.mintFlag <> 1 Then Return
        Dim gbx As New GroupBox With {.Text = udt.mstrGbxNm.Trim(), .Location = New Point(udt.mintLocationX, udt.mintLocationY),
                                      .Size = New Size(udt.mintSizeWidth, udt.mintSizeHeight)}
        For n As Integer = 1 To 6
            ' Field names are built from n, so n = 2 reads "mblnchkNm2Flag".
            If Not CBool(fncField(udt, "mblnchkNm" & n & "Flag")) Then Continue For
            Dim ctl As ButtonBase = If(blnRadio, CType(mrbn(intI, n), ButtonBase), mchk(intI, n))
            ctl.Text = CStr(fncField(udt, "mstrchkNm" & n)).Trim()
            ' Definition coordinates are shifted into the group box: radio buttons by (-30, -20)
            ' and check boxes by (-120, 0), so X 150, Y 40 becomes (120, 20) for a radio button
            ' and (30, 40) for a check box.
            ctl.Location = New Point(CInt(fncField(udt, "mintchkNm" & n & "_X")) - If(blnRadio, 30, 120),
                                     CInt(fncField(udt, "mintchkNm" & n & "_Y")) - If(blnRadio, 20, 0))
            ctl.Visible = True
            gbx.Controls.Add(ctl)
        Next
        Controls.Add(gbx)
    End Sub

    ''' <summary>
    ''' Reads a public field of the structure by name through reflection; a misspelled name makes
    ''' GetField return Nothing and the call throw.
    ''' </summary>
    Private Shared Function fncField(ByVal udt As チェックボックス項目, ByVal strName As String) As Object
        Return GetType(チェックボックス項目).GetField(strName).GetValue(udt)
    End Function

    ''' <summary>入力欄・チェックボックス・ラジオボタンを画面定義の初期値に戻す。</summary>
    Private Sub subInit_Values()
        Dim dteSys As Date = Date.Today
        ' The database date is preferred over the PC clock once pfcGetSysdate has set it; 0 means
        ' it has not been read, and a non-date value makes ParseExact throw.
        If gobjCommDB IsNot Nothing AndAlso gobjCommDB.mintSYSDATE > 0 Then
            dteSys = Date.ParseExact(CStr(gobjCommDB.mintSYSDATE), "yyyyMMdd", Nothing)
        End If
        ' Each assignment fires TextChanged, so the range check and Txtchg run once per box during
        ' a reset.
        txt店舗From.Text = CStr(gudt項目Data(1).mlngInitFrom)
        txt店舗To.Text = CStr(gudt項目Data(1).mlngInitTo)
        txt年月From.Text = Format(dteSys, "yyyy/MM")
        txt日付From.Text = Format(dteSys, "yyyy/MM/dd")
        txt日付To.Text = Format(dteSys, "yyyy/MM/dd")
        txtレジFrom.Text = CStr(gudt項目Data(15).mlngInitFrom)
        txtレジTo.Text = CStr(gudt項目Data(15).mlngInitTo)
        ' TxtIn is raised for every item only after all boxes hold their new values.
        For Each intItem As Integer In mintItems
            RaiseEvent Frmプリント範囲_TxtIn(intItem)
        Next
        For i As Integer = 1 To 2
            For n As Integer = 1 To 6
                mchk(i, n).Checked = CBool(fncField(gudtチェックボックス項目Data(i), "mblnchkNm" & n & "_Chk"))
                ' Radio buttons are only ever set to True: checking one clears the others in the
                ' same group box, so a definition with no True entry leaves the current choice
                ' unchanged.
                If CBool(fncField(gudtラジオボックス項目Data(i), "mblnchkNm" & n & "_Chk")) Then mrbn(i, n).Checked = True
            Next
        Next
        ' The To boxes must be shown or hidden before the range check, because the date check
        ' depends on txt日付To.Visible.
        subTo_Disp()
        fncChk_Range()
    End Sub

    ''' <summary>To 欄は mintToTxtFlag が 1 のとき、日付の To 欄は期間指定のときも出す。</summary>
    Private Sub subTo_Disp()
        For Each intItem As Integer In mtxtTo.Keys
            ' For example, 日付 with mintToTxtFlag 0 shows its To box only while rbn2_6 is checked,
            ' while 店舗 depends on its flag alone.
            mtxtTo(intItem).Visible = gudt項目Data(intItem).mintFlag = 1 AndAlso
                (gudt項目Data(intItem).mintToTxtFlag = 1 OrElse (intItem = 3 AndAlso rbn2_6.Checked))
            If mlblKara.ContainsKey(intItem) Then mlblKara(intItem).Visible = mtxtTo(intItem).Visible
        Next
    End Sub

    Private Sub subTxt_Got(ByVal intItem As Integer)
        ' The item's memo appears in the function key panel's message area while its box has
        ' focus.
        CntFP.mcntFPstrMsg = gudt項目Data(intItem).mstrMemo1.Trim()
        CntFP.cntsubFP_Disp(5)
        RaiseEvent Frmプリント範囲_Got(intItem)
    End Sub

    Private Sub subChk_Changed(ByVal intI As Integer, ByVal intN As Integer)
        ' Raised both when a box is checked and when it is cleared; group 1 raises Chk1Chg and
        ' group 2 raises Chk2chg.
        If intI = 1 Then RaiseEvent Frmプリント範囲_Chk1Chg(intN) Else RaiseEvent Frmプリント範囲_Chk2chg(intN)
    End Sub

    Private Sub subRbn_Changed(ByVal intI As Integer, ByVal intN As Integer)
        ' CheckedChanged fires for the button being cleared and for the button being checked; only
        ' the newly checked one goes on, so the host gets one event per change.
        If Not mrbn(intI, intN).Checked Then Return
        subTo_Disp()
        fncChk_Range()
        If intI = 1 Then RaiseEvent Frmプリント範囲_Rbn1Chg(intN) Else RaiseEvent Frmプリント範囲_Rbn2Chg(intN)
    End Sub

    ''' <summary>
    ''' 範囲の確認：店舗・レジは数字で From ≦ To、日付は実在する日（期間指定では From ≦ To）。誤りがあれば mblnERR_On。
    ''' </summary>
    Public Function fncChk_Range() As Boolean
        Dim blnOK As Boolean = True
        For Each intItem As Integer In New Integer() {1, 15}
            ' Items not shown are not checked, and nothing is checked until the definition array
            ' exists.
            If gudt項目Data Is Nothing OrElse gudt項目Data(intItem).mintFlag <> 1 Then Continue For
            Dim lngFrom As Long, lngTo As Long
            ' Both boxes must hold whole numbers with From ≤ To, whether or not the To box is
            ' visible: From "10" with To "5" fails, and an empty box fails.
            If Not Long.TryParse(mtxtFrom(intItem).Text, lngFrom) OrElse Not Long.TryParse(mtxtTo(intItem).Text, lngTo) OrElse lngFrom > lngTo Then
                blnOK = False
            End If
        Next
        If gudt項目Data IsNot Nothing AndAlso gudt項目Data(3).mintFlag = 1 Then
            Dim dteFrom As Date, dteTo As Date
            ' From must be a real date; the To date is checked, and compared, only while its box
            ' is visible, so a 30th of February in From fails at once.
            If Not fncDate(txt日付From.Text, dteFrom) Then
                blnOK = False
            ElseIf txt日付To.Visible AndAlso (Not fncDate(txt日付To.Text, dteTo) OrElse dteFrom > dteTo) Then
                blnOK = False
            End If
        End If
        ' The flag is kept in step with the return value so that event handlers can read it
        ' without calling again.
        mblnERR_On = Not blnOK
        Return blnOK
    End Function

    Private Shared Function fncDate(ByVal strText As String, ByRef dte As Date) As Boolean
        ' Slashes are dropped first, so "yyyy/MM/dd" and "yyyyMMdd" are both accepted, while a
        ' year-and-month value such as the 年月 text has too few digits and fails.
        Return Date.TryParseExact(Replace(strText, "/", ""), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dte)
    End Function

    ''' <summary>キー操作を受け付ける（CntFP のキーのクリックもキーと同じに扱う）。</summary>
    Public Sub subFkey_Function()
        ' Removing before adding keeps a single handler however often this is called, so one click
        ' never runs the key twice.
        RemoveHandler CntFP.FkeyClick, AddressOf subFkey_Press
        AddHandler CntFP.FkeyClick, AddressOf subFkey_Press
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
            e.Handled = True
            ' F1 gives 1 and F12 gives 12; with Shift they give 13 to 24, so Shift+F1 is 13 and
            ' Shift+F12 is 24.
            subFkey_Press(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>使えるキーなら Frmプリント範囲_Out を起こす。F3 は中止、Shift+F1 は担当者の変更も行う。</summary>
    Public Sub subFkey_Press(ByVal intKey As Integer)
        ' Keys not enabled in Fkey do nothing and raise no event.
        If Not Fkey(intKey) Then Return
        fncChk_Range()
        ' The range is rechecked first, and the host's handler runs before the built-in action for
        ' F3 or Shift+F1.
        RaiseEvent Frmプリント範囲_Out(intKey)
        Select Case intKey
            Case 3
                sub中止()
            Case 13
                Dim strInput As String = InputBox("担当者番号を入力してください。（０－９９９９９）", "担当者", Format(glngIni担当者, "00000"))
                ' An empty reply, which is also what Cancel returns, leaves the current number
                ' unchanged.
                If strInput <> "" Then fnc担当者_Set(strInput)
        End Select
    End Sub

    ''' <summary>F3 中止：入力中の内容を初期値に戻す。</summary>
    Public Sub sub中止()
        ' The flag is True only while the reset runs, so handlers fired by the value changes and
        ' the focus move can tell a cancel from normal input; it is cleared before returning.
        mblnChk_Cancel = True
        subInit_Values()
        ' Raised after the values are back to their starting state but before focus moves to the
        ' first box.
        RaiseEvent Frmプリント範囲_Disp_New_Go()
        subFocus_First()
        mblnChk_Cancel = False
    End Sub

    ''' <summary>担当者番号（0〜99999）を glngIni担当者 にし、ヘッダーに出す。数字でなければ断る。</summary>
    Public Function fnc担当者_Set(ByVal strInput As String) As Boolean
        Dim lng As Long
        ' Surrounding spaces are trimmed: " 42 " is accepted, while "123456" or "-1" is refused
        ' and the message is shown instead.
        If Not Long.TryParse(strInput.Trim(), lng) OrElse lng < 0 OrElse lng > 99999 Then
            CntFP.mcntFPstrMsg = "担当者番号は０－９９９９９の数字で入力してください。"
            CntFP.cntsubFP_Disp(5)
            Return False
        End If
        glngIni担当者 = lng
        ' Slot 8 of the header receives the zero-padded number, so 42 is shown as "00042".
        CntHP.mcntHP_NAME(8) = Format(lng, "00000")
        CntHP.mcntHP_Disp()
        Return True
    End Function

    Private Sub subFocus_First()
        ' Searches in the order 店舗, 年月, 日付, レジ; if no From box is visible, focus is left where it
        ' is.
        For Each intItem As Integer In mintItems
            If mtxtFrom(intItem).Visible Then
                mtxtFrom(intItem).Focus()
                Return
            End If
        Next
    End Sub

    ''' <summary>店舗名称（店舗マスタ）。無ければ ""。</summary>
    Public Function fncTenpo_Nm_Get(ByVal intTenpo As Integer) As String
        ' The company key comes from Xml会社, and a missing row or a NULL name both give "".
        Using cmd As New OracleCommand("SELECT NM FROM TENPO WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", CInt(gobjCommDB.Xml初期設定.Xml会社))
            cmd.Parameters.Add(":CD", intTenpo)
            Dim obj As Object = cmd.ExecuteScalar()
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            Return CStr(obj)
        End Using
    End Function
End Class
