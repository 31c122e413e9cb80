' Handles the advanced options dialog. Apply copies each control's value into the main form's
' settings and into some of its controls, then calls two main form routines so they run with the
' new values. Accept runs the same Apply path and closes with OK, Cancel closes without copying,
' and every close re-enables the main form's button. Four interval combo boxes are parsed in their
' Validating handlers into short codes kept in tmp fields, which Apply reads later. The other
' handlers keep dependent controls enabled or cleared to match their parent checkbox or radio
' button, and fill in a port for known login servers.
Imports System.ComponentModel
Partial Public Class frmAdvOpt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Apply writes straight into the main form's live settings with no rollback, so anything
    ''' applied here stays in effect even if the dialog is later closed with Cancel. Accept calls
    ''' this with Nothing arguments, and neither argument is read.
    ''' </summary>
    Private Sub btnOAplly_Click(sender As System.Object, e As System.EventArgs) Handles btnOAplly.Click
        With frmMain
            .Server = cmbOCLoginServer.Text
            .Port = txtOCPort.Text
            .RemeberPass = chkOCRemeberPass.Checked
            .Autologin = chkOCAutoLogin.Checked
            ' Login and SaveSettings read the panel Optiuni controls, so they get the four values too.
            .cmbOLoginServer.Text = .Server
            .txtOPort.Text = txtOCPort.Text
            .chkORemeberPass.Checked = .RemeberPass
            .chkOAutoLogin.Checked = .Autologin
            .AutoUpdate = chkOCAutoUpdate.Checked
            .ShowAlerts = chkCShowAlert.Checked
            .MinZoom = numOAMinZoom.Value
            .AlarmCenterMap = chkOAAlarmCenterMap.Checked
            .AlarmPlaySound = chkOAAlarmPlaySound.Checked
            .ShowBlueMarkers = chkOAShowBlueMarker.Checked
            .ShowBlueMarkersLimit = numOAShowBlueMarkersLimit.Value
            .ShowBlueList = chkOAShowBlueList.Checked
            .SavPinPos = chkOASavePinPos.Checked
            ' Post code visibility is written to the main form's checkbox rather than to a
            ' property, so that checkbox is the only place the value lands.
            .chkOShowPostCode.Checked = chkOAShowPC.Checked
            ' Each colour combo item's text is turned into a colour by its known colour name, so
            ' the item texts must match .NET colour names such as Red or Blue.
            .PCTextColor = Color.FromName(cmbOATextColorPC.SelectedItem.ToString)
            .GeneralPCTextSize = numOATextSizePC.Value
            .PCTextAlfa = trbOATextAlphaPC.Value

            ' These tmp values hold the last combo text that passed its Validating handler,
            ' already converted to a code such as 7D or 3M. A combo whose text was never validated
            ' leaves its tmp value as it was.
            .MaxRouteInterval = tmpMaxRouteInterval
            .DefHistoryInterval = tmpDefHistoryInterval
            .RouteWidth = numOTLineSizeRoute.Value
            .CalcDistRouteWidth = numOTLineSizeCalcDist.Value
            .CalcDistRouteColour = Color.FromName(cmbOTLineColorCalcDist.SelectedItem.ToString)
            .CreateRouteWidth = numOTLineSizeCreateRoute.Value
            .CreateRouteColour = Color.FromName(cmbOTLineColorCreateRoute.SelectedItem.ToString)
            ' The selected item text is matched to a VehicleType member name with case ignored, so
            ' "car" and "Car" give the same member.
            .TipVehiculCalculTraseu = [Enum].Parse(GetType(VehicleType), cmbOTTypeVehicle.SelectedItem, True)

            .MaxReportInterval = tmpMaxReportInterval
            .DefReportInterval = tmpDefReportInterval
            .MinSpeedToIgnore = numORSpeedMaxToIgnore.Value
            .AssumeLastPosition = chkORAssumeLastPos.Checked
            .ShowOdoIndexFP = chkORShowIndexOdoFP.Checked
            .ShowDifOdoRFP = chkORShowDifIndexOdoFP.Checked
            .ShowOdoIndexFAZ = chkORShowIndexOdoFAZ.Checked
            .CalcPayTF = chkORCalcPayTF.Checked
            .CalcNightProg = chkORCalcNightHour.Checked
            .PrintReportTitle = chkORPrintReportTitle.Checked

            .RepTFInclSpeed = chkORRepTFInclSpeed.Checked
            .RepTFOreLucrateCalc = rbtORTOreLucrate.Checked

            ' Only the time of day is kept from each picker. When the end is earlier than the
            ' start, the window crosses midnight: 22:00 to 06:00 gives 24h - 22h + 6h = 8h. Equal
            ' times give a zero duration, not 24 hours.
            .OraStartNightProg = dtpOROraStartProgNight.Value.TimeOfDay
            .OraEndNightProg = dtpOROraEndProgNight.Value.TimeOfDay
            If .OraEndNightProg < .OraStartNightProg Then
                .DurataNightProg = New TimeSpan(24, 0, 0) - .OraStartNightProg + .OraEndNightProg
            Else
                .DurataNightProg = .OraEndNightProg - .OraStartNightProg
            End If

            .POILineWidth = numOPPOILineSize.Value
            .POIColor = Color.FromName(cmbOPPOILineColor.SelectedItem.ToString)
            .POITransparency = trbOPPOIAlpha.Value
            .POIToEditLineWidth = numOPPOIEditLineSize.Value
            .POIToEditLineColor = Color.FromName(cmbOPPOIEditLineColor.SelectedItem.ToString)
            .ShowPOIonMap = chkOPShowPOIonMap.Checked
            .chkOShowPOIonMap.Checked = .ShowPOIonMap
            .FillPOI = chkOPFillPOI.Checked
            .chkOFillPOI.Checked = .FillPOI
            .POICalcArea = chkOPShowArea.Checked
            .POIAreaUM = cmbOPPOIUMArea.Text.ToString

            .InPDIMinSpeed = numODMinSpeedInPDI.Value
            .InPDIMinPoz = numODNrPozInPDI.Value
            .AutoIncDay = chkODAutoIncDay.Checked
            .Print1Day1Page = chkODPrint1Day1Page.Checked
            .HeaderDN = chkODShowAntetDrumuri.Checked
            .TextConfirm = chkODShowTextConfirm.Checked
            .RDAvgSpeed = chkODShowAvgSpeedRD.Checked
            .TimpDecimalDefault = chkODTimpDecimalDefault.Checked
            .ShowPozKm = chkODShowPozKm.Checked
            .PozKmMinZom = numODMinZoomShowPozKm.Value
            .PozKmTextSize = numODTextSize.Value
            .PozKmTextAlfa = trbODTextAlpha.Value
            ' These are separate checks, not an either-or chain. If no version radio button is
            ' checked, AlgorithmVer keeps its previous value.
            If rbtODVer1.Checked Then .AlgorithmVer = 1
            If rbtODVer2.Checked Then .AlgorithmVer = 2
            If rbtODVer3.Checked Then .AlgorithmVer = 3
            .TimeLimitAlgorithm = numODTimeLimit.Value
            .AutoCombineTrips = chkODCombinareDirect.Checked
            .CombineTripsinDB = chkODShowCombinareCursaDB.Checked
            .ShowSQLCmd = chkODShowSQLCmd.Checked


            .ShowDistWorkHour = chkDistNotWorkTime.Checked
            ' The list is emptied rather than replaced, and it is created only when a day is
            ' checked. If it was Nothing and no day is checked, it stays Nothing. If it already
            ' existed, it ends up empty.
            If .WorkHours IsNot Nothing Then .WorkHours.Clear()
            ' pl is declared without New, so the code relies on ProgLucru being a value type. Each
            ' Add then stores that day's values, and reusing pl for the next day leaves earlier
            ' entries unchanged.
            Dim pl As frmMain.ProgLucru
            If chkPLLuni.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Luni
                ' Subtracting the date part from the picker value leaves a TimeSpan for the time
                ' of day, so 08:30 on any date gives 8h30m.
                pl.OraStart = dtpPLLuniH0.Value - dtpPLLuniH0.Value.Date
                pl.OraSfarsit = dtpPLLuniH1.Value - dtpPLLuniH1.Value.Date
                .WorkHours.Add(pl)
            End If
            If chkPLMarti.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Marti
                pl.OraStart = dtpPLMartiH0.Value - dtpPLMartiH0.Value.Date
                pl.OraSfarsit = dtpPLMartiH1.Value - dtpPLMartiH1.Value.Date
                .WorkHours.Add(pl)
            End If
            If chkPLMiercuri.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Miercuri
                pl.OraStart = dtpPLMiercuriH0.Value - dtpPLMiercuriH0.Value.Date
                pl.OraSfarsit = dtpPLMiercuriH1.Value - dtpPLMiercuriH1.Value.Date
                .WorkHours.Add(pl)
            End If
            If chkPLJoi.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Joi
                pl.OraStart = dtpPLJoiH0.Value - dtpPLJoiH0.Value.Date
                pl.OraSfarsit = dtpPLJoiH1.Value - dtpPLJoiH1.Value.Date
                .WorkHours.Add(pl)
            End If
            If chkPLVineri.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Vineri
                pl.OraStart = dtpPLVineriH0.Value - dtpPLVineriH0.Value.Date
                pl.OraSfarsit = dtpPLVineriH1.Value - dtpPLVineriH1.Value.Date
                .WorkHours.Add(pl)
            End If
            If chkPLSambata.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Sambata
                pl.OraStart = dtpPLSambataH0.Value - dtpPLSambataH0.Value.Date
                pl.OraSfarsit = dtpPLSambataH1.Value - dtpPLSambataH1.Value.Date
                .WorkHours.Add(pl)
            End If
            If chkPlDuminica.Checked Then
                If .WorkHours Is Nothing Then .WorkHours = New List(Of frmMain.ProgLucru)
                pl.Zi = frmMain.ZileleSaptamanii.Duminica
                pl.OraStart = dtpPLDuminicaH0.Value - dtpPLDuminicaH0.Value.Date
                pl.OraSfarsit = dtpPLDuminicaH1.Value - dtpPLDuminicaH1.Value.Date
                .WorkHours.Add(pl)
            End If

            ' These two calls come after every assignment so that they work from the newly applied
            ' settings.
            .PozKmProcess()
            .UpdatePOITollTipText()
        End With
    End Sub
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles btnOAccept.Click
        ' Apply runs before DialogResult is set, so an exception while copying values stops the
        ' dialog from closing with OK.
        btnOAplly_Click(Nothing, Nothing)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Nothing is copied back here, but values already sent with the Apply button are not undone.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles btnOCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' This runs on every close path, including Accept, Cancel and the window's close box, so the
    ''' main form's button is always re-enabled.
    ''' </summary>
    Private Sub frmAdvOpt_Closed(sender As Object, e As EventArgs) Handles Me.FormClosed
        frmMain.btnOOptiuniAvansate.Enabled = True
    End Sub
    ''' <summary>
    ''' The text is lowercased, the unit word is removed, a unit letter is added and spaces are
    ''' stripped. For example, "7 Zile" becomes "7 D" and then "7D", while "3 luni" becomes "3M".
    ''' </summary>
    Private Sub cmbOTMaxInt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbOTMaxInt.Validating
        If cmbOTMaxInt.Text.ToLower.Contains("zile") Then
            tmpMaxRouteInterval = (cmbOTMaxInt.Text.ToLower.Replace("zile", "") & "D").Replace(" ", "")
        ElseIf cmbOTMaxInt.Text.ToLower.Contains("zi") Then
            tmpMaxRouteInterval = (cmbOTMaxInt.Text.ToLower.Replace("zi", "") & "D").Replace(" ", "")
        ElseIf cmbOTMaxInt.Text.ToLower.Contains("luna") Then
            tmpMaxRouteInterval = (cmbOTMaxInt.Text.ToLower.Replace("luna", "") & "M").Replace(" ", "")
        ElseIf cmbOTMaxInt.Text.ToLower.Contains("luni") Then
            tmpMaxRouteInterval = (cmbOTMaxInt.Text.ToLower.Replace("luni", "") & "M").Replace(" ", "")
        Else
            ' Cancelling the validation keeps focus in the combo box and keeps the old tmp value.
            ' Selecting all the text lets the user type over it at once.
            e.Cancel = True
            cmbOTMaxInt.Select(0, cmbOTMaxInt.Text.Length)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same parsing rules as the route maximum interval combo, but stores into the
    ''' default history interval.
    ''' </summary>
    Private Sub cmbOTDefInt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbOTDefInt.Validating
        If cmbOTDefInt.Text.ToLower.Contains("zile") Then
            tmpDefHistoryInterval = (cmbOTDefInt.Text.ToLower.Replace("zile", "") & "D").Replace(" ", "")
        ElseIf cmbOTDefInt.Text.ToLower.Contains("zi") Then
            tmpDefHistoryInterval = (cmbOTDefInt.Text.ToLower.Replace("zi", "") & "D").Replace(" ", "")
        ElseIf cmbOTDefInt.Text.ToLower.Contains("luna") Then
            tmpDefHistoryInterval = (cmbOTDefInt.Text.ToLower.Replace("luna", "") & "M").Replace(" ", "")
        ElseIf cmbOTDefInt.Text.ToLower.Contains("luni") Then
            tmpDefHistoryInterval = (cmbOTDefInt.Text.ToLower.Replace("luni", "") & "M").Replace(" ", "")
        Else
            e.Cancel = True
            cmbOTDefInt.Select(0, cmbOTDefInt.Text.Length)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same parsing rules, but stores into the maximum report interval used by
    ''' Apply.
    ''' </summary>
    Private Sub cmbORMaxInt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbORMaxInt.Validating
        If cmbORMaxInt.Text.ToLower.Contains("zile") Then
            tmpMaxReportInterval = (cmbORMaxInt.Text.ToLower.Replace("zile", "") & "D").Replace(" ", "")
        ElseIf cmbORMaxInt.Text.ToLower.Contains("zi") Then
            tmpMaxReportInterval = (cmbORMaxInt.Text.ToLower.Replace("zi", "") & "D").Replace(" ", "")
        ElseIf cmbORMaxInt.Text.ToLower.Contains("luna") Then
            tmpMaxReportInterval = (cmbORMaxInt.Text.ToLower.Replace("luna", "") & "M").Replace(" ", "")
        ElseIf cmbORMaxInt.Text.ToLower.Contains("luni") Then
            tmpMaxReportInterval = (cmbORMaxInt.Text.ToLower.Replace("luni", "") & "M").Replace(" ", "")
        Else
            e.Cancel = True
            cmbORMaxInt.Select(0, cmbORMaxInt.Text.Length)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same parsing rules, but stores into the default report interval used by
    ''' Apply.
    ''' </summary>
    Private Sub cmbORDefInt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbORDefInt.Validating
        If cmbORDefInt.Text.ToLower.Contains("zile") Then
            tmpDefReportInterval = (cmbORDefInt.Text.ToLower.Replace("zile", "") & "D").Replace(" ", "")
        ElseIf cmbORDefInt.Text.ToLower.Contains("zi") Then
            tmpDefReportInterval = (cmbORDefInt.Text.ToLower.Replace("zi", "") & "D").Replace(" ", "")
        ElseIf cmbORDefInt.Text.ToLower.Contains("luna") Then
            tmpDefReportInterval = (cmbORDefInt.Text.ToLower.Replace("luna", "") & "M").Replace(" ", "")
        ElseIf cmbORDefInt.Text.ToLower.Contains("luni") Then
            tmpDefReportInterval = (cmbORDefInt.Text.ToLower.Replace("luni", "") & "M").Replace(" ", "")
        Else
            e.Cancel = True
            cmbORDefInt.Select(0, cmbORDefInt.Text.Length)
        End If
    End Sub
    Private Sub btnODEditHeaderDN_Click(sender As Object, e As EventArgs) Handles btnODEditHeaderDN.Click
        ' Holding Ctrl opens the shared default instance of frmEditFile. Otherwise each click
        ' opens a new, non-modal header editor window.
        If My.Computer.Keyboard.CtrlKeyDown = True Then
            frmEditFile.Show()
        Else
            Dim frmEH As New frmEditHeaderDN
            frmEH.Show()
        End If
    End Sub
    Private Sub chkOAShowBlueMarker_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkOAShowBlueMarker.CheckedChanged
        ' The marker limit and the list option only apply when markers are shown, so they are
        ' enabled only then.
        numOAShowBlueMarkersLimit.Enabled = chkOAShowBlueMarker.Checked
        chkOAShowBlueList.Enabled = chkOAShowBlueMarker.Checked
    End Sub
    Private Sub rbtODVer3_CheckedChanged(sender As Object, e As EventArgs) Handles rbtODVer3.CheckedChanged
        ' The time limit field is only editable while algorithm version 3 is selected.
        If rbtODVer3.Checked Then
            numODTimeLimit.Enabled = True
        Else
            numODTimeLimit.Enabled = False
        End If
    End Sub
    Private Sub cmbOCLoginServer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOCLoginServer.SelectedIndexChanged
        ' The match is exact and case-sensitive. A server name that is not listed leaves the port
        ' text unchanged, and the user can still edit the port afterwards.
        Select Case cmbOCLoginServer.Text
            Case "srv1.tracking.example"
                txtOCPort.Text = "1501"
            Case "srv2.tracking.example"
                txtOCPort.Text = "2501"
            Case "srv3.tracking.example"
                txtOCPort.Text = "3501"
            Case "srv4.tracking.example"
                txtOCPort.Text = "4501"
            Case "srv5.tracking.example"
                txtOCPort.Text = "5501"
        End Select
    End Sub
    Private Sub chkODShowAntetDrumuri_CheckedChanged(sender As Object, e As EventArgs) Handles chkODShowAntetDrumuri.CheckedChanged
        ' Unchecking the header option also clears the two dependent options before disabling
        ' them, so Apply saves them as False rather than as a hidden checked state.
        If chkODShowAntetDrumuri.Checked = False Then
            chkODShowTextConfirm.Checked = False
            chkODPrint1Day1Page.Checked = False
        End If
        chkODShowTextConfirm.Enabled = chkODShowAntetDrumuri.Checked
        chkODPrint1Day1Page.Enabled = chkODShowAntetDrumuri.Checked
    End Sub
    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub
End Class
