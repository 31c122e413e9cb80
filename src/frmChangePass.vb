''' <summary>
''' A password-change dialog that puts focus on the old-password box when activated and checks that
''' box against frmMain.Pass. The new-password box is checked for length and by frmMain.ForbidChar
''' when it loses focus. Both new-password boxes are typed into only through their own key handlers,
''' and those handlers enable btnOk only while the two boxes hold equal text.
''' </summary>
Public Class frmChangePass

    Private Sub frmChangePass_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtOldPassword.Focus()
    End Sub

    Private Sub txtOldPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOldPassword.Validating
        If txtOldPassword.Text <> frmMain.Pass Then
            MessageBox.Show("Parola introdusa este gresita.", "Parola Incorecta", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtOldPassword.Select(0, txtOldPassword.Text.Length)
            ' Cancelling keeps focus in the box, so the user cannot move on until the text equals
            ' frmMain.Pass.
            e.Cancel = True
            txtOldPassword.Focus()
        End If
    End Sub

    Private Sub txtNewPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNewPassword.Validating
        Dim Valid As Boolean
        Dim InvalidMessage As String = String.Empty
        ' The body runs once per validation: an invalid entry leaves through Exit Sub, and a valid
        ' one ends the loop.
        Do
            Valid = True
            ' Length must be 6 to 15 inclusive, so 5 characters fail here and 15 pass.
            If (txtNewPassword.Text.Length < 6) Or (txtNewPassword.Text.Length > 15) Then
                InvalidMessage = "Parola trebuie sa fie intre 6 si 15 caractere"
                Valid = False
            ElseIf frmMain.ForbidChar(txtNewPassword.Text) Then
                InvalidMessage = "Parola contine caracter interzis (`,~,',|)."
                Valid = False
            End If
            If Not Valid Then
                MessageBox.Show(InvalidMessage, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNewPassword.Select(0, txtNewPassword.Text.Length)
                e.Cancel = True
                txtNewPassword.Focus()
                Exit Sub
            End If
        Loop Until Valid
    End Sub

    ''' <summary>
    ''' Every key is handled here. Backspace (code 8) drops the last character, and any other non-control key
    ''' appends at the end, up to 15 characters.
    ''' </summary>
    Private Sub txtNewPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPassword.KeyPress
        If Asc(e.KeyChar) = 8 Then
            If txtNewPassword.Text.Length <> 0 Then
                txtNewPassword.Text = txtNewPassword.Text.Remove(txtNewPassword.Text.Length - 1, 1)
            End If
        ElseIf txtNewPassword.Text.Length < 15 AndAlso Not Char.IsControl(e.KeyChar) Then
            ' The character is always added at the end, whatever the caret position.
            txtNewPassword.Text += e.KeyChar
        End If
        ' For example, "abcdef" against "abcde" disables btnOk, and one more "f" in the second box
        ' enables it.
        btnOk.Enabled = (txtNewPassword.Text = txtNewPasswod2.Text)
        ' Assigning Text resets the caret, so it is moved back to the end.
        txtNewPassword.SelectionStart = txtNewPassword.Text.Length
        ' Marking the key handled stops the box from inserting the character again.
        e.Handled = True
    End Sub

    Private Sub txtNewPasswod2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPasswod2.KeyPress
        If Asc(e.KeyChar) = 8 Then
            If txtNewPasswod2.Text.Length <> 0 Then
                txtNewPasswod2.Text = txtNewPasswod2.Text.Remove(txtNewPasswod2.Text.Length - 1, 1)
            End If
        ElseIf txtNewPasswod2.Text.Length < 15 AndAlso Not Char.IsControl(e.KeyChar) Then
            txtNewPasswod2.Text += e.KeyChar
        End If
        ' The Accept state is set after each key typed in either new-password box.
        If txtNewPassword.Text = txtNewPasswod2.Text Then
            btnOk.Enabled = True
        Else
            btnOk.Enabled = False
        End If
        txtNewPasswod2.SelectionStart = txtNewPasswod2.Text.Length
        e.Handled = True
    End Sub
End Class
