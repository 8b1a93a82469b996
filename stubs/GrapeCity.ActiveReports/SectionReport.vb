' Plain stand-in for GrapeCity ActiveReports (section reports), which no registry serves. It has
' only the members that the report, its layout and the print form call, and really runs a report:
' DataInitialize, FetchData until EOF, bound controls take their field's value, the sections'
' Format events fire and the pages are drawn with System.Drawing (A4 landscape, 150 dpi).
Imports GrapeCity.ActiveReports.SectionReportModel

Public Class Field
    Public Property Name As String
    Public Property Value As Object
End Class

''' <summary>One field per name; lookup ignores case.</summary>
Public Class FieldCollection
    Private ReadOnly mFields As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

    Public Sub Add(ByVal name As String)
        If Not mFields.ContainsKey(name) Then mFields.Add(name, New Field With {.Name = name})
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Field
        Get
            Return mFields(name)
        End Get
    End Property

    Public Function Contains(ByVal name As String) As Boolean
        Return mFields.ContainsKey(name)
    End Function
End Class

Public Class SectionReport
    Implements IDisposable

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean = True
    End Class

    ''' <summary>
    ''' Paper size, margins and resolution are fixed constants in this stub, whereas the real
    ''' SectionReport takes its page size and margins from its PageSettings.
    ''' </summary>
    Public Const PaperWidth As Single = 11.69F
    Public Const PaperHeight As Single = 8.27F
    Public Const Margin As Single = 0.3F
    Public Const Dpi As Integer = 150

    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Sections As New List(Of Section)
    Public ReadOnly Property Document As New Document.SectionDocument

    Private mPage As Bitmap
    Private mGfx As Graphics
    Private mY As Single
    Private mPageNo As Integer
    Private mGroupPageNo As Integer

    ''' <summary>Runs the report into Document.Pages.</summary>
    Public Sub Run()
        Document.Pages.Clear()
        mPageNo = 0
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Dim grp As GroupHeader = Sections.OfType(Of GroupHeader)().FirstOrDefault()
        Dim objKey As Object = Nothing
        Dim blnFirst As Boolean = True
        Do
            Dim e As New FetchEventArgs
            RaiseEvent FetchData(Me, e)
            If e.EOF Then Exit Do
            subBind()
            Dim blnNewGroup As Boolean = blnFirst
            If grp IsNot Nothing AndAlso grp.DataField <> "" Then
                Dim objNow As Object = Fields(grp.DataField).Value
                If Not blnFirst AndAlso Not Equals(objNow, objKey) Then blnNewGroup = True
                objKey = objNow
            End If
            If blnNewGroup AndAlso Not blnFirst Then
                subSection(Of GroupFooter)()
                If grp IsNot Nothing AndAlso grp.NewPage = NewPage.Before Then subEndPage()
            End If
            If blnNewGroup Then mGroupPageNo = 0
            If mPage Is Nothing Then subStartPage()
            If blnNewGroup Then subSection(Of GroupHeader)()
            subSection(Of Detail)()
            blnFirst = False
        Loop
        If Not blnFirst Then
            subSection(Of GroupFooter)()
            subEndPage()
        End If
    End Sub

    Private Sub subBind()
        For Each sec As Section In Sections
            For Each ctl As ARControl In sec.Controls
                Dim fld As String = ctl.DataField
                If fld <> "" AndAlso Fields.Contains(fld) Then
                    ctl.Text = If(Fields(fld).Value Is Nothing, "", Fields(fld).Value.ToString())
                End If
            Next
        Next
    End Sub

    Private Sub subStartPage()
        mPage = New Bitmap(CInt(PaperWidth * Dpi), CInt(PaperHeight * Dpi))
        mPage.SetResolution(Dpi, Dpi)
        mGfx = Graphics.FromImage(mPage)
        mGfx.Clear(Color.White)
        mGfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        mPageNo += 1
        mGroupPageNo += 1
        mY = Margin
        subSection(Of PageHeader)()
    End Sub

    Private Sub subEndPage()
        If mPage Is Nothing Then Return
        Dim ftr As PageFooter = Sections.OfType(Of PageFooter)().FirstOrDefault()
        If ftr IsNot Nothing Then
            ftr.OnFormat()
            If ftr.Visible Then subDraw(ftr, PaperHeight - Margin - ftr.Height)
        End If
        mGfx.Dispose()
        Document.Pages.Add(mPage)
        mPage = Nothing
    End Sub

    Private Sub subSection(Of T As Section)()
        For Each sec As Section In Sections.OfType(Of T)()
            sec.OnFormat()
            If Not sec.Visible Then Continue For
            Dim ftr As PageFooter = Sections.OfType(Of PageFooter)().FirstOrDefault()
            Dim sngBottom As Single = PaperHeight - Margin - If(ftr IsNot Nothing, ftr.Height, 0)
            If Not TypeOf sec Is PageHeader AndAlso mY + sec.Height > sngBottom AndAlso mY > Margin Then
                subEndPage()
                subStartPage()
            End If
            subDraw(sec, mY)
            mY += sec.Height
        Next
    End Sub

    Private Sub subDraw(ByVal sec As Section, ByVal sngTop As Single)
        If sec.BackColor <> Color.Empty Then
            Using br As New SolidBrush(sec.BackColor)
                mGfx.FillRectangle(br, Margin * Dpi, sngTop * Dpi, (PaperWidth - Margin * 2) * Dpi, sec.Height * Dpi)
            End Using
        End If
        For Each ctl As ARControl In sec.Controls
            If Not ctl.Visible Then Continue For
            Dim tb As TextBox = TryCast(ctl, TextBox)
            If tb IsNot Nothing AndAlso tb.SummaryType = SummaryType.PageCount Then
                tb.Text = CStr(If(tb.SummaryRunning = SummaryRunning.All, mPageNo, mGroupPageNo))
            End If
            ctl.Draw(mGfx, Margin, sngTop)
        Next
    End Sub

    ''' <summary>
    ''' Dispose has an empty body in this stub, while the real SectionReport frees its resources on
    ''' Dispose.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
