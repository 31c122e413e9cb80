''' <summary>
''' Drives a form for adding a user: it checks the username length and passes a long-enough name to
''' frmMain.SendMessage, and it builds the password and confirmation one keystroke at a time. It
''' also turns the checked report names into a numeric bit mask. A keystroke in the password box
''' empties the confirmation, and OK is enabled only by the confirmation box, once its text matches
''' the password and the username is not empty. UserExist is the public hook for a name lookup
''' result and compares it with UserId. Reports is rebuilt when the report list loses focus and when
''' OK is clicked.
''' </summary>
Public Delegate Sub delSimple()
Public Class frmAddUser
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Bit mask of the checked reports, filled only by CalcRepVal.
    ''' </summary>
    Public Reports As ULong
    ''' <summary>
    ''' Id that UserExist treats as the current user's own, so a match on it is not reported as
    ''' taken.
    ''' </summary>
    Public UserId As UInteger
    ''' <summary>
    ''' Set to True on every password keystroke and never reset in this form.
    ''' </summary>
    Public TextChg As Boolean

    Private Sub txtUsername_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUsername.Validating
        Try
            ' Names shorter than 3 characters cancel the focus change. Longer names are only sent
            ' on; no upper limit is checked here.
            If txtUsername.Text.Length < 3 Then
                MessageBox.Show("Numele utilizatorului trebuie sa fie intre 3 si 15 caractere.", "Adaugare Utilizator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtUsername.Select(0, txtUsername.Text.Length)
                e.Cancel = True
            Else
                frmMain.SendMessage("CUN|" & txtUsername.Text & "`~")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' An Id of 0 means the name is free. A positive Id equal to UserId is the same user, so only
    ''' another user's Id shows the warning.
    ''' </summary>
    Public Sub UserExist(ByVal Id As Integer) 'id= 0 nu exista, !=0 exista
        If Id > 0 And Id <> UserId Then
            MessageBox.Show("Numele """ & txtUsername.Text & """ exista deja." & vbNewLine _
                            & "Va rog alegeti alt nume.", "Adaugare Utilizator", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Turning validation off while refocusing lets focus return here without running
            ' Validating on the control being left, such as the password box. It is turned back on
            ' right after.
            txtUsername.CausesValidation = False

            txtUsername.Select(0, txtUsername.Text.Length)
            txtUsername.Focus()

            txtUsername.CausesValidation = True
        End If
    End Sub
    Private Sub mtxPassword_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mtxPassword.GotFocus
        mtxPassword.Select(0, mtxPassword.Text.Length)
    End Sub
    Private Sub mtxPassword_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mtxPassword.KeyPress
        Try
            ' Every keypress clears the confirmation and disables OK, so a changed password has
            ' to be typed again.
            TextChg = True
            btnOk.Enabled = False
            mtxRePassword.Text = String.Empty
            ' Control characters other than backspace (code 8) are swallowed and the text is left
            ' as it was.
            If Char.IsControl(e.KeyChar) And Asc(e.KeyChar) <> 8 Then e.Handled = True : Exit Sub
            If Asc(e.KeyChar) = 8 Then
                ' A non-zero length converts to True, so backspace on an empty box does nothing.
                If mtxPassword.Text.Length Then mtxPassword.Text = mtxPassword.Text.Remove(mtxPassword.Text.Length - 1, 1)
            Else
                ' Typing stops adding characters once there are 15.
                If mtxPassword.Text.Length < 15 Then mtxPassword.Text += e.KeyChar
            End If
            ' In VB a string compared with Nothing is compared as an empty string, so an empty
            ' password disables the confirmation box.
            If mtxPassword.Text <> Nothing Then
                mtxRePassword.Enabled = True
            Else
                mtxRePassword.Enabled = False
            End If
            ' The text is built by hand above, so the key is marked handled to stop the box
            ' inserting it a second time.
            e.Handled = True
            ' Assigning Text moves the caret, so it is put back at the end.
            mtxPassword.SelectionStart = mtxPassword.Text.Length
        Catch ex As Exception
        End Try
    End Sub
    Private Sub mtxRePassword_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mtxRePassword.GotFocus
        mtxRePassword.Select(0, mtxRePassword.Text.Length)
    End Sub
    Private Sub mtxRePassword_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mtxRePassword.KeyPress
        Try
            If Asc(e.KeyChar) = 8 Then
                If mtxRePassword.Text.Length Then mtxRePassword.Text = mtxRePassword.Text.Remove(mtxRePassword.Text.Length - 1, 1)
            Else
                ' Control characters other than backspace are dropped here, not rejected.
                If mtxRePassword.Text.Length < 15 AndAlso Not Char.IsControl(e.KeyChar) Then mtxRePassword.Text += e.KeyChar
            End If
            ' For example, password "secret1" and confirmation "secret" keep OK disabled until the
            ' final "1" is typed.
            If mtxRePassword.Text = mtxPassword.Text And txtUsername.Text <> Nothing Then
                btnOk.Enabled = True
            Else
                btnOk.Enabled = False
            End If
            mtxRePassword.SelectionStart = mtxRePassword.Text.Length
            e.Handled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mtxPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtxPassword.Validating
        Try
            ' A password under 6 characters keeps focus in the box, and the caret goes to the end.
            If mtxPassword.Text.Length < 6 Then
                MessageBox.Show("Parola trebuie sa fie intre 6 si 15 caractere", "Adaugare Utilizator", MessageBoxButtons.OK, MessageBoxIcon.Error)
                mtxPassword.SelectionStart = mtxPassword.Text.Length
                e.Cancel = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub clbRapoarteDisp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbRapoarteDisp.LostFocus
        CalcRepVal()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        CalcRepVal()
    End Sub

    Private Sub CalcRepVal()
        ' The mask is cleared first, so unchecked items drop out on every recalculation.
        Reports = 0
        ' Each recognised name adds its own power of two. For example, Traseu (1) plus
        ' FoaieDeParcursTip1 (4) gives 5. Names that match no branch add nothing.
        For Each checkedItem As Object In clbRapoarteDisp.CheckedItems
            Dim item As String = checkedItem.ToString()
            If (item = "Traseu") Then
                Reports += 1 ' Traseu - 1
            ElseIf (item = ReportType.FAZ.ToString) Then
                Reports += 2 ' FAZ - 2
            ElseIf (item = ReportType.FoaieDeParcursTip1.ToString) Then
                Reports += 4 ' FDPT1 - 3
            ElseIf (item = ReportType.FoaieDeParcursTip2.ToString) Then
                Reports += 8 ' FDPT2 - 4
            ElseIf (item = ReportType.RaportAlimentari.ToString) Then
                Reports += 16 ' RA - 5
            ElseIf (item = ReportType.RaportTimpFunctionare.ToString) Then
                Reports += 32 ' RTF - 6
            ElseIf (item = ReportType.GraficViteza.ToString) Then
                Reports += 64 ' GV - 7
            ElseIf (item = ReportType.GraficElementeIO.ToString) Then
                Reports += 128 ' GEIO - 8
            ElseIf (item = ReportType.RaportVizitePDI.ToString) Then
                Reports += 256 ' RV - 9
            ElseIf (item = ReportType.RaportAlarme.ToString) Then
                Reports += 512 ' RAL - 10
            ElseIf (item = ReportType.DateBrute.ToString) Then
                Reports += 1024 ' DB - 11
            ElseIf (item = ReportType.RaportDrumuri.ToString) Then
                Reports += 2048 ' RDSA2 - 12
            ElseIf (item = ReportType.RaportLucrari.ToString) Then
                Reports += 4096 ' RLDKC2 - 13
            ElseIf (item = ReportType.GraficStilCondus.ToString) Then
                Reports += 8192
            ElseIf (item = ReportType.RaportLEA.ToString) Then
                Reports += 16384
            ElseIf (item = ReportType.CentralizatorDN.ToString) Then
                Reports += 32768
            ElseIf (item = ReportType.RaportFunctionareDN.ToString) Then
                Reports += 65536
            ElseIf (item = ReportType.CondicaPrezenta.ToString) Then
                Reports += 131072
            End If
        Next
    End Sub

    Private Sub chkShowPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPassword.CheckedChanged
        mtxPassword.UseSystemPasswordChar = Not chkShowPassword.Checked
        mtxRePassword.UseSystemPasswordChar = Not chkShowPassword.Checked
    End Sub

    Private Sub tsmiSelectAllReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSelectAllReports.Click
        Try
            ' Items are checked one by one by index. Any exception is sent to frmMain.SendError
            ' along with the handler's name.
            For cnt As Integer = 0 To clbRapoarteDisp.Items.Count - 1
                clbRapoarteDisp.SetItemChecked(cnt, True)
            Next
        Catch ex As Exception
            frmMain.SendError("tsmiSelectAllReports_Click", ex)
        End Try
    End Sub

    Private Sub tsmiDeselectAllReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDeselectAllReports.Click
        Try
            ' Same as select all, but each item is unchecked. Reports is only updated when the
            ' list loses focus or OK is clicked.
            For cnt As Integer = 0 To clbRapoarteDisp.Items.Count - 1
                clbRapoarteDisp.SetItemChecked(cnt, False)
            Next
        Catch ex As Exception
            frmMain.SendError("tsmiDeselectAllReports_Click", ex)
        End Try
    End Sub

End Class
