Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mono ignores Close on a disabled form, so this form (which holds no controls) is enabled before its Load;
    ''' its Shown handler then opens the print-range screen and closes it as on Windows.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.Enabled = True
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Under Mono, closing this form while the print-range screen is still modal (F1) leaves the message
    ''' loop running; that close is left to the Shown handler, which closes this form once the screen returns.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If gFrmプリント範囲 IsNot Nothing AndAlso gFrmプリント範囲.Modal Then e.Cancel = True
        MyBase.OnFormClosing(e)
    End Sub
End Class
