' Keeps the GMap.NET map on the main form in step with the rest of the window, and carries out the
' map's clicks, hovers and distance tools. The position and zoom handlers share the same test:
' they take the map's on-screen corners as a lat/lng box and show only the markers inside it.
' Marker clicks are routed by overlay, either to the side panels that are expanded or to the
' distance-calculation overlay, where the route is rebuilt from the remaining markers. Two menu
' handlers switch a distance mode on and hide the other tools, and tsmiCalculateDistance_Click
' turns both modes off and clears their shared state.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmMain
    Inherits Form

#Region "-- Mapp --"
    ''' <summary>
    ''' Runs on every pan. It refreshes the Lat/Lon labels and re-culls the post-code and kilometre
    ''' markers against the visible box; any exception is swallowed without being reported.
    ''' </summary>
    Private Sub MainMap_OnPositionChanged(ByVal point As PointLatLng) Handles MainMap.OnPositionChanged
        Try
            tsslblLat.Text = "Lat:" & MainMap.Position.Lat.ToString("F7")
            tsslblLon.Text = "Lon:" & MainMap.Position.Lng.ToString("F7")
            ' Holding invalidation stops each IsVisible change from repainting on its own, so the
            ' single Refresh at the end draws the new state once.
            MainMap.HoldInvalidation = True

            ' The pixel corners give the box: TopLeft has the larger latitude and smaller
            ' longitude, BottomRight the opposite. With TopLeft (46.0, 23.0) and BottomRight
            ' (45.5, 23.8), a marker at (45.7, 23.4) is inside and one at (46.1, 23.4) is not;
            ' points exactly on an edge count as outside.
            Dim TopLeft As PointLatLng = MainMap.FromLocalToLatLng(0, 0)
            Dim BottomRight As PointLatLng = MainMap.FromLocalToLatLng(MainMap.Width, MainMap.Height)
            If ShowPostCode Then
                If PostCodeOverlay.Markers.Count > 0 Then
                    For Each i As GMapMarkerPC In PostCodeOverlay.Markers
                        ' Besides lying inside the box, a post-code marker must be within its own
                        ' MinZoom..MaxZoom range, both ends included.
                        If MainMap.Zoom >= i.MinZoom AndAlso MainMap.Zoom <= i.MaxZoom AndAlso i.Position.Lat > BottomRight.Lat And i.Position.Lat < TopLeft.Lat And i.Position.Lng > TopLeft.Lng And i.Position.Lng < BottomRight.Lng Then
                            i.IsVisible = True
                        Else : i.IsVisible = False
                        End If
                    Next
                End If
            End If
            If ShowPozKm Then
                ' Below PozKmMinZom, or with no markers, the whole kilometre overlay is hidden, so
                ' the per-marker flags don't matter until the zoom rises again.
                If MainMap.Zoom >= PozKmMinZom AndAlso PozKmOverlay.Markers.Count > 0 Then
                    If Not PozKmOverlay.IsVisibile Then PozKmOverlay.IsVisibile = True
                    For Each i As GMapMarkerKm In PozKmOverlay.Markers
                        If i.Position.Lat > BottomRight.Lat And i.Position.Lat < TopLeft.Lat And i.Position.Lng > TopLeft.Lng And i.Position.Lng < BottomRight.Lng Then
                            i.IsVisible = True
                        Else : i.IsVisible = False
                        End If
                    Next
                Else : If PozKmOverlay.IsVisibile Then PozKmOverlay.IsVisibile = False
                End If
            End If
            MainMap.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the culling done on pan, because the visible box also changes with zoom. It then
    ''' moves the zoom trackbar, calls UpdateMarkersVisibility, and reports errors through
    ''' SendError.
    ''' </summary>
    Private Sub MainMap_OnMapZoomChanged() Handles MainMap.OnMapZoomChanged
        Try
            MainMap.HoldInvalidation = True
            ' CInt rounds a fractional zoom to the nearest integer, with halves going to the even
            ' one (12.5 becomes 12). A value outside the trackbar's range throws, and the Catch
            ' below reports it.
            trbTHZoom.Value = CInt(MainMap.Zoom)
            tsslblLat.Text = "Lat:" & MainMap.Position.Lat.ToString("F7")
            tsslblLon.Text = "Lon:" & MainMap.Position.Lng.ToString("F7")
            Dim TopLeft As PointLatLng = MainMap.FromLocalToLatLng(0, 0)
            Dim BottomRight As PointLatLng = MainMap.FromLocalToLatLng(MainMap.Width, MainMap.Height)
            If ShowPostCode Then
                If PostCodeOverlay.Markers.Count > 0 Then
                    For Each i As GMapMarkerPC In PostCodeOverlay.Markers
                        If MainMap.Zoom >= i.MinZoom AndAlso MainMap.Zoom <= i.MaxZoom AndAlso i.Position.Lat > BottomRight.Lat And i.Position.Lat < TopLeft.Lat And i.Position.Lng > TopLeft.Lng And i.Position.Lng < BottomRight.Lng Then
                            i.IsVisible = True
                        Else : i.IsVisible = False
                        End If
                    Next
                End If
            End If
            If ShowPozKm Then
                If MainMap.Zoom >= PozKmMinZom AndAlso PozKmOverlay.Markers.Count > 0 Then
                    If Not PozKmOverlay.IsVisibile Then PozKmOverlay.IsVisibile = True
                    For Each i As GMapMarkerKm In PozKmOverlay.Markers
                        If i.Position.Lat > BottomRight.Lat And i.Position.Lat < TopLeft.Lat And i.Position.Lng > TopLeft.Lng And i.Position.Lng < BottomRight.Lng Then
                            i.IsVisible = True
                        Else : i.IsVisible = False
                        End If
                    Next
                Else : If PozKmOverlay.IsVisibile Then PozKmOverlay.IsVisibile = False
                End If
            End If
            UpdateMarkersVisibility()
            MainMap.Refresh()
        Catch ex As Exception
            SendError("MainMap_OnMapZoomChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only left clicks are handled. The overlay that owns the marker decides which branch runs,
    ''' and for terminal and route markers the marker type is checked as well.
    ''' </summary>
    Private Sub MainMap_OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs) Handles MainMap.OnMarkerClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Object.Equals(item.Overlay, TerminalsOverlay) AndAlso TypeOf (item) Is MarkerTerminal Then
                    ' While bolCTPuncte is set, terminal markers ignore clicks so the
                    ' point-distance tool has the map to itself.
                    If bolCTPuncte Then Exit Sub
                    Dim T As MarkerTerminal = item
                    Dim tmpTerm As TerminalInfoCL = MyTerminalsList(T.IdTerminal)
                    'Admin->User's: Visible Terminals
                    If btnAUModifyUserVisTerm.Text = "Salvare" Then
                        ' While the visible-terminals editor is in save mode, clicking a terminal
                        ' checks it in clbAUVisTerm and Ctrl+click unchecks it; terminals missing
                        ' from the list are skipped.
                        If clbAUVisTerm.Items.Contains(tmpTerm.Name) Then
                            Dim tmpIndex As Integer = clbAUVisTerm.Items.IndexOf(tmpTerm.Name)
                            If My.Computer.Keyboard.CtrlKeyDown Then clbAUVisTerm.SetItemChecked(tmpIndex, False) Else clbAUVisTerm.SetItemChecked(tmpIndex, True)
                            clbAUVisTerm.SelectedItem = clbAUVisTerm.Items(tmpIndex)
                        End If
                    End If
                    'Info: Setup Terminal in Control Panel
                    If pnlTerminals.Expand Then
                        cmbTHTerminals.SelectedItem = tmpTerm.Name
                    End If
                    ' The tooltip toggles. If it holds the speed details, it shrinks back to the
                    ' name; otherwise it is rebuilt from the last AVL record as name, optional
                    ' wagon number, time, speed and optional driver, one per line.
                    If T.ToolTipText.Contains("Viteza") Then
                        T.ToolTipText = tmpTerm.Name
                    Else
                        Dim tmpRec As AVLRecord = GetLastAVLRec(tmpTerm.Id).AVLRec
                        item.ToolTipText = tmpTerm.Name & IIf(String.IsNullOrEmpty(tmpTerm.NrVagon), "", vbCrLf & "+ " & tmpTerm.NrVagon) _
                            & vbCrLf & tmpRec.DateTime.ToString("dd.MM.yy HH:mm") & vbCrLf & "Viteza: " & tmpRec.Speed & " km/h" _
                            & IIf(String.IsNullOrEmpty(tmpTerm.DriverName), "", vbCrLf & tmpTerm.DriverName)
                    End If
                    'Info: Setup Terminal in Route Creation Panel
                    If pnlRoute.Expand Then
                        ' If the terminal is filtered out of the route panel list, the group
                        ' filter is reset to its first entry and its handler is called directly,
                        ' so the list is refilled before the selection is made.
                        If Not cmbTTerminals.Items.Contains(tmpTerm.Name) Then
                            cmbTShowGroup.SelectedIndex = 0
                            cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                        End If
                        cmbTTerminals.SelectedItem = tmpTerm.Name
                    End If
                    'Info: Setup Terminal in Reports Panel
                    If pnlReports.Expand Then
                        ' Same refill-then-select step for the reports panel.
                        If Not cmbRTerminals.Items.Contains(tmpTerm.Name) Then
                            cmbRShowGroup.SelectedIndex = 0
                            cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
                        End If
                        cmbRTerminals.SelectedItem = tmpTerm.Name
                    End If
                    'Info: Setup Terminal in Terminals Admin
                    If pnlAdmin.Expand And tabAdmin.SelectedTab.Name = tpgTerminals.Name Then
                        ' The admin list is only changed when it is enabled and already holds the
                        ' terminal, so a click never adds an item.
                        If lstAGTerminals.Enabled AndAlso lstAGTerminals.Items.Contains(tmpTerm.Name) Then lstAGTerminals.SelectedItem = tmpTerm.Name
                    End If
                ElseIf Object.Equals(item.Overlay, MapCalcOverlay) AndAlso My.Computer.Keyboard.CtrlKeyDown Then
                    ' In bolCTPuncte mode, Ctrl+click removes a calculation point and rebuilds
                    ' CalcDistRoute from scratch over the remaining markers in order, so distances
                    ' and pause labels stay consistent.
                    If bolCTPuncte Then
                        MapCalcOverlay.Markers.Remove(item)
                        CalcDistRoute.Points.Clear()
                        Dim tmpProvider As RoutingProvider = TryCast(MainMap.MapProvider, RoutingProvider)
                        ' Map sources without routing fall back to GMapProviders.HereMap for
                        ' building segments.
                        If tmpProvider Is Nothing Then tmpProvider = GMapProviders.HereMap
                        Dim tmpRout As MapRoute = New MapRoute("CalcDistRoute")
                        Dim lstptp As List(Of PointLatLng) = New List(Of PointLatLng)

                        ' Resets the pause bookkeeping before the rebuild: the PauseIndex array,
                        ' its fill count ArrPIndex, the summed pause minutes TTotalPauza, and
                        ' PointsIndex.
                        PauseIndex = Nothing : ArrPIndex = 0 : TTotalPauza = 0 : PointsIndex = 0
                        ' Segment i runs from marker i to marker i+1, so the loop stops at
                        ' Count-2. Three markers give the segments P0→P1 and P1→P2; fewer than two
                        ' markers leave the route empty.
                        For i As Integer = 0 To MapCalcOverlay.Markers.Count - 2
                            ' The fourth argument is True only when TipVehiculCalculTraseu is
                            ' VehicleType.Camion.
                            tmpRout = tmpProvider.GetRoute(MapCalcOverlay.Markers(i).Position, MapCalcOverlay.Markers(i + 1).Position,
                                                           False, IIf(TipVehiculCalculTraseu = VehicleType.Camion, True, False), CInt(MainMap.Zoom))
                            ' GetDistance works in kilometres here, so 0.007 means 7 m. When the
                            ' routed path starts or ends farther than that from a marker, the
                            ' marker position itself is added so the drawn line reaches the pin.
                            If Not tmpRout Is Nothing Then
                                'Adaugam ca prim punct inceput traseul
                                If i = 0 AndAlso MainMap.MapProvider.Projection.GetDistance(tmpRout.Points(0), MapCalcOverlay.Markers(0).Position) > 0.007 Then
                                    CalcDistRoute.Points.Add(MapCalcOverlay.Markers(0).Position)
                                End If
                                MapCalcOverlay.Markers(0).ToolTipText = "P0-Start"
                                CalcDistRoute.Points.AddRange(tmpRout.Points)
                                ' A marker whose tooltip already mentions "Pauza" stays a pause,
                                ' with its Tag holding the minutes. Its label shows the segment
                                ' length D and the running total T, which is read after AddRange:
                                ' a 2.5 km segment after 4.625 km gives "D: 2.500" and "T: 7.125".
                                If MapCalcOverlay.Markers(i + 1).ToolTipText.Contains("Pauza") Then
                                    MapCalcOverlay.Markers(i + 1).ToolTipText = "P" & i + 1 & " Pauza " & MapCalcOverlay.Markers(i + 1).Tag & " min" _
                                        & vbCrLf & "D: " & tmpRout.Distance.ToString("F3") & vbCrLf & "T: " & CalcDistRoute.Distance.ToString("F3")

                                    ' Each pause grows PauseIndex by one slot and stores the index
                                    ' of the last route point so far. If the first pause falls
                                    ' after 40 points, PauseIndex(0).Index is 39 and ArrPIndex
                                    ' becomes 1.
                                    ReDim Preserve PauseIndex(ArrPIndex) : PauseIndex(ArrPIndex).Index = CUInt(CalcDistRoute.Points.Count - 1)
                                    PauseIndex(ArrPIndex).Pause = MapCalcOverlay.Markers(i + 1).Tag : TTotalPauza += PauseIndex(ArrPIndex).Pause : ArrPIndex += 1
                                Else : MapCalcOverlay.Markers(i + 1).ToolTipText = "P" & i + 1 & vbCrLf & "D: " & tmpRout.Distance.ToString("F3") & vbCrLf & "T: " & CalcDistRoute.Distance.ToString("F3")
                                End If
                                If MainMap.MapProvider.Projection.GetDistance(tmpRout.Points(tmpRout.Points.Count - 1), MapCalcOverlay.Markers(i + 1).Position) > 0.007 Then
                                    CalcDistRoute.Points.Add(MapCalcOverlay.Markers(i + 1).Position)
                                End If
                            Else : CalcDistRoute.Points.Add(MapCalcOverlay.Markers(i).Position)
                                ' With no route returned, only the start marker's position is
                                ' added, so this part is drawn as straight lines between markers,
                                ' and the labels show no distances.
                                If i = 0 Then
                                    MapCalcOverlay.Markers(i).ToolTipText = "P0-Start"
                                ElseIf MapCalcOverlay.Markers(i).ToolTipText.Contains("Pauza") Then
                                    MapCalcOverlay.Markers(i).ToolTipText = "P" & i + 1 & " Pauza " & MapCalcOverlay.Markers(i + 1).Tag & " min"

                                    ReDim Preserve PauseIndex(ArrPIndex) : PauseIndex(ArrPIndex).Index = CUInt(CalcDistRoute.Points.Count - 1)
                                    PauseIndex(ArrPIndex).Pause = MapCalcOverlay.Markers(i + 1).Tag : TTotalPauza += PauseIndex(ArrPIndex).Pause : ArrPIndex += 1
                                Else : MapCalcOverlay.Markers(i).ToolTipText = "P" & i + 1
                                End If
                            End If
                            ' tmpStart keeps the last marker reached, so points added later
                            ' continue from it.
                            tmpStart = MapCalcOverlay.Markers(i + 1).Position
                        Next
                        PointsIndex = MapCalcOverlay.Markers.Count
                        MainMap.UpdateRouteLocalPosition(CalcDistRoute)
                        ' Stepping the zoom down and back up leaves it unchanged while making the
                        ' map redraw the rebuilt route.
                        MainMap.Zoom -= 1 : MainMap.Zoom += 1
                    ElseIf bolCTTimpF Then
                        ' In bolCTTimpF mode, Ctrl+click only removes the marker and clears
                        ' tmpStart; nothing is recalculated.
                        MapCalcOverlay.Markers.Remove(item) : tmpStart = Nothing
                    End If
                ElseIf Object.Equals(item.Overlay, RouteOverlay) AndAlso TypeOf (item) Is GMapMarkerRoute Then
                    If bolCTPuncte Then Exit Sub
                    Dim tItem As GMapMarkerRoute = item
                    ' A route marker selects its route in clbTRoutes and its point in lstTPoints,
                    ' using IdRoute and Id directly as list positions.
                    If clbTRoutes.SelectedIndex <> tItem.IdRoute Then clbTRoutes.SelectedIndex = tItem.IdRoute
                    lstTPoints.SelectedIndex = tItem.Id
                ElseIf Object.Equals(item.Overlay, PinPosOverlay) Then
                    ' On pin markers, Ctrl+click deletes the pin.
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        PinPosOverlay.Markers.Remove(item)
                    ElseIf My.Computer.Keyboard.ShiftKeyDown Then
                        Dim gm As GMarkerGoogle = item
                        Dim IconType() As Byte = {5, 11, 17, 20, 30, 34}
                        For i As Byte = 0 To IconType.Length - 1
                            If IconType(i) = gm.Type Then Exit For
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            SendError("MainMap_OnMarkerClick", ex)
        End Try
    End Sub
    ''' <summary>
    ''' On a terminal, a left double-click reverse-geocodes its position. A non-empty address is
    ''' added to the tooltip and copied to the clipboard, and the True flag keeps it there after the
    ''' application closes. The terminal is then selected in cmbTHTerminals whatever the button.
    ''' </summary>
    Private Sub MainMap_OnMarkerDoubleClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs) Handles MainMap.OnMarkerDoubleClick
        Try
            If Object.Equals(item.Overlay, TerminalsOverlay) AndAlso TypeOf (item) Is MarkerTerminal Then
                Dim T As MarkerTerminal = item
                Dim tmpTerm As TerminalInfoCL = MyTerminalsList(T.IdTerminal)
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    Dim tmpAddress As String = GetAdressFromLngLon(item.Position)
                    If Not String.IsNullOrEmpty(tmpAddress) Then
                        item.ToolTipText = tmpTerm.Name & vbCrLf & tmpAddress
                        Clipboard.Clear() : Clipboard.SetDataObject(tmpAddress.ToString, True)
                    End If
                End If
                cmbTHTerminals.SelectedItem = tmpTerm.Name
            ElseIf Object.Equals(item.Overlay, PinPosOverlay) Then
                ' On a pin, an input box prefilled with the current tooltip renames it, and only
                ' OK applies the change.
                Using ti As New frmInputBox("Introduceti denumirea pozitiei", "Denumire pozitie", item.ToolTipText)
                    If ti.ShowDialog(Me) = DialogResult.OK Then
                        item.ToolTipText = ti.txtInputText.Text
                    End If
                End Using
            End If
        Catch ex As Exception
            SendError("MainMap_OnMarkerClick", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Remembers the hovered terminal or route marker in form fields, so other handlers can tell
    ''' what is under the cursor.
    ''' </summary>
    Private Sub MainMap_OnMarkerEnter(ByVal item As GMapMarker) Handles MainMap.OnMarkerEnter
        Try
            If Object.Equals(item.Overlay, TerminalsOverlay) AndAlso TypeOf (item) Is MarkerTerminal Then
                tmpMarkerTerminalClick = item
            ElseIf Object.Equals(item.Overlay, RouteOverlay) Then
                tmpMarkerTraseuClick = item
            End If
        Catch ex As Exception
            SendError("MainMap_OnMarkerEnter", ex)
        End Try
    End Sub
    Private Sub MainMap_OnMarkerLeave(ByVal item As GMapMarker) Handles MainMap.OnMarkerLeave
        Try
            ' Leaving any marker clears both fields, whichever overlay it belonged to.
            tmpMarkerTraseuClick = Nothing : tmpMarkerTerminalClick = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub MainMap_OnPolygonEnter(item As GMapPolygon) Handles MainMap.OnPolygonEnter
        Try
            ' The cast accepts only GMapPolygonPOI; any other polygon type throws and is reported
            ' by the Catch.
            Dim tmpitem As GMapPolygonPOI = item
            ' MidMarker is moved to PolyMiddle of the polygon's points and used as an always-on
            ' label that shows the name and, optionally, the area.
            MidMarker.Position = PolyMiddle(tmpitem.Points)
            Dim Sufix As String = Nothing
            If POICalcArea Then
                ' Area is converted from square metres: 12340 gives "12340 m²", "123.40 ar" or
                ' "1.234 ha". Any other unit leaves Sufix as Nothing, so only the name is shown.
                Select Case POIAreaUM
                    Case "m²"
                        Dim tmpArea As Double = tmpitem.Area
                        Sufix = vbCrLf & tmpArea.ToString("F0") & " m²"
                    Case "ar"
                        Dim tmpArea As Double = tmpitem.Area / 100
                        Sufix = vbCrLf & tmpArea.ToString("F2") & " ar"
                    Case "ha"
                        Dim tmpArea As Double = tmpitem.Area / 10000
                        Sufix = vbCrLf & tmpArea.ToString("F3") & " ha"
                End Select
            End If
            MidMarker.ToolTipText = tmpitem.Name & Sufix
            MidMarker.ToolTipMode = MarkerTooltipMode.Always
            MidMarker.IsVisible = True
        Catch ex As Exception
            SendError("MainMap_OnPolygonEnter", ex)
        End Try
    End Sub
    Private Sub MainMap_OnPolygonLeave(item As GMapPolygon) Handles MainMap.OnPolygonLeave
        Try
            ' Leaving hides the label instead of removing it, so the next polygon enter can reuse
            ' it.
            If Not MidMarker Is Nothing Then MidMarker.IsVisible = False
        Catch ex As Exception
            SendError("MainMap_OnPolygonLeave", ex)
        End Try
    End Sub
    Private Sub tsmiCalcDistTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCalcDistTrack.Click
        Try
            ' Enters track-distance mode. The parent menu item becomes the exit command, the other
            ' entry and POI tools are hidden, and chkTHCenterMap is unchecked.
            bolCalDistTrack = True
            tsmiCalculateDistance.Text = "Iesire Calcul Distanta"
            tsmiCreareTraseu.Visible = False : tsmiCalcDistLine.Visible = False : tsmiCalcDistTrack.Visible = False
            tsmiPOICircular.Visible = False : tsmiPOIPoligonal.Visible = False : tsmiLocatie.Visible = False
            chkTHCenterMap.Checked = False
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiCalcDistTrack_Click", ex)
        End Try
    End Sub
    Private Sub tsmiCalcDistLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCalcDistLine.Click
        Try
            ' Enters straight-line distance mode with the same menu changes, except that tsmiPozKm
            ' is hidden instead of tsmiLocatie.
            bolCalDistLin = True : tsmiCalculateDistance.Text = "Iesire Calcul Distanta"
            tsmiCreareTraseu.Visible = False : tsmiCalcDistLine.Visible = False : tsmiCalcDistTrack.Visible = False
            tsmiPOICircular.Visible = False : tsmiPOIPoligonal.Visible = False
            tsmiPozKm.Visible = False : chkTHCenterMap.Checked = False
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiCalcDistLine_Click", ex)
        End Try
    End Sub
    Private Sub tsmiCalculateDistance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCalculateDistance.Click
        Try
            ' Acts only while the item shows the exit text, so the same menu item both lists the
            ' modes and leaves them.
            If tsmiCalculateDistance.Text = "Iesire Calcul Distanta" Then
                bolCalDistLin = False : bolCalDistTrack = False
                bolSuspendCalcDist = False : tsmiCalculateDistance.Text = "Calculare Distanta"
                tsmiCalcDistLine.Visible = True : tsmiCalcDistTrack.Visible = True
                ' In a single-line If, every colon-separated statement after Then belongs to the
                ' If, so Dispose and the Nothing assignment both run only for an existing label.
                If Not lblMapDist Is Nothing Then lblMapDist.Dispose() : lblMapDist = Nothing
                tmpStart = Nothing
                ' Clearing the overlay and nulling CalcDistRoute and the related fields means the
                ' next session must create them again before use.
                MapCalcOverlay.Routes.Clear() : MapCalcOverlay.Markers.Clear()
                CalcDistPoints = Nothing : CalcDistRoute = Nothing : CalcDistMaker = Nothing
                UpdateStatusBar()
            End If
        Catch ex As Exception
            SendError("tsmiCalculateDistance_Click", ex)
        End Try
    End Sub
#End Region

End Class
