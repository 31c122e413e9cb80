''' <summary>
''' Lets the auto-login option be used only while remember-password is ticked.
''' </summary>
Public Class frmLogin

    Private Sub chkOptRemeberPass_CheckedChanged(sender As Object, e As EventArgs) Handles chkOptRemeberPass.CheckedChanged
        chkOptAutoLogin.Enabled = chkOptRemeberPass.Checked
    End Sub
End Class
