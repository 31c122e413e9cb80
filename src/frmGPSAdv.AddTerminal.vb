' Handles the add-terminal button as a two-step action driven by the button's own caption. The
' first click either launches an external terminal program found next to the application or puts
' the form into entry mode, with placeholder texts, default numeric settings and IO combos reset.
' The second click validates the entries and builds a TerminalInfoCL from the controls. It then
' adds the IO IDs required for the terminal type and sends the record to frmMain.SendMessage as
' one pipe-separated string. Any exception in either step goes to frmMain.SendError and is not
' rethrown.
Imports System.Globalization

Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caption of btnAddTerm is the only state that tells the two clicks apart, so any code
    ''' that changes that text also changes what the next click does.
    ''' </summary>
    Private Sub btnAddTerm_Click(sender As System.Object, e As EventArgs) Handles btnAddTerm.Click
        Try
            If btnAddTerm.Text = "&Adauga" Then
                ' If an external "Terminal Nou.exe" sits in the application folder, it is started
                ' and the form stays as it is; the in-form entry mode is used only when that file
                ' is missing.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & "Terminal Nou.exe") Then
                    Process.Start(My.Application.Info.DirectoryPath & "\" & "Terminal Nou.exe")
                Else
                    ' Switching the caption routes the next click to the save branch, and
                    ' btnDelTerm is re-captioned and enabled to serve as the way out of entry
                    ' mode.
                    btnAddTerm.Text = "&Salvare"
                    btnDelTerm.Text = "A&nulare"
                    btnDelTerm.Enabled = True
                    btnModifyTerm.Enabled = False

                    ' The group filter, terminal list and text filter are locked so the selection
                    ' cannot change while a new terminal is being typed in.
                    cmbShowGroup.Enabled = False
                    lstTerminals.Enabled = False
                    txtFiltru.Enabled = False

                    ' These placeholder texts are exactly what the save branch rejects, so leaving
                    ' either one unchanged blocks the save.
                    txtNumeTerminal.Text = "Numele Aici"
                    txtNumeTerminal.ReadOnly = False
                    txtNumeTerminal.Focus()

                    txtImeiTerminal.Text = "Imei Aici"
                    txtImeiTerminal.ReadOnly = False

                    txtModel.Visible = False
                    cmbModel.SelectedIndex = -1
                    ' The model-change handler is called directly because assigning -1 raises
                    ' SelectedIndexChanged only when the index actually changes, and the handler
                    ' must run for the cleared model either way.
                    cmbModel_SelectedIndexChanged(Nothing, Nothing)
                    cmbModel.Visible = True

                    ' Each IO role combo ends up holding only "<Nu se foloseste>" at index 0, so a
                    ' new terminal starts with every role set to that entry.
                    cmbEngineRunIO.Items.Clear()
                    cmbOdometruIO.Items.Clear()
                    cmbFuelLevelIO.Items.Clear()
                    cmbTotalFuelIO.Items.Clear()
                    cmbTotalHoursIO.Items.Clear()

                    cmbEngineRunIO.Items.Add("<Nu se foloseste>")
                    cmbOdometruIO.Items.Add("<Nu se foloseste>")
                    cmbFuelLevelIO.Items.Add("<Nu se foloseste>")
                    cmbTotalFuelIO.Items.Add("<Nu se foloseste>")
                    cmbTotalHoursIO.Items.Add("<Nu se foloseste>")

                    cmbEngineRunIO.SelectedIndex = 0
                    cmbOdometruIO.SelectedIndex = 0
                    cmbFuelLevelIO.SelectedIndex = 0
                    cmbTotalFuelIO.SelectedIndex = 0
                    cmbTotalHoursIO.SelectedIndex = 0

                    txtGroup.Visible = False
                    ' The group index is shifted by one against the filter combo. For example,
                    ' filter index 3 selects group item 2, and filter index 0 gives -1, which
                    ' leaves no group selected.
                    cmbGroup.SelectedIndex = cmbShowGroup.SelectedIndex - 1
                    cmbGroup.Visible = True

                    txtNrVagon.Text = String.Empty
                    txtNrVagon.ReadOnly = False

                    txtDriverName.Text = String.Empty
                    txtDriverName.ReadOnly = False

                    txtDriverTel.Text = String.Empty
                    txtDriverTel.ReadOnly = False

                    cmbEngineRunIO.Enabled = True
                    cmbOdometruIO.Enabled = True
                    cmbFuelLevelIO.Enabled = True
                    cmbTotalFuelIO.Enabled = True
                    cmbTotalHoursIO.Enabled = True

                    ' These are the starting values offered for a new terminal; the save branch
                    ' reads them back from the controls.
                    numMinDist.Value = 100
                    numMinDist.Enabled = True

                    numMinStand.Value = 3
                    numMinStand.Enabled = True

                    numIndCorOdo.Value = 1.5D
                    numIndCorOdo.Enabled = True

                    numIndCorRefuel.Value = 0
                    numIndCorTotalFuel.Value = 0

                    numCapTank.Value = 1
                    numConsumMediu.Value = 0
                    numConsumMediu.Enabled = True
                    cmbTipNorma.SelectedIndex = -1
                    cmbTipNorma.Enabled = True
                    numCapTank.Enabled = True
                    numNrValMediere.Value = 3
                    numNrValNorm.Value = 25
                    numPragIgnoraDif.Value = 120

                    lstIOStillCondus.Items.Clear()

                    ' Data redirection and the dislocation choice stay disabled and cleared while
                    ' a terminal is being added.
                    chkRedirectData.Enabled = False
                    chkRedirectData.Checked = False
                    cmbDislocare.Enabled = False
                    cmbDislocare.SelectedIndex = -1

                    ' EditTermMode tells other code on the form that an entry is in progress.
                    EditTermMode = True
                End If
            ElseIf btnAddTerm.Text = "&Salvare" Then
                ' Saving requires a name and an IMEI that are neither empty nor the placeholder
                ' text, plus a selected model with non-empty text.
                If String.IsNullOrEmpty(txtNumeTerminal.Text) Or txtNumeTerminal.Text = "Numele Aici" Or String.IsNullOrEmpty(txtImeiTerminal.Text) Or txtImeiTerminal.Text = "Imei Aici" Or (cmbModel.SelectedItem Is Nothing OrElse String.IsNullOrEmpty(cmbModel.SelectedItem.ToString)) Then
                    Dim result As MsgBoxResult = MessageBox.Show("Numele, imei si tipul sunt obligatorii.", "Adaugare Terminal", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' Retry leaves the form in entry mode with the typed values kept, while Cancel
                    ' resets the form through ReinitUI and abandons the new terminal.
                    If result = MsgBoxResult.Retry Then
                        Exit Sub
                    ElseIf result = MsgBoxResult.Cancel Then
                        ReinitUI()
                        Exit Sub
                    End If
                End If

                Dim newTerm As New TerminalInfoCL
                ' A non-numeric IMEI makes CLng throw, which lands in the Catch block, so nothing
                ' is sent and the form stays in entry mode.
                newTerm.Imei = CLng(txtImeiTerminal.Text)
                newTerm.Name = txtNumeTerminal.Text

                ' The terminal type comes from the first two characters of the model text. "FM"
                ' maps to FM, "EC" or "PR" map to RT, and "GH" maps to GH. Any other prefix leaves
                ' Tip at its default value.
                Select Case cmbModel.SelectedItem.ToString.Substring(0, 2)
                    Case "FM"
                        newTerm.Tip = TerminalsType.FM
                    Case "EC", "PR"
                        newTerm.Tip = TerminalsType.RT
                    Case "GH"
                        newTerm.Tip = TerminalsType.GH
                End Select
                ' The model ID is looked up in frmMain.TermModel using the selected combo item as
                ' the key.
                newTerm.IdModel = frmMain.TermModel.Item(cmbModel.SelectedItem).Id

                ' IoCount and lCount2 always equal the current lengths of ExtraSave and IOStilC,
                ' so each ReDim Preserve below grows an array by exactly one slot at the end.
                Dim IoCount As Byte = 0
                Dim lCount2 As Byte = 0

                Dim IOTemp As UShort
                ' Only the checked IO entries become ExtraSave IDs. newTerm is passed to
                ' GetIOElemId after Tip and IdModel are already set.
                For Each item In clbIO.CheckedItems
                    IOTemp = frmMain.GetIOElemId(item.ToString, newTerm)
                    ReDim Preserve newTerm.ExtraSave(IoCount)
                    newTerm.ExtraSave(IoCount) = IOTemp
                    IoCount += 1
                Next

                ' Every entry in lstIOStillCondus is stored, not just selected ones, and they keep
                ' their list order.
                For Each item In lstIOStillCondus.Items
                    IOTemp = frmMain.GetIOElemId(item.ToString, newTerm)
                    ReDim Preserve newTerm.IOStilC(lCount2)
                    newTerm.IOStilC(lCount2) = IOTemp
                    lCount2 += 1
                Next

                newTerm.Group = cmbGroup.Text
                newTerm.NrVagon = txtNrVagon.Text
                newTerm.DriverName = txtDriverName.Text
                newTerm.DriverTel = txtDriverTel.Text

                newTerm.MinDistance = Convert.ToUInt16(numMinDist.Value)
                newTerm.MinStand = Convert.ToByte(numMinStand.Value)

                ' Each role combo's selected item is turned into an IO ID by the same lookup that
                ' is used for the checked list.
                newTerm.EngineRun = frmMain.GetIOElemId(cmbEngineRunIO.SelectedItem, newTerm)
                newTerm.Odometru = frmMain.GetIOElemId(cmbOdometruIO.SelectedItem, newTerm)
                newTerm.FuelLevel = frmMain.GetIOElemId(cmbFuelLevelIO.SelectedItem, newTerm)
                newTerm.TotalFuel = frmMain.GetIOElemId(cmbTotalFuelIO.SelectedItem, newTerm)
                newTerm.TotalHours = frmMain.GetIOElemId(cmbTotalHoursIO.SelectedItem, newTerm)

                newTerm.IndCorOdo = Convert.ToSingle(numIndCorOdo.Value)
                newTerm.IndCorRefuel = Convert.ToSingle(numIndCorRefuel.Value)
                newTerm.IndCorTotalFuel = Convert.ToSingle(numIndCorTotalFuel.Value)

                newTerm.NrValMedie = Convert.ToByte(numNrValMediere.Value)
                newTerm.NrValNorm = Convert.ToByte(numNrValNorm.Value)
                newTerm.CapTank = Convert.ToUInt16(numCapTank.Value)
                newTerm.ConsumMediuNorm = Convert.ToSingle(numConsumMediu.Value)
                ' The norm type is stored one-based. No selection (-1) gives 0, and the first item
                ' gives 1.
                newTerm.TipNorma = cmbTipNorma.SelectedIndex + 1
                newTerm.PragIgnoraDif = Convert.ToUInt16(numPragIgnoraDif.Value)

                'Add Mandatory Parameters

                If newTerm.Tip = TerminalsType.FM Then
                    ' For FM terminals, one set of flags records which fixed IDs are already in
                    ' ExtraSave, and a second set records whether each IO role ID is there.
                    Dim HasIgnition As Boolean = False
                    Dim HasExt As Boolean = False
                    Dim HasGSM As Boolean = False
                    Dim HasPwr As Boolean = False
                    Dim HasTrental As Boolean = False
                    Dim HasTrental2 As Boolean = False

                    Dim HasEngineRun As Boolean = False
                    Dim HasOdo As Boolean = False
                    Dim HasFuelLvl As Boolean = False
                    Dim HasTotalFuel As Boolean = False
                    Dim HasTotalHours As Boolean = False

                    ' The first scan marks which of the fixed IDs 1, 66, 199, 240, 258 and 259 the
                    ' user already checked.
                    If newTerm.ExtraSave IsNot Nothing Then
                        For i As Byte = 0 To CByte(newTerm.ExtraSave.Length - 1)
                            If newTerm.ExtraSave(i) = 1 Then
                                HasIgnition = True
                            End If
                            If newTerm.ExtraSave(i) = 66 Then
                                HasExt = True
                            End If
                            If newTerm.ExtraSave(i) = 199 Then
                                HasGSM = True
                            End If
                            If newTerm.ExtraSave(i) = 240 Then
                                HasPwr = True
                            End If
                            If newTerm.ExtraSave(i) = 258 Then
                                HasTrental = True
                            End If
                            If newTerm.ExtraSave(i) = 259 Then
                                HasTrental2 = True
                            End If
                        Next
                    End If

                    ' Each fixed ID that is missing is appended, so every FM terminal saves all
                    ' six of them. For example, a checked list of {66} grows to 66, 1, 199, 240,
                    ' 258, 259.
                    If HasIgnition = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 1
                        IoCount += 1
                    End If

                    If HasExt = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 66
                        IoCount += 1
                    End If

                    If HasGSM = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 199
                        IoCount += 1
                    End If

                    If HasPwr = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 240
                        IoCount += 1
                    End If

                    If HasTrental = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 258
                        IoCount += 1
                    End If

                    If HasTrental2 = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 259
                        IoCount += 1
                    End If

                    ' This second scan runs after the fixed IDs have been added, so a role ID that
                    ' equals one of them is found and not appended again.
                    If newTerm.ExtraSave IsNot Nothing Then
                        For i As Byte = 0 To CByte(newTerm.ExtraSave.Length - 1)
                            If newTerm.ExtraSave(i) = newTerm.EngineRun Then
                                HasEngineRun = True
                            End If
                            If newTerm.ExtraSave(i) = newTerm.Odometru Then
                                HasOdo = True
                            End If
                            If newTerm.ExtraSave(i) = newTerm.FuelLevel Then
                                HasFuelLvl = True
                            End If
                            If newTerm.ExtraSave(i) = newTerm.TotalFuel Then
                                HasTotalFuel = True
                            End If
                            If newTerm.ExtraSave(i) = newTerm.TotalHours Then
                                HasTotalHours = True
                            End If
                        Next
                    End If

                    ' A role whose ID is 0 is never appended; otherwise the role's ID is added if
                    ' the user did not check it.
                    If HasEngineRun = False And newTerm.EngineRun <> 0 Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = newTerm.EngineRun
                        IoCount += 1
                    End If

                    If HasOdo = False And newTerm.Odometru <> 0 Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = newTerm.Odometru
                        IoCount += 1
                    End If

                    If HasFuelLvl = False And newTerm.FuelLevel <> 0 Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = newTerm.FuelLevel
                        IoCount += 1
                    End If

                    If HasTotalFuel = False And newTerm.TotalFuel <> 0 Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = newTerm.TotalFuel
                        IoCount += 1
                    End If

                    If HasTotalHours = False And newTerm.TotalHours <> 0 Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = newTerm.TotalHours
                        IoCount += 1
                    End If
                End If

                If newTerm.Tip = TerminalsType.RT Then
                    ' RT terminals get their own fixed set, 5, 29, 77, 173, 258 and 259, added the
                    ' same way, but their role IDs are not merged in. GH terminals get no
                    ' additions at all.
                    Dim HasAlimentare As Boolean = False
                    Dim HasBat As Boolean = False
                    Dim HasPrindere As Boolean = False
                    Dim HasCntrInc As Boolean = False
                    Dim HasTrental2 As Boolean = False
                    Dim HasTrental3 As Boolean = False

                    If newTerm.ExtraSave IsNot Nothing Then
                        For i As Byte = 0 To CByte(newTerm.ExtraSave.Length - 1)
                            If newTerm.ExtraSave(i) = 5 Then
                                HasAlimentare = True
                            End If
                            If newTerm.ExtraSave(i) = 29 Then
                                HasBat = True
                            End If
                            If newTerm.ExtraSave(i) = 77 Then
                                HasPrindere = True
                            End If
                            If newTerm.ExtraSave(i) = 173 Then
                                HasCntrInc = True
                            End If
                            If newTerm.ExtraSave(i) = 258 Then
                                HasTrental2 = True
                            End If
                            If newTerm.ExtraSave(i) = 259 Then
                                HasTrental3 = True
                            End If
                        Next
                    End If

                    If HasAlimentare = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 5
                        IoCount += 1
                    End If

                    If HasBat = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 29
                        IoCount += 1
                    End If

                    If HasPrindere = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 77
                        IoCount += 1
                    End If

                    If HasCntrInc = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 173
                        IoCount += 1
                    End If

                    If HasTrental2 = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 258
                        IoCount += 1
                    End If

                    If HasTrental3 = False Then
                        ReDim Preserve newTerm.ExtraSave(IoCount)
                        newTerm.ExtraSave(IoCount) = 259
                        IoCount += 1
                    End If
                End If

                ' ExtraSave is sorted before it is joined. For example, {240, 1, 66} becomes
                ' "1;66;240". TrimEnd removes the trailing separator, and with no IDs the field
                ' stays an empty string.
                Dim sParams As String = String.Empty
                If newTerm.ExtraSave IsNot Nothing Then
                    Array.Sort(newTerm.ExtraSave)

                    For i As Byte = 0 To CByte(newTerm.ExtraSave.Length - 1)
                        sParams = sParams & newTerm.ExtraSave(i) & ";"
                    Next
                    sParams = sParams.TrimEnd(";")
                End If

                Dim sIOs As String = String.Empty
                ' IOStilC is joined in list order without sorting, using the same separator.
                If newTerm.IOStilC IsNot Nothing Then
                    For i As Byte = 0 To CByte(newTerm.IOStilC.Length - 1)
                        sIOs = sIOs & newTerm.IOStilC(i) & ";"
                    Next
                    sIOs = sIOs.TrimEnd(";")
                End If

                ' A group name typed into the combo that is not already listed is added here and
                ' passed to frmMain.AddGrupToControls, so other controls see it as well.
                If cmbGroup.Text <> String.Empty AndAlso Not cmbGroup.Items.Contains(cmbGroup.Text) Then
                    cmbGroup.Items.Add(cmbGroup.Text)
                    frmMain.AddGrupToControls(cmbGroup.Text)
                End If

                ' An empty culture name yields the invariant culture, so the decimal values always
                ' use a period. For example, 1.5 is sent as "1.50" with F2, and consumption uses
                ' one decimal with F1.
                Dim cultInfo As CultureInfo = CultureInfo.CreateSpecificCulture("")
                ' The field order in this "NTA" message is fixed by the receiver. The type is sent
                ' as its enum name, empty IO lists are sent as empty fields, and "`~" ends the
                ' message.
                frmMain.SendMessage("NTA|" & newTerm.Imei & "|" & newTerm.Name & "|" & newTerm.Tip.ToString & "|" & newTerm.IdModel & "|" & sParams & "|" & newTerm.Group & "|" & newTerm.DriverName & "|" & newTerm.DriverTel & "|" & newTerm.MinDistance & "|" & newTerm.MinStand & "|" & newTerm.EngineRun & "|" & newTerm.Odometru & "|" & newTerm.IndCorOdo.ToString("F2", cultInfo) & "|" & newTerm.FuelLevel & "|" & newTerm.IndCorRefuel.ToString("F2", cultInfo) & "|" & newTerm.TotalFuel & "|" & newTerm.IndCorTotalFuel.ToString("F2", cultInfo) & "|" & newTerm.TotalHours & "|" & newTerm.PragIgnoraDif & "|" & newTerm.NrValMedie & "|" & newTerm.NrValNorm & "|" & newTerm.CapTank & "|" & newTerm.ConsumMediuNorm.ToString("F1", cultInfo) & "|" & newTerm.TipNorma & "|" & sIOs & "|" & newTerm.NrVagon & "|" & newTerm.TipVehicul & "`~")

                ' After the form is reset, the new terminal is selected only if its name already
                ' appears in the terminal list.
                ReinitUI()
                If lstTerminals.Items.Contains(newTerm.Name) Then
                    lstTerminals.SelectedItem = newTerm.Name
                End If
            End If
        Catch ex As Exception
            ' Errors from either branch are reported under this handler's name.
            frmMain.SendError("btnAddTerm_Click", ex)
        End Try
    End Sub

End Class
