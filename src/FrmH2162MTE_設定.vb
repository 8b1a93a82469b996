''' <summary>
''' 設定：帳票プリンター。画面定義ファイルの Xmlプリンター に保存し、gstrPrinterNm とヘッダー欄 11 に出す。
''' </summary>
Public Class FrmH2162MTE_設定
    Inherits Form

    Private ReadOnly cmbPrinter As New ComboBox With {.Left = 20, .Top = 40, .Width = 340}
    ''' <summary>
    ''' Because DialogResult is OK, the dialog closes with OK once the Click handler, which does the
    ''' save, has returned.
    ''' </summary>
    Private ReadOnly btnOK As New Button With {.Text = "OK", .Left = 180, .Top = 84, .Height = 30, .DialogResult = DialogResult.OK}
    Private ReadOnly btnCancel As New Button With {.Text = "キャンセル", .Left = 270, .Top = 84, .Height = 30, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "設定"
        Me.ClientSize = New Size(380, 124)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Controls.Add(New Label With {.Text = "帳票プリンター", .Left = 20, .Top = 16, .AutoSize = True})
        Controls.AddRange(New Control() {cmbPrinter, btnOK, btnCancel})
        ' If enumerating installed printers fails, the list keeps whatever was added so far, and a
        ' name can still be typed into the box.
        Try
            For Each strName As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                cmbPrinter.Items.Add(strName)
            Next
        Catch ex As Exception
        End Try
        ' Setting Text shows the current printer name even when it is not in the list.
        cmbPrinter.Text = gstrPrinterNm
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        fncPrinter_Save(cmbPrinter.Text.Trim())
    End Sub

    ''' <summary>プリンター名を画面定義ファイルへ保存し、gstrPrinterNm とヘッダーに反映する。</summary>
    Public Function fncPrinter_Save(ByVal strName As String) As Boolean
        ' The application path and the file name are joined by plain concatenation, so
        ' gstrAPL_PATH has to end with a separator for the file to be found inside that folder.
        Dim strFile As String = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        Dim ser As New Xml.Serialization.XmlSerializer(GetType(mFrmH2162MTE.XmlData))
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim xml As mFrmH2162MTE.XmlData
        ' Read-modify-write: the whole file is deserialised, only Xmlプリンター is changed, and the
        ' object is written back in Shift_JIS. Other values that XmlData holds are saved as they
        ' were read.
        Using sr As New IO.StreamReader(strFile, sjis)
            xml = CType(ser.Deserialize(sr), mFrmH2162MTE.XmlData)
        End Using
        xml.Xmlプリンター = strName
        Using sw As New IO.StreamWriter(strFile, False, sjis)
            ser.Serialize(sw, xml)
        End Using
        ' The global and header slot 11 change only after the write completes. A read, XML or
        ' write error throws before this point and leaves both unchanged. The function has no path
        ' that returns False.
        gstrPrinterNm = strName
        gFrmプリント範囲.CntHP.mcntHP_NAME(11) = strName
        gFrmプリント範囲.CntHP.mcntHP_Disp()
        Return True
    End Function
End Class
