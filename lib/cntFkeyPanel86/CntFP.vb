Namespace cntFkeyPanel86
    ''' <summary>
    ''' ファンクションキーパネル：キー 1〜24（1〜12 は上段、Shift の 13〜24 は下段）、メッセージ欄、プログレスバー。
    ''' </summary>
    Public Class CntFP
        Inherits UserControl

        Public Enum enmcntMsg
            Normal2 = 7
        End Enum

        ''' <summary>
        ''' Each array has 25 elements. Index 0 is cleared by mcntFP_Init but never drawn; keys use
        ''' indexes 1 to 24.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        ''' <summary>(0) 最大値、(1) 現在値</summary>
        Public mcntFPintPbar(1) As Integer

        ''' <summary>キーがクリックされた（キー番号 1〜24）。押されたキーと同じに扱うかは画面が Fkey で決める。</summary>
        Public Event FkeyClick(ByVal intKey As Integer)

        ''' <summary>
        ''' mbtn(0) stays Nothing, because the constructor creates buttons 1 to 24 only.
        ''' </summary>
        Private ReadOnly mbtn(24) As Button
        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mPbar As New ProgressBar

        Public Sub New()
            Me.Height = 92
            Me.Dock = DockStyle.Bottom
            mlblMsg.SetBounds(4, 2, 700, 20)
            mlblMsg.Name = "lblMsg"
            mPbar.SetBounds(710, 4, 200, 14)
            Controls.Add(mlblMsg)
            Controls.Add(mPbar)
            For i As Integer = 1 To 24
                ' intKey is declared inside the loop body, so each handler captures its own copy
                ' and key i raises FkeyClick(i).
                Dim intKey As Integer = i
                mbtn(i) = New Button With {.Name = "btnF" & i, .Font = New Font(Me.Font.FontFamily, 8), .FlatStyle = FlatStyle.Flat}
                ' Keys 1 to 12 fill the upper row and 13 to 24 the lower row. Key 14 lands at x =
                ' 4 + 1 * 76 = 80 and y = 24 + 34 = 58.
                mbtn(i).SetBounds(4 + ((i - 1) Mod 12) * 76, 24 + ((i - 1) \ 12) * 34, 74, 32)
                AddHandler mbtn(i).Click, Sub() RaiseEvent FkeyClick(intKey)
                Controls.Add(mbtn(i))
            Next
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
        End Sub

        ''' <summary>1: キー、5 と enmcntMsg.Normal2: メッセージ、6: プログレスバーを表示する。</summary>
        Public Sub cntsubFP_Disp(ByVal intKbn As Integer)
            Select Case intKbn
                Case 1
                    For i As Integer = 1 To 24
                        ' The joined text is trimmed, so an empty upper or lower name leaves no
                        ' stray space, and two empty names give a blank key.
                        mbtn(i).Text = (mcntFPstrL_NAME(i).Trim() & " " & mcntFPstrB_NAME(i)).Trim()
                        ' When F_FUNC is False the configured colours are ignored and the key
                        ' shows grey text on the default background. Only the colours change here;
                        ' Enabled is not set.
                        mbtn(i).BackColor = If(mcntFPintF_FUNC(i), mcntFPcolBColor(i), SystemColors.Control)
                        mbtn(i).ForeColor = If(mcntFPintF_FUNC(i), mcntFPcolFColor(i), SystemColors.GrayText)
                    Next
                Case 5, enmcntMsg.Normal2
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    ' A negative maximum becomes 0, and the value is clamped to the range 0 to
                    ' Maximum. With a maximum of 100, a value of 150 shows as 100. Maximum is set
                    ' first so the value is checked against the new bound.
                    mPbar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mPbar.Value = Math.Max(0, Math.Min(mcntFPintPbar(1), mPbar.Maximum))
            End Select
            ' The label is repainted for every kind, including 1 and 6 and values that match no
            ' case.
            mlblMsg.Refresh()
        End Sub
    End Class
End Namespace
