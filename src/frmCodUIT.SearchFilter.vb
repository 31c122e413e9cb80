Partial Public Class frmCodUIT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The visible grid columns that a search or a filter looks at: the one chosen by its header
    ''' text, or all of them for "&lt;Toate&gt;".
    ''' </summary>
    Private Function ColumnsFor(ByVal HeaderText As String) As List(Of DataGridViewColumn)
        Dim cols As New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In dgvUIT.Columns
            If col.Visible AndAlso (HeaderText = "<Toate>" OrElse col.HeaderText = HeaderText) Then cols.Add(col)
        Next
        Return cols
    End Function

    Private Sub txtTextToFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTextToFind.TextChanged
        btnCauta.Enabled = txtTextToFind.Text <> ""
    End Sub

    Private Sub txtTextToFilter_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTextToFilter.TextChanged
        btnFilter.Enabled = txtTextToFilter.Text <> ""
    End Sub

    ''' <summary>
    ''' Selects the next row, after the current one and round to the start, that holds the text in
    ''' the chosen column(s), ignoring case.
    ''' </summary>
    Private Sub btnCauta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCauta.Click
        Try
            Dim cols = ColumnsFor(cmbColToFind.Text)
            Dim start As Integer = If(dgvUIT.CurrentRow Is Nothing, -1, dgvUIT.CurrentRow.Index)
            For k As Integer = 1 To dgvUIT.Rows.Count
                Dim row As DataGridViewRow = dgvUIT.Rows((start + k) Mod dgvUIT.Rows.Count)
                For Each col In cols
                    If CStr(row.Cells(col.Index).FormattedValue & "").IndexOf(txtTextToFind.Text, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        dgvUIT.CurrentCell = row.Cells(col.Index)
                        Exit Sub
                    End If
                Next
            Next
            MessageBox.Show("Textul """ & txtTextToFind.Text & """ nu a fost gasit.", "Cautare", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            frmMain.SendError("btnCauta_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the rows whose chosen column(s) hold the text: the whole phrase, or each word joined by
    ''' 'SI' (all) or 'SAU' (any).
    ''' </summary>
    Private Sub btnFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilter.Click
        Try
            Dim words() As String = If(chkExactPhrase.Checked, {txtTextToFilter.Text}, txtTextToFilter.Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
            Dim conds As New List(Of String)
            For Each word In words
                Dim pattern As String = "'%" & word.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "%'"
                conds.Add("(" & String.Join(" OR ", ColumnsFor(cmbColToFilter.Text).Select(Function(c) "Convert([" & c.DataPropertyName & "], 'System.String') LIKE " & pattern)) & ")")
            Next
            dt.DefaultView.RowFilter = String.Join(If(rbtOr.Checked, " OR ", " AND "), conds)
            btnDelFilter.Enabled = True
        Catch ex As Exception
            frmMain.SendError("btnFilter_Click", ex)
        End Try
    End Sub

    Private Sub btnDelFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelFilter.Click
        dt.DefaultView.RowFilter = ""
        btnDelFilter.Enabled = False
    End Sub
End Class
