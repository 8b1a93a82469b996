' Plain stand-in for GrapeCity ActiveReports: the run document, the preview control and PDF export.
Namespace Document
    Public Class Printer
        Public Property PrinterName As String = ""
    End Class

    Public Class SectionDocument
        Public ReadOnly Property Pages As New List(Of Bitmap)
        Public ReadOnly Property Printer As New Printer

        ''' <summary>
        ''' Printer stand-in: this machine has no printer device, so each page is written as a PNG into
        ''' a spool folder named after the printer under the temp folder (printer-spool/NAME).
        ''' </summary>
        Public Function Print(ByVal showPrintDialog As Boolean, ByVal showStatusDialog As Boolean) As Boolean
            ' Both arguments are ignored in this stub, so no print dialog or progress dialog ever
            ' appears, unlike ActiveReports, which shows them when they are True.
            Dim strName As String = If(Printer.PrinterName = "", "default", Printer.PrinterName)
            For Each c As Char In IO.Path.GetInvalidFileNameChars()
                strName = strName.Replace(c, "_"c)
            Next
            Dim strDir As String = SpoolFolder(strName)
            IO.Directory.CreateDirectory(strDir)
            Dim strJob As String = Format(Now, "yyyyMMddHHmmssfff")
            For i As Integer = 0 To Pages.Count - 1
                Pages(i).Save(IO.Path.Combine(strDir, strJob & "_p" & Format(i + 1, "000") & ".png"), Imaging.ImageFormat.Png)
            Next
            ' This stub always returns True, unlike ActiveReports, which returns False when the
            ' user cancels the print dialog.
            Return True
        End Function

        Public Shared Function SpoolFolder(ByVal printerName As String) As String
            Return IO.Path.Combine(IO.Path.GetTempPath(), "printer-spool", printerName)
        End Function
    End Class
End Namespace

Namespace Export.Pdf.Section
    ''' <summary>PDF export through PDFsharp: one PDF page per drawn page image.</summary>
    Public Class PdfExport
        Public Sub Export(ByVal document As Document.SectionDocument, ByVal filePath As String)
            Using pdf As New PdfSharp.Pdf.PdfDocument()
                For Each bmp As Bitmap In document.Pages
                    Dim page As PdfSharp.Pdf.PdfPage = pdf.AddPage()
                    page.Width = PdfSharp.Drawing.XUnit.FromInch(SectionReport.PaperWidth)
                    page.Height = PdfSharp.Drawing.XUnit.FromInch(SectionReport.PaperHeight)
                    Using ms As New IO.MemoryStream()
                        bmp.Save(ms, Imaging.ImageFormat.Png)
                        ms.Position = 0
                        Using img As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromStream(ms),
                              gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                            gfx.DrawImage(img, 0, 0, page.Width.Point, page.Height.Point)
                        End Using
                    End Using
                Next
                pdf.Save(filePath)
            End Using
        End Sub
    End Class
End Namespace

Namespace Viewer.Win
    ''' <summary>Preview: the drawn pages one under another.</summary>
    Public Class Viewer
        Inherits Panel

        Private mDocument As Document.SectionDocument

        Public Sub New()
            AutoScroll = True
            BackColor = Color.DimGray
        End Sub

        Public Property Document As Document.SectionDocument
            Get
                Return mDocument
            End Get
            Set(ByVal value As Document.SectionDocument)
                mDocument = value
                Controls.Clear()
                Dim intY As Integer = 8
                Dim intW As Integer = 1100
                For Each bmp As Bitmap In value.Pages
                    Dim pic As New PictureBox With {.Image = bmp, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.White}
                    pic.SetBounds(8, intY, intW, CInt(intW * bmp.Height / bmp.Width))
                    Controls.Add(pic)
                    intY += pic.Height + 8
                Next
            End Set
        End Property
    End Class
End Namespace
