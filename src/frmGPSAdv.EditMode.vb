Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaves add or edit mode: the captions that double as mode flags are restored, the fields go
    ''' back to read-only, and the list is rebuilt for the chosen group or filter with nothing selected.
    ''' </summary>
    Private Sub ReinitUI()
        btnAddTerm.Text = "&Adauga"
        btnModifyTerm.Text = "&Modifica"
        btnDelTerm.Text = "Sterge"
        btnAddTerm.Enabled = True
        EditTermMode = False

        txtNumeTerminal.ReadOnly = True
        txtImeiTerminal.ReadOnly = True
        txtNrVagon.ReadOnly = True
        txtDriverName.ReadOnly = True
        txtDriverTel.ReadOnly = True
        txtModel.Visible = True
        cmbModel.Visible = False
        txtGroup.Visible = True
        cmbGroup.Visible = False

        For Each ctrl As Control In New Control() {cmbEngineRunIO, cmbOdometruIO, cmbFuelLevelIO, cmbTotalFuelIO, cmbTotalHoursIO,
                                                   numMinDist, numMinStand, numIndCorOdo, numIndCorRefuel, numIndCorTotalFuel,
                                                   numNrValMediere, numNrValNorm, numPragIgnoraDif, numCapTank, numConsumMediu,
                                                   cmbTipNorma, chkRedirectData, cmbDislocare}
            ctrl.Enabled = False
        Next

        lstTerminals.Enabled = True
        cmbShowGroup.Enabled = True
        txtFiltru.Enabled = True
        If String.IsNullOrEmpty(txtFiltru.Text) Then cmbShowGroup_SelectedIndexChanged(Nothing, Nothing) Else tmrRepBucket_Tick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Offers "&lt;Nu se foloseste&gt;" and the IO elements now listed in clbIO for each IO role,
    ''' and selects the terminal's current element for each (index 0 when it has none).
    ''' </summary>
    Private Sub ComboComplete(ByVal Terminal As TerminalInfoCL)
        Dim Roluri() As ComboBox = {cmbEngineRunIO, cmbOdometruIO, cmbFuelLevelIO, cmbTotalFuelIO, cmbTotalHoursIO}
        Dim IdIO() As UInt16 = {Terminal.EngineRun, Terminal.Odometru, Terminal.FuelLevel, Terminal.TotalFuel, Terminal.TotalHours}
        For i As Integer = 0 To Roluri.Length - 1
            Roluri(i).Items.Clear()
            Roluri(i).Items.Add("<Nu se foloseste>")
            For Each ioName As Object In clbIO.Items
                Roluri(i).Items.Add(ioName)
            Next
            If IdIO(i) <> 0 Then Roluri(i).SelectedItem = frmMain.GetIOElemName(IdIO(i), Terminal)
            If Roluri(i).SelectedIndex = -1 Then Roluri(i).SelectedIndex = 0
        Next
    End Sub

    Private Function VerificaDislocare(ByVal IdTerminal As UInt32) As String
        Return frmMain.VerificaDislocare(IdTerminal)
    End Function

    ''' <summary>
    ''' A terminal has at most one dislocation base. frmMain.ListaDislocari is kept as the DLB
    ''' messages build it, and the server is told with ADL (set) or DDL (remove).
    ''' </summary>
    Private Sub AdaugaDislocare(ByVal IdTerminal As UInt32, ByVal Baza As String)
        If VerificaDislocare(IdTerminal) = Baza Then Exit Sub
        frmMain.SendMessage("ADL|" & IdTerminal & "|" & Baza & "`~")
        If frmMain.ListaDislocari Is Nothing Then frmMain.ListaDislocari = New List(Of TerminalDislocat)
        frmMain.ListaDislocari.RemoveAll(Function(d) d.Id_terminal = IdTerminal)
        frmMain.ListaDislocari.Add(New TerminalDislocat With {.Id_terminal = IdTerminal, .BazadeDislocare = Baza})
    End Sub

    Private Sub StergeDislocare(ByVal IdTerminal As UInt32)
        If String.IsNullOrEmpty(VerificaDislocare(IdTerminal)) Then Exit Sub
        frmMain.SendMessage("DDL|" & IdTerminal & "`~")
        frmMain.ListaDislocari.RemoveAll(Function(d) d.Id_terminal = IdTerminal)
    End Sub

    ''' <summary>
    ''' The captions are the mode flags; EditTermMode is set only after the role combos are filled.
    ''' </summary>
    Private Function ModEditare() As Boolean
        Return btnAddTerm.Text = "&Salvare" OrElse btnModifyTerm.Text = "&Salvare"
    End Function

    ''' <summary>
    ''' The fuel-level calibration fields count only when a fuel-level element is chosen, and can
    ''' be changed only while adding or editing. Sender and e are not read.
    ''' </summary>
    Private Sub cmbFuelLevelIO_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFuelLevelIO.SelectedIndexChanged
        Dim Activ As Boolean = ModEditare() AndAlso cmbFuelLevelIO.SelectedIndex > 0
        numIndCorRefuel.Enabled = Activ
        numNrValMediere.Enabled = Activ
        numNrValNorm.Enabled = Activ
        numPragIgnoraDif.Enabled = Activ
    End Sub

    Private Sub cmbTotalFuelIO_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTotalFuelIO.SelectedIndexChanged
        numIndCorTotalFuel.Enabled = ModEditare() AndAlso cmbTotalFuelIO.SelectedIndex > 0
    End Sub

    ''' <summary>
    ''' As on the main form: no consumption means no norm type, and a consumption with no type is
    ''' per km (the first entry).
    ''' </summary>
    Private Sub numConsumMediu_ValueChanged(sender As Object, e As EventArgs) Handles numConsumMediu.ValueChanged
        If Not ModEditare() Then Exit Sub
        cmbTipNorma.Enabled = numConsumMediu.Value > 0
        If numConsumMediu.Value = 0 Then
            cmbTipNorma.SelectedIndex = -1
        ElseIf cmbTipNorma.SelectedIndex = -1 Then
            cmbTipNorma.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Redirecting sends the terminal's data on to another receiver, so a tick by the user asks
    ''' first. Changes made in code are not asked about.
    ''' </summary>
    Private Sub chkRedirectData_CheckedChanged(sender As Object, e As EventArgs) Handles chkRedirectData.CheckedChanged
        If chkRedirectData.Checked AndAlso chkRedirectData.Focused AndAlso
           MessageBox.Show("Doriti redirectionarea datelor terminalului " & txtNumeTerminal.Text & "?", "Redirectionare Date",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            chkRedirectData.Checked = False
        End If
    End Sub
End Class
