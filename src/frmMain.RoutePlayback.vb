' Drives the route-history panel of the main form: it shows and hides route markers on the map,
' manages the list of loaded routes, keeps the from/to date pickers within limits, filters
' terminals by group and animates playback along a route's points. The tmrHP timer moves the
' lstTPoints selection by PlayDir, and lstTPoints_SelectedIndexChanged then moves the MarkerTraseu
' navigator marker to the matching route marker. So every playback button works by changing the
' list selection, the timer interval or PlayDir. A route's markers are tied to clbTRoutes by
' IdRoute, which must equal the route's position in that list, and to lstTPoints by Id.
Imports GMap.NET
Imports GMap.NET.WindowsForms

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Rebuilds marker visibility from scratch: it hides every route marker, then shows, for each
    ''' checked route, its stand markers and a thinned sample of its other markers chosen by the
    ''' selected density option.
    ''' </summary>
    Private Sub UpdateMarkersVisibility()
        Try
            If RouteOverlay Is Nothing OrElse RouteOverlay.Markers Is Nothing Then Return

            For Each marker As GMapMarkerRoute In RouteOverlay.Markers
                marker.IsVisible = False
            Next

            If rbtTNoMarkers.Checked Then Return

            ' IntervalStand is how many overlay positions must pass before another moving marker
            ' is shown. UInt32.MaxValue means that in practice only stand markers become visible.
            Dim IntervalStand As UInt32
            If rbtTAllMarkers.Checked Then IntervalStand = 1
            If rbtT1InTMarkers.Checked Then IntervalStand = 10
            If rbtTOnStandMarkers.Checked Then IntervalStand = UInt32.MaxValue

            ' Auto mode picks the density from the zoom level. For example, zoom 12 gives 10, so
            ' roughly every tenth marker is shown, and zoom 14 or higher shows all of them.
            If rbtTAutoMarkers.Checked Then
                Dim CZoom As Double = MainMap.Zoom
                If CZoom < 6 Then IntervalStand = UInt32.MaxValue
                If CZoom >= 6 AndAlso CZoom <= 10 Then IntervalStand = 100
                If CZoom >= 11 AndAlso CZoom <= 13 Then IntervalStand = 10
                If CZoom >= 14 Then IntervalStand = 1
            End If

            For i As Integer = 0 To clbTRoutes.CheckedItems.Count - 1
                ' The route index is the item's position in the whole list, which is the value
                ' stored in each marker's IdRoute.
                Dim SelectedRouteIndex As Byte = clbTRoutes.Items.IndexOf(clbTRoutes.CheckedItems(i))

                Dim Iteration As UInt32 = 0
                For Each marker As GMapMarkerRoute In RouteOverlay.Markers
                    ' The counter advances for every overlay marker, including those of other
                    ' routes, so spacing is measured in overlay positions. Each shown marker
                    ' resets it, which also restarts the spacing after a stand.
                    Iteration += 1

                    If marker.IdRoute = SelectedRouteIndex Then
                        ' A positive StandTime marks a stop, and stops are always shown. With
                        ' IntervalStand 1, every marker of the route passes the check.
                        If marker.StandTime > New TimeSpan Or Iteration >= IntervalStand Then
                            marker.IsVisible = True
                            Iteration = 0
                        End If
                    End If
                Next

                Iteration = 0
            Next
        Catch ex As Exception
            SendError("UpdateMarkersVisibility", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the tooltip option to every route marker: always visible, or shown only when the
    ''' mouse is over the marker.
    ''' </summary>
    Private Sub UpdateToolTipsVisibility()
        Try
            If RouteOverlay Is Nothing OrElse RouteOverlay.Markers Is Nothing Then Return

            For Each marker As GMapMarkerRoute In RouteOverlay.Markers
                If rbtTTooltipsAlways.Checked Then
                    marker.ToolTipMode = MarkerTooltipMode.Always
                Else
                    marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                End If
            Next
        Catch ex As Exception
            SendError("UpdateToolTipsVisibility", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Central playback step: every button and timer tick changes the list selection, and this
    ''' handler places the navigator marker on the route marker whose Id equals the selected list
    ''' index, within the route selected in clbTRoutes.
    ''' </summary>
    Private Sub lstTPoints_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTPoints.SelectedIndexChanged
        Try
            'Catch otherwise following error will be thrown (index can end up beyond the bounds of the item list)
            Dim LstBoxHP = lstTPoints.SelectedIndex
            Dim SelectedRouteIndex = clbTRoutes.SelectedIndex
            If LstBoxHP = -1 OrElse SelectedRouteIndex = -1 Then Return

            For Each Point As GMapMarkerRoute In RouteOverlay.Markers
                If Point.IdRoute = SelectedRouteIndex AndAlso Point.Id = LstBoxHP Then
                    If MarkerTraseu IsNot Nothing Then
                        MarkerTraseu.Position = Point.Position

                        ' Stand points show their duration in the tooltip. Moving points show
                        ' their speed.
                        If Point.StandTime > New TimeSpan Then
                            MarkerTraseu.ToolTipText = TSShort(Point.StandTime)
                        Else
                            MarkerTraseu.ToolTipText = Point.Speed & " km/h"
                        End If

                        MarkerTraseu.Bearing = Point.Angle
                        ' The map centers once whenever a button has set CenterTraseuFlag. After
                        ' that, the flag follows the follow-map checkbox, so later steps keep
                        ' re-centering only if that box is checked.
                        If CenterTraseuFlag Then MainMap.Position = Point.Position
                        CenterTraseuFlag = chkTHCenterMap.Checked
                    Else
                        ' Without a navigator marker (not playing), picking a point just pans the
                        ' map to it.
                        MainMap.Position = Point.Position
                    End If

                    Exit For
                End If
            Next

            ' Keeps the trackbar on the same index as the list.
            trbRPoints.Value = lstTPoints.SelectedIndex
        Catch ex As Exception
            SendError("lstTPoints_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub tsmiSelectAllRoutes_Click(sender As Object, e As EventArgs) Handles tsmiSelectAllRoutes.Click
        Try
            For index = 0 To clbTRoutes.Items.Count - 1
                clbTRoutes.SetItemChecked(index, True)
            Next

            ' Checking items in code does not change the list selection, so the selection handler
            ' is called directly to react to the new check states.
            clbTRoutes_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("tsmiSelectAllRoutes_Click", ex)
        End Try
    End Sub

    Private Sub tsmiDeselectAllRoutes_Click(sender As Object, e As EventArgs) Handles tsmiDeselectAllRoutes.Click
        Try
            For index = 0 To clbTRoutes.Items.Count - 1
                clbTRoutes.SetItemChecked(index, False)
            Next

            clbTRoutes_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("tsmiDeselectAllRoutes_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every route, its markers and its points at once, then puts the playback buttons into
    ''' their inactive state through PlayButtonStatus.
    ''' </summary>
    Private Sub tsmiRemoveRouteAll_Click(sender As Object, e As EventArgs) Handles tsmiRemoveRouteAll.Click
        Try
            RouteOverlay.Markers.Clear()
            RouteOverlay.Routes.Clear()
            clbTRoutes.Items.Clear()
            lstTPoints.Items.Clear()
            PlayButtonStatus(False)
        Catch ex As Exception
            SendError("tsmiRemoveRouteAll_Click", ex)
        End Try
    End Sub

    Private Sub tsmiRemoveRoute_Click(sender As Object, e As EventArgs) Handles tsmiRemoveRoute.Click
        Try
            Dim IndexRouteSelected As Byte = clbTRoutes.SelectedIndex
            If IndexRouteSelected > -1 Then
                ' The list item and the overlay route share the same index, so both are removed at
                ' that position.
                clbTRoutes.Items.RemoveAt(IndexRouteSelected)
                RouteOverlay.Routes.RemoveAt(IndexRouteSelected)

                Dim PrimuMarkerBun As Boolean
                ' Removing from Markers inside For Each would invalidate the enumerator. Each pass
                ' therefore removes one matching marker and restarts, until a pass finds none or
                ' the overlay is empty.
                Do
                    PrimuMarkerBun = False
                    For Each Marker As GMapMarkerRoute In RouteOverlay.Markers
                        If Marker.IdRoute = IndexRouteSelected Then
                            RouteOverlay.Markers.Remove(Marker)
                            PrimuMarkerBun = True
                            Exit For
                        End If
                    Next
                Loop Until Not PrimuMarkerBun Or RouteOverlay.Markers.Count = 0

                ' Shifts the routes above the removed one down by one so IdRoute again equals list
                ' position. For example, after removing route 1 of 0, 1 and 2, route 2's markers
                ' become 1.
                For Each Marker As GMapMarkerRoute In RouteOverlay.Markers
                    If Marker.IdRoute > IndexRouteSelected Then
                        Marker.IdRoute -= 1
                    End If
                Next
            End If
        Catch ex As Exception
            SendError("tsmiRemoveRoute_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Snaps the start date to midnight and recomputes the limits of the end picker from it.
    ''' </summary>
    Private Sub dtpTDateFrom_CloseUp(sender As Object, e As EventArgs) Handles dtpTDateFrom.CloseUp
        Try
            dtpTDateFrom.Value = dtpTDateFrom.Value.Date
            dtpTDateFrom.MaxDate = Now.AddMinutes(-1) 'nu trebuie sa fie egala

            dtpTDateTo.MinDate = dtpTDateFrom.Value

            ' MaxRouteInterval holds a count plus a unit, "D" for days or "M" for months, such as
            ' "3D". The end picker's maximum is the start date plus that span, capped at the
            ' current time after ResetSec. Without either unit the span is 7 days. A count above
            ' 255 fails CByte and is reported through SendError.
            If MaxRouteInterval.Contains("D") = True Then
                Dim x As UInt32 = CByte(MaxRouteInterval.Replace("D", ""))
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddDays(x).Date.ToOADate, ResetSec(Now).ToOADate))
            ElseIf MaxRouteInterval.Contains("M") = True Then
                Dim x As UInt32 = CByte(MaxRouteInterval.Replace("M", ""))
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddMonths(x).Date.ToOADate, ResetSec(Now).ToOADate))
            Else
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddDays(7).Date.ToOADate, ResetSec(Now).ToOADate))
            End If
        Catch ex As Exception
            SendError("dtpHistFromDate_GotFocus", ex)
        End Try
    End Sub

    Private Sub dtpTDateFrom_ValueChanged(sender As Object, e As EventArgs) Handles dtpTDateFrom.ValueChanged
        Try
            ' MaxDate is first raised to the present, so setting MinDate to a later start date
            ' cannot exceed the old maximum, which a DateTimePicker rejects with an exception.
            dtpTDateTo.MaxDate = ResetSec(Now)

            dtpTDateTo.MinDate = dtpTDateFrom.Value

            If MaxRouteInterval.Contains("D") = True Then
                Dim x As UInt32 = CByte(MaxRouteInterval.Replace("D", ""))
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddDays(x).Date.ToOADate, ResetSec(Now).ToOADate))
            ElseIf MaxRouteInterval.Contains("M") = True Then
                Dim x As UInt32 = CByte(MaxRouteInterval.Replace("M", ""))
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddMonths(x).Date.ToOADate, ResetSec(Now).ToOADate))
            Else
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddDays(7).Date.ToOADate, ResetSec(Now).ToOADate))
            End If

            ' Presets the end date from DefHistoryInterval in the same count-plus-unit form,
            ' clamped to the maximum just computed. For example, a start on the 5th with "1D"
            ' gives the 6th at 00:00. Without a unit, the end is one day later.
            If DefHistoryInterval.Contains("D") = True Then
                Dim x As UInt32 = CByte(DefHistoryInterval.Replace("D", ""))
                dtpTDateTo.Value = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.Date.AddDays(x).Date.ToOADate, dtpTDateTo.MaxDate.ToOADate))
            ElseIf DefHistoryInterval.Contains("M") = True Then
                Dim x As UInt32 = CByte(DefHistoryInterval.Replace("M", ""))
                dtpTDateTo.Value = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.Date.AddMonths(x).Date.ToOADate, dtpTDateTo.MaxDate.ToOADate))
            Else
                dtpTDateTo.Value = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.Date.AddDays(1).Date.ToOADate, dtpTDateTo.MaxDate.ToOADate))
            End If
        Catch ex As Exception
            SendError("dtpTDateFrom_ValueChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' An end on a past day is snapped to midnight. An end on today jumps to MaxDate, the latest
    ''' moment allowed.
    ''' </summary>
    Private Sub dtpTDateTo_CloseUp(sender As Object, e As EventArgs) Handles dtpTDateTo.CloseUp
        Try
            If dtpTDateTo.Value.Date < Now.Date Then
                If dtpTDateTo.Value.TimeOfDay <> TimeSpan.Zero Then
                    dtpTDateTo.Value = dtpTDateTo.Value.Date
                End If
            End If

            If dtpTDateTo.Value.Date = Now.Date Then
                dtpTDateTo.Value = dtpTDateTo.MaxDate
            End If
        Catch ex As Exception
            SendError("dtpTDateFrom_ValueChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the end picker's maximum on focus, since the capping time moves forward while the
    ''' form stays open.
    ''' </summary>
    Private Sub dtpTDateTo_GotFocus(sender As Object, ByVal e As EventArgs) Handles dtpTDateTo.GotFocus
        Try
            If MaxRouteInterval.Contains("D") = True Then
                Dim x As UInt32 = CByte(MaxRouteInterval.Replace("D", ""))
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddDays(x).Date.ToOADate, ResetSec(Now).ToOADate))
            ElseIf MaxRouteInterval.Contains("M") = True Then
                Dim x As UInt32 = CByte(MaxRouteInterval.Replace("M", ""))
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddMonths(x).Date.ToOADate, ResetSec(Now).ToOADate))
            Else
                dtpTDateTo.MaxDate = DateTime.FromOADate(Math.Min(dtpTDateFrom.Value.AddDays(7).Date.ToOADate, ResetSec(Now).ToOADate))
            End If
        Catch ex As Exception
            SendError("dtpTDateTo_GotFocus", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the route menu entries only when they have something to act on: removing one route
    ''' needs a selected route, and the bulk entries need at least one route.
    ''' </summary>
    Private Sub ContextMenuRoute_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuRoute.Opening
        Try
            If clbTRoutes.SelectedIndex < 0 Then
                tsmiRemoveRoute.Enabled = False
            Else
                tsmiRemoveRoute.Enabled = True
            End If

            If clbTRoutes.Items.Count > 0 Then
                tsmiSelectAllRoutes.Enabled = True
                tsmiDeselectAllRoutes.Enabled = True
                tsmiRemoveRouteAll.Enabled = True
            Else
                tsmiSelectAllRoutes.Enabled = False
                tsmiDeselectAllRoutes.Enabled = False
                tsmiRemoveRouteAll.Enabled = False
            End If
        Catch ex As Exception
            SendError("ContextMenuRoute_Opening", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the record-count message for a report: the count is the second "|"-separated field.
    ''' A message without that field throws and is reported through SendError.
    ''' </summary>
    Private Sub RecordNo(ByVal Message As String)
        Try
            Dim NoOfRecords As Integer = Message.Split("|"c)(1)

            ' A count of zero clears the report buffer, restores the report UI through ReportUI
            ' and receives nothing more.
            If NoOfRecords = 0 Then
                MessageBox.Show("Nu exista inregistrari pentru terminalul si perioada selectata", "Lipsa Inregistrari", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ReportsRecords = Nothing
                ReportUI(True)
                Exit Sub
            End If

            tsslblStatus.Text = "Transfer date pentru raport ..."
            ' ReDim takes an upper bound, so the buffer gets NoOfRecords + 1 slots. RecIndex
            ' restarts at the first slot and the progress bar counts the incoming records.
            ReDim ReportsRecords(NoOfRecords)
            RecIndex = 0
            tspbReceivingData.Maximum = NoOfRecords
            tspbReceivingData.Value = 0
        Catch ex As Exception
            SendError("RecordNo", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the terminal list with the terminals of the chosen group, or all of them for
    ''' "&lt;Toate&gt;", and tries to keep the terminal that was selected before.
    ''' </summary>
    Public Sub cmbTShowGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTShowGroup.SelectedIndexChanged
        Try
            Dim SelectedTerminal As UInt32 = 0
            ' The current selection is saved by Id before the list is cleared, then looked up by
            ' that Id to find its name in the new list.
            If cmbTTerminals.SelectedIndex >= 0 Then SelectedTerminal = MyTerminalsList(cmbTTerminals.SelectedItem.ToString).Id

            cmbTTerminals.Items.Clear()
            For Each Item In MyTerminalsList
                Dim TerminalInfo As TerminalInfoCL = CType(Item, TerminalInfoCL)

                If TerminalInfo.Group = cmbTShowGroup.SelectedItem Or cmbTShowGroup.SelectedItem = "<Toate>" Then
                    cmbTTerminals.Items.Add(TerminalInfo.Name)
                End If
            Next

            ' If the previous terminal is not in the filtered list, IndexOf gives -1 and Math.Max
            ' falls back to the first entry.
            Dim NewIndex As Int32 = Math.Max(cmbTTerminals.Items.IndexOf(MyTerminalsList(SelectedTerminal).Name), 0)
            cmbTTerminals.SelectedIndex = NewIndex
        Catch ex As Exception
            SendError("cmbTShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub cmbTTerminals_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTTerminals.SelectedIndexChanged
        ' Loading is possible only while connected and with a terminal chosen.
        btnTLoadData.Enabled = IsConnected AndAlso cmbTTerminals.SelectedIndex > -1
    End Sub

    Private Sub tmrHP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrHP.Tick
        Try

            ' An interval of 2000 ms marks the pause after a stand point. On the next tick the
            ' saved playback speed is restored.
            If tmrHP.Interval = 2000 Then tmrHP.Interval = TempTmrInterval
            ' Playback stops at the last point or when the selection is lost. Stepping backwards
            ' past the first point gives -1, so reverse play ends on the following tick.
            If lstTPoints.SelectedIndex = lstTPoints.Items.Count - 1 Or lstTPoints.SelectedIndex = -1 Then
                tmrHP.Enabled = False
                btnTRStop_Click(Nothing, Nothing)
            Else
                lstTPoints.SelectedIndex += PlayDir
                ' Items containing "Stationare" hold the timer at 2000 ms, so playback lingers on
                ' each stop before moving on.
                If lstTPoints.SelectedIndex <> -1 AndAlso lstTPoints.SelectedItem.ToString.Contains("Stationare") Then tmrHP.Interval = 2000
                lstTPoints.Enabled = False
            End If
        Catch ex As Exception
            SendError("tmrHP_Tick", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the first point and centers the map on it.
    ''' </summary>
    Private Sub btnTRStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTRStart.Click
        Try
            CenterTraseuFlag = True
            lstTPoints.SelectedIndex = 0
        Catch ex As Exception
            SendError("btnTRStart_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' While playing, this button steps the speed toward faster reverse. Forward at the base 500 ms
    ''' flips the direction. In reverse it halves the interval, and forward above the base it
    ''' doubles the interval back toward 500 ms. For example, forward 125 ms becomes 250, then 500,
    ''' then reverse 500, then reverse 250.
    ''' </summary>
    Private Sub btnTRRew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTRRew.Click
        Try
            If tmrHP.Enabled Then
                If tmrHP.Interval = 500 And PlayDir = 1 Then
                    PlayDir = -1
                ElseIf PlayDir = -1 Then
                    tmrHP.Interval /= 2
                    ' TempTmrInterval must track each speed change, or the tick after a stand
                    ' pause would restore an old speed.
                    TempTmrInterval = tmrHP.Interval
                ElseIf PlayDir = 1 Then
                    tmrHP.Interval *= 2
                    TempTmrInterval = tmrHP.Interval
                End If
            Else
                ' While stopped or paused, this jumps back to the nearest earlier "Stationare"
                ' item. If there is none, or no selection, nothing changes.
                For Index As Integer = lstTPoints.SelectedIndex - 1 To 0 Step -1
                    If lstTPoints.Items(Index).ToString.Contains("Stationare") Then
                        CenterTraseuFlag = True
                        lstTPoints.SelectedIndex = Index
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            SendError("btnTRRew_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts playback, or pauses it if the timer is running.
    ''' </summary>
    Private Sub btnTRPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTRPlay.Click
        Try
            If tmrHP.Enabled = False Then
                ' The navigator marker is created once, at 0,0, and placed on the first point by
                ' the selection handler.
                If MarkerTraseu Is Nothing Then
                    MarkerTraseu = New GMarkerShape(New PointLatLng(0, 0), GMarkerShape.ShapeType.Navigator)
                    ObjectsOverlay.Markers.Add(MarkerTraseu)
                End If

                MarkerTraseu.ToolTipMode = MarkerTooltipMode.Always
                MarkerTraseu.DrawPen = New Pen(Brushes.Red, 3)

                btnTRStop.Enabled = True

                ' Playback always starts forward at the base 500 ms, which the speed buttons use
                ' as their turning point.
                tmrHP.Interval = 500
                PlayDir = 1
                TempTmrInterval = tmrHP.Interval
                tmrHP.Enabled = True
                btnTRPlay.Image = My.Resources.Pause
                btnTRPlay.Refresh()

                lstTPoints.Enabled = False
                clbTRoutes.Enabled = False

                CenterTraseuFlag = True
                ' Restarts from the first point when nothing is selected or the last point was
                ' already reached. Otherwise playback resumes from the current point.
                If lstTPoints.SelectedIndex = -1 Or lstTPoints.SelectedIndex = lstTPoints.Items.Count - 1 Then
                    lstTPoints.SelectedIndex = 0
                End If
            Else
                ' Pausing keeps the navigator marker and the Stop button, and frees only the
                ' points list, so the route list stays locked until Stop.
                btnTRPlay.Image = My.Resources.Play
                tmrHP.Enabled = False
                lstTPoints.Enabled = True
            End If
        Catch ex As Exception
            SendError("btnTRPlay_Click", ex)
        End Try
    End Sub

    Private Sub btnTRStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTRStop.Click
        Try
            ' The marker is removed before any rewind, so the selection handler below only pans
            ' the map.
            ObjectsOverlay.Markers.Remove(MarkerTraseu) : MarkerTraseu = Nothing

            ' Only a stop during playback rewinds to the first point. When the tick handler
            ' reaches the end, it disables the timer first, so the last point stays selected.
            If tmrHP.Enabled Then lstTPoints.SelectedIndex = 0
            tmrHP.Enabled = False
            btnTRPlay.Image = My.Resources.Play
            btnTRStop.Enabled = False
            lstTPoints.Enabled = True
            clbTRoutes.Enabled = True
        Catch ex As Exception
            SendError("btnTRStop_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the rewind button: while playing it steps toward faster forward play. While
    ''' stopped it jumps to the next "Stationare" item.
    ''' </summary>
    Private Sub btnTRFFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTRFFwd.Click
        Try
            If tmrHP.Enabled Then
                If tmrHP.Interval = 500 And PlayDir = -1 Then
                    PlayDir = 1
                ElseIf PlayDir = 1 Then
                    tmrHP.Interval /= 2
                    TempTmrInterval = tmrHP.Interval
                ElseIf PlayDir = -1 Then
                    tmrHP.Interval *= 2
                    TempTmrInterval = tmrHP.Interval
                End If
            Else
                For Index As Integer = lstTPoints.SelectedIndex + 1 To lstTPoints.Items.Count - 1
                    If lstTPoints.Items(Index).ToString.Contains("Stationare") Then
                        CenterTraseuFlag = True
                        lstTPoints.SelectedIndex = Index
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            SendError("btnTRFFwd_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the last point and centers the map on it. On an empty list the index becomes -1,
    ''' which clears the selection.
    ''' </summary>
    Private Sub btnTREnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTREnd.Click
        CenterTraseuFlag = True
        lstTPoints.SelectedIndex = lstTPoints.Items.Count - 1
    End Sub

End Class
