''' <summary>
''' Form where the user types SQL commands and sends each usable line to the server as its own
''' message through frmMain, then sets frmMain.SQLRefresh. The text box also handles Ctrl key codes
''' for clipboard work.
''' </summary>
Public Class frmSQLCommnads

    Friend Sub btnExecuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecuta.Click

        If Not String.IsNullOrEmpty(txtSQLCmd.Text) Then

            ' Disabled so the button cannot be clicked again while sending; it is re-enabled only
            ' after the confirmation box is closed.
            btnExecuta.Enabled = False

            Try
                ' Gets the whole text before any line is sent, so an exception here skips the
                ' sending loop.
                frmMain.ScrieMySQLCMD(txtSQLCmd.Text)

                'trimite comenzile SQL la server
                For i As Integer = 0 To txtSQLCmd.Lines.Length - 1
                    ' Blank lines and lines whose first character is "#" are skipped, so "SELECT
                    ' 1" is sent as "SQL|SELECT 1`~".
                    If String.IsNullOrEmpty(txtSQLCmd.Lines(i)) OrElse txtSQLCmd.Lines(i).StartsWith("#") Then Continue For
                    frmMain.SendMessage("SQL|" & txtSQLCmd.Lines(i) & "`~")
                Next

            Catch ex As Exception
                MessageBox.Show("Eroare la executia comenzii.", "Comenzi SQL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' Runs whether or not the Catch was taken.
            frmMain.SQLRefresh = True

            MessageBox.Show("Comenzile au fost trimise." & vbCrLf & _
                            "Verificati corectitudinea rapoartelor", "Comenzi SQL", MessageBoxButtons.OK, MessageBoxIcon.Information)

            btnExecuta.Enabled = True

        End If
    End Sub

    Private Sub btnIesire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIesire.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSQLCommnads_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Focus()
    End Sub

    Private Sub txtSQLCmd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtSQLCmd.KeyPress
        Select Case Asc(e.KeyChar)
            Case 22 'paste
                ' On a read-only box or a clipboard without text, the key is left unhandled.
                If txtSQLCmd.ReadOnly OrElse Not Clipboard.ContainsText() Then Exit Select
                txtSQLCmd.SelectedText = Clipboard.GetText(TextDataFormat.Text)
                ' Only paste marks the key handled. Copy and cut leave Handled false.
                e.Handled = True

            Case 3 'Copy
                If String.IsNullOrEmpty(txtSQLCmd.SelectedText) Then Exit Select
                Clipboard.Clear()
                Clipboard.SetText(txtSQLCmd.SelectedText, TextDataFormat.Text)
            Case 24 'cut
                If String.IsNullOrEmpty(txtSQLCmd.SelectedText) Then Exit Select
                Clipboard.Clear()
                Clipboard.SetText(txtSQLCmd.SelectedText, TextDataFormat.Text)
                txtSQLCmd.SelectedText = String.Empty
            Case 1  'select all
                txtSQLCmd.SelectAll()
                Exit Sub
        End Select
    End Sub
End Class
