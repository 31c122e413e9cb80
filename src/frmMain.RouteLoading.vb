Imports BSE.Windows.Forms
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds terminal entries waiting to be merged into cmbTHTerminals; the next selection change
    ''' adds each one not already listed and then sets this back to Nothing, so the merge runs only
    ''' once.
    ''' </summary>
    Private TermListTemp As Object()

    ''' <summary>
    ''' Reports the new position of the dragged km marker as one "MKM" message and then clears
    ''' PozKmSel, which ends the drag state that ContextMenuMap_Opening checks.
    ''' </summary>
    Private Sub MovePozKm(ByRef PozKmMArker As GMapMarkerKm)
        Try
            ' Fields are separated by "|" with longitude before latitude, and the message ends
            ' with "`~" like every other message sent from this form.
            Dim SendString As String = "MKM|" & PozKmMArker.Id & "|" & Enc(PozKmMArker.Position.Lng) & "|" & Enc(PozKmMArker.Position.Lat) & "`~"
            SendMessage(SendString)
            ' While PozKmSel is set, ContextMenuMap_Opening cancels the map menu, so clearing it
            ' here makes the menu available again.
            PozKmSel = Nothing
        Catch ex As Exception
            SendError("MovePozKm", ex)
        End Try
    End Sub

    'Inseamna ca poate opri daca conducatorul auto a plecat din mers 
    Private Sub tsmiFortareOprire_Click(sender As Object, e As EventArgs) Handles tsmiFortareMotorOprit.Click
        ' Inserts one extra data row for the route's terminal, placed one second after the
        ' right-clicked route point at the same coordinates with speed 0. It carries a fixed IO
        ' string chosen by terminal type and is sent as an SQL message.
        Try
            ' CreateRoute gives each marker an IdRoute equal to Routes.Count at creation time and
            ' stores the TerminalInfoCL in the route's Tag. That lets the marker index its own
            ' route and recover the terminal here.
            Dim ti As TerminalInfoCL = CType(RouteOverlay.Routes(tmpMarkerTraseuClick.IdRoute).Tag, TerminalInfoCL)
            ' The timestamp is shifted by one second and converted to UTC as "yyyy-MM-dd
            ' HH:mm:ss". Coordinates use F7 with InvariantCulture so the decimal separator is
            ' always a dot, for example 26.1025384. REPLACE INTO overwrites a row that has the
            ' same key instead of failing.
            SendMessage("SQL|REPLACE INTO terminal_" & ti.Id & "_data VALUES ('" &
                        tmpMarkerTraseuClick.Data.AddSeconds(1).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "'," & tmpMarkerTraseuClick.Position.Lng.ToString("F7", System.Globalization.CultureInfo.InvariantCulture) & "," &
                        tmpMarkerTraseuClick.Position.Lat.ToString("F7", System.Globalization.CultureInfo.InvariantCulture) & ",0,'" & IIf(ti.Tip = TerminalsType.FM, "1:0;66:13000;199:0;240:0", "5:0;29:13000;77:0;173:0") & "');`~")
        Catch ex As Exception
            SendError("tsmiFortareOprire_Click", ex)
        End Try
    End Sub

    Private Sub tsmiComutareAfisareSugestii_Click(sender As Object, e As EventArgs) Handles tsmiComutareAfisareSugestii.Click
        ' Toggles the clicked route marker's tooltip: OnMouseOver becomes Always, and any other
        ' mode becomes OnMouseOver.
        If tmpMarkerTraseuClick.ToolTipMode = MarkerTooltipMode.OnMouseOver Then
            tmpMarkerTraseuClick.ToolTipMode = MarkerTooltipMode.Always
        Else
            tmpMarkerTraseuClick.ToolTipMode = MarkerTooltipMode.OnMouseOver
        End If
    End Sub

    Private Sub tsmiCopiereClipboardData_Click(sender As Object, e As EventArgs) Handles tsmiCopiereClipboardData.Click
        Clipboard.Clear()
        ' Passing True to SetDataObject keeps the text on the clipboard after the application
        ' exits.
        Clipboard.SetDataObject(tmpMarkerTraseuClick.Data.ToString("dd.MM.yyyy HH:mm:ss"), True)
    End Sub

    Private Sub tsmiMemIDTerm_Click(sender As Object, e As EventArgs) Handles tsmiMemIDTerm.Click
        Clipboard.Clear()
        Clipboard.SetDataObject(tmpMarkerTerminalClick.IdTerminal.ToString, True)
    End Sub

    Private Sub tsmiMemImeiTerm_Click(sender As Object, e As EventArgs) Handles tsmiMemImeiTerm.Click
        Clipboard.Clear()
        ' Here the terminal is looked up by its numeric IdTerminal, while other handlers look it
        ' up by the name shown in the combo box.
        Dim tmpTer As TerminalInfoCL = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal)
        Clipboard.SetDataObject(tmpTer.Imei.ToString, True)
    End Sub

    Private Sub tsmiMemNumeTerm_Click(sender As Object, e As EventArgs) Handles tsmiMemNumeTerm.Click
        Clipboard.Clear()
        Dim tmpTer As TerminalInfoCL = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal)
        Clipboard.SetDataObject(tmpTer.Name, True)
    End Sub

    Private Sub ContextMenuMap_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuMap.Opening
        ' Refuses to open the map context menu while NewPOICircle, MovPOICircle, PozKmSel or
        ' ChangeRPOICircle is set. Each of these means a map edit is in progress, and a menu would
        ' interfere with it.
        Try
            If NewPOICircle IsNot Nothing Then
                e.Cancel = True
                Exit Sub 'Nu se poate deschide meniu pe cursor in timp ce se adauga un nou punct de evitat
            End If
            If MovPOICircle IsNot Nothing Then
                e.Cancel = True
                Exit Sub 'Nu se poate deschide meniu pe cursor in timp ce se adauga un nou punct de evitat
            End If
            If PozKmSel IsNot Nothing Then
                e.Cancel = True
                Exit Sub 'Nu se poate deschide meniu pe cursor in timp ce se adauga un nou punct de evitat
            End If
            If ChangeRPOICircle IsNot Nothing Then
                e.Cancel = True
                Exit Sub 'Nu se poate deschide meniu pe cursor in timp ce se adauga un nou punct de evitat
            End If
        Catch ex As Exception
            SendError("ContextMenuMap_Opening", ex)
        End Try
    End Sub

    Private Sub btnTHLogin_Click(sender As Object, e As EventArgs) Handles btnTHLogin.Click
        Try
            ' The button caption serves as the login state. "Conectare" means no session is open,
            ' so it shows the login box; any other caption logs out.
            If btnTHLogin.Text = "Conectare" Then
                ShowLoginBox()
            Else
                Logout(False)
            End If
        Catch ex As Exception
            SendError("btnTHLogin_Click", ex)
        End Try
    End Sub

    Private Sub cmbTHTerminals_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTHTerminals.SelectedIndexChanged
        Try
            ' Merges the deferred entries first, so the selection logic below sees the complete
            ' list.
            If TermListTemp IsNot Nothing Then
                For i As Integer = 0 To CInt(TermListTemp.Length - 1)
                    If Not cmbTHTerminals.Items.Contains(TermListTemp(i)) Then
                        cmbTHTerminals.Items.Add(TermListTemp(i))
                    End If
                Next
                TermListTemp = Nothing
            End If
            ' ComboTermFlag gates the map update, because this handler also fires while the list
            ' is being cleared and refilled.
            If ComboTermFlag Then
                If cmbTHTerminals.SelectedIndex >= 0 Then
                    If TerminalsOverlay.Markers.Count <> 0 Then
                        For Each gMarker As MarkerTerminal In TerminalsOverlay.Markers
                            ' The Id depends only on the selected name, so it has the same value
                            ' on every pass through the loop.
                            Dim TermId As UInteger = MyTerminalsList.Item(cmbTHTerminals.SelectedItem).Id
                            ' When the selected terminal's marker is found, the map centres on it,
                            ' the labels show that terminal's last AVL record, and its Id is
                            ' remembered for cmbTHShowGroup_SelectedIndexChanged.
                            If gMarker.IdTerminal = TermId Then
                                MainMap.Position = gMarker.Position
                                UpdateLabelsData(GetLastAVLRec(TermId))
                                LastSelectedTermId = TermId
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            SendError("cmbTHTerminals_SelectedIndexChanged", ex)
        End Try
    End Sub

    Public Sub cmbTHShowGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTHShowGroup.SelectedIndexChanged
        Try
            ' Rebuilds the terminal list from the markers, showing only those in the selected
            ' group and hiding the rest on the map.
            cmbTHTerminals.Items.Clear()
            For Each gMarker As MarkerTerminal In TerminalsOverlay.Markers
                ' "<Toate>" matches every marker. Or evaluates both comparisons, so the group
                ' lookup runs even when "<Toate>" is selected.
                If MyTerminalsList.Item(gMarker.IdTerminal).Group = cmbTHShowGroup.SelectedItem Or cmbTHShowGroup.SelectedItem = "<Toate>" Then
                    gMarker.IsVisible = True
                    Dim TermN As String = MyTerminalsList.Item(gMarker.IdTerminal).Name
                    cmbTHTerminals.Items.Add(TermN)
                Else
                    gMarker.IsVisible = False
                End If
            Next
            ' Tries to reselect the last chosen terminal. If it is outside the new group, IndexOf
            ' gives -1 and Max turns that into 0, so the first listed terminal is selected. An
            ' empty list makes the assignment throw, and the error goes to SendError.
            Dim Index As Integer = Max(cmbTHTerminals.Items.IndexOf(MyTerminalsList(LastSelectedTermId).Name), 0)
            ' Setting SelectedIndex raises cmbTHTerminals_SelectedIndexChanged, which recentres
            ' the map on the chosen terminal.
            cmbTHTerminals.SelectedIndex = Index
        Catch ex As Exception
            SendError("cmbTHShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub cmbTHMapsType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTHMapsType.SelectedIndexChanged
        Try
            ' ComboEventsFlag keeps the provider from being switched while the combo box is being
            ' filled.
            If ComboEventsFlag Then
                MainMap.MapProvider = CType(cmbTHMapsType.SelectedItem, GMapProvider)
                ' The slider is clamped to the new provider's zoom limit before its Maximum
                ' shrinks. For example, 19 with MaxZoom 17 becomes 17, and that raises
                ' trbTHZoom_ValueChanged, which sets the map zoom.
                If trbTHZoom.Value > MainMap.MaxZoom Then
                    trbTHZoom.Value = MainMap.MaxZoom
                End If
                trbTHZoom.Maximum = MainMap.MaxZoom
                ' This overwrites the label written by trbTHZoom_ValueChanged, so after a provider
                ' change it reads, for example, "Nivel:17/17".
                lblTHZoom.Text = "Nivel:" & trbTHZoom.Value & "/" & trbTHZoom.Maximum
            End If
        Catch ex As Exception
            SendError("cmbTHMapsType_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub trbTHZoom_ValueChanged(sender As Object, e As EventArgs) Handles trbTHZoom.ValueChanged
        Try
            ' The slider drives the map zoom; every slider change, whether from the user or from
            ' code, sets MainMap.Zoom.
            MainMap.Zoom = CDbl(trbTHZoom.Value)
            lblTHZoom.Text = "Nivel Harta:" & trbTHZoom.Value & "/" & trbTHZoom.Maximum
        Catch ex As Exception
            SendError("trbTHZoom_ValueChanged", ex)
        End Try
    End Sub

    Private Sub chkTHShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkTHShowAll.CheckedChanged
        ' Showing all terminals and centring on one terminal exclude each other. Unchecking the
        ' other box fires its handler, which does nothing because that box is now unchecked, so
        ' the two handlers cannot loop.
        If chkTHShowAll.Checked Then chkTHCenterMap.Checked = False
    End Sub

    Private Sub chkTHCenterMap_CheckedChanged(sender As Object, e As EventArgs) Handles chkTHCenterMap.CheckedChanged
        If chkTHCenterMap.Checked Then chkTHShowAll.Checked = False
    End Sub

    Friend Sub btnTLoadData_Click(sender As Object, e As EventArgs) Handles btnTLoadData.Click
        Try
            ' The route list is capped at 50 entries. Once it is full, no request is sent until a
            ' route is removed.
            If clbTRoutes.Items.Count = 50 Then
                MessageBox.Show("Numarul maxim de rute este 50." & vbCrLf & "Va rog stergeti una.", "Traseu", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ReportUI(False)
            TraseuFlag = True
            'ReportsRecords isNot nothing si se apasa CTR inseamna ca se reiau datele anterioare
            'ReportsRecords isNot nothing si se schimba perimetru sau se schimba terminal de interogat
            Dim KeyFlag As Boolean = My.Computer.Keyboard.CtrlKeyDown
            ' Data is requested again when nothing is cached, when either date or the terminal
            ' differs from the cached request, or when Ctrl is held. Otherwise the cached
            ' ReportsRecords are drawn again without contacting the server.
            If (ReportsRecords Is Nothing OrElse ReportDateFrom <> ResetSec(dtpTDateFrom.Value) OrElse ReportDateTo <> ResetSec(dtpTDateTo.Value) OrElse ReportTermName <> cmbTTerminals.SelectedItem) Or KeyFlag Then
                ' The request uses UTC times, but the cached dates stay in local time so that they
                ' compare directly with the date pickers on the next click.
                Dim LocalTs As TimeZone = System.TimeZone.CurrentTimeZone
                Dim DateFromUTC As Date = ResetSec(LocalTs.ToUniversalTime(dtpTDateFrom.Value))
                Dim DateToUTC As Date = ResetSec(LocalTs.ToUniversalTime(dtpTDateTo.Value))
                ReportTermName = CStr(cmbTTerminals.SelectedItem)
                ReportDateFrom = ResetSec(dtpTDateFrom.Value)
                ReportDateTo = ResetSec(dtpTDateTo.Value)

                'Requested Route Data
                If AssumeLastPosition Then
                    ' ARR and GRR carry the same terminal and UTC range; AssumeLastPosition
                    ' selects which request type is sent.
                    SendMessage("ARR|" & cmbTTerminals.SelectedItem & "|" & DateFromUTC.ToString("yyyy-MM-dd HH:mm:ss") & "|" & DateToUTC.ToString("yyyy-MM-dd HH:mm:ss") & "`~")
                Else
                    SendMessage("GRR|" & cmbTTerminals.SelectedItem & "|" & DateFromUTC.ToString("yyyy-MM-dd HH:mm:ss") & "|" & DateToUTC.ToString("yyyy-MM-dd HH:mm:ss") & "`~")
                End If
            Else
                ' The cached records still match the form, so the route is built at once.
                CreateRoute()
            End If
            ReportUI(True)
        Catch ex As Exception
            SendError("btnRLoadRoute_Click", ex)
        End Try
    End Sub

    Private Sub CreateRoute()
        Try
            ' The terminal is looked up by the name selected in cmbTTerminals.
            Dim ti As TerminalInfoCL = MyTerminalsList.Item(CStr(cmbTTerminals.SelectedItem))
            Dim HPRouteData As HistPoint() = Nothing 'Date traseu pana la filtrare
            Dim RouteLabel As String = cmbTTerminals.SelectedItem.ToString & " " & dtpTDateFrom.Value.ToString("dd.MM.yy HH:mm") & "-" & dtpTDateTo.Value.ToString("dd.MM.yy HH:mm")
            HPRouteData = DataToTripRouteFM(ReportsRecords, ti)
            RoutePoints = New List(Of PointLatLng)
            ' The new route's id equals its future index in RouteOverlay.Routes, and markers and
            ' the route list rely on that. It is stored as a Byte, which holds the 50-route cap.
            Dim RouteId As Byte = CByte(RouteOverlay.Routes.Count)
            Dim RouteGMType As GMarkerShape.ShapeType = GMarkerShape.ShapeType.Navigator
            ' Each route takes the next colour from RouteColourCounter, and the counter advances
            ' only after the route is built.
            Dim RouteColour As Color = GetColor(RouteColourCounter)
            ' An empty HPRouteData makes CUInt(-1) throw, so control goes to the Catch and no
            ' route is added.
            For k As UInteger = 0 To CUInt(HPRouteData.Length - 1)
                Dim tmpP As PointLatLng = New PointLatLng(HPRouteData(k).AVL.Lat, HPRouteData(k).AVL.Lon)
                RoutePoints.Add(tmpP)
                'stationare
                Dim stoptravel As Boolean = CBool(IIf(HPRouteData(k).StandTime > New TimeSpan(0), True, False))
                RouteGMType = CType(CInt(IIf(stoptravel, GMarkerShape.ShapeType.Diamond, GMarkerShape.ShapeType.Navigator)), GMarkerShape.ShapeType)
                Dim RouteMarker As New GMapMarkerRoute(tmpP, RouteGMType, k, RouteId)
                ' Stop markers get a thicker outline in the route colour, a yellow fill, and zero
                ' speed and angle. Moving points take their speed, their heading from IO element
                ' 258, and the route colour.
                If stoptravel Then
                    RouteMarker.DrawPen = New Pen(RouteColour, 3)
                    RouteMarker.Speed = 0
                    RouteMarker.Angle = 0
                    RouteMarker.FillBrushColor = Color.Yellow
                Else
                    RouteMarker.Speed = HPRouteData(k).AVL.Speed
                    RouteMarker.Angle = CUShort(HPRouteData(k).AVL.GetIOValue(258))
                    RouteMarker.FillBrushColor = RouteColour
                End If
                ' Bearing copies Angle, so stop markers always point at 0.
                RouteMarker.Bearing = RouteMarker.Angle
                RouteMarker.StandTime = HPRouteData(k).StandTime
                RouteMarker.Scale = 0.75
                RouteMarker.Data = HPRouteData(k).AVL.DateTime
                RouteMarker.ToolTipText = RouteMarker.Data.ToString("dd.MM.yy HH:mm") & vbCr & CStr(IIf(stoptravel, "Stationare:" & TSShort(RouteMarker.StandTime), "Viteza:" & RouteMarker.Speed & "km/h"))
                RouteMarker.ToolTip.TextPadding = New Size(2, 6)
                RouteMarker.ToolTip.Font = New Font("Arial", 11, FontStyle.Regular, GraphicsUnit.Pixel)
                ' Markers start hidden; UpdateMarkersVisibility decides which ones to show from
                ' the radio-button choice.
                RouteMarker.IsVisible = False
                RouteOverlay.Markers.Add(RouteMarker)
            Next
            Dim cRoute As New GMapRoute(RoutePoints, RouteLabel)
            ' The Tag is read back by tsmiFortareOprire_Click to find the terminal that owns this
            ' route.
            cRoute.Tag = ti
            cRoute.Stroke = New Pen(RouteColour, RouteWidth)
            RouteColourCounter += CUShort(1)
            RouteOverlay.Routes.Add(cRoute)
            ' The route is added checked, so it is visible immediately.
            clbTRoutes.Items.Add(RouteLabel, True)
            UpdateMarkersVisibility()
            UpdateToolTipsVisibility()
            ' Selecting the new entry raises clbTRoutes_SelectedIndexChanged, which zooms to the
            ' route and fills the point list.
            clbTRoutes.SelectedIndex = clbTRoutes.Items.Count - 1
            tsslblStatus.Text = String.Empty
        Catch ex As Exception
            SendError("CreateRoute", ex)
        End Try
    End Sub

    Public Function RouteNameAvaible(name As String) As Boolean
        ' Returns False as soon as any listed route label equals the name exactly, with case
        ' counted, and True when the list is empty. If the check throws, the value set before the
        ' failure is returned.
        Dim RouteAvaible As Boolean = False
        Try
            RouteAvaible = True
            If clbTRoutes.Items.Count > 0 Then
                For i As Integer = 0 To clbTRoutes.Items.Count - 1
                    If clbTRoutes.Items(i).ToString = name Then
                        RouteAvaible = False
                    End If
                Next
            End If
        Catch ex As Exception
            SendError("RouteNameAvaible", ex)
        End Try
        Return RouteAvaible
    End Function

    Private Sub clbTRoutes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbTRoutes.SelectedIndexChanged, clbTRoutes.MouseDoubleClick
        Try
            ' The same handler serves both selection and double-click, and both use the selected
            ' index.
            Dim ItemDoubleClick As Integer = clbTRoutes.SelectedIndex
            ' With no selection, the point list is cleared and playback is disabled.
            If ItemDoubleClick = -1 Then
                lstTPoints.Items.Clear()
                PlayButtonStatus(False)
                UpdateMarkersVisibility() 'One marker is plased in the route rewind stop position
                Exit Sub
            End If
            ' All routes are hidden first, then only the checked ones are shown. This relies on
            ' list positions matching route indices in RouteOverlay.Routes.
            For Each RItem As GMapRoute In RouteOverlay.Routes
                RItem.IsVisible = False
            Next
            For Each LineCheck As Object In clbTRoutes.CheckedIndices
                For Each LineItem As GMapRoute In RouteOverlay.Routes
                    If RouteOverlay.Routes.IndexOf(LineItem) = LineCheck Then
                        LineItem.IsVisible = True
                        If ItemDoubleClick = RouteOverlay.Routes.IndexOf(LineItem) Then
                            ' A single point has no extent to fit, so the map centres on it at the
                            ' fixed zoom 14.
                            If LineItem.Points.Count = 1 Then
                                MainMap.Position = New PointLatLng(LineItem.Points(0).Lat, LineItem.Points(0).Lng)
                                MainMap.Zoom = 14
                            Else
                                MainMap.ZoomAndCenterRoute(LineItem)
                            End If
                        End If
                    End If
                Next
            Next
            lstTPoints.BeginUpdate()
            lstTPoints.Items.Clear()
            ' Every marker in RouteOverlay is cast to GMapMarkerRoute, and those with IdRoute
            ' equal to the selected index are listed. BeginUpdate and EndUpdate prevent a repaint
            ' after each item is added.
            For Each MOverlay As GMapMarker In RouteOverlay.Markers
                Dim MarkerS As GMapMarkerRoute = CType(MOverlay, GMapMarkerRoute)
                If CUInt(MarkerS.IdRoute) = ItemDoubleClick Then
                    lstTPoints.Items.Add(MarkerS.Data.ToString("dd.MM.yy HH:mm") & CStr(IIf(MarkerS.StandTime > New TimeSpan(0), " Stationare:" & TSShort(MarkerS.StandTime), " Viteza:" & MarkerS.Speed & "km/h")))
                End If
            Next
            lstTPoints.EndUpdate()
            ' PlayButtonStatus resets the slider to Maximum 100 and value 0, so it must run before
            ' the line that sets the real maximum.
            PlayButtonStatus(True)
            PlayDir = 1
            ' There is one slider step per listed point; for example, 120 points give a Maximum of
            ' 119.
            trbRPoints.Maximum = lstTPoints.Items.Count - 1
            UpdateMarkersVisibility()
        Catch ex As Exception
            SendError("clbTRoutes_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub PlayButtonStatus(Enabled As Boolean)
        ' Enables or disables the playback controls together. Stop always starts disabled, the
        ' play image is reset, the slider goes back to 0 of 100, and the playback timer is
        ' stopped.
        btnTRFFwd.Enabled = Enabled
        btnTRPlay.Enabled = Enabled
        btnTRRew.Enabled = Enabled
        btnTRStart.Enabled = Enabled
        btnTRStop.Enabled = False
        btnTREnd.Enabled = Enabled
        btnTRPlay.Image = My.Resources.Play
        trbRPoints.Enabled = Enabled
        trbRPoints.Maximum = 100
        trbRPoints.Value = 0
        tmrHP.Enabled = False
    End Sub

    Private Sub chkTHideTerminals_CheckedChanged(sender As Object, e As EventArgs) Handles chkTHideTerminals.CheckedChanged
        ' The terminals overlay is visible exactly when the hide box is unchecked.
        TerminalsOverlay.IsVisibile = Not chkTHideTerminals.Checked
    End Sub

    Private Sub UpdateMarkersVisibility_Event(sender As Object, e As EventArgs) Handles rbtTOnStandMarkers.CheckedChanged,
     rbtTAllMarkers.CheckedChanged, rbtTAutoMarkers.CheckedChanged, rbtTNoMarkers.CheckedChanged, rbtT1InTMarkers.CheckedChanged
        ' Switching between radio buttons raises CheckedChanged on both the button being cleared
        ' and the button being set, so the markers are refreshed twice per change.
        UpdateMarkersVisibility()
    End Sub

    Private Sub UpdateToolTipsVisibility_Event(sender As Object, e As EventArgs) Handles rbtTTooltipsOnMO.CheckedChanged, rbtTTooltipsAlways.CheckedChanged
        ' Either tooltip option button refreshes the tooltip mode of the route markers.
        UpdateToolTipsVisibility()
    End Sub

End Class
