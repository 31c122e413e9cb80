' Edits and saves one terminal record from the advanced GPS form through a single button whose
' caption acts as its state. The first click unlocks the detail controls and fills the combos from
' the terminal selected in lstTerminals. The second click validates the fields and copies them
' into the shared TerminalInfoCL held by frmMain.MyTerminalsList. It then builds the IO id list to
' keep, sends an "MTA" message through frmMain.SendMessage and refreshes the lists and map
' markers. ReinitUI ends the edit on both save and cancel.
Imports System.ComponentModel
Imports System.Globalization

Imports Microsoft.VisualBasic
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports BSE.Windows.Forms

Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

    ''' <summary>
    ''' The caption is the only state this handler reads to choose between entering edit mode and
    ''' saving, so the two caption strings must stay in step with ReinitUI. The "&amp;" marks the
    ''' keyboard access letter.
    ''' </summary>
    Private Sub btnModifyTerm_Click(sender As System.Object, e As System.EventArgs) Handles btnModifyTerm.Click
        Try
            Dim term As TerminalInfoCL
            ' Entering edit mode swaps the read-only text boxes for combos and locks the terminal
            ' list, filter and group selector, so the selected terminal cannot change until the
            ' edit ends.
            If btnModifyTerm.Text = "&Modifica" Then
                btnModifyTerm.Text = "&Salvare"
                btnDelTerm.Text = "A&nulare"

                btnDelTerm.Enabled = True
                btnAddTerm.Enabled = False
                cmbShowGroup.Enabled = False

                lstTerminals.Enabled = False

                txtNumeTerminal.ReadOnly = False
                txtNumeTerminal.Focus()
                txtImeiTerminal.ReadOnly = False
                txtFiltru.Enabled = False

                txtModel.Visible = False
                ' The combos are set from the text the read-only boxes showed, so they open on the
                ' terminal's current model and group.
                cmbModel.SelectedItem = txtModel.Text
                cmbModel.Visible = True

                cmbGroup.SelectedItem = txtGroup.Text
                txtGroup.Visible = False
                cmbGroup.Visible = True

                txtNrVagon.ReadOnly = False
                txtDriverName.ReadOnly = False
                txtDriverTel.ReadOnly = False
                cmbEngineRunIO.Enabled = True
                cmbOdometruIO.Enabled = True
                cmbFuelLevelIO.Enabled = True
                cmbTotalFuelIO.Enabled = True
                cmbTotalHoursIO.Enabled = True

                numMinDist.Enabled = True
                numMinStand.Enabled = True
                numIndCorOdo.Enabled = True
                numConsumMediu.Enabled = True
                cmbTipNorma.Enabled = True
                chkRedirectData.Enabled = True
                numCapTank.Enabled = True

                txtNumeTerminal.Focus()
                ' The terminal is looked up by the display name selected in lstTerminals, so the
                ' list text must match the key used in MyTerminalsList.
                term = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem)
                PopulateListIOEl(term.Id)

                ComboComplete(term)
                ' These handlers are called directly with Nothing arguments so that controls
                ' depending on the fuel selections refresh for the newly loaded terminal.
                cmbFuelLevelIO_SelectedIndexChanged(Nothing, Nothing)
                cmbTotalFuelIO_SelectedIndexChanged(Nothing, Nothing)

                cmbDislocare.Enabled = True

                ' A terminal with no dislocation value gets index -1, which leaves the combo
                ' empty; on save an empty combo removes the dislocation.
                If Not String.IsNullOrEmpty(VerificaDislocare(term.Id)) = True Then
                    cmbDislocare.SelectedItem = VerificaDislocare(term.Id)
                Else
                    cmbDislocare.SelectedIndex = -1
                End If

                ' EditTermMode stays True until ReinitUI runs, including when Retry leaves the
                ' handler early.
                EditTermMode = True
            ElseIf btnModifyTerm.Text = "&Salvare" Then

                ' The placeholder texts count as empty. Retry leaves edit mode active so the user
                ' can correct the fields, while Cancel discards the edit through ReinitUI.
                If String.IsNullOrEmpty(txtNumeTerminal.Text) Or txtNumeTerminal.Text = "Numele Aici" Or String.IsNullOrEmpty(txtImeiTerminal.Text) Or txtImeiTerminal.Text = "Imei Aici" Or String.IsNullOrEmpty(cmbModel.SelectedItem.ToString) Then
                    Dim errBox As MsgBoxResult = MessageBox.Show("Numele, imei si tipul sunt obligatorii.", "Adaugare Terminal", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    If errBox = MsgBoxResult.Retry Then Exit Sub
                    If errBox = MsgBoxResult.Cancel Then
                        ReinitUI()
                        Exit Sub
                    End If
                End If

                ' itm is the object stored in the shared list, so the assignments below change it
                ' directly, before the message is sent or Modify is called.
                Dim itm As TerminalInfoCL = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem)
                ' CLng throws on a non-numeric IMEI; the Catch reports it and the form stays in
                ' edit mode.
                itm.Imei = CLng(txtImeiTerminal.Text)
                itm.Name = txtNumeTerminal.Text

                ' Only the first two characters of the model name choose the type. For example, a
                ' name starting with "PR" gives RT, and an unlisted prefix leaves Tip as it was.
                Select Case cmbModel.SelectedItem.ToString.Substring(0, 2)
                    Case "FM"
                        itm.Tip = TerminalsType.FM
                    Case "EC", "PR"
                        itm.Tip = TerminalsType.RT
                    Case "GH"
                        itm.Tip = TerminalsType.GH
                End Select

                ' TermModel is keyed by the model name shown in the combo, which gives the numeric
                ' model id.
                itm.IdModel = frmMain.TermModel.Item(cmbModel.SelectedItem).Id
                itm.Group = cmbGroup.Text

                itm.NrVagon = txtNrVagon.Text
                itm.DriverName = txtDriverName.Text
                itm.DriverTel = txtDriverTel.Text
                itm.MinDistance = numMinDist.Value
                itm.MinStand = numMinStand.Value

                ' GetIOElemId turns each combo's IO name into the numeric id stored on the
                ' terminal.
                itm.EngineRun = frmMain.GetIOElemId(cmbEngineRunIO.SelectedItem, itm)
                itm.Odometru = frmMain.GetIOElemId(cmbOdometruIO.SelectedItem, itm)
                itm.FuelLevel = frmMain.GetIOElemId(cmbFuelLevelIO.SelectedItem, itm)
                itm.TotalFuel = frmMain.GetIOElemId(cmbTotalFuelIO.SelectedItem, itm)
                itm.TotalHours = frmMain.GetIOElemId(cmbTotalHoursIO.SelectedItem, itm)

                itm.IndCorOdo = numIndCorOdo.Value
                itm.IndCorRefuel = numIndCorRefuel.Value
                itm.IndCorTotalFuel = numIndCorTotalFuel.Value
                itm.NrValMedie = numNrValMediere.Value
                itm.NrValNorm = numNrValNorm.Value
                itm.CapTank = numCapTank.Value
                itm.ConsumMediuNorm = numConsumMediu.Value
                ' The stored norm type is one-based: index 0 becomes 1, and no selection (-1)
                ' becomes 0.
                itm.TipNorma = cmbTipNorma.SelectedIndex + 1
                itm.PragIgnoraDif = numPragIgnoraDif.Value
                ' IOStilC is cleared so it is rebuilt only from lstIOStillCondus. With an empty
                ' list it stays Nothing and is sent as an empty field.
                itm.IOStilC = Nothing
                itm.RedirectData = chkRedirectData.Checked

                Dim i As UInt16
                Dim Cnt As Byte = 0

                Dim cHasEngineRun, cHasOdometru, cHasFuelLevel, cHasTotalFuel, cHasTotalHours As Boolean
                Dim cHas1RotatIOs, cHas66RotatIOs, cHas199RotatIOs, cHas240RotatIOs, cHas258RotatIOs, cHas259RotatIOs As Boolean

                ' Each checked IO grows ExtraSave by one slot through ReDim Preserve. Cnt is the
                ' next free index, and every later append reuses it.
                For Each io As Object In clbIO.CheckedItems
                    i = frmMain.GetIOElemId(io.ToString, itm)
                    ReDim Preserve itm.ExtraSave(Cnt)
                    itm.ExtraSave(Cnt) = i
                    Cnt += 1
                Next

                Dim Cntz As Byte = 0

                For Each strItm In lstIOStillCondus.Items
                    i = frmMain.GetIOElemId(strItm.ToString, itm)
                    ReDim Preserve itm.IOStilC(Cntz)
                    itm.IOStilC(Cntz) = i
                    Cntz += 1
                Next

                ' FM terminals always keep six fixed IO ids. Each one missing after the user's
                ' choices is appended once, so no id is added twice.
                If itm.Tip = TerminalsType.FM Then
                    If Not itm.ExtraSave Is Nothing Then
                        For Jj As Byte = 0 To itm.ExtraSave.Length - 1 Step 1
                            If itm.ExtraSave(Jj) = 1 Then cHas1RotatIOs = True
                            If itm.ExtraSave(Jj) = 66 Then cHas66RotatIOs = True
                            If itm.ExtraSave(Jj) = 199 Then cHas199RotatIOs = True
                            If itm.ExtraSave(Jj) = 240 Then cHas240RotatIOs = True
                            If itm.ExtraSave(Jj) = 258 Then cHas258RotatIOs = True
                            If itm.ExtraSave(Jj) = 259 Then cHas259RotatIOs = True
                        Next
                    End If

                    If cHas1RotatIOs = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 1
                        Cnt += 1
                    End If

                    If cHas66RotatIOs = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 66
                        Cnt += 1
                    End If

                    If cHas199RotatIOs = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 199
                        Cnt += 1
                    End If

                    If cHas240RotatIOs = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 240
                        Cnt += 1
                    End If

                    If cHas258RotatIOs = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 258
                        Cnt += 1
                    End If

                    If cHas259RotatIOs = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 259
                        Cnt += 1
                    End If

                    ' The five configured IO roles are then appended if they are not already
                    ' present. Because False becomes 0 and True becomes -1 in the bitwise And, an
                    ' id is appended only when it is absent and nonzero.
                    For Yy As Byte = 0 To itm.ExtraSave.Length - 1 Step 1
                        If itm.ExtraSave(Yy) = itm.EngineRun Then cHasEngineRun = True
                        If itm.ExtraSave(Yy) = itm.Odometru Then cHasOdometru = True
                        If itm.ExtraSave(Yy) = itm.FuelLevel Then cHasFuelLevel = True
                        If itm.ExtraSave(Yy) = itm.TotalFuel Then cHasTotalFuel = True
                        If itm.ExtraSave(Yy) = itm.TotalHours Then cHasTotalHours = True
                    Next

                    If (cHasEngineRun = False And itm.EngineRun) Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = itm.EngineRun
                        Cnt += 1
                    End If
                    If (cHasOdometru = False And itm.Odometru) Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = itm.Odometru
                        Cnt += 1
                    End If
                    If (cHasFuelLevel = False And itm.FuelLevel) Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = itm.FuelLevel
                        Cnt += 1
                    End If
                    If (cHasTotalFuel = False And itm.TotalFuel) Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = itm.TotalFuel
                        Cnt += 1
                    End If
                    If (cHasTotalHours = False And itm.TotalHours) Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = itm.TotalHours
                        Cnt += 1
                    End If
                End If

                ' RT terminals get their own fixed set of six ids, added the same way. GH
                ' terminals get no ids added.
                If itm.Tip = TerminalsType.RT Then
                    Dim cIOEngS, cIODriveS, cIOStopS, cIOServiceS, cIORotat258S, cIORotat259S As Boolean
                    If Not itm.ExtraSave Is Nothing Then
                        For Jj As Byte = 0 To itm.ExtraSave.Length - 1 Step 1
                            If itm.ExtraSave(Jj) = 5 Then cIOEngS = True
                            If itm.ExtraSave(Jj) = 29 Then cIODriveS = True
                            If itm.ExtraSave(Jj) = 77 Then cIOStopS = True
                            If itm.ExtraSave(Jj) = 173 Then cIOServiceS = True
                            If itm.ExtraSave(Jj) = 258 Then cIORotat258S = True
                            If itm.ExtraSave(Jj) = 259 Then cIORotat259S = True
                        Next
                    End If

                    If cIOEngS = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 5
                        Cnt += 1
                    End If

                    If cIODriveS = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 29
                        Cnt += 1
                    End If

                    If cIOStopS = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 77
                        Cnt += 1
                    End If

                    If cIOServiceS = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 173
                        Cnt += 1
                    End If

                    If cIORotat258S = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 258
                        Cnt += 1
                    End If

                    If cIORotat259S = False Then
                        ReDim Preserve itm.ExtraSave(Cnt)
                        itm.ExtraSave(Cnt) = 259
                        Cnt += 1
                    End If
                End If

                Dim SaveIO As String = String.Empty
                If itm.ExtraSave IsNot Nothing Then
                    ' The ids are sorted ascending and joined with ";", so {258, 1, 66} becomes
                    ' "1;66;258". With no ids the field stays empty.
                    Array.Sort(itm.ExtraSave)
                    For Jk As Byte = 0 To itm.ExtraSave.Length - 1 Step 1
                        SaveIO += itm.ExtraSave(Jk) & ";"
                    Next
                    SaveIO = SaveIO.TrimEnd(";")
                End If

                Dim StillCondusSave As String = String.Empty
                If Not itm.IOStilC Is Nothing Then
                    ' The IO list for this field keeps the order of lstIOStillCondus and is not
                    ' sorted.
                    For Jk As Byte = 0 To itm.IOStilC.Length - 1 Step 1
                        StillCondusSave += itm.IOStilC(Jk) & ";"
                    Next
                    StillCondusSave = StillCondusSave.TrimEnd(";")
                End If

                ' A group typed into cmbGroup that is not listed yet is added to both local combos
                ' and to frmMain's controls; an empty group is never added.
                If Not cmbGroup.Items.Contains(cmbGroup.Text) Then
                    If Not String.IsNullOrEmpty(cmbGroup.Text) Then
                        cmbGroup.Items.Add(cmbGroup.Text)
                        cmbShowGroup.Items.Add(cmbGroup.Text)
                        frmMain.AddGrupToControls(cmbGroup.Text)
                    End If
                End If

                ' An empty culture name gives the invariant culture, so the "F2" and "F1" fields
                ' always use a dot: 1.5 is sent as "1.50" and "1.5".
                Dim fr As Globalization.CultureInfo = CultureInfo.CreateSpecificCulture("")

                ' The message is positional: "MTA", then the fields in this exact order separated
                ' by "|", then "`~" at the end. Adding, removing or reordering a field shifts
                ' every field after it.
                frmMain.SendMessage("MTA|" & itm.Id & "|" & itm.Imei & "|" & itm.Name & "|" & itm.Tip.ToString &
                                                  "|" & itm.IdModel & "|" & SaveIO & "|" & itm.Group &
                                                  "|" & itm.DriverName & "|" & itm.DriverTel & "|" & itm.MinDistance & "|" & itm.MinStand &
                                                  "|" & itm.EngineRun & "|" & itm.Odometru & "|" & itm.IndCorOdo.ToString("F2", fr) &
                                                  "|" & itm.FuelLevel & "|" & itm.IndCorRefuel.ToString("F2", fr) & "|" & itm.TotalFuel &
                                                  "|" & itm.IndCorTotalFuel.ToString("F2", fr) & "|" & itm.TotalHours & "|" & itm.PragIgnoraDif &
                                                  "|" & itm.NrValMedie & "|" & itm.NrValNorm &
                                                  "|" & itm.CapTank & "|" & itm.ConsumMediuNorm.ToString("F1", fr) & "|" & itm.TipNorma &
                                                  "|" & StillCondusSave & "|" & itm.RedirectData & "|" & itm.NrVagon & "|" & itm.TipVehicul & "`~")

                ' A selected dislocation is saved for the terminal, and an empty selection deletes
                ' any existing one.
                If cmbDislocare.SelectedItem IsNot Nothing Then
                    AdaugaDislocare(itm.Id, cmbDislocare.SelectedItem)
                Else
                    StergeDislocare(itm.Id)
                End If

                ' Modify runs after the message is built, so the shared list holds the same values
                ' that were sent.
                frmMain.MyTerminalsList.Modify(itm)

                ' Renaming uses lstTerminals.SelectedItem, which still holds the old name. The old
                ' entry must be removed from frmMain's list before it is removed from
                ' lstTerminals, because that removal clears the selection.
                If itm.Name <> lstTerminals.SelectedItem Then
                    frmMain.lstAGTerminals.Items.Remove(lstTerminals.SelectedItem)
                    frmMain.lstAGTerminals.Items.Add(itm.Name)
                    lstTerminals.Items.Remove(lstTerminals.SelectedItem)
                    lstTerminals.Items.Add(itm.Name)
                    ' The group filters on frmMain are run again so their lists show the new name.
                    frmMain.cmbTHShowGroup_SelectedIndexChanged(Nothing, Nothing)
                    frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                    frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
                    frmMain.cmbAUShowGroup_SelectedIndexChanged(Nothing, Nothing)
                    frmMain.cmbAEShowGroup_SelectedIndexChanged(Nothing, Nothing)
                    ' Map markers are matched by terminal id, so only the tooltips of this
                    ' terminal's markers change.
                    For Each marker As MarkerTerminal In frmMain.TerminalsOverlay.Markers
                        If marker.IdTerminal = itm.Id Then
                            marker.ToolTipText = itm.Name
                        End If
                    Next
                End If

                ' Redirecting terminals get orange markers. When the option is off, this handler
                ' does not reset any color.
                If itm.RedirectData Then
                    For Each marker As MarkerTerminal In frmMain.TerminalsOverlay.Markers
                        If marker.IdTerminal = itm.Id Then
                            marker.FillBrushColor = Color.Orange
                        End If
                    Next
                End If

                ' ReinitUI restores the read-only layout, and the renamed or unchanged terminal is
                ' then selected again if it is in the list.
                ReinitUI()

                If lstTerminals.Items.Contains(itm.Name) Then lstTerminals.SelectedItem = itm.Name
            End If
        Catch ex As Exception
            ' Any failure in either branch, including the IMEI conversion, is reported through
            ' frmMain.SendError under this handler's name, and the UI stays in whatever state it
            ' had reached.
            frmMain.SendError("btnModifyTerm_Click", ex)
        End Try
    End Sub

End Class
