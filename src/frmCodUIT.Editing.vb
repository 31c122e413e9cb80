' Provides the editing side of a form that lists transport UIT codes in a grid bound to the table
' dt and writes changes back to MySQL. A four-state flag statusUI (Normal, Edit, Adauga, Stergere)
' decides what the Modify, Add and Delete buttons do: the first click enters a mode, unlocks
' fields and relabels the buttons, and a second click saves while Delete cancels. Saving never
' builds SQL directly: it edits or adds rows in dt, and the table's RowChanged and RowDeleting
' handlers turn each change into a parameterized UPDATE, INSERT or DELETE over the shared
' connection DBCon. The point-of-interest combos are filled from the main form's map overlays and
' filtered by category.
Imports MySql.Data.MySqlClient
Imports System.Data.DataTable

Partial Public Class frmCodUIT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Links each edit control to a column of dt so that moving through the grid shows the current
    ''' row. A property can hold only one binding, so Unbind has to run before Bind is called a
    ''' second time, or the repeated Add throws and the error is only reported.
    ''' </summary>
    Private Sub Bind()
        Try
            txtCodUIT.DataBindings.Add("Text", dt, "uit_code")
            txtCUITransportator.DataBindings.Add("Text", dt, "tr_cod")
            cmbNrVeh.DataBindings.Add("Text", dt, "nr_veh")
            cmbNrRemorca.DataBindings.Add("Text", dt, "nr_rem1")
            txtNumeTransportator.DataBindings.Add("Text", dt, "tr_den")
            txtNumeDeclarant.DataBindings.Add("Text", dt, "den_decl")
            chkIncarcat.DataBindings.Add("Checked", dt, "incarcat")
            dtpDataIncarcare.DataBindings.Add("Value", dt, "data_transp")
            txtAdrIncarcare.DataBindings.Add("Text", dt, "loc_start")
            txtAdrIncarcareMoreInfo.DataBindings.Add("Text", dt, "loc_start_alt")
            cmbTipInc.DataBindings.Add("Text", dt, "tip_incarcare")
            txtCondInc.DataBindings.Add("Text", dt, "cond_incarcare")
            chkDescarcat.DataBindings.Add("Checked", dt, "realizat")
            dtpDataDescarcare.DataBindings.Add("Value", dt, "data_exp_uit")
            txtAdrDescarcare.DataBindings.Add("Text", dt, "loc_final")
            txtAdrDescarcareMoreInfo.DataBindings.Add("Text", dt, "loc_final_alt")
            cmbTipDesc.DataBindings.Add("Text", dt, "tip_realizare")
            txtCondDesc.DataBindings.Add("Text", dt, "cond_realizare")
        Catch ex As Exception
            frmMain.SendError("Bind", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Removes every binding that Bind created, which lets dt be replaced or reloaded without the
    ''' controls still pointing at the old table.
    ''' </summary>
    Private Sub Unbind()
        Try
            txtCodUIT.DataBindings.Clear()
            txtCUITransportator.DataBindings.Clear()
            cmbNrVeh.DataBindings.Clear()
            cmbNrRemorca.DataBindings.Clear()
            txtNumeTransportator.DataBindings.Clear()
            txtNumeDeclarant.DataBindings.Clear()
            chkIncarcat.DataBindings.Clear()
            dtpDataIncarcare.DataBindings.Clear()
            txtAdrIncarcare.DataBindings.Clear()
            txtAdrIncarcareMoreInfo.DataBindings.Clear()
            cmbTipInc.DataBindings.Clear()
            txtCondInc.DataBindings.Clear()
            chkDescarcat.DataBindings.Clear()
            dtpDataDescarcare.DataBindings.Clear()
            txtAdrDescarcare.DataBindings.Clear()
            txtAdrDescarcareMoreInfo.DataBindings.Clear()
            cmbTipDesc.DataBindings.Clear()
            txtCondDesc.DataBindings.Clear()
        Catch ex As Exception
            frmMain.SendError("Unbind", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both category lists for loading and unloading. Each list starts with the three
    ''' fixed entries "&lt;Toate&gt;", "&lt;Nedefinit&gt;" and "&lt;PDI Nou&gt;" at indexes 0 to 2,
    ''' followed by each distinct non-empty category found on the map's circle markers and polygons.
    ''' </summary>
    Private Sub PDIComplete()
        Try
            cmbCatPDIInc.Items.Clear()
            cmbCatPDIDesc.Items.Clear()
            cmbCatPDIInc.Items.Add("<Toate>")
            cmbCatPDIInc.Items.Add("<Nedefinit>")
            cmbCatPDIInc.Items.Add("<PDI Nou>")
            cmbCatPDIDesc.Items.Add("<Toate>")
            cmbCatPDIDesc.Items.Add("<Nedefinit>")
            cmbCatPDIDesc.Items.Add("<PDI Nou>")
            'CERCURI POI
            For Each POI As GMapMarkerCircle In frmMain.POICircleOverlay.Markers
                'Categorie
                If Not String.IsNullOrEmpty(POI.Category) _
                    AndAlso Not cmbCatPDIDesc.Items.Contains(POI.Category) Then
                    ' Both category lists always receive the same items, so checking the unloading
                    ' list alone is enough to keep categories from repeating in either list.
                    cmbCatPDIInc.Items.Add(POI.Category)
                    cmbCatPDIDesc.Items.Add(POI.Category)
                End If
                ' Names are added to whatever the point-of-interest combos already contain, with
                ' no check for duplicates.
                cmbPDIInc.Items.Add(POI.Name)
                cmbPDIDesc.Items.Add(POI.Name)
            Next
            'DISPLAYZONES
            For Each POI As GMapPolygonPOI In frmMain.POIPolyOverlay.Polygons
                'Categorie
                If Not String.IsNullOrEmpty(POI.Category) _
                    AndAlso Not cmbCatPDIDesc.Items.Contains(POI.Category) Then
                    cmbCatPDIInc.Items.Add(POI.Category)
                    cmbCatPDIDesc.Items.Add(POI.Category)
                End If
                cmbPDIInc.Items.Add(POI.Name)
                cmbPDIDesc.Items.Add(POI.Name)
            Next
        Catch ex As Exception
            frmMain.SendError("PDIComplete", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between viewing and editing the selected row. statusUI is set to Normal before
    ''' LockControls(True) runs on save; with Automat left at True, that leaves the Delete button
    ''' disabled, because LockControls enables it only when the state is not Normal.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click
        Try
            If statusUI = StareUI.Edit Then
                statusUI = StareUI.Normal
                SaveModify()
                LockControls(True)
                btnModify.Text = "Modifica"
                btnAdd.Enabled = True
                btnDelete.Text = "Stergere"
            ElseIf statusUI = StareUI.Normal Then
                statusUI = StareUI.Edit
                ' The row's coldgvGeneratAuto cell becomes Automat, so a row marked as generated
                ' keeps its code, carrier, vehicle and date fields locked during editing. statusUI
                ' is already Edit at this point, which keeps the Delete button (now labelled
                ' Cancel) enabled.
                LockControls(False, dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvGeneratAuto").Value)
                btnModify.Text = "Salvare"
                btnAdd.Enabled = False
                btnDelete.Text = "Anulare"
            End If
        Catch ex As Exception
            frmMain.SendError("btnModify_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The first click clears and unlocks every field for a new code, and the second click saves
    ''' it. If SaveAdd throws, the lines after it are skipped, so the form stays in add mode and the
    ''' user's input is kept.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            If statusUI = StareUI.Adauga Then
                SaveAdd()
                statusUI = StareUI.Normal
                LockControls(True)
                btnAdd.Text = "Adauga"
                btnModify.Enabled = True
                btnDelete.Text = "Sterge"
            ElseIf statusUI = StareUI.Normal Then
                dgvUIT.ClearSelection()
                ' Automat = False is passed so that the identity fields, such as code, carrier and
                ' vehicle, can be typed into for a new row.
                LockControls(False, False)
                ClearEditControls()
                statusUI = StareUI.Adauga
                btnAdd.Text = "Salvare"
                ' Save stays disabled until CheckAddOk accepts the input; the TextChanged handlers
                ' of the code and carrier boxes re-evaluate it as the user types.
                btnAdd.Enabled = CheckAddOk()
                btnDelete.Text = "Anulare"
                btnDelete.Enabled = True
                btnModify.Enabled = False
                txtCodUIT.Focus()
            End If
        Catch ex As Exception
            frmMain.SendError("btnAdd_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' One button with three roles: in Edit it cancels the edit, in Adauga it cancels the new row,
    ''' and in Normal it deletes the selected row after the user confirms.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Select Case statusUI
                Case StareUI.Edit
                    statusUI = StareUI.Normal
                    LockControls(True)
                    btnModify.Text = "Modifica"
                    btnAdd.Enabled = True
                    btnDelete.Text = "Sterge"
                    ' Calls the grid selection handler directly, passing Nothing for both
                    ' arguments, because cancelling does not change the grid's selection on its
                    ' own.
                    dgvUIT_SelectionChanged(Nothing, Nothing)
                Case StareUI.Adauga
                    statusUI = StareUI.Normal
                    LockControls(True)
                    btnAdd.Enabled = True
                    btnAdd.Text = "Adauga"
                    btnDelete.Text = "Sterge"
                    'Show delete row
                    If dgvUIT.RowCount > 0 Then
                        ' Moves the current cell to the first row, using column index 2, so the
                        ' grid leaves the cleared add state and selects an existing row.
                        dgvUIT.CurrentCell = dgvUIT.Rows(0).Cells(2)
                    Else
                        dgvUIT_SelectionChanged(Nothing, Nothing)
                    End If
                Case StareUI.Normal
                    'INSERT DELETE MYSQL query
                    If MessageBox.Show("Doriti stergerea codului UIT selectat?", "Stergere Cod UIT", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        ' Stergere must be set before Delete, because dt_RowDeleting sends the
                        ' DELETE to the database only while in this state and then returns to
                        ' Normal. If that handler fails, it rethrows, the row stays in dt, and the
                        ' Catch below reports the error.
                        statusUI = StareUI.Stergere
                        'Delete row
                        ' The row is taken from the view (sorted or filtered), and the current cell is cleared first
                        ' so the grid does not show the row while it is being removed.
                        Dim rowDel As DataRow = CType(dgvUIT.CurrentRow.DataBoundItem, DataRowView).Row
                        dgvUIT.CurrentCell = Nothing
                        rowDel.Delete()
                        If dgvUIT.RowCount > 0 Then
                            dgvUIT.Rows(0).Selected = True
                            dgvUIT.CurrentCell = dgvUIT.Rows(0).Cells(2)
                        Else
                            dgvUIT_SelectionChanged(Nothing, Nothing)
                        End If
                    End If
            End Select
        Catch ex As Exception
            frmMain.SendError("btnDelete_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid. Before the data is unloaded, the carrier code is read from the first grid
    ''' row; this is the only value of that cell the method can use.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim CUIToSelect As String = Nothing
        If dgvUIT.RowCount > 0 Then
            ' Fails when the cell holds Nothing; the method has no Try, so the exception goes to
            ' the caller.
            CUIToSelect = dgvUIT.Rows(0).Cells("coldgvUITCUI").Value.ToString
        End If
        DataUnload()
        If chkExpiredUIT.Checked Then
            'Populate all terminal uit codes 
            If Not String.IsNullOrEmpty(CUIToSelect) Then
                ' With expired codes included, the query returns rows with no terminal (id_term =
                ' 0) for the remembered carrier code, plus every row on the user's terminals. If
                ' the grid was empty, no carrier code is known and nothing is loaded. Both values
                ' are escaped, and appending "" turns a Nothing user into an empty string.
                dataLoad("SELECT * FROM gfm.uit_codes WHERE (id_term = 0 AND tr_cod = '" & MySqlHelper.EscapeString(CUIToSelect) & "') OR id_term IN (SELECT id_terminal FROM users_terminals WHERE id_user = (SELECT id FROM users WHERE `user` = '" & MySqlHelper.EscapeString(frmMain.User & "") & "')) ORDER BY data_transp DESC, tr_den, nr_veh, id DESC;")
            End If
        Else
            ' Without expired codes, only rows not yet completed (realizat = 0) on the user's
            ' terminals are loaded. Both queries sort by transport date newest first, then carrier
            ' name, vehicle number and descending id.
            dataLoad("SELECT * FROM gfm.uit_codes WHERE realizat = 0 AND id_term IN (SELECT id_terminal FROM users_terminals WHERE id_user = (SELECT id FROM users WHERE `user` = '" & MySqlHelper.EscapeString(frmMain.User & "") & "')) ORDER BY data_transp DESC, tr_den, nr_veh, id DESC;")
        End If
    End Sub

    ''' <summary>
    ''' SetDGVFromControls moves the edited values into the current row, which raises RowChanged
    ''' with Action Change and sends the UPDATE. AcceptChanges then marks the row unchanged; this
    ''' raises RowChanged with Action Commit, which the handler ignores.
    ''' </summary>
    Private Sub SaveModify()
        Dim indx As Integer = dgvUIT.CurrentRow.Index
        SetDGVFromControls(indx)
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Builds the new row by column position, so the order of indexes 0 to 21 must match the column
    ''' order of dt as loaded from uit_codes.
    ''' </summary>
    Private Sub SaveAdd()

        Dim randNumberGen As Random = New Random()
        ' Random.Next excludes its upper bound, so the id always has eight digits, from 10000000
        ' to 99999998.
        Dim uitid As UInteger = randNumberGen.Next(10000000, 99999999)

        Dim dr As DataRow = dt.NewRow
        dr(0) = uitid
        dr(1) = txtCodUIT.Text
        dr(2) = txtCUITransportator.Text
        dr(3) = txtNumeTransportator.Text
        dr(4) = cmbNrVeh.SelectedItem
        dr(5) = cmbNrRemorca.Text()
        ' The terminal id is looked up in frmMain.MyTerminalsList, using the selected vehicle
        ' number as the key.
        dr(6) = frmMain.MyTerminalsList.Item(cmbNrVeh.SelectedItem).id
        dr(7) = dtpDataIncarcare.Value  'data transport
        dr(8) = dtpDataDescarcare.Value 'exp code uit
        dr(9) = txtAdrIncarcare.Text
        dr(10) = txtAdrIncarcareMoreInfo.Text
        dr(11) = chkIncarcat.Checked    'Incarcat
        dr(12) = cmbTipInc.SelectedItem
        dr(13) = txtCondInc.Text
        dr(14) = txtAdrDescarcare.Text
        dr(15) = txtAdrDescarcareMoreInfo.Text
        dr(16) = chkDescarcat.Checked    'Descarcat
        dr(17) = cmbTipDesc.SelectedItem
        dr(18) = txtCondDesc.Text
        dr(19) = "" 'foto1
        dr(20) = txtNumeDeclarant.Text
        dr(21) = 0

        ' Rows.Add raises RowChanged with Action Add, which runs the INSERT. If the INSERT fails,
        ' that handler sets RowError, so the row is taken out of dt again and the error is
        ' rethrown to btnAdd_Click.
        dt.Rows.Add(dr)
        If dr.HasErrors Then dt.Rows.Remove(dr) : Throw New DataException(dr.RowError)

        'Show
        dgvUIT.CurrentCell = dgvUIT.Rows(dgvUIT.RowCount - 1).Cells(2)
        dgvUIT.Rows(dgvUIT.RowCount - 1).Selected = True
        dgvUIT_SelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Mirrors row changes into uit_codes. Change writes an UPDATE for every column except id, and
    ''' Add writes an INSERT for all columns. Other actions, such as Commit from AcceptChanges, are
    ''' ignored.
    ''' </summary>
    Private Sub dt_RowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles dt.RowChanged
        Try
            If e.Action = DataRowAction.Change Then

                Dim sqlstr As String = "UPDATE uit_codes SET "
                Dim cmdu As MySqlCommand = New MySqlCommand()
                ' Starts at column 1 because column 0 is the id, which is used only in the WHERE
                ' clause. For columns id, uit_code and tr_cod, the text becomes "UPDATE uit_codes
                ' SET uit_code=@p1, tr_cod=@p2, ".
                For i As Integer = 1 To e.Row.Table.Columns.Count - 1

                    Select Case e.Row.Table.Columns.Item(i).DataType.Name
                        Case Is = "String"
                            sqlstr &= e.Row.Table.Columns.Item(i).ColumnName & "=@p" & i & ", "
                            cmdu.Parameters.AddWithValue("@p" & i, e.Row.Item(i).ToString)
                        Case Is = "DateTime"
                            sqlstr &= e.Row.Table.Columns.Item(i).ColumnName & "=@p" & i & ", "
                            ' Dates are sent as text with minute precision, so any seconds in the
                            ' value are not stored.
                            cmdu.Parameters.AddWithValue("@p" & i, CDate(e.Row.Item(i)).ToString("yyyy-MM-dd HH:mm"))
                        Case Else
                            sqlstr &= e.Row.Table.Columns.Item(i).ColumnName & "=@p" & i & ", "
                            cmdu.Parameters.AddWithValue("@p" & i, e.Row.Item(i))
                    End Select
                Next
                ' The two trims remove the trailing ", " left by the loop, turning the example
                ' into "...tr_cod=@p2" before the WHERE clause is added.
                sqlstr = sqlstr.TrimEnd(" ")
                sqlstr = sqlstr.TrimEnd(",")
                sqlstr &= " WHERE id = @id;"
                cmdu.Parameters.AddWithValue("@id", e.Row.Item(0))

                ' DBCon is shared, so it is opened just for this command and closed right after
                ' it.
                DBCon.Open()
                cmdu.CommandText = sqlstr
                cmdu.Connection = DBCon
                cmdu.ExecuteNonQuery()
                DBCon.Close()
            End If

            If e.Action = DataRowAction.Add Then

                Dim sGen As String = "INSERT INTO uit_codes ("
                Dim sVal As String = ") VALUES ("
                Dim cmdi As MySqlCommand = New MySqlCommand()
                ' Starts at column 0 so the random id chosen in SaveAdd is inserted as well.
                ' Column names and @p placeholders are built in step, giving "INSERT INTO
                ' uit_codes (id,uit_code) VALUES (@p0,@p1);".
                For i As Integer = 0 To e.Row.Table.Columns.Count - 1

                    Select Case e.Row.Table.Columns.Item(i).DataType.Name
                        Case Is = "String"
                            sGen &= e.Row.Table.Columns.Item(i).ColumnName & ","
                            sVal &= "@p" & i & ","
                            cmdi.Parameters.AddWithValue("@p" & i, e.Row.Item(i).ToString)
                        Case Is = "DateTime"
                            sGen &= e.Row.Table.Columns.Item(i).ColumnName & ","
                            sVal &= "@p" & i & ","
                            cmdi.Parameters.AddWithValue("@p" & i, CDate(e.Row.Item(i)).ToString("yyyy-MM-dd HH:mm"))
                        Case Else
                            sGen &= e.Row.Table.Columns.Item(i).ColumnName & ","
                            sVal &= "@p" & i & ","
                            cmdi.Parameters.AddWithValue("@p" & i, e.Row.Item(i))
                    End Select
                Next
                sGen = sGen.TrimEnd(",")
                sVal = sVal.TrimEnd(",")
                sGen &= sVal & ");"

                DBCon.Open()
                cmdi.CommandText = sGen
                cmdi.Connection = DBCon
                cmdi.ExecuteNonQuery()
                DBCon.Close()
            End If
        Catch ex As Exception
            frmMain.SendError("dt_RowChanged", ex)
            ' A failed command leaves the shared connection open; a failed INSERT also marks its
            ' row, so SaveAdd takes it out again and the form stays in add mode.
            If DBCon.State <> System.Data.ConnectionState.Closed Then DBCon.Close()
            ' Only an Add failure is reported back through RowError, because SaveAdd checks
            ' HasErrors after Rows.Add. A failed UPDATE is only reported and is not signalled to
            ' the caller.
            If e.Action = DataRowAction.Add Then e.Row.RowError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Runs before a row leaves dt. The DELETE is sent only in the Stergere state, so other
    ''' deletions of rows from dt leave the database untouched.
    ''' </summary>
    Private Sub dt_RowDeleting(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles dt.RowDeleting
        Try
            If statusUI = StareUI.Stergere Then
                cmdstr = "DELETE FROM uit_codes WHERE id = @id;"
                ' The id is read before deletion, since the Original values are no longer readable
                ' from the row once it has been deleted.
                Dim delId As Object = e.Row.Item(0)

                DBCon.Open()
                Dim cmds As MySqlCommand = New MySqlCommand(cmdstr, DBCon)
                cmds.Connection = DBCon
                cmds.Parameters.AddWithValue("@id", delId)
                cmds.ExecuteNonQuery()
                DBCon.Close()
                statusUI = StareUI.Normal
            End If
        Catch ex As Exception
            frmMain.SendError("dt_RowDeleting", ex)
            ' A failed DELETE closes the connection, ends the Stergere state and keeps the row.
            If DBCon.State <> System.Data.ConnectionState.Closed Then DBCon.Close()
            statusUI = StareUI.Normal
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' LockEdit True makes the fields read-only and enables the grid and Refresh, while False does
    ''' the reverse. Automat True then relocks the identity and date fields whatever LockEdit is,
    ''' and disables Delete only in the Normal state. Callers set statusUI before calling so that
    ''' the Delete button comes out right.
    ''' </summary>
    Private Sub LockControls(ByVal LockEdit As Boolean, Optional Automat As Boolean = True)
        Try
            txtAdrIncarcare.ReadOnly = LockEdit
            txtAdrDescarcare.ReadOnly = LockEdit
            txtNumeDeclarant.ReadOnly = LockEdit
            txtAdrIncarcareMoreInfo.ReadOnly = LockEdit
            txtAdrDescarcareMoreInfo.ReadOnly = LockEdit
            chkIncarcat.Enabled = Not LockEdit
            dtpDataIncarcare.Enabled = Not LockEdit
            dtpDataDescarcare.Enabled = Not LockEdit
            dtpDataIncCond.Enabled = Not LockEdit
            dtpDataDescCond.Enabled = Not LockEdit
            chkDescarcat.Enabled = Not LockEdit
            cmbTipInc.Enabled = Not LockEdit
            cmbTipDesc.Enabled = Not LockEdit
            chkDescarcat.Enabled = Not LockEdit

            cmbPDIDesc.Enabled = Not LockEdit
            cmbCatPDIDesc.Enabled = Not LockEdit
            cmbPDIInc.Enabled = Not LockEdit
            cmbCatPDIInc.Enabled = Not LockEdit

            btnRefresh.Enabled = LockEdit
            dgvUIT.Enabled = LockEdit
            ' Delete is enabled here first and only narrowed afterwards by the Automat branch, so
            ' with Automat False it stays enabled in every state.
            btnDelete.Enabled = True

            txtCUITransportator.ReadOnly = LockEdit
            txtCodUIT.ReadOnly = LockEdit
            txtNumeTransportator.ReadOnly = LockEdit
            cmbNrVeh.Enabled = Not LockEdit
            cmbNrRemorca.Enabled = Not LockEdit

            If Automat = True Then
                txtCUITransportator.ReadOnly = True
                txtCodUIT.ReadOnly = True
                txtNumeTransportator.ReadOnly = True
                cmbNrVeh.Enabled = False
                cmbNrRemorca.Enabled = False
                dtpDataIncarcare.Enabled = False
                dtpDataDescarcare.Enabled = False
                btnDelete.Enabled = IIf(statusUI = StareUI.Normal, False, True)
            End If
        Catch ex As Exception
            frmMain.SendError("LockControls", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the fields for a new entry. The loading date defaults to today, the unloading date to
    ''' three days later, and the loaded box ends up checked. The loading type gets index 1 and the
    ''' unloading type index 0, so those combos must already hold at least two items and one item,
    ''' or the exception is only reported.
    ''' </summary>
    Private Sub ClearEditControls()
        Try
            txtAdrIncarcare.Text = ""
            txtAdrDescarcare.Text = ""
            txtCondInc.Text = ""
            txtCondDesc.Text = ""
            txtNumeDeclarant.Text = ""
            txtAdrIncarcareMoreInfo.Text = ""
            txtAdrDescarcareMoreInfo.Text = ""
            chkIncarcat.Checked = False
            dtpDataIncarcare.Value = Now.Date
            dtpDataDescarcare.Value = Now.Date.AddDays(3)
            chkIncarcat.Checked = True
            cmbTipInc.SelectedIndex = 1
            chkDescarcat.Checked = False
            cmbTipDesc.SelectedIndex = 0
            dgvUIT.Text = ""
            ' The grid is disabled so that no row can be selected while a new code is being
            ' entered.
            dgvUIT.Enabled = False

            txtCUITransportator.Text = ""
            txtCodUIT.Text = ""
            txtNumeTransportator.Text = ""
            ' Index -1 clears the vehicle selection. SaveAdd reads SelectedItem, so a vehicle has
            ' to be picked again from the list rather than typed.
            cmbNrVeh.SelectedIndex = -1
            cmbNrRemorca.Text = ""

        Catch ex As Exception
            frmMain.SendError("ClearEditControls", ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Re-enables the main form's button that opens this form once the form is disposed.
    ''' </summary>
    Private Sub Me_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        'Enable btnCod UIT
        frmMain.btnAGCodeUIT.Enabled = True
    End Sub

    ''' <summary>
    ''' Refills the loading point list to match the chosen category: "&lt;Toate&gt;" lists every
    ''' point, "&lt;Nedefinit&gt;" lists points without a category, and any other entry lists points
    ''' whose category equals it exactly. The Count guard skips the event while the list is still
    ''' being built.
    ''' </summary>
    Private Sub cmbCatPDIInc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCatPDIInc.SelectedIndexChanged
        Try
            If cmbCatPDIInc.Items.Count > 1 AndAlso cmbCatPDIInc.SelectedIndex >= 0 Then
                cmbPDIInc.Items.Clear()
                'CERCURI POI
                For Each POI As GMapMarkerCircle In frmMain.POICircleOverlay.Markers
                    If cmbCatPDIInc.SelectedItem.ToString = "<Toate>" Then
                        cmbPDIInc.Items.Add(POI.Name)
                    ElseIf cmbCatPDIInc.SelectedItem.ToString = "<Nedefinit>" AndAlso String.IsNullOrEmpty(POI.Category) Then
                        'Add fara prefix
                        cmbPDIInc.Items.Add(POI.Name)
                    ElseIf POI.Category = cmbCatPDIInc.SelectedItem.ToString Then
                        cmbPDIInc.Items.Add(POI.Name)
                    End If
                Next
                'DISPLAYZONES
                For Each POI As GMapPolygonPOI In frmMain.POIPolyOverlay.Polygons
                    If cmbCatPDIInc.SelectedItem.ToString = "<Toate>" Then
                        cmbPDIInc.Items.Add(POI.Name)
                    ElseIf cmbCatPDIInc.SelectedItem.ToString = "<Nedefinit>" AndAlso String.IsNullOrEmpty(POI.Category) Then
                        'Add fara prefix
                        cmbPDIInc.Items.Add(POI.Name)
                    ElseIf POI.Category = cmbCatPDIInc.SelectedItem.ToString Then
                        cmbPDIInc.Items.Add(POI.Name)
                    End If
                Next
            End If
        Catch ex As Exception
            frmMain.SendError("cmbCatPDIInc_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same filtering as the loading handler, this time for the unloading category and
    ''' point lists.
    ''' </summary>
    Private Sub cmbCatPDIDesc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCatPDIDesc.SelectedIndexChanged
        Try
            If cmbCatPDIDesc.Items.Count > 1 AndAlso cmbCatPDIDesc.SelectedIndex >= 0 Then
                cmbPDIDesc.Items.Clear()
                'CERCURI POI
                For Each POI As GMapMarkerCircle In frmMain.POICircleOverlay.Markers
                    If cmbCatPDIDesc.SelectedItem.ToString = "<Toate>" Then
                        cmbPDIDesc.Items.Add(POI.Name)
                    ElseIf cmbCatPDIDesc.SelectedItem.ToString = "<Nedefinit>" AndAlso String.IsNullOrEmpty(POI.Category) Then
                        cmbPDIDesc.Items.Add(POI.Name)
                    ElseIf POI.Category = cmbCatPDIDesc.SelectedItem.ToString Then
                        cmbPDIDesc.Items.Add(POI.Name)
                    End If
                Next
                'DISPLAYZONES
                For Each POI As GMapPolygonPOI In frmMain.POIPolyOverlay.Polygons
                    If cmbCatPDIDesc.SelectedItem.ToString = "<Toate>" Then
                        cmbPDIDesc.Items.Add(POI.Name)
                    ElseIf cmbCatPDIDesc.SelectedItem.ToString = "<Nedefinit>" AndAlso String.IsNullOrEmpty(POI.Category) Then
                        cmbPDIDesc.Items.Add(POI.Name)
                    ElseIf POI.Category = cmbCatPDIDesc.SelectedItem.ToString Then
                        cmbPDIDesc.Items.Add(POI.Name)
                    End If
                Next
            End If
        Catch ex As Exception
            frmMain.SendError("cmbCatPDIDesc_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-evaluates whether the Add button may be used each time the code changes, but only while
    ''' editing or adding.
    ''' </summary>
    Private Sub txtCodUIT_TextChanged(sender As Object, e As EventArgs) Handles txtCodUIT.TextChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            btnAdd.Enabled = CheckAddOk()
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the code after validation by upper-casing it and removing spaces and hyphens, so
    ''' "ab-12 c" becomes "AB12C".
    ''' </summary>
    Private Sub txtCodUIT_Validated(sender As Object, e As EventArgs) Handles txtCodUIT.Validated
        txtCodUIT.Text = Replace(Replace(txtCodUIT.Text.ToUpper, " ", ""), "-", "")
    End Sub

    ''' <summary>
    ''' Same as the code box: a change to the carrier code re-evaluates CheckAddOk while editing or
    ''' adding.
    ''' </summary>
    Private Sub txtCUITransportator_TextChanged(sender As Object, e As EventArgs) Handles txtCUITransportator.TextChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            btnAdd.Enabled = CheckAddOk()
        End If
    End Sub
End Class
