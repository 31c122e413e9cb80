' Fills the form's terminal list from the shared terminal collection and shows the chosen
' terminal's settings in the detail controls. Two paths rebuild the list: choosing a group in the
' group combo, or typing in the filter box, which only enables a timer that does the rebuild on
' its next tick. After each rebuild the selection handler is called directly so the detail panel
' matches the new list, and the count label shows visible over total terminals. Every handler
' catches its own exceptions and passes them to the main form's error reporter with its own name.
Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

    Private Sub cmbShowGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShowGroup.SelectedIndexChanged
        Try
            lstTerminals.BeginUpdate()
            lstTerminals.Items.Clear()
            For Each item As TerminalInfoCL In frmMain.MyTerminalsList
                ' An item is kept when its group equals the selected group, or when the "<Toate>"
                ' entry is selected, which keeps every terminal.
                If item.Group = cmbShowGroup.SelectedItem Or cmbShowGroup.SelectedItem = "<Toate>" Then lstTerminals.Items.Add(item.Name)
            Next
            lstTerminals.EndUpdate()
            ' Clearing the items leaves nothing selected, so calling the handler with Nothing
            ' arguments resets the detail panel and disables the modify and delete buttons; the
            ' handler never reads sender or e.
            lstTerminals_SelectedIndexChanged(Nothing, Nothing)
            ' Shows visible count over total, for example "Terminale:3/10" when three of ten
            ' terminals are in the group.
            lblTerminalsNo.Text = "Terminale:" & lstTerminals.Items.Count & "/" & frmMain.MyTerminalsList.Count
        Catch ex As Exception
            frmMain.SendError("cmbShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub lstTerminals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTerminals.SelectedIndexChanged
        Try
            If lstTerminals.SelectedIndex > -1 Then
                ' The list holds only names, so the terminal is looked up in the shared collection
                ' by the selected item's text.
                Dim _TermInfo As TerminalInfoCL = frmMain.MyTerminalsList(lstTerminals.SelectedItem.ToString)

                btnModifyTerm.Enabled = True
                btnDelTerm.Enabled = True

                txtNumeTerminal.Text = _TermInfo.Name
                txtImeiTerminal.Text = _TermInfo.Imei
                txtModel.Text = frmMain.TermModel(_TermInfo.IdModel).Model
                txtNrVagon.Text = _TermInfo.NrVagon
                txtDriverName.Text = _TermInfo.DriverName
                txtDriverTel.Text = _TermInfo.DriverTel
                txtGroup.Text = _TermInfo.Group
                numMinDist.Value = _TermInfo.MinDistance
                numMinStand.Value = _TermInfo.MinStand

                ''calibration
                numIndCorOdo.Value = _TermInfo.IndCorOdo
                numIndCorRefuel.Value = _TermInfo.IndCorRefuel
                numIndCorTotalFuel.Value = _TermInfo.IndCorTotalFuel
                numNrValMediere.Value = _TermInfo.NrValMedie
                numNrValNorm.Value = _TermInfo.NrValNorm
                numCapTank.Value = _TermInfo.CapTank
                numConsumMediu.Value = _TermInfo.ConsumMediuNorm
                ' TipNorma is stored one-based while the combo index is zero-based: a TipNorma of
                ' 1 selects the first entry.
                cmbTipNorma.SelectedIndex = _TermInfo.TipNorma - 1
                numPragIgnoraDif.Value = _TermInfo.PragIgnoraDif

                chkRedirectData.Checked = _TermInfo.RedirectData
                PopulateListIOEl(_TermInfo.Id)
                PopulateListIOStilC(_TermInfo.Id)

                ''Verificam daca este sau nu in dislocare
                If Not String.IsNullOrEmpty(VerificaDislocare(_TermInfo.Id)) Then
                    cmbDislocare.SelectedItem = VerificaDislocare(_TermInfo.Id)
                Else
                    cmbDislocare.SelectedIndex = -1
                End If

                ''IO
                cmbEngineRunIO.Items.Clear()
                cmbOdometruIO.Items.Clear()
                cmbFuelLevelIO.Items.Clear()
                cmbTotalFuelIO.Items.Clear()
                cmbTotalHoursIO.Items.Clear()

                cmbEngineRunIO.Items.Add(IIf(_TermInfo.EngineRun = 0, "<Nu se foloseste>", frmMain.GetIOElemName(_TermInfo.EngineRun, _TermInfo)))
                cmbOdometruIO.Items.Add(IIf(_TermInfo.Odometru = 0, "<Nu se foloseste>", frmMain.GetIOElemName(_TermInfo.Odometru, _TermInfo)))
                cmbFuelLevelIO.Items.Add(IIf(_TermInfo.FuelLevel = 0, "<Nu se foloseste>", frmMain.GetIOElemName(_TermInfo.FuelLevel, _TermInfo)))
                cmbTotalFuelIO.Items.Add(IIf(_TermInfo.TotalFuel = 0, "<Nu se foloseste>", frmMain.GetIOElemName(_TermInfo.TotalFuel, _TermInfo)))
                cmbTotalHoursIO.Items.Add(IIf(_TermInfo.TotalHours = 0, "<Nu se foloseste>", frmMain.GetIOElemName(_TermInfo.TotalHours, _TermInfo)))

                ' Index 0 is valid here because each combo was just given its single entry.
                cmbEngineRunIO.SelectedIndex = 0
                cmbOdometruIO.SelectedIndex = 0
                cmbFuelLevelIO.SelectedIndex = 0
                cmbTotalFuelIO.SelectedIndex = 0
                cmbTotalHoursIO.SelectedIndex = 0
            Else
                ''Nu a fost selectat nici un terminal. Goleste casutele
                txtNumeTerminal.Text = String.Empty
                txtImeiTerminal.Text = String.Empty
                txtModel.Text = String.Empty
                txtGroup.Text = String.Empty
                txtNrVagon.Text = String.Empty
                txtDriverName.Text = String.Empty
                txtDriverTel.Text = String.Empty
                numMinDist.Value = 0
                numMinStand.Value = 0
                numIndCorOdo.Value = 0
                numIndCorRefuel.Value = 0
                numIndCorTotalFuel.Value = 0
                numNrValMediere.Value = 1
                numNrValNorm.Value = 1
                numCapTank.Value = 0
                numConsumMediu.Value = 0
                cmbTipNorma.SelectedIndex = -1
                numPragIgnoraDif.Value = 0
                clbIO.Items.Clear()

                btnDelTerm.Enabled = False
                btnModifyTerm.Enabled = False

                ''IO
                cmbEngineRunIO.Items.Clear()
                cmbOdometruIO.Items.Clear()
                cmbFuelLevelIO.Items.Clear()
                cmbTotalFuelIO.Items.Clear()
                cmbTotalHoursIO.Items.Clear()

                cmbEngineRunIO.Enabled = False
                cmbOdometruIO.Enabled = False
                cmbFuelLevelIO.Enabled = False
                cmbTotalFuelIO.Enabled = False
                cmbTotalHoursIO.Enabled = False
                chkRedirectData.Enabled = False
                chkRedirectData.Checked = False

                cmbDislocare.Enabled = False
            End If
        Catch ex As Exception
            frmMain.SendError("lstTerminals_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub txtFiltru_TextChanged(sender As Object, e As EventArgs) Handles txtFiltru.TextChanged
        ' Only turns the timer on; the list is rebuilt on its next Tick, so keystrokes typed
        ' before it fires produce one rebuild.
        tmrRepBucket.Enabled = True
    End Sub

    Private Sub txtFiltru_GotFocus(sender As Object, e As EventArgs) Handles txtFiltru.GotFocus
        ' Selecting the whole text on focus lets the next typed text replace the old filter.
        txtFiltru.SelectAll()
    End Sub
    Private Sub tmrRepBucket_Tick(sender As Object, e As EventArgs) Handles tmrRepBucket.Tick
        Try
            ' The timer is turned off first so each burst of typing gives one rebuild per Tick.
            tmrRepBucket.Enabled = False
            ' An empty filter lists every terminal regardless of the group combo, re-enables that
            ' combo and unchecks the case-sensitive box.
            If String.IsNullOrEmpty(txtFiltru.Text) Then
                lstTerminals.BeginUpdate()
                lstTerminals.Items.Clear()
                For Each item As TerminalInfoCL In frmMain.MyTerminalsList
                    lstTerminals.Items.Add(item.Name)
                Next
                lstTerminals.EndUpdate()
                lstTerminals_SelectedIndexChanged(Nothing, Nothing)
                lblTerminalsNo.Text = "Terminale:" & lstTerminals.Items.Count & "/" & frmMain.MyTerminalsList.Count
                cmbShowGroup.Enabled = True
                chkDifMaj.Checked = False
            Else
                Dim NumeFiltru As String = txtFiltru.Text
                ' A filter of exactly 15 characters is taken as an IMEI and matched exactly; any
                ' other length matches as a substring of the name.
                If NumeFiltru.Length <> 15 Then
                    ' When chkDifMaj is unchecked, both filter and name are lowercased and
                    ' stripped of hyphens: filter "AB-12" becomes "ab12", which matches a name
                    ' "Ab-123" because "ab123" contains it.
                    If chkDifMaj.Checked = False Then NumeFiltru = txtFiltru.Text.ToLower
                    ' The group combo is disabled because the name filter searches all terminals,
                    ' not one group.
                    cmbShowGroup.Enabled = False
                    lstTerminals.BeginUpdate()
                    lstTerminals.Items.Clear()
                    For Each item As TerminalInfoCL In frmMain.MyTerminalsList
                        If chkDifMaj.Checked = False Then
                            Dim temp As String = item.Name.ToLower.Replace("-", "")
                            NumeFiltru = NumeFiltru.Replace("-", "")
                            If temp.Contains(NumeFiltru) Then lstTerminals.Items.Add(item.Name)
                        Else
                            ' With chkDifMaj checked, the filter is compared as typed, keeping
                            ' case and hyphens.
                            If item.Name.Contains(NumeFiltru) Then lstTerminals.Items.Add(item.Name)
                        End If
                    Next
                    lstTerminals.EndUpdate()
                Else
                    lstTerminals.BeginUpdate()
                    lstTerminals.Items.Clear()
                    For Each item As TerminalInfoCL In frmMain.MyTerminalsList
                        ' The IMEI comparison is exact, so case and hyphens in the filter are not
                        ' changed on this path.
                        If item.Imei = NumeFiltru Then lstTerminals.Items.Add(item.Name)
                    Next
                    lstTerminals.EndUpdate()
                End If
                ' As after a group change, the detail panel is refreshed for the now-unselected
                ' list and the count label updated.
                lstTerminals_SelectedIndexChanged(Nothing, Nothing)
                lblTerminalsNo.Text = "Terminale:" & lstTerminals.Items.Count & "/" & frmMain.MyTerminalsList.Count
            End If
        Catch ex As Exception
            frmMain.SendError("tmrRepBucket_Tick", ex)
        End Try
    End Sub
End Class
