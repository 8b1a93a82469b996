' Plain stand-in for GrapeCity ActiveReports: sections and controls (sizes in inches).
Namespace SectionReportModel

    Public Enum SummaryRunning
        None = 0
        Group = 1
        All = 2
    End Enum

    Public Enum SummaryType
        None = 0
        PageCount = 1
    End Enum

    Public Enum NewPage
        None = 0
        Before = 1
    End Enum

    Public Enum TextAlignment
        Left = 0
        Center = 1
        Right = 2
    End Enum

    Public MustInherit Class Section
        Public Property Name As String = ""
        Public Property Height As Single
        Public Property BackColor As Color = Color.Empty
        Public Property Visible As Boolean = True
        Public ReadOnly Property Controls As New List(Of ARControl)
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The preview stand-in has no bookmark pane, so a bookmark is not kept.</summary>
        Public Sub AddBookmark(ByVal text As String)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class
    Public Class GroupHeader
        Inherits Section
        Public Property DataField As String = ""
        Public Property NewPage As NewPage = NewPage.None
    End Class
    Public Class Detail
        Inherits Section
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class

    Public MustInherit Class ARControl
        Private Shared ReadOnly mFamily As String = fncFamily()
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
        Public Property Font As New Font(mFamily, 7.5F)
        Public Property Alignment As TextAlignment = TextAlignment.Left
        ''' <summary>The field whose value the control shows (Label and TextBox).</summary>
        Public Property DataField As String = ""

        Private Shared Function fncFamily() As String
            For Each strName As String In New String() {"Noto Sans CJK JP", "Noto Sans JP", "IPAGothic"}
                Try
                    Using f As New FontFamily(strName)
                        Return strName
                    End Using
                Catch ex As ArgumentException
                End Try
            Next
            Return FontFamily.GenericSansSerif.Name
        End Function

        Friend Overridable Sub Draw(ByVal g As Graphics, ByVal x As Single, ByVal y As Single)
            If Text = "" Then Return
            Using sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.Alignment = CType(Alignment, StringAlignment)
                sf.LineAlignment = StringAlignment.Center
                sf.Trimming = StringTrimming.None
                Dim k As Single = g.DpiX
                g.DrawString(Text, Font, Brushes.Black, New RectangleF((x + Left) * k, (y + Top) * k, Width * k, Height * k), sf)
            End Using
        End Sub
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        Public Property SummaryType As SummaryType = SummaryType.None
        Public Property SummaryRunning As SummaryRunning = SummaryRunning.None
    End Class

    Public Class Line
        Inherits ARControl
        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        ''' <summary>
        ''' The pen here is always black and one unit wide, whereas the real Line control draws with
        ''' its own LineColor, LineWeight and LineStyle.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal x As Single, ByVal y As Single)
            Dim k As Single = g.DpiX
            Using p As New Pen(Color.Black, 1)
                g.DrawLine(p, (x + X1) * k, (y + Y1) * k, (x + X2) * k, (y + Y2) * k)
            End Using
        End Sub
    End Class

End Namespace
