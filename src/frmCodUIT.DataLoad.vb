Imports MySql.Data.MySqlClient
Partial Public Class frmCodUIT
    Inherits System.Windows.Forms.Form

    Private Sub frmCodUIT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' TerminalListDone fills the vehicles of the first instance only; one opened again after Iesire takes them here.
            If cmbNrVeh.Items.Count = 0 Then cmbNrVeh.Items.AddRange(frmMain.MyTerminalsList.Cast(Of TerminalInfoCL).Select(Function(T) T.Name).ToArray)
            ' Appending "" turns a Nothing user into an empty string, so the @user parameter is
            ' still added.
            dataLoad("SELECT * FROM gfm.uit_codes WHERE realizat = 0 AND id_term IN (SELECT id_terminal FROM users_terminals WHERE id_user = (SELECT id FROM users WHERE `user` = @user)) ORDER BY data_transp DESC, tr_den, nr_veh, id DESC;", frmMain.User & "")

            cmbColToFind.Items.Clear()
            ' "<Toate>" takes index 0 of cmbColToFind only, so its column entries sit one place
            ' after those in cmbColToFilter.
            cmbColToFind.Items.Add("<Toate>")
            For Each col As DataGridViewColumn In dgvUIT.Columns
                If col.Visible = True Then
                    cmbColToFind.Items.Add(col.HeaderText)
                    cmbColToFilter.Items.Add(col.HeaderText)
                End If
            Next
            cmbColToFind.SelectedIndex = 0
            cmbColToFilter.SelectedIndex = 0
            PDIComplete()
            dgvUIT_SelectionChanged(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("frmCodUIT_Load", ex)
        End Try
    End Sub
    Private Sub dataLoad(ByVal cmdstr As String, Optional ByVal userName As String = Nothing)
        Dim dtR As MySqlDataReader = Nothing
        Try
            Dim cmd As New MySqlCommand
            cmd.Connection = DBCon
            cmd.CommandText = cmdstr
            If userName IsNot Nothing Then
                cmd.Parameters.AddWithValue("@user", userName)
            End If

            DBCon.Open()

            dtR = cmd.ExecuteReader()
            ' dt.Load adds rows to whatever dt already holds; only DataUnload empties it.
            dt.Load(dtR)

            dgvUIT.DataSource = dt
            dtR.Close()
            DBCon.Close()
            LockControls(True, True)
            If dgvUIT.Rows.Count > 0 Then
                Dim dgvCellStyle As New DataGridViewCellStyle
                dgvCellStyle.BackColor = Color.OrangeRed
                ' Rows are typed Object, so cells and value are late-bound; a row whose check
                ' throws is skipped unstyled.
                For Each dgvrow As Object In dgvUIT.Rows
                    Try
                        If dgvrow.cells("coldgvUITIdTerm").value = 0 Then
                            dgvrow.cells("coldgvUITNrVeh").style = dgvCellStyle
                        End If
                    Catch
                    End Try
                Next
            End If
            dgvUIT_SelectionChanged(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("cmbCatPDIInc_SelectedIndexChanged", ex)
        Finally
            ' Closing here also covers the error path, so the shared DBCon is closed before the
            ' next Open.
            If dtR IsNot Nothing AndAlso Not dtR.IsClosed Then dtR.Close()
            If DBCon.State <> System.Data.ConnectionState.Closed Then DBCon.Close()
        End Try
    End Sub
    Private Sub DataUnload()
        ' Clear removes the rows but keeps dt's columns.
        dt.Clear()
        LockControls(True, True)
    End Sub
End Class
