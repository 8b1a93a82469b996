Namespace cntHaedPanel86
    ''' <summary>
    ''' ヘッダーパネル：mcntHP_NAME(0) タイトル、(1) プログラムＩＤ、(2) バージョン、(3)〜(10) 店舗・端末・担当者、(11) プリンター
    ''' </summary>
    Public Class CntHP
        Inherits UserControl

        ''' <summary>
        ''' Set these twelve strings, then call mcntHP_Disp. Assigning them alone changes nothing on
        ''' screen.
        ''' </summary>
        Public mcntHP_NAME(11) As String
        Private ReadOnly mlbl(11) As Label

        Public Sub New()
            Me.Height = 48
            Me.Dock = DockStyle.Top
            Me.BackColor = Color.FromArgb(0, 64, 128)
            For i As Integer = 0 To 11
                mlbl(i) = New Label With {.AutoSize = True, .ForeColor = Color.White, .Name = "lblHP" & i}
                Controls.Add(mlbl(i))
            Next
            mlbl(0).Font = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)
            mlbl(0).Location = New Point(8, 10)
            mlbl(1).Location = New Point(560, 4)
            mlbl(2).Location = New Point(660, 4)
            For i As Integer = 3 To 10
                ' Slots 3 to 10 share the second row, 70 apart, with even slots shifted 10 to the
                ' left. Slot 4 sits at x 420 and slot 5 at x 500.
                mlbl(i).Location = New Point(360 + (i - 3) * 70 + If(i Mod 2 = 0, -10, 0), 26)
            Next
            mlbl(11).Location = New Point(760, 4)
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 11
                mcntHP_NAME(i) = ""
            Next
            ' Init both clears and repaints, so the header goes blank at once.
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 11
                mlbl(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class
End Namespace
