' Manages terminal editing on the advanced GPS form: deleting a terminal, filling the checked IO
' list and the driving-style list, reacting to model changes, filtering keyboard input and setting
' spinner steps. Button captions act as mode flags: "&Salvare" on btnModifyTerm or btnAddTerm
' marks modify or add mode, and the form-level EditTermMode controls which IO edits are accepted.
' Terminal data is read from frmMain.MyTerminalsList, frmMain.CommonIOArray and
' frmMain.CustomIOArray. A terminal's custom entries override common ones, matched by Id when the
' list is built and by name in the value panel. After clbIO is refilled,
' clbIO_SelectedIndexChanged is called directly so the value panel and its buttons match the new
' list, and handlers with a Try block report exceptions through frmMain.SendError.
Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

    Private Sub btnDelTerm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelTerm.Click

        Try
            ' With the cancel caption, this button only aborts the current edit: the UI is reset
            ' and EditTermMode is cleared, and no terminal is touched.
            If btnDelTerm.Text = "A&nulare" Then
                ReinitUI()
                EditTermMode = False
                Exit Sub
            End If

            ' Deletion needs a selected terminal and the Shift key held during the click;
            ' otherwise the click does nothing.
            If lstTerminals.SelectedItem Is Nothing Or Not My.Computer.Keyboard.ShiftKeyDown Then Exit Sub

            Dim tId As UInt32 = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem).Id
            ' The confirmation defaults to No (Button2), so pressing Enter does not delete.
            If MessageBox.Show("Doriti sa stergeti terminalul " & lstTerminals.SelectedItem & "?", "Stergere Terminal", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            ' The request is pipe-separated (command tag, terminal Id, then 0) and ends with the
            ' `~ terminator. It is handed to frmMain.SendMessage before any local state changes.
            Dim myMessage As String = "DTR|" & tId.ToString & "|0" & "`~"
            frmMain.SendMessage(myMessage)

            ' Name and group are read from the edit boxes, and this text is what gets removed from
            ' each of frmMain's terminal combos and lists below.
            Dim tNume As Object = txtNumeTerminal.Text
            Dim tGrup As String = txtGroup.Text
            frmMain.MyTerminalsList.Remove(tId)
            frmMain.RemoveTerminalMarker(tId)
            frmMain.cmbTHTerminals.Items.Remove(tNume)
            frmMain.cmbTTerminals.Items.Remove(tNume)
            frmMain.cmbRTerminals.Items.Remove(tNume)
            frmMain.lstAGTerminals.Items.Remove(tNume)
            frmMain.clbAUVisTerm.Items.Remove(tNume)
            frmMain.lstAETerminals.Items.Remove(tNume)

            frmMain.DelGrupFromControls(tGrup)
            frmMain.lstAGTerminals.SelectedIndex = -1

            ' The local list is updated last, and ReinitUI then resets the edit controls for the
            ' now missing terminal.
            lstTerminals.Items.Remove(tNume)
            ReinitUI()

        Catch ex As Exception
            frmMain.SendError("btnDelTerm_Click", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Builds clbIO for one terminal. It keeps common IO elements whose Tip matches the terminal
    ''' and that frmMain.ComIOModel accepts for the model's bit position. It shows the terminal's
    ''' custom name when CustomIOArray has an entry with the same terminal and Id. An item is
    ''' checked when its Id appears in ExtraSave; for example, common Id 5 with a custom name for
    ''' this terminal and ExtraSave {5} appears under the custom name, checked.
    ''' </summary>
    Private Sub PopulateListIOEl(ByVal IdTerm As UInt32)

        Try
            ' BeginUpdate stops repainting while the whole list is rebuilt.
            clbIO.BeginUpdate()
            clbIO.Items.Clear()
            Dim idModelTerm As Byte = frmMain.MyTerminalsList.Item(IdTerm).IdModel
            Dim bitPosM As Byte = frmMain.TermModel.GetBitPos(idModelTerm)
            For Each ioData As CommonIOData In frmMain.CommonIOArray
                If frmMain.MyTerminalsList.Item(IdTerm).Tip <> ioData.Tip Then Continue For
                If Not frmMain.ComIOModel(ioData.ForModels, bitPosM) Then Continue For

                Dim ioNameEl As Object = ioData.Name
                If frmMain.CustomIOArray IsNot Nothing Then
                    For Each customEl As CustomIOData In frmMain.CustomIOArray
                        If customEl.IdTerm <> IdTerm Then Continue For
                        If ioData.Id <> customEl.Id Then Continue For
                        ioNameEl = customEl.Name
                        ' The first matching custom entry supplies the name.
                        Exit For
                    Next
                End If

                Dim doCheck As Boolean = False
                If frmMain.MyTerminalsList.Item(IdTerm).ExtraSave IsNot Nothing Then
                    For Each ioItem As UInt16 In frmMain.MyTerminalsList.Item(IdTerm).ExtraSave
                        If ioData.Id <> ioItem Then Continue For
                        doCheck = True
                    Next
                End If

                clbIO.Items.Add(ioNameEl, doCheck)

            Next

            clbIO.EndUpdate()
            ' Called directly so the value panel and its buttons reflect the rebuilt list and its
            ' cleared selection.
            clbIO_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            frmMain.SendError("frmAdvGPS.PopulateListIOEl", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the driving-style list from the terminal's IOStilC ids, converting each id to a
    ''' display name with frmMain.GetIOElemName. A terminal without IOStilC leaves the list empty.
    ''' </summary>
    Private Sub PopulateListIOStilC(ByVal IdTerm As UInt32)

        Try
            lstIOStillCondus.Items.Clear()
            If frmMain.MyTerminalsList.Item(IdTerm).IOStilC Is Nothing Then Exit Sub

            For Each ioDa As UInt16 In frmMain.MyTerminalsList.Item(IdTerm).IOStilC
                lstIOStillCondus.Items.Add(frmMain.GetIOElemName(ioDa, frmMain.MyTerminalsList.Item(IdTerm)))
            Next

        Catch ex As Exception
            frmMain.SendError("PopulateListIOStilC", ex)

        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the IO list when the model changes, using the first two letters of the model name
    ''' to pick the terminal type.
    ''' </summary>
    Private Sub cmbModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbModel.SelectedIndexChanged

        Try
            clbIO.Items.Clear()
            If cmbModel.SelectedItem Is Nothing Then Exit Sub

            Dim tModel As TerminalModel

            Dim nTip As TerminalsType
            ' For example, a model name starting with "EC" or "PR" maps to RT. Any other prefix
            ' leaves nTip at the enum's default value, and a name shorter than two characters
            ' throws and goes to SendError.
            Select Case cmbModel.SelectedItem.ToString.Substring(0, 2)
                Case Is = "FM"
                    nTip = TerminalsType.FM
                Case Is = "EC", "PR"
                    nTip = TerminalsType.RT
                Case Is = "GH"
                    nTip = TerminalsType.GH
            End Select
            tModel = frmMain.TermModel.Item(cmbModel.SelectedItem)

            If btnModifyTerm.Text = "&Salvare" Then

                Dim nTModel As TerminalInfoCL = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem)
                ' If the type or model differs from the stored terminal, the stored IO selection
                ' no longer applies. The list is rebuilt from common names, all unchecked, and a
                ' new TerminalInfoCL holding only Tip and IdModel goes to ComboComplete. Otherwise
                ' the stored terminal is reloaded with its custom names and checks.
                If nTModel.Tip <> nTip Or nTModel.IdModel <> tModel.Id Then
                    'schimbat tipul de terminal sau modelul
                    Dim bitP As Byte = frmMain.TermModel.GetBitPos(cmbModel.SelectedItem)
                    'get common IO in list
                    Dim nItemC As TerminalInfoCL
                    For Each ioData As CommonIOData In frmMain.CommonIOArray

                        If nTip <> ioData.Tip Then Continue For
                        If frmMain.ComIOModel(ioData.ForModels, bitP) Then
                            clbIO.Items.Add(ioData.Name, False)
                        End If
                    Next
                    nItemC = New TerminalInfoCL
                    nItemC.Tip = nTip
                    nItemC.IdModel = tModel.Id

                    clbIO_SelectedIndexChanged(Nothing, Nothing)
                    ComboComplete(nItemC)
                Else
                    PopulateListIOEl(nTModel.Id)
                    ComboComplete(nTModel)
                End If

            ElseIf btnAddTerm.Text = "&Salvare" Then


                ' In add mode there is no stored terminal, so the list is always built fresh from
                ' the common elements in the same way.
                Dim bitP As Byte = frmMain.TermModel.GetBitPos(cmbModel.SelectedItem)
                'get common IO in list
                Dim nItemC As TerminalInfoCL

                For Each ioData As CommonIOData In frmMain.CommonIOArray

                    If nTip <> ioData.Tip Then Continue For
                    If frmMain.ComIOModel(ioData.ForModels, bitP) Then
                        clbIO.Items.Add(ioData.Name, False)
                    End If
                Next

                nItemC = New TerminalInfoCL
                nItemC.Tip = nTip
                nItemC.IdModel = tModel.Id

                clbIO_SelectedIndexChanged(Nothing, Nothing)
                ComboComplete(nItemC)
            End If

        Catch ex As Exception
            frmMain.SendError("cmbModel_SelectedIndexChanged", ex)

        End Try


    End Sub
    Private Sub txtImeiTerminal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImeiTerminal.KeyPress

        Dim tmpLong As Long
        ' Control characters arrive as key codes: 22 is Ctrl+V, 3 is Ctrl+C, 24 is Ctrl+X and 8 is
        ' Backspace.
        Select Case Asc(e.KeyChar)
            Case 22
                If Not txtImeiTerminal.ReadOnly AndAlso Clipboard.ContainsText Then
                    ' A paste replaces the whole text with the parsed number, not just the
                    ' selection. For example, " 0123 " becomes "123". Text that fails to parse
                    ' leaves tmpLong at 0, and the paste is suppressed.
                    Long.TryParse(Clipboard.GetText(TextDataFormat.Text), tmpLong)
                    If tmpLong = 0 Then
                        e.Handled = True
                    Else
                        txtImeiTerminal.Text = tmpLong.ToString
                        e.Handled = True
                    End If
                End If
            Case 3
                ' Copy works even when the box is read-only, but only with a non-empty selection.
                If txtImeiTerminal.SelectionLength > 0 Then
                    Clipboard.Clear()
                    Clipboard.SetText(txtImeiTerminal.SelectedText, TextDataFormat.Text)
                End If
            Case 24
                ' Cut needs an editable box and a selection; it copies the selection and then
                ' deletes it.
                If Not txtImeiTerminal.ReadOnly AndAlso txtImeiTerminal.SelectionLength > 0 Then
                    Clipboard.Clear()
                    Clipboard.SetText(txtImeiTerminal.SelectedText, TextDataFormat.Text)
                    txtImeiTerminal.SelectedText = String.Empty
                End If
            Case Else
                ' Every other key is dropped unless it is a digit or Backspace.
                If Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 8) Then e.Handled = True 'use isDigit for any digit (all Unicode digit chars)
        End Select

    End Sub
    Private Sub txtDriverTel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDriverTel.KeyPress

        ' The same digit-and-Backspace filter as the IMEI box, without that box's clipboard
        ' handling.
        If Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 8) Then e.Handled = True 'use isDigit for any digit (all Unicode digit chars)

    End Sub
    Private Sub txtNumeTerminal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumeTerminal.LostFocus

        ' Only space characters are trimmed; tabs and other whitespace stay.
        txtNumeTerminal.Text = txtNumeTerminal.Text.Trim(" "c)

    End Sub
    Private Sub txtNumeTerminal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumeTerminal.Validating

        Try
            Dim itemNugas As String = txtNumeTerminal.Text
            Dim allOK As Boolean = True
            ' In modify mode a match on the terminal's own row is ignored, so saving without
            ' renaming passes.
            If btnModifyTerm.Text = "&Salvare" Then
                'modifying
                If lstTerminals.Items.Contains(itemNugas) And Not lstTerminals.Items.IndexOf(itemNugas) = lstTerminals.SelectedIndex Then allOK = False
            End If
            ' In add mode any existing entry with the same name is a clash.
            If btnAddTerm.Text = "&Salvare" Then
                'adding
                If lstTerminals.Items.Contains(itemNugas) Then allOK = False
            End If

            ' e.Cancel is not set, so the check only warns the user, selects the text and puts
            ' focus back in the box.
            If Not allOK Then
                MessageBox.Show("Numele terminalului exista in lista." & vbCrLf & "Va rog alegeti alt nume.", "Nume Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNumeTerminal.[Select](0, txtNumeTerminal.Text.Length)
                txtNumeTerminal.Focus()
            End If


        Catch ex As Exception
            frmMain.SendError("txtNumeTerminal_Validating", ex)
        End Try

    End Sub
    Private Sub numMinDist_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numMinDist.ValueChanged

        ' The step depends on the value after each change. For example, stepping up from 90
        ' reaches 100, the step becomes 50, and the next step gives 150. Stepping down from 150
        ' gives 100, then 50, and below 100 the step returns to 10.
        Select Case numMinDist.Value
            Case Is < 100
                numMinDist.Increment = 10
            Case Is >= 100
                numMinDist.Increment = 50

        End Select

    End Sub
    Private Sub numMinStand_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numMinStand.ValueChanged

        Select Case numMinStand.Value
            Case Is < 10
                numMinStand.Increment = 1

            Case Is >= 10
                numMinStand.Increment = 10
        End Select

    End Sub
    Private Sub numCapTank_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCapTank.ValueChanged

        Select Case numCapTank.Value
            Case Is < 100
                numCapTank.Increment = 1

            Case Is >= 100
                numCapTank.Increment = 50
        End Select

    End Sub
    Private Sub clbIO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbIO.SelectedIndexChanged

        Try
            ' Everything is blanked and disabled first, so each early exit below leaves an empty,
            ' inactive panel.
            lstCustIOValues.Items.Clear()
            btnIOModify.Enabled = False
            btnIODefault.Enabled = False
            btnDelCustIOVal.Enabled = False
            btnAddCustIOVal.Enabled = False
            txtCustIOFucntion.Text = String.Empty
            Me.txtAlarmText.Text = String.Empty

            btnCustIOFucntion.Enabled = False
            btnAlarmTextModify.Enabled = False

            If lstTerminals.SelectedIndex = -1 Then Exit Sub
            If clbIO.SelectedIndex = -1 Then Exit Sub

            Dim nItem As TerminalInfoCL = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem.ToString)
            Dim custElemFound As Boolean = False

            If frmMain.CustomIOArray IsNot Nothing Then
                ' The loop does not stop at the first match. If several custom entries for this
                ' terminal share the name, their values all accumulate and the last one's function
                ' and alarm text remain.
                For Each ioVAl As CustomIOData In frmMain.CustomIOArray
                    If ioVAl.IdTerm <> nItem.Id Then Continue For
                    If ioVAl.Name <> clbIO.SelectedItem Then Continue For
                    custElemFound = True
                    If ioVAl.Values IsNot Nothing Then
                        For Each nItemVal As IOValueName In ioVAl.Values
                            lstCustIOValues.Items.Add(nItemVal.Id & ":" & nItemVal.Name)
                        Next
                    End If

                    txtCustIOFucntion.Text = ioVAl.FunctionText
                    Me.txtAlarmText.Text = ioVAl.AlarmText
                Next
            End If


            ' Without a custom entry, values come from the common element with the same terminal
            ' type and name; common elements provide no function or alarm text.
            If Not custElemFound Then
                'daca nu exista celement custom cauta in elem Common
                For Each ioVAl As CommonIOData In frmMain.CommonIOArray
                    If ioVAl.Tip <> nItem.Tip Then Continue For
                    If clbIO.SelectedItem <> ioVAl.Name Then Continue For
                    If ioVAl.Values Is Nothing Then Continue For
                    For Each nItemVal As IOValueName In ioVAl.Values
                        lstCustIOValues.Items.Add(nItemVal.Id & ":" & nItemVal.Name)
                    Next

                Next
            End If

            ' Outside edit mode the panel only displays values and every button stays disabled.
            If Not EditTermMode Then Exit Sub

            ' Custom value editing is enabled only when the element already has a custom entry and
            ' the add button still shows its normal caption, meaning no terminal is being added.
            If custElemFound AndAlso btnAddTerm.Text = "&Adauga" Then
                btnAddCustIOVal.Enabled = True
                btnIODefault.Enabled = True
                btnCustIOFucntion.Enabled = True
                btnAlarmTextModify.Enabled = True
            Else
                btnAddCustIOVal.Enabled = False
                btnIODefault.Enabled = False
                btnCustIOFucntion.Enabled = False
                btnAlarmTextModify.Enabled = False
            End If

            If clbIO.SelectedIndex > -1 AndAlso btnAddTerm.Text = "&Adauga" Then btnIOModify.Enabled = True Else btnIOModify.Enabled = False

        Catch ex As Exception
            frmMain.SendError("clbIO_SelectedIndexChanged", ex)

        End Try

    End Sub
    Private Sub clbIO_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbIO.ItemCheck

        Try
            ' While not editing, a click on the focused list is reverted by restoring the current
            ' state. Changes made while the list does not have focus go through.
            If Not EditTermMode AndAlso clbIO.Focused Then e.NewValue = e.CurrentValue
            If e.NewValue = CheckState.Unchecked AndAlso btnModifyTerm.Text = "&Salvare" Then
                'are cerinta sa se salveze default
                Dim nItem As TerminalInfoCL = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem)
                frmMain.GetIOElemId(clbIO.SelectedItem, nItem)
                'caut sa fie pe una dintre pozitiile speciale
                Dim nElem As String = clbIO.Items.Item(e.Index).ToString
                ' An element used in any of the special selectors (engine run, odometer, fuel
                ' level, total fuel, total hours) or in the driving-style list cannot be unchecked
                ' in modify mode; it is forced back to checked.
                If cmbEngineRunIO.SelectedItem = nElem OrElse cmbOdometruIO.SelectedItem = nElem OrElse cmbFuelLevelIO.SelectedItem = nElem OrElse cmbTotalFuelIO.SelectedItem = nElem OrElse cmbTotalHoursIO.SelectedItem = nElem OrElse lstIOStillCondus.Items.Contains(nElem) Then
                    e.NewValue = CheckState.Checked
                End If
            End If

        Catch ex As Exception
            frmMain.SendError("clbIO_ItemCheck", ex)
        End Try

    End Sub
    ''' <summary>
    ''' In modify mode a double-click adds the clicked element to the driving-style list and checks
    ''' it, so it counts as a saved element.
    ''' </summary>
    Private Sub clbIO_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles clbIO.MouseDoubleClick

        If btnModifyTerm.Text <> "&Salvare" Then Exit Sub
        Dim clBox As CheckedListBox = TryCast(sender, CheckedListBox)

        ' IndexFromPoint returns -1 when the point is not on an item. The result is kept in the
        ' form-level itemIndex.
        itemIndex = clBox.IndexFromPoint(e.X, e.Y)
        ' This handler adds only while the list has fewer than six entries and skips elements
        ' already in the list.
        If itemIndex >= 0 AndAlso Not lstIOStillCondus.Items.Contains(clbIO.Items.Item(itemIndex).ToString) AndAlso lstIOStillCondus.Items.Count < 6 Then  'numaram de la 0
            lstIOStillCondus.Items.Add(clBox.Items.Item(itemIndex))
            clbIO.SetItemCheckState(itemIndex, CheckState.Checked)
        End If


    End Sub
    Private Sub lstIOStillCondus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstIOStillCondus.DoubleClick

        ' Double-clicking an entry removes it, but only in EditTermMode; the element's check in
        ' clbIO is left unchanged.
        If EditTermMode AndAlso lstIOStillCondus.SelectedIndex >= 0 Then lstIOStillCondus.Items.RemoveAt(lstIOStillCondus.SelectedIndex)

    End Sub
End Class
