' Turns a click on the main map into an action chosen by form-level mode flags and pending
' objects: finishing a new, moved or resized POI circle, moving a km post, measuring distance in
' straight lines or along routed roads, building a route from points with optional pauses,
' generating a synthetic track one click at a time, placing location markers, opening a Street
' View link, and adding polygon vertices. The modes share the fields tmpStart, CalcDistMaker,
' CalcDistRoute and MapCalcOverlay. tmpStart is empty until a mode's first click and afterwards
' holds the last anchor, so each later click is measured or routed from it. Changed POI circles go
' to SendPOICircleToServer. Any exception is handed to SendError.
Imports System.IO.Compression
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports BSE.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.Common


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The left-button work is a series of separate If blocks, not an ElseIf chain, so several
    ''' flags set at once each act on the same click. The handler leaves early from the km-post
    ''' move, the Ctrl check in point-route mode and the polygon-editing guards.
    ''' </summary>
    Private Sub MainMap_MouseClick(sender As Object, e As MouseEventArgs) Handles MainMap.MouseClick
        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' A non-Nothing NewPOICircle is a placed circle waiting for a name, and this click
                ' confirms it. The loop shows a fresh frmPOIName until the name passes validation
                ' or the dialog is cancelled.
                If NewPOICircle IsNot Nothing Then
                    Dim errorString As String = String.Empty
                    Dim strName As String = String.Empty
                    Dim strCat As String = String.Empty
                    Dim frmPoiP As frmPOIName
                    Dim validName As Boolean
                    Do
                        validName = True
                        frmPoiP = New frmPOIName
                        ' The category list is copied from cmbAPCategorii on each pass, leaving
                        ' out the "<Toate>" and "<Nedefinit>" entries so neither can be picked for
                        ' a circle.
                        For Each itm As Object In cmbAPCategorii.Items
                            If itm.ToString <> "<Toate>" And itm.ToString <> "<Nedefinit>" Then
                                frmPoiP.cmbCategory.Items.Add(itm)
                            End If
                        Next
                        If frmPoiP.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' Name and category are copied out before Dispose, and the copies are
                            ' used after the dialog is gone.
                            strName = frmPoiP.txtName.Text
                            strCat = frmPoiP.cmbCategory.Text
                            frmPoiP.Dispose()
                        Else
                            frmPoiP.Dispose()
                            ' On cancel the circle is taken off the overlay and cleared, and Exit
                            ' Do skips validation. The cleanup after the loop still runs.
                            POICircleOverlay.Markers.Remove(NewPOICircle)
                            NewPOICircle = Nothing
                            Exit Do
                        End If

                        ' An empty name or one that ForbidChar flags sets validName to False. The
                        ' error box is then shown and the loop opens the dialog again.
                        If String.IsNullOrEmpty(strName) Then
                            errorString = "Numele este invalid."
                            validName = False
                        ElseIf ForbidChar(strName) Then
                            errorString = "Numele contine caracter interzis (`,~,',|)."
                            validName = False
                        End If

                        If validName Then
                            ' Hit-testing and the hover tooltip are switched on so the circle can
                            ' be pointed at later. The True passed to SendPOICircleToServer marks
                            ' a new circle, while moved or resized circles below pass False.
                            NewPOICircle.Name = strName
                            NewPOICircle.Category = strCat
                            NewPOICircle.ToolTipText = strName
                            NewPOICircle.IsHitTestVisible = True
                            NewPOICircle.ToolTipMode = MarkerTooltipMode.OnMouseOver
                            SendPOICircleToServer(NewPOICircle, True)
                            lstAPPOIs.Items.Add(strName)
                            POICategoryRefresh()
                        Else
                            MessageBox.Show(errorString, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Loop While Not validName

                    ' Runs after both accept and cancel: disposes lblMapDist, clears
                    ' tmpRClickPoint, shows the distance menu item again and leaves circle-edit
                    ' mode.
                    NewPOICircle = Nothing
                    lblMapDist.Dispose()
                    tmpRClickPoint = Nothing
                    tsmiCalculateDistance.Visible = True
                    bolEditPoiCircMode = False
                End If

                ' A pending move drops the circle at the clicked lat/lng and sends it to the
                ' server as an existing circle.
                If MovPOICircle IsNot Nothing Then
                    MovPOICircle.Position = MainMap.FromLocalToLatLng(e.X, e.Y)
                    SendPOICircleToServer(MovPOICircle, False)
                    MovPOICircle = Nothing
                    tmpRClickPoint = Nothing
                    bolEditPoiCircMode = False
                End If
                ' A pending radius change is committed as it stands. The click position is not
                ' used for this circle.
                If ChangeRPOICircle IsNot Nothing Then
                    SendPOICircleToServer(ChangeRPOICircle, False)
                    ChangeRPOICircle = Nothing
                    lblMapDist.Dispose()
                    tmpRClickPoint = Nothing
                    bolEditPoiCircMode = False
                End If

                ' The blocks below are skipped when the click ends a map pan, so dragging the map
                ' adds no points.
                If Not MainMap.IsDragging Then

                    ' A km-post move comes first and then leaves the handler, so this click feeds
                    ' no measurement mode and UpdateStatusBar is not called.
                    If PozKmSel IsNot Nothing Then
                        PozKmSel.Position = MainMap.FromLocalToLatLng(e.X, e.Y)
                        MovePozKm(PozKmSel)
                        PozKmSel = Nothing
                        tmpRClickPoint = Nothing
                        Exit Sub
                    End If

                    ' Straight-line measurement. The first click creates the Start marker and a
                    ' route holding just that point. Each later click appends a point and shows
                    ' the step from the previous anchor and the route total, both in km. Example:
                    ' clicks A, B, C with AB = 1.2 km and BC = 0.8 km; the marker at C reads
                    ' Distanta 0.800 km and Total 2.000 km.
                    If bolCalDistLin And Not bolSuspendCalcDist Then
                        Dim currAnchor As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                        If tmpStart.IsEmpty Then
                            tmpStart = currAnchor
                            CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.arrow)
                            CalcDistMaker.ToolTipText = "Start"
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTip.TextPadding = New Size(3, 3)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            CalcDistRoute = New GMapRoute("RouteData")
                            MapCalcOverlay.Routes.Add(CalcDistRoute)
                            CalcDistRoute.IsHitTestVisible = True
                            CalcDistRoute.Points.Add(currAnchor)
                            CalcDistRoute.Stroke = New Pen(CalcDistRouteColour, CalcDistRouteWidth)
                        Else
                            CalcDistRoute.Points.Add(currAnchor)
                            CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.arrow)
                            Dim distStep As Double = MainMap.MapProvider.Projection.GetDistance(tmpStart, currAnchor)
                            CalcDistMaker.ToolTipText = "Distanta: " & distStep.ToString("F3") & " km" & vbCrLf & _
                                                        "Total: " & CalcDistRoute.Distance.ToString("F3") & " km"
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTip.TextPadding = New Size(3, 3)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            ' Advancing the anchor makes the next step measure from this click.
                            tmpStart = currAnchor
                            ' Recomputes the route's screen coordinates after new points are added
                            ' so the line is drawn up to date.
                            MainMap.UpdateRouteLocalPosition(CalcDistRoute)
                        End If
                    End If

                    ' Road-following measurement. The route comes from the current provider when
                    ' it is a RoutingProvider, otherwise from HereMap. The truck flag is set when
                    ' the vehicle type is Camion. If GetRoute returns Nothing, nothing is drawn
                    ' and tmpStart stays put, so the next click routes from the same start.
                    If bolCalDistTrack And Not bolSuspendCalcDist Then
                        Dim currAnchor As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                        If tmpStart.IsEmpty Then
                            tmpStart = currAnchor
                            CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.arrow)
                            CalcDistMaker.ToolTipText = "Start"
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                        Else
                            Dim rp As RoutingProvider = TryCast(MainMap.MapProvider, RoutingProvider)
                            If rp Is Nothing Then rp = GMapProviders.HereMap
                            Dim route As MapRoute = rp.GetRoute(tmpStart, currAnchor, False, If(TipVehiculCalculTraseu = VehicleType.Camion, True, False), CInt(MainMap.Zoom))
                            If route IsNot Nothing Then

                                ' The first click in this mode only places a marker, so the route
                                ' object is created on the first successful segment.
                                If CalcDistRoute Is Nothing Then
                                    CalcDistRoute = New GMapRoute("RouteData")
                                    MapCalcOverlay.Routes.Add(CalcDistRoute)

                                End If

                                CalcDistRoute.IsHitTestVisible = True
                                CalcDistRoute.Points.AddRange(route.Points)
                                CalcDistRoute.Stroke = New Pen(CalcDistRouteColour, CalcDistRouteWidth)
                                ' With the km-post editor on and ACT or tmpACT set, distance is
                                ' summed along this segment's points, starting from zero. Each
                                ' time the sum passes the next whole km, markers are placed at
                                ' both ends of the crossing step with their running distances.
                                ' Example: running totals 0.4, 0.9, 1.3 km give markers "D: 0.900
                                ' km" and "D: 1.300 km", and pozCnt moves to 2.
                                If PozKmEditor And (ACT Or tmpACT) Then
                                    Dim pozCnt As Integer = 1
                                    Dim distStep As Double
                                    Dim totstep As Double
                                    For i As Integer = 1 To route.Points.Count - 1
                                        distStep = MainMap.MapProvider.Projection.GetDistance(route.Points(i - 1), route.Points(i))
                                        totstep += distStep
                                        If totstep > (1 * pozCnt) Then
                                            CalcDistMaker = New GMarkerGoogle(route.Points(i - 1), GMarkerGoogleType.arrow)
                                            CalcDistMaker.ToolTipText = "D: " & (totstep - distStep).ToString("F3") & " km"
                                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                                            CalcDistMaker = New GMarkerGoogle(route.Points(i), GMarkerGoogleType.arrow)
                                            CalcDistMaker.ToolTipText = "D: " & totstep.ToString("F3") & " km"
                                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                                            pozCnt += 1
                                        End If
                                    Next

                                End If
                                ' The end marker shows this segment's routed length as Distanta
                                ' and the whole accumulated route as Total.
                                CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.arrow)
                                CalcDistMaker.ToolTipText = "Distanta: " & route.Distance.ToString("F3") & " km" & vbCrLf &
                                    "Total: " & CalcDistRoute.Distance.ToString("F3") & " km"
                                CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                                MapCalcOverlay.Markers.Add(CalcDistMaker)
                                MainMap.UpdateRouteLocalPosition(CalcDistRoute)
                                tmpStart = currAnchor
                            End If

                        End If
                    End If

                    ' Route building by points. With Ctrl held the click is ignored entirely, and
                    ' the status bar is not updated either.
                    If bolCTPuncte Or (bolCTCreareMacheta And Not bolSuspendCalcDist) Then
                        If My.Computer.Keyboard.CtrlKeyDown Then Exit Sub

                        Dim currAnchor As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                        ' The first click resets the pause array counter, the total pause time and
                        ' the point counter. It places the P0 departure marker, so later points
                        ' are numbered from 1.
                        If tmpStart.IsEmpty Then
                            ArrPIndex = 0
                            TTotalPauza = 0
                            PointsIndex = 0
                            tmpStart = currAnchor
                            CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.black_small)
                            CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Plecare"
                            CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            PointsIndex += 1
                        Else
                            Dim rp As RoutingProvider = TryCast(MainMap.MapProvider, RoutingProvider)
                            If rp Is Nothing Then rp = GMapProviders.HereMap
                            Dim route As MapRoute = rp.GetRoute(tmpStart, currAnchor, False, If(TipVehiculCalculTraseu = VehicleType.Camion, True, False), CInt(MainMap.Zoom))
                            Dim distString As String = Nothing
                            If route IsNot Nothing Then

                                If CalcDistRoute Is Nothing Then
                                    CalcDistRoute = New GMapRoute("RouteData")
                                    CalcDistRoute.IsHitTestVisible = True
                                    MapCalcOverlay.Routes.Add(CalcDistRoute)
                                    ' If the routed path starts more than 0.007 km (7 m) from the
                                    ' clicked start, the clicked point is added first so the line
                                    ' begins where the user clicked.
                                    If MainMap.MapProvider.Projection.GetDistance(route.Points(0), tmpStart) > 0.007 Then
                                        CalcDistRoute.Points.Add(tmpStart)
                                    End If

                                End If
                                CalcDistRoute.IsHitTestVisible = False
                                ' In the same way, the click is appended when the routed end is
                                ' more than 7 m away, so the segment ends on the click.
                                If MainMap.MapProvider.Projection.GetDistance(route.Points(route.Points.Count - 1), currAnchor) > 0.007 Then
                                    route.Points.Add(currAnchor)
                                End If
                                CalcDistRoute.Points.AddRange(route.Points)
                                MainMap.UpdateRouteLocalPosition(CalcDistRoute)
                                ' D is this segment's routed length and T is the accumulated route
                                ' length. The string stays Nothing without a route, but then no
                                ' marker is added.
                                distString = "D: " & route.Distance.ToString("F3") & " km" & vbCrLf &
                                    "T: " & CalcDistRoute.Distance.ToString("F3") & " km"
                                route.Points.Add(currAnchor)
                            End If

                            ' Shift-click makes a pause point. The dialog repeats until the text
                            ' parses as a Single or is cancelled, which makes a normal point. The value stays in TimeToAdd and becomes the
                            ' default shown next time.
                            Dim isPause As Boolean = route IsNot Nothing AndAlso My.Computer.Keyboard.ShiftKeyDown
                            ' A pause needs a routed segment, because its index points into
                            ' CalcDistRoute.
                            If isPause Then
                                Dim tmpBool As Boolean
                                Do
                                    Dim strText As String = "Introduceti minutele de pauza"
                                    Dim strTitle As String = "Pauza"

                                    Using newInputBox As frmInputBox = New frmInputBox(strText, strTitle, CStr(TimeToAdd))
                                        If newInputBox.ShowDialog(Me) = DialogResult.OK Then
                                            tmpBool = Single.TryParse(newInputBox.txtInputText.Text, TimeToAdd)
                                        Else
                                            isPause = False
                                            Exit Do
                                        End If
                                    End Using
                                Loop While Not tmpBool
                            End If
                            ' A pause marker keeps its minutes in Tag. PauseIndex grows by one
                            ' entry recording the last point index of the route, which is where
                            ' the pause falls along the line. Example: a first pause of 5 minutes
                            ' when the route has 40 points stores Index 39 and Pause 5, and leaves
                            ' TTotalPauza = 5 and ArrPIndex = 1.
                            If isPause Then
                                CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.yellow_big_pause)
                                CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Pauza " & TimeToAdd & " min" & vbCrLf & distString
                                CalcDistMaker.Tag = TimeToAdd
                                CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                                ReDim Preserve PauseIndex(ArrPIndex)
                                PauseIndex(ArrPIndex).Index = CUInt(CalcDistRoute.Points.Count - 1)
                                PauseIndex(ArrPIndex).Pause = TimeToAdd
                                TTotalPauza += TimeToAdd
                                ArrPIndex += 1
                            Else
                                CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.green_big_go)
                                CalcDistMaker.ToolTipText = "P" & PointsIndex & vbCrLf & distString
                                CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                            End If

                            ' Only a successful segment adds the marker, advances tmpStart and
                            ' increments the point number. A failed routing call leaves everything
                            ' as it was, so the user can click again.
                            If route IsNot Nothing Then
                                CalcDistRoute.Stroke = New Pen(CreateRouteColour, CalcDistRouteWidth)
                                MainMap.UpdateRouteLocalPosition(CalcDistRoute)
                                CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                                CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                                MapCalcOverlay.Markers.Add(CalcDistMaker)
                                tmpStart = currAnchor
                                PointsIndex += 1
                            End If
                        End If
                    End If

                    ' Click-by-click track generation. The first click, recognised by
                    ' CalcDistMaker being Nothing, creates the marker, the point list and the
                    ' route. It also sets the default step to 1 minute, creates the lblMapDist
                    ' label on pnlMainMap and labels the marker with the CTData time.
                    If bolCTClicks And Not bolSuspendCalcDist Then
                        Dim currAnchor As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                        If CalcDistMaker Is Nothing Then
                            CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.arrow)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            CalcDistPoints = New List(Of PointLatLng)
                            CalcDistPoints.Add(currAnchor)
                            CalcDistRoute = New GMapRoute(CalcDistPoints, "CDR")
                            CalcDistRoute.Stroke = New Pen(CreateRouteColour, CreateRouteWidth)
                            MapCalcOverlay.Routes.Add(CalcDistRoute)

                            TimeToAdd = 1
                            lblMapDist = New Label
                            lblMapDist.Parent = Me.pnlMainMap
                            lblMapDist.BringToFront()
                            lblMapDist.BackColor = Color.Transparent
                            lblMapDist.AutoSize = True
                            lblMapDist.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular, GraphicsUnit.Point, 0)
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTipText = CTData.ToString("dd.MM.yy HH:mm:ss")
                            CTFunc = False
                        Else
                            CalcDistMaker.ToolTipText = CTData.ToString("dd.MM.yy HH:mm:ss")
                            Dim point As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                            ' The distance in metres and the bearing are both taken from the
                            ' marker's previous position, before the marker is moved to the click.
                            Dim PointDist As Integer = CInt(Me.MainMap.MapProvider.Projection.GetDistance(point, CalcDistMaker.Position) * 1000)
                            Dim PointBear As Integer = Bearing(CalcDistMaker.Position, point)
                            CalcDistMaker.Position = currAnchor
                            CalcDistPoints.Add(currAnchor)
                            If CalcDistPoints.Count >= 2 Then
                                ' All routes in MapCalcOverlay are cleared and the route is
                                ' rebuilt from the full point list on every click.
                                MapCalcOverlay.Routes.Clear()
                                CalcDistRoute = New GMapRoute(CalcDistPoints, "CDR")
                                CalcDistRoute.Stroke = New Pen(CreateRouteColour, CreateRouteWidth)
                                MapCalcOverlay.Routes.Add(CalcDistRoute)
                                CalcDistMaker.ToolTipText = "Total Distanta:" & CalcDistRoute.Distance.ToString("F3") & " Km"
                                CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            End If

                            ' Speed is distance in km per TimeToAdd minutes, scaled to an hour; it
                            ' stays 0 when the distance is 0. Example: 500 m in 1 minute gives 0.5
                            ' × 60 / 1 = 30. CTFunc and the terminal type choose which io string
                            ' is written.
                            Dim PointSpeed As Integer
                            Dim sioString As String
                            If CTFunc Then
                                If PointDist > 0 Then
                                    PointSpeed = CInt(PointDist / 1000 * 60 / TimeToAdd)
                                End If
                                If CTTerm.Tip = TerminalsType.FM Then
                                    sioString = "1:1;66:28000;199:" & PointDist & ";240:1;258:" & PointBear & ";259:9"
                                Else
                                    sioString = "5:1;29:28000;77:" & PointDist & ";173:1;258:" & PointBear & ";259:9"
                                End If
                            Else
                                If PointDist > 0 Then
                                    PointSpeed = CInt(PointDist / 1000 * 60 / TimeToAdd)
                                End If
                                If CTTerm.Tip = TerminalsType.FM Then
                                    sioString = "1:0;66:13000;199:" & PointDist & ";240:0;258:0;259:9"
                                Else
                                    sioString = "5:0;29:13000;77:" & PointDist & ";173:0;258:0;259:9"
                                End If
                            End If

                            ' Each click appends one REPLACE INTO statement for that terminal's
                            ' data table. The timestamp is CTData in UTC, taken before it is
                            ' advanced. Coordinates use six decimals in the invariant culture, so
                            ' the decimal separator is a dot whatever the locale.
                            sbCreareTraseu.AppendLine("REPLACE INTO terminal_" & CTTerm.Id & "_data (`date`,lon,lat,speed,io) VALUES ('" & _
                                  CTData.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "'," & point.Lng.ToString("F6", CultureInfo.InvariantCulture) & _
                                  "," & point.Lat.ToString("F6", CultureInfo.InvariantCulture) & "," & PointSpeed & ",'" & sioString & "');")

                            ' Each following row is stamped TimeToAdd minutes later than the
                            ' previous one.
                            CTData = CTData.AddMinutes(TimeToAdd)
                            CalcDistMaker.Position = currAnchor
                            lblMapDist.Refresh()
                        End If
                    End If

                    ' Location-choosing mode just moves the existing marker to the click.
                    If bolChoseUITLoc = True Then
                        Dim currAnchor As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                        markerChoseUITLoc.Position = currAnchor
                    End If

                End If

                ' Runs for every left click that did not leave early, including clicks that end a
                ' drag.
                UpdateStatusBar()

                ' Sits outside the drag check, so it also acts on the click that ends a pan. The
                ' first click adds one "Locatia" marker and stores its index; later clicks move
                ' that same marker through the stored index instead of adding new ones.
                If bolCTTimpF Then
                    Dim currAnchor As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                    If tmpStart.IsEmpty Then
                        tmpStart = currAnchor
                        CalcDistMaker = New GMarkerGoogle(currAnchor, GMarkerGoogleType.black_small)
                        CalcDistMaker.ToolTipText = "Locatia"
                        CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                        CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                        CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                        MapCalcOverlay.Markers.Add(CalcDistMaker)
                        tempMarkerIndex = MapCalcOverlay.Markers.IndexOf(CalcDistMaker)
                    Else
                        MapCalcOverlay.Markers(tempMarkerIndex).Position = currAnchor
                    End If
                End If

            End If

            ' With MidButtonGLink on, a middle click stores its location in tmpRClickPoint and
            ' then calls the Street View link handler directly, without any menu sender.
            If MidButtonGLink = True AndAlso e.Button = Windows.Forms.MouseButtons.Middle Then
                tmpRClickPoint = e.Location
                tsmiLinkGoogleStreetView_Click(Nothing, Nothing)
            End If
            ' Polygon editing takes left clicks only (the right one opens the menu), but not during a
            ' drag or while the mouse is held down.
            If Not bolEditPOIPolyMode Or MainMap.IsDragging Or e.Button <> Windows.Forms.MouseButtons.Left Then
                Exit Sub
            End If
            If MouseIsDown Then Exit Sub
            ' The indmark counter starts at 1, so the first vertex marker of a new polygon is
            ' numbered 1.
            Dim latlng As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
            Dim indmark As Integer = 1
            Dim newPoint As GMapMarkerPOIPoly
            ' Without a polygon in progress, a new one starts from this single point with an
            ' unused id. Its fill uses alpha POITransparency when chkOFillPOI is checked, and
            ' alpha 0 otherwise, which keeps the colour but makes the fill invisible.
            If PoligonToEdit Is Nothing Then
                Dim newPoints As New List(Of PointLatLng)
                newPoints.Add(latlng)
                PoligonToEdit = New GMapPolygonPOI(newPoints, GetUnusedIdPOIPoly(), Nothing, Nothing, False)
                PoligonToEdit.Stroke = New Drawing.Pen(POIToEditLineColor, POIToEditLineWidth)
                If chkOFillPOI.Checked Then
                    PoligonToEdit.Fill = New SolidBrush(Color.FromArgb(POITransparency, POIColor))
                Else
                    PoligonToEdit.Fill = New SolidBrush(Color.FromArgb(0, POIColor))
                End If
                POIPolyOverlay.Polygons.Add(PoligonToEdit)
            Else
                'check for existing marker for this polygon
                For Each mkr As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                    ' The vertex number is found by raising indmark for each existing marker of
                    ' this polygon whose Id is at least the current value. Example: markers 1, 2
                    ' and 3 visited in that order bring indmark to 4.
                    If mkr.IdPolygon = PoligonToEdit.Id AndAlso mkr.Id >= indmark Then
                        indmark += 1
                    End If
                Next
                PoligonToEdit.Points.Add(latlng)
            End If
            newPoint = New GMapMarkerPOIPoly(latlng, PoligonToEdit.Id, CUInt(indmark))
            POIPolyOverlay.Markers.Add(newPoint)
            ' Recomputes the polygon's screen points. Any exception here is swallowed, so it is
            ' not passed to SendError and does not undo the vertex that was just added.
            Try
                MainMap.UpdatePolygonLocalPosition(PoligonToEdit)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Reports the failure with the handler's name, so a failed click ends quietly instead
            ' of escaping the event.
            SendError("MainMap_MouseClick", ex)
        End Try
    End Sub


End Class
