Imports System.Math
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Calc dist var"
#End Region

#Region "Center Terminal"
#End Region

    ''' <summary>
    ''' Keeps controls anchored to the bottom edge by hand: each height or Y coordinate is the
    ''' form's Height minus a fixed pixel offset, so the distance to the bottom edge stays constant
    ''' while X is left unchanged. For example, at Height 900 pnlTHLabelsExtraIO becomes 405 px tall
    ''' and btnRSaveAsImage moves to Y 683.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Any exception while laying out controls goes to SendError, so a failed resize step does
        ' not escape from the Resize event; steps after the failing one are skipped for that
        ' event.
        Try
            'General
            pnlTHLabelsExtraIO.Height = Height - 495

            'Route
            splTRoute.Height = Height - 475

            'Reports
            lstRIOElem.Height = Height - 566
            ' The Reports controls stack bottom-up from their offsets: chkRGrupat at Height-324,
            ' the legend label at -300, the legend list at -286 and the save button at -217. At
            ' Height 800 that gives 476, 500, 514 and 583.
            lblRLegendItems.Location = New Point(lblRLegendItems.Location.X, Height - 300)
            clbRLegendItems.Location = New Point(clbRLegendItems.Location.X, Height - 286)
            btnRSaveAsImage.Location = New Point(btnRSaveAsImage.Location.X, Height - 217)
            chkRGrupat.Location = New Point(chkRGrupat.Location.X, Height - 324)

            'Alerts
            'DN
            lstAGTerminals.Height = Height - 618
            ' clbAUVisTerm uses a smaller offset than lstAGTerminals (550 against 618), so it is
            ' always 68 px taller at any form height.
            clbAUVisTerm.Height = Height - 550
            'A1
            lstAPPOIs.Height = Height - 332
            ' Edit and Delete share one Y so they stay side by side at the same distance from the
            ' bottom edge.
            btnAPEditPOI.Location = New Point(btnAPEditPOI.Location.X, Height - 267)
            btnAPDelPOI.Location = New Point(btnAPDelPOI.Location.X, Height - 267)
            'A2
            lstAETerminals.Height = Height - 618
            ' The A2 rows are laid out from fixed offsets, and a label and the input on its row
            ' differ by 3 or 4 px. For example, the label is at -605 and the combo at -608, so the
            ' pair keeps the same relative position at every size.
            lblAEShowGroup.Location = New Point(lblAEShowGroup.Location.X, Height - 605)
            cmbAEShowGroup.Location = New Point(cmbAEShowGroup.Location.X, Height - 608)
            lblAEDocs.Location = New Point(lblAEDocs.Location.X, Height - 576)
            clbAEDocs.Location = New Point(clbAEDocs.Location.X, Height - 560)
            lblAEDataExp.Location = New Point(lblAEDataExp.Location.X, Height - 503)
            dtpAEDataExp.Location = New Point(dtpAEDataExp.Location.X, Height - 506)
            btnAEAddDoc.Location = New Point(btnAEAddDoc.Location.X, Height - 482)
            btnAEDelDoc.Location = New Point(btnAEDelDoc.Location.X, Height - 482)
            lblAEMesaj1.Location = New Point(lblAEMesaj1.Location.X, Height - 450)
            lblAEMesaj2.Location = New Point(lblAEMesaj2.Location.X, Height - 450)
            numAEDaysBefore.Location = New Point(numAEDaysBefore.Location.X, Height - 454)
            lblAEEvScadente.Location = New Point(lblAEEvScadente.Location.X, Height - 417)
            clbAEEvScadente.Location = New Point(clbAEEvScadente.Location.X, Height - 401)
            lblAEScadent.Location = New Point(lblAEScadent.Location.X, Height - 342)
            lblAEKm1.Location = New Point(lblAEKm1.Location.X, Height - 342)
            txtAEKmScadent.Location = New Point(txtAEKmScadent.Location.X, Height - 345)
            lblAEInterval.Location = New Point(lblAEInterval.Location.X, Height - 316)
            lblAEKm2.Location = New Point(lblAEKm2.Location.X, Height - 316)
            cmbAEKmInterval.Location = New Point(cmbAEKmInterval.Location.X, Height - 320)
            lblAEMesaj3.Location = New Point(lblAEMesaj3.Location.X, Height - 290)
            numAEAlertKMBefore.Location = New Point(numAEAlertKMBefore.Location.X, Height - 294)
            lblAEKm3.Location = New Point(lblAEKm3.Location.X, Height - 290)
            ' The three event buttons share Height-268 and form the bottom row of the A2 stack.
            btnAEAddEv.Location = New Point(btnAEAddEv.Location.X, Height - 268)
            btnAEDelEv.Location = New Point(btnAEDelEv.Location.X, Height - 268)
            btnAEDoneEv.Location = New Point(btnAEDoneEv.Location.X, Height - 268)

            ' lsvADrivers grows with the form, and its two buttons share Height-267 so they move
            ' together.
            lsvADrivers.Height = Height - 280
            btnADAdd.Location = New Point(btnADAdd.Location.X, Height - 267)
            btnADDelete.Location = New Point(btnADDelete.Location.X, Height - 267)
        Catch ex As Exception
            ' Reports the failure under the handler's name instead of rethrowing it.
            SendError("frmMain_Resize", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches Ctrl and Ctrl+Shift shortcuts to map, terminal, report and distance-tool actions.
    ''' Escape is handled separately at the end, whatever the modifiers.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only the exact Ctrl or Ctrl+Shift combinations pass; any combination that includes
            ' Alt skips the whole block, and only the Escape check below still runs.
            If e.Modifiers = Keys.Control Or e.Modifiers = (Keys.Control Or Keys.Shift) Then
                If e.KeyCode = Keys.Down Then         'CTRL+Down
                    MoveToNextTerm()
                ElseIf e.KeyCode = Keys.Up Then     'CTRL+Up
                    MoveToPrevTerm()
                ElseIf e.KeyCode = Keys.Right Then
                    MoveToNextGroup()
                ElseIf e.KeyCode = Keys.Left Then
                    MoveToPrevGroup()
                ElseIf e.KeyCode = Keys.Home Then
                    ' Jumps to the first group only when a later one is selected, so an empty
                    ' selection (-1) is left as it is.
                    If cmbTHShowGroup.SelectedIndex > 0 Then cmbTHShowGroup.SelectedIndex = 0
                ElseIf e.KeyCode = Keys.Add Then
                    ' Each press changes the map zoom by one level.
                    MainMap.Zoom += 1
                ElseIf e.KeyCode = Keys.Subtract Then
                    MainMap.Zoom -= 1
                ElseIf e.KeyCode = Keys.S Then      'CTRL+S
                    ' Ctrl+S flips CTFunc each time it is pressed.
                    CTFunc = Not CTFunc
                ElseIf e.KeyCode = Keys.D1 Then     'CTRL+1
                    ' When bolCTClicks is set, CTData keeps an offset equal to the current
                    ' TimeToAdd. The old step is taken back before the new one is added. For
                    ' example, with TimeToAdd 5, Ctrl+1 moves CTData back 5 then forward 1, a net
                    ' change of -4 minutes. Because ElseIf is used, the bolCTPuncte branch is not
                    ' reached when both flags are set.
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 1
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 1 min."
                        ' This early Exit Sub also skips tsslblMod.Invalidate at the end of the
                        ' block.
                        Exit Sub
                    ElseIf bolCTPuncte Then         'CP
                        TimeToAdd = 1
                        tsslblMod.Text = "Pauza: 1 min."
                        Exit Sub
                    Else
                        ' With neither flag set, the digit selects a report type, and only while
                        ' the Reports panel is expanded.
                        If pnlReports.Expand Then cmbRReportType.SelectedItem = "FAZ"
                    End If
                ElseIf e.KeyCode = Keys.D2 Then     'CTRL+2
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 2
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 2 min."
                        Exit Sub
                    ElseIf bolCTPuncte Then         'CP
                        TimeToAdd = 2
                        tsslblMod.Text = "Pauza: 2 min."
                        Exit Sub
                    Else
                        If pnlReports.Expand Then cmbRReportType.SelectedItem = "RaportAlimentari"
                    End If
                ElseIf e.KeyCode = Keys.D3 Then     'CTRL+3
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        ' The label for this step reads 30 sec., so TimeToAdd is given as half a
                        ' minute.
                        TimeToAdd = 0.5
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 30 sec."
                        Exit Sub
                    ElseIf bolCTPuncte Then         'CP
                        TimeToAdd = 3
                        tsslblMod.Text = "Pauza: 3 min."
                        Exit Sub
                    Else
                        If pnlReports.Expand Then cmbRReportType.SelectedItem = "RaportDrumuri"
                    End If
                ElseIf e.KeyCode = Keys.D4 Then     'CTRL+4
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        ' Digit 4 in the CT branch uses 240 minutes, which the label shows as 4
                        ' hours; the CP branch stays at 4 minutes.
                        TimeToAdd = 240
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 4 ore"
                        Exit Sub
                    ElseIf bolCTPuncte Then         'CP
                        TimeToAdd = 4
                        tsslblMod.Text = "Pauza: 4 min."
                        Exit Sub
                    Else
                        If pnlReports.Expand Then cmbRReportType.SelectedItem = "RaportFunctionareDN"
                    End If
                ElseIf e.KeyCode = Keys.D5 Then     'CTRL+5
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 5
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 5 min."
                        Exit Sub
                    ElseIf bolCTPuncte Then         'CP
                        TimeToAdd = 5
                        tsslblMod.Text = "Pauza: 5 min."
                        Exit Sub
                    Else
                        If pnlReports.Expand Then cmbRReportType.SelectedItem = "DateBrute"
                    End If
                ElseIf e.KeyCode = Keys.D6 Then     'CTRL+6
                    ' Ctrl+6 has no report-type branch, so with neither flag set it does nothing
                    ' except the repaint below.
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 360
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 6 ore"
                        Exit Sub
                    ElseIf bolCTPuncte Then         'CP
                        TimeToAdd = 6
                        tsslblMod.Text = "Pauza: 6 min."
                        Exit Sub
                    End If
                ElseIf e.KeyCode = Keys.D7 Then     'CTRL+7
                    ' From digit 7 on, the two flags are checked by separate If blocks with no
                    ' Exit Sub. If both are set, both updates run and the status label ends up
                    ' showing the Pauza text.
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 7
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 7 min."
                    End If
                    If bolCTPuncte Then             'CP
                        TimeToAdd = 7
                        tsslblMod.Text = "Pauza: 7 min."
                    End If
                ElseIf e.KeyCode = Keys.D8 Then     'CTRL+8
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 8
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 8 min."
                    End If
                    If bolCTPuncte Then             'CP
                        TimeToAdd = 8
                        tsslblMod.Text = "Pauza: 8 min."
                    End If
                ElseIf e.KeyCode = Keys.D9 Then     'CTRL+9
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 9
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 9 min."
                    End If
                    If bolCTPuncte Then             'CP
                        TimeToAdd = 9
                        tsslblMod.Text = "Pauza: 9 min."
                    End If
                ElseIf e.KeyCode = Keys.D0 Then     'CTRL+0
                    ' Digit 0 uses 30 minutes in the CT branch but 10 minutes in the CP branch.
                    If bolCTClicks Then             'CT
                        CTData = CTData.AddMinutes(-1 * TimeToAdd)
                        TimeToAdd = 30
                        CTData = CTData.AddMinutes(TimeToAdd)
                        tsslblMod.Text = "Diferenta: 30 min."
                    End If
                    If bolCTPuncte Then             'CP
                        TimeToAdd = 10
                        tsslblMod.Text = "Pauza: 10 min."
                    End If
                ElseIf e.KeyCode = Keys.F Then      'CTRL+F - Filter Terminals
                    ' Passes whether Shift is held, so Ctrl+F and Ctrl+Shift+F reach
                    ' FilterTerminals with different arguments.
                    FilterTerminals(My.Computer.Keyboard.ShiftKeyDown)
                ElseIf e.KeyCode = Keys.P Then      'CTRL+P - Find PDI / PK
                    FindPDIPK()
                ElseIf e.KeyCode = Keys.G Then      'CTRL+G - Switch Tip Harta - Google
                    ' Setting SelectedItem on the map-type combo reuses that combo's own handling
                    ' to switch the provider, instead of changing the map here.
                    cmbTHMapsType.SelectedItem = GMapProviders.GoogleMap
                ElseIf e.KeyCode = Keys.H Then      'CTRL+H - Switch Tip Harta - Hybrid
                    cmbTHMapsType.SelectedItem = GMapProviders.GoogleHybridMap
                ElseIf e.KeyCode = Keys.T Then      'CTRL+T - Switch Tip Harta - Terrain
                    cmbTHMapsType.SelectedItem = GMapProviders.GoogleTerrainMap
                ElseIf e.KeyCode = Keys.O Then      'CTRL+O - Switch Tip Harta - OSM
                    cmbTHMapsType.SelectedItem = GMapProviders.OpenStreetMap
                ElseIf e.KeyCode = Keys.B Then      'CTRL+B - Switch Tip Harta - Bing
                    cmbTHMapsType.SelectedItem = GMapProviders.BingMap
                ElseIf e.KeyCode = Keys.E Then      'CTRL+E - Switch Tip Harta - Here Maps
                    cmbTHMapsType.SelectedItem = GMapProviders.HereMap
                ElseIf e.KeyCode = Keys.W Then      'Insert Waypoint
                ElseIf e.KeyCode = Keys.C Then      'CTRL+C - Switch Center Terminal
                    chkTHCenterMap.Checked = Not chkTHCenterMap.Checked
                ElseIf e.KeyCode = Keys.F12 AndAlso IsSuperAdmin Then  'SuperAdmin tools, for a super admin of the login
                    tmpSSA = True
                    UpdateLoginInterface(IsConnected)
                ElseIf e.KeyCode = Keys.F6 AndAlso IsSuperAdmin Then  'SuperAdmin tools, for a super admin of the login
                    tmpACT = True
                    UpdateLoginInterface(IsConnected)
                ElseIf e.KeyCode = Keys.U Then
                    ' Hides every marker in TerminalsOverlay except blue shapes of type Mark; this
                    ' handler never makes the hidden markers visible again.
                    For Each tmpMarker As GMarkerShape In TerminalsOverlay.Markers
                        If TypeOf tmpMarker Is GMarkerShape Then
                            If Not (tmpMarker.FillBrushColor = Color.Blue AndAlso tmpMarker.SType = GMarkerShape.ShapeType.Mark) Then
                                tmpMarker.IsVisible = False
                            End If
                        End If
                    Next
                ElseIf e.KeyCode = Keys.K Or e.KeyCode = Keys.X Then  'Adaugare Km1
                    If IsConnected Then
                        ' Opens the km-position tool only when connected and PozKmEditor is set; K
                        ' and X are two keys for the same action.
                        If PozKmEditor Then tsmiPozKm_Click(Nothing, Nothing)
                    End If
                ElseIf e.KeyCode = Keys.A Then  'Cautare Adresa
                    ' The address search, coordinate search and Street View shortcuts each call
                    ' their menu item's click handler with Nothing arguments, and only while
                    ' connected.
                    If IsConnected Then
                        tsmiCautareAdresa_Click(Nothing, Nothing)
                    End If
                ElseIf e.KeyCode = Keys.D Then  'Cautare Coordonate
                    If IsConnected Then
                        tsmiCautareCoordonate_Click(Nothing, Nothing)
                    End If
                ElseIf e.KeyCode = Keys.L Or e.KeyCode = Keys.Z Then  'Google StreetView Position Link
                    If IsConnected Then
                        tsmiLinkGoogleStreetView_Click(Nothing, Nothing)
                    End If
                ElseIf e.KeyCode = Keys.Q Then  'Calculeaza distanta - Track
                    ' The menu caption is used as the mode test. When it reads "Iesire Calcul
                    ' Distanta", Q ends the current distance calculation through the same menu
                    ' handler instead of starting a new one. A new track calculation starts only
                    ' when connected.
                    If tsmiCalculateDistance.Text = "Iesire Calcul Distanta" Then
                        tsmiCalculateDistance_Click(Nothing, Nothing)
                    ElseIf IsConnected Then
                        tsmiCalcDistTrack_Click(Nothing, Nothing)
                    End If
                ElseIf e.KeyCode = Keys.R Then  'Calculeaza distanta - Line
                    ' R follows the same rule as Q but starts the line variant.
                    If tsmiCalculateDistance.Text = "Iesire Calcul Distanta" Then
                        tsmiCalculateDistance_Click(Nothing, Nothing)
                    ElseIf IsConnected Then
                        tsmiCalcDistLine_Click(Nothing, Nothing)
                    End If
                ElseIf e.KeyCode = Keys.Y Then  'Suspenda Calcul Distanta
                    ' Toggles the suspend flag and refreshes the status bar so the new state
                    ' shows.
                    bolSuspendCalcDist = Not bolSuspendCalcDist
                    UpdateStatusBar()
                ElseIf e.KeyCode = Keys.V And e.Modifiers = (Keys.Control Or Keys.Shift) Then
                    ' Requires Ctrl+Shift, so Ctrl+V alone falls through. AlgorithmVer cycles
                    ' 1→2→3→1: for example, 3 Mod 3 + 1 = 1, and a value of 0 becomes 1.
                    AlgorithmVer = (AlgorithmVer Mod 3) + 1
                    tsslblMod.Text = "Varinta " & AlgorithmVer
                End If
                ' Repaints the status label after every Ctrl shortcut that did not leave early, so
                ' text changes above show at once.
                tsslblMod.Invalidate()
            End If
            ' Escape clears the selected km position with or without Ctrl, and only when one is
            ' selected.
            If e.KeyCode = Keys.Escape AndAlso PozKmSel IsNot Nothing Then  'UnSelect Km
                PozKmSel = Nothing
            End If
        Catch ex As Exception
            SendError("frmMain_KeyDown", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the next terminal in the combo of the visible panel: Route first, then Reports,
    ''' otherwise the main terminals combo. The last item wraps to the first; for example, with 5
    ''' items index 4 becomes 0.
    ''' </summary>
    Private Sub MoveToNextTerm()
        Try
            If pnlRoute.Expand Then 'Route
                ' With no selection (-1), including an empty list, nothing moves, so the wrap
                ' logic never runs on an empty combo.
                If cmbTTerminals.SelectedIndex = -1 Then Exit Sub

                If cmbTTerminals.SelectedIndex = cmbTTerminals.Items.Count - 1 Then
                    cmbTTerminals.SelectedIndex = 0
                Else
                    cmbTTerminals.SelectedIndex += 1
                End If
            ElseIf pnlReports.Expand Then 'Reports
                If cmbRTerminals.SelectedIndex = -1 Then Exit Sub

                If cmbRTerminals.SelectedIndex = cmbRTerminals.Items.Count - 1 Then
                    cmbRTerminals.SelectedIndex = 0
                Else
                    cmbRTerminals.SelectedIndex += 1
                End If
            Else
                If cmbTHTerminals.SelectedIndex = -1 Then Exit Sub

                If cmbTHTerminals.SelectedIndex = cmbTHTerminals.Items.Count - 1 Then
                    cmbTHTerminals.SelectedIndex = 0
                Else
                    cmbTHTerminals.SelectedIndex += 1
                End If
            End If
        Catch ex As Exception
            SendError("MoveToNextTerm", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveToNextTerm with the same panel priority: index 0 wraps to the last item,
    ''' otherwise the index drops by one.
    ''' </summary>
    Private Sub MoveToPrevTerm()
        Try
            If pnlRoute.Expand Then
                If cmbTTerminals.SelectedIndex = -1 Then Exit Sub

                If cmbTTerminals.SelectedIndex = 0 Then
                    cmbTTerminals.SelectedIndex = cmbTTerminals.Items.Count - 1
                Else
                    cmbTTerminals.SelectedIndex -= 1
                End If
            ElseIf pnlReports.Expand Then
                If cmbRTerminals.SelectedIndex = -1 Then Exit Sub

                If cmbRTerminals.SelectedIndex = 0 Then
                    cmbRTerminals.SelectedIndex = cmbRTerminals.Items.Count - 1
                Else
                    cmbRTerminals.SelectedIndex -= 1
                End If
            Else
                If cmbTHTerminals.SelectedIndex = -1 Then Exit Sub

                If cmbTHTerminals.SelectedIndex = 0 Then
                    cmbTHTerminals.SelectedIndex = cmbTHTerminals.Items.Count - 1
                Else
                    cmbTHTerminals.SelectedIndex -= 1
                End If
            End If
        Catch ex As Exception
            SendError("MoveToPrevTerm", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cycles cmbTHShowGroup forward with wrap-around, whatever panel is expanded; a combo with no
    ''' selection is left alone.
    ''' </summary>
    Private Sub MoveToNextGroup()
        Try
            If cmbTHShowGroup.SelectedIndex = -1 Then Exit Sub

            If cmbTHShowGroup.SelectedIndex = cmbTHShowGroup.Items.Count - 1 Then
                cmbTHShowGroup.SelectedIndex = 0
            Else
                cmbTHShowGroup.SelectedIndex += 1
            End If
        Catch ex As Exception
            SendError("MoveToNextGroup", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cycles the group combo backward; index 0 wraps to Items.Count - 1.
    ''' </summary>
    Private Sub MoveToPrevGroup()
        Try
            If cmbTHShowGroup.SelectedIndex = -1 Then Exit Sub

            If cmbTHShowGroup.SelectedIndex = 0 Then
                cmbTHShowGroup.SelectedIndex = cmbTHShowGroup.Items.Count - 1
            Else
                cmbTHShowGroup.SelectedIndex -= 1
            End If
        Catch ex As Exception
            SendError("MoveToPrevGroup", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts for a search text and centers the map on the first match: a km marker for road-style
    ''' input, or else a circled point of interest or a polygon. When nothing matches, the map stays
    ''' where it is and no message is shown.
    ''' </summary>
    Private Sub FindPDIPK()
        Try
            ' The dialog opens prefilled with the previous search. The Using block disposes it on
            ' every path, including each Exit Sub below.
            Using input As New frmInputBox("Introduceti textul pentru cautare punct de interes sau drum.", "Cautare PDI", LastPDIKmSearch)
            input.txtInputText.AutoCompleteCustomSource = AutoCompletePDI
            input.txtInputText.AutoCompleteSource = AutoCompleteSource.CustomSource
            input.txtInputText.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Dim searchPDI As String
            If input.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The text is lowercased before it is stored and compared, so matching ignores
                ' case on both sides.
                searchPDI = LCase(input.txtInputText.Text)
                LastPDIKmSearch = searchPDI
            Else
                ' Cancelling leaves LastPDIKmSearch and the autocomplete list unchanged.
                Exit Sub
            End If
            ' Each confirmed search joins the autocomplete source, so later prompts suggest it.
            AutoCompletePDI.Add(searchPDI)
            ' Text starting with dn, a1, a2, a3 or a4 is treated as a road kilometre search; any
            ' other text is a name search.
            If searchPDI.StartsWith("dn") Or searchPDI.StartsWith("a1") Or searchPDI.StartsWith("a2") Or searchPDI.StartsWith("a3") Or searchPDI.StartsWith("a4") Then  'User searching for Pozitie in KM road
                ' Removes spaces and the "km" marker to build one key. For example, "DN 1 km 25"
                ' becomes "dn125" and matches a marker with Drum "DN1" and Km 25, because "dn1" &
                ' "25" is "dn125".
                searchPDI = searchPDI.Replace(" ", "").Replace("km", "")
                For Each PozK As GMapMarkerKm In PozKmOverlay.Markers
                    ' Only an exact match of the whole key counts; the first matching marker in
                    ' overlay order wins.
                    If searchPDI = PozK.Drum.ToLower & PozK.Km Then
                        MainMap.Position = PozK.Position
                        Exit Sub
                    End If
                Next
            Else
                ' Circled points are checked before polygons, so a circle whose name contains the
                ' text wins over any polygon. Matching is a lowercase substring test.
                For Each circledPoint As GMapMarkerCircle In POICircleOverlay.Markers
                    If circledPoint.Name.ToLower.Contains(searchPDI) Then
                        MainMap.Position = circledPoint.Position
                        Exit Sub
                    End If
                Next
                For Each pdiPoly As GMapPolygonPOI In POIPolyOverlay.Polygons
                    If pdiPoly.Name.ToLower.Contains(searchPDI) Then
                        ' Polygons have no single position, so the map centers on the point
                        ' PolyMiddle computes from the polygon's points.
                        MainMap.Position = PolyMiddle(pdiPoly.Points)
                        Exit Sub
                    End If
                Next
            End If
            End Using
        Catch ex As Exception
            SendError("FindPDIPK", ex)
        End Try
    End Sub

End Class
