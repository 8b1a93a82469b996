''' <summary>入力の最大長を Shift_JIS のバイト数で制限するテキストボックス</summary>
Public Class NnsTextBox
    Inherits TextBox

    Private Shared ReadOnly mShift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>最大バイト数（0 は制限なし）</summary>
    Public Property NnsMaxByte As Integer

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If NnsMaxByte > 0 AndAlso Not Char.IsControl(e.KeyChar) Then
            ' Builds the text as it would be after the key replaces the selection; with a limit of
            ' 4, "AB" plus one 2-byte character gives 4 bytes and is kept, but a further character
            ' is refused; control keys such as Backspace always pass.
            Dim strNew As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, e.KeyChar)
            If mShift_JIS.GetByteCount(strNew) > NnsMaxByte Then e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub
End Class
