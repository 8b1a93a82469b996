''' <summary>
''' 帳票 RptH2162MTE_Out を実行し、gintPrintType に従って 1:プレビュー、2:プリンター（gstrPrinterNm）へ印刷、
''' 3:ＰＤＦファイル（gobjCommDB.mstrCSV_Write_File_Name）へ書出す。2 と 3 は終われば閉じる。
''' </summary>
Public Class mFrmRptPrint
    Inherits Form

    Private ReadOnly Viewer1 As New GrapeCity.ActiveReports.Viewer.Win.Viewer With {.Dock = DockStyle.Fill}
    Private mRpt As RptH2162MTE_Out

    Public Sub New()
        Me.Text = gHeaderTitle & "　" & gstrPGMID
        Me.ClientSize = New Size(1140, 760)
        Me.StartPosition = FormStartPosition.CenterScreen
        Controls.Add(Viewer1)
    End Sub

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        gcntFP = gFrmプリント範囲.CntFP
        mRpt = New RptH2162MTE_Out
        mRpt.Run()
        Select Case gintPrintType
            Case 1
                Viewer1.Document = mRpt.Document
            Case 2
                mRpt.Document.Printer.PrinterName = gstrPrinterNm
                mRpt.Document.Print(False, False)
            Case 3
                Dim pdf As New GrapeCity.ActiveReports.Export.Pdf.Section.PdfExport
                pdf.Export(mRpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
        End Select
    End Sub

    ' DialogResult ends the modal loop, and ShowDialog then destroys the window. (Under Mono, Close here only hides it,
    ' before a window manager has mapped it: the manager then shows it, and ShowDialog does not return.)
    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If gintPrintType <> 1 Then DialogResult = DialogResult.OK
    End Sub
End Class
