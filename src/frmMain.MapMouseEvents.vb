' Provides the main form's terminal search and filter dialog, builds the list of map tile
' providers, and handles mouse input on the main map. The three mouse handlers share state kept on
' the form. MouseDown records the click point, fills the right-click menu for whatever lies under
' the cursor, and in polygon-edit mode picks the vertex marker and its index in PoligonToEdit.
' MouseMove resizes, moves or drags whichever target is set and refreshes the distance label.
' MouseUp clears MouseIsDown and, on a left release, MarkerToMove, which ends a drag. Every
' handler catches its own exceptions and passes them to SendError under its method name.
Imports BSE.Windows.Forms

Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips


Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declaratii Private Sub Filter Terminals"
#End Region

#Region "Declaratii Form Main"
#End Region

#Region "Declaratii CalcDist"
#End Region

#Region "Declaratii Calc Timp"
#End Region

#Region "PozKmDeclare"
#End Region

#Region "Privileges"
#End Region

#Region "Declaratii Bomboane Pe Busole"
#End Region

#Region "Controale"
#End Region

#Region "Sub-uri Legate De Filtru Terminals"
    ''' <summary>
    ''' Asks for a text and applies it to the terminal combo of whichever panel is expanded: route,
    ''' reports, or the default one otherwise. With Find False it selects the first entry whose
    ''' lowercase name contains the text. With Find True it rebuilds the combo with only the
    ''' matching names and tries to keep the earlier selection. A 15-character text starting with
    ''' "86" or "35" is treated as an IMEI instead of a name.
    ''' </summary>
    Private Sub FilterTerminals(ByVal Find As Boolean)
        Try
            Dim tmpText As String
            Dim tmpPrompt As String = "Introduceti textul pentru filtru."
            Dim tmpTitle As String = "Filtrare terminale"
            If Find Then
                tmpPrompt = "Introduceti textul pentru cautare."
                tmpTitle = "Cautare terminal"
            End If
            ' The dialog opens prefilled with the previous search, and its text box suggests
            ' earlier entries from AutoCompleteTerminals.
            Using MyFrmInputBox As New frmInputBox(tmpPrompt, tmpTitle, LastTermSearch)
                MyFrmInputBox.txtInputText.AutoCompleteCustomSource = AutoCompleteTerminals
                MyFrmInputBox.txtInputText.AutoCompleteSource = AutoCompleteSource.CustomSource
                MyFrmInputBox.txtInputText.AutoCompleteMode = AutoCompleteMode.SuggestAppend

                If MyFrmInputBox.ShowDialog(Me) = DialogResult.OK Then
                    ' The text is lowercased here so every later Contains check can compare it
                    ' with lowercased names.
                    tmpText = LCase(MyFrmInputBox.txtInputText.Text)
                Else
                    Exit Sub
                End If
            End Using
            ' The confirmed text is appended before the empty check, so it goes into the
            ' suggestion list even when it is empty.
            AutoCompleteTerminals.Add(tmpText)

            If Not String.IsNullOrEmpty(tmpText) Then
                ' Example: "351234567890123" is 15 characters and starts with "35", so it goes to
                ' the IMEI branch below. "35 Dacia" goes through name matching.
                If Not ((tmpText.StartsWith("86") Or tmpText.StartsWith("35")) And tmpText.Length = 15) Then
                    ' Only name searches are remembered as the next prefill. IMEI searches are
                    ' not.
                    LastTermSearch = tmpText
                    If pnlRoute.Expand Then
                        ' The group selector is reset to "<Toate>" before the terminal combo is
                        ' searched or rebuilt.
                        cmbTShowGroup.SelectedItem = "<Toate>"
                        If Not Find Then
                            ' Linear scan over the items, stopping at the first hit. If nothing
                            ' matches, the current selection stays unchanged.
                            For i As Integer = 0 To cmbTTerminals.Items.Count - 1
                                If cmbTTerminals.Items(i).ToString.ToLower.Contains(tmpText) Then
                                    cmbTTerminals.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        Else
                            ' The current terminal's Id is captured by its name before Items.Clear
                            ' erases the selection. That Id is then used to select the same
                            ' terminal again in the filtered list.
                            Dim PrevID As UInteger = 0
                            If cmbTTerminals.SelectedIndex >= 0 Then
                                PrevID = MyTerminalsList(cmbTTerminals.SelectedItem.ToString).Id
                            End If
                            cmbTTerminals.Items.Clear()
                            For Each tmpTerm As TerminalInfoCL In MyTerminalsList
                                If tmpTerm.Name.ToLower.Contains(tmpText) Then cmbTTerminals.Items.Add(tmpTerm.Name)
                            Next
                            ' IndexOf returns -1 when the previous terminal is not among the
                            ' matches, and Math.Max turns that into 0. Example: 3 matches with the
                            ' old terminal excluded selects the first match. The Count check stops
                            ' index 0 from being set on an empty combo.
                            Dim tmpIdx As Integer = Math.Max(cmbTTerminals.Items.IndexOf(MyTerminalsList(PrevID).Name), 0)
                            If cmbTTerminals.Items.Count > 0 Then cmbTTerminals.SelectedIndex = tmpIdx
                        End If
                    ElseIf pnlReports.Expand Then
                        cmbRShowGroup.SelectedItem = "<Toate>"
                        If Not Find Then
                            For i As Integer = 0 To cmbRTerminals.Items.Count - 1
                                If cmbRTerminals.Items(i).ToString.ToLower.Contains(tmpText) Then
                                    cmbRTerminals.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same flow as the route panel. A UInteger declared without a value
                            ' starts at 0, just like PrevID there.
                            Dim PrevID As UInteger
                            If cmbRTerminals.SelectedIndex >= 0 Then
                                PrevID = MyTerminalsList(cmbRTerminals.SelectedItem.ToString).Id
                            End If
                            cmbRTerminals.Items.Clear()
                            For Each tmpTerm As TerminalInfoCL In MyTerminalsList
                                If tmpTerm.Name.ToLower.Contains(tmpText) Then cmbRTerminals.Items.Add(tmpTerm.Name)
                            Next
                            Dim tmpIdx As Integer = Math.Max(cmbRTerminals.Items.IndexOf(MyTerminalsList(PrevID).Name), 0)
                            If cmbRTerminals.Items.Count > 0 Then cmbRTerminals.SelectedIndex = tmpIdx
                        End If
                    Else
                        cmbTHShowGroup.SelectedItem = "<Toate>"
                        If Not Find Then
                            For i As Integer = 0 To cmbTHTerminals.Items.Count - 1
                                If cmbTHTerminals.Items(i).ToString.ToLower.Contains(tmpText) Then
                                    cmbTHTerminals.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        Else
                            ' In this panel the filter also hides the map markers of terminals
                            ' whose names do not match. The combo and the visible markers stay the
                            ' same set.
                            cmbTHTerminals.Items.Clear()
                            For Each oMarker As MarkerTerminal In TerminalsOverlay.Markers
                                If MyTerminalsList(oMarker.IdTerminal).Name.ToLower.Contains(tmpText.ToLower) Then
                                    oMarker.IsVisible = True
                                    Dim tmpString As String = MyTerminalsList(oMarker.IdTerminal).Name
                                    cmbTHTerminals.Items.Add(tmpString)
                                Else
                                    oMarker.IsVisible = False
                                End If
                            Next
                            ' Here the reselect target is LastSelectedTermId, not the combo's
                            ' previous item. The same fallback to index 0 applies.
                            Dim tmpIdx As Integer = Math.Max(cmbTHTerminals.Items.IndexOf(MyTerminalsList(LastSelectedTermId).Name), 0)
                            If cmbTHTerminals.Items.Count > 0 Then cmbTHTerminals.SelectedIndex = tmpIdx
                        End If
                    End If
                Else
                    ' Doar dupa Imei
                    For Each tmpTerm As TerminalInfoCL In MyTerminalsList
                        ' Only the default panel's combo is set by IMEI, whichever panel is
                        ' expanded. If a 15-character text contains letters, CDbl throws and the
                        ' exception goes to SendError.
                        If tmpTerm.Imei = CDbl(tmpText) Then
                            cmbTHTerminals.SelectedItem = tmpTerm.Name
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Fara text de cautat
            End If
        Catch ex As Exception
            SendError("FilterTerminals", ex)
        End Try
    End Sub
#End Region

#Region "Creare Providers"
    ''' <summary>
    ''' Creates a new list on each call and fills it with eight GMap.NET providers in a fixed order,
    ''' replacing any previous list.
    ''' </summary>
    Private Sub MakeMyListOfProviders()
        Try
            MyProviderList = New List(Of GMapProvider)
            MyProviderList.Add(GMapProviders.GoogleMap)
            MyProviderList.Add(GMapProviders.GoogleHybridMap)
            MyProviderList.Add(GMapProviders.GoogleTerrainMap)
            MyProviderList.Add(GMapProviders.OpenStreetMap)
            MyProviderList.Add(GMapProviders.HereMap)
            MyProviderList.Add(GMapProviders.HereHybridMap)
            MyProviderList.Add(GMapProviders.HereRestrictionsMap)
            MyProviderList.Add(GMapProviders.BingMap)
        Catch ex As Exception
            SendError("MakeMyListOfProviders", ex)
        End Try
    End Sub
#End Region

#Region "Main Map MouseDown Up Move"
    ''' <summary>
    ''' The mode checks below are independent If blocks, so each active target is updated on every
    ''' move.
    ''' </summary>
    Private Sub MainMap_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMap.MouseMove
        Try
            If NewPOICircle IsNot Nothing Then 'Cercul POI
                ' GetDistance returns kilometres, and multiplying by 1000 gives whole metres for
                ' the radius. Example: a cursor 0.25 km from the centre gives 250, shown as
                ' "250m".
                NewPOICircle.Radius = CUInt(MainMap.MapProvider.Projection.GetDistance(NewPOICircle.Position, MainMap.FromLocalToLatLng(e.X, e.Y)) * 1000)
                ' The label sits 10 px right of and 10 px above the cursor, clamped so it never
                ' goes above the map's top edge.
                lblMapDist.Location = New Point(e.X + 10, Math.Max(e.Y - 10, 0))
                lblMapDist.Text = NewPOICircle.Radius & "m"
                lblMapDist.Refresh()
                MainMap.Refresh()
            End If

            ' The circle's centre follows the cursor. Its radius stays unchanged.
            If MovPOICircle IsNot Nothing Then 'Mutare Cerc Pentru POI
                MovPOICircle.Position = MainMap.FromLocalToLatLng(e.X, e.Y)
                MainMap.Refresh()
            End If

            If ChangeRPOICircle IsNot Nothing Then 'RedimenasionareCerc
                ChangeRPOICircle.Radius = CUInt(MainMap.MapProvider.Projection.GetDistance(ChangeRPOICircle.Position, MainMap.FromLocalToLatLng(e.X, e.Y)) * 1000)
                lblMapDist.Location = New Point(e.X + 10, Math.Max(e.Y - 10, 0))
                lblMapDist.Text = ChangeRPOICircle.Radius & "m"
                lblMapDist.Refresh()
                MainMap.Refresh()
            End If

            ' Dragging a vertex needs MouseIsDown and MarkerToMove, which are set on a left
            ' MouseDown. POIPolyPointIndex must point at the matching polygon point so the polygon
            ' and its marker move together.
            If bolEditPOIPolyMode Then
                If MouseIsDown Then
                    If MarkerToMove IsNot Nothing Then
                        Dim NewPointLatLng As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                        'Modificam pozitia punctului in mod echivalent atat la Maker cat si la Poligon
                        PoligonToEdit.Points.Item(POIPolyPointIndex) = NewPointLatLng
                        MarkerToMove.Position = NewPointLatLng
                        ' Recomputes the polygon's screen coordinates from the changed point so
                        ' the redraw shows the new shape.
                        MainMap.UpdatePolygonLocalPosition(PoligonToEdit)
                        MainMap.Refresh()
                    End If
                End If
            End If

            ' The km-position marker being placed follows the cursor, and its local position is
            ' updated so it draws where the cursor is.
            If PozKmSel IsNot Nothing Then
                PozKmSel.Position = MainMap.FromLocalToLatLng(e.X, e.Y)
                MainMap.UpdateMarkerLocalPosition(PozKmSel)
            End If

            'Calculeaza distanta daca e cazul
            If bolCTClicks Then
                If bolSuspendCalcDist = False AndAlso CalcDistMaker IsNot Nothing Then
                    Dim tmpLatLng As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                    ' The distance from the reference marker to the cursor, in whole metres.
                    Dim tmpDist As Integer = CInt(MainMap.MapProvider.Projection.GetDistance(tmpLatLng, CalcDistMaker.Position) * 1000)
                    lblMapDist.Location = New Point(e.X + 10, Math.Max(e.Y - 10, 0))
                    ' Example: under 1000 shows metres, e.g. "640 m". 2345 shows "2.3 km" with one
                    ' decimal in the current culture's format.
                    lblMapDist.Text = IIf(tmpDist < 1000, tmpDist & " m", (tmpDist / 1000).ToString("F1") & " km")
                    With lblMapDist
                        .Text &= vbCrLf & CTData.ToString("dd.MM.yy HH:mm:ss")
                        ' Speed is kilometres times 60 divided by TimeToAdd, so TimeToAdd acts as
                        ' minutes. Example: 2345 m with TimeToAdd 10 gives 2.345 * 60 / 10 =
                        ' 14.07, shown as "14 km/h".
                        .Text &= vbCrLf & "Viteza: " & ((tmpDist / 1000) * 60 / TimeToAdd).ToString("F0") & " km/h"
                        .Text &= vbCrLf & IIf(CTFunc, "Functionare", "Stationare")

                        .Refresh()
                    End With
                End If
            End If


        Catch ex As Exception
            SendError("MainMap_MouseMove", ex)
        End Try
    End Sub

    Private Sub MainMap_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMap.MouseDown
        Try
            ' Stored for every button, before any early exit, so later menu actions can use where
            ' the click happened.
            tmpRClickPoint = e.Location

            ' While any of the four calculation modes is active, the handler leaves right away.
            ' This also means no polygon-edit drag can start.
            If (bolCTClicks Or bolCTPuncte) Or bolCTCreareMacheta Or bolCTTimpF Then
                'NICIO ACTIUNE DE RIGHT CLICK IN TIMPUL CALCULARII
                Exit Sub
            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Targets from an earlier right-click are cleared so the menu acts only on what is
                ' under the cursor now.
                POICircularToEdit = Nothing : RClickPOIPoly = Nothing : tmpPozKmSel = Nothing
                'pt creare POI cerc , poligonal sau calcul distanta
                tsmiPOICircular.Visible = True
                tsmiPOIPoligonal.Visible = True
                tsmiCreatePOIPoly.Visible = True
                tsmiCreatePOICircular.Visible = True
                '------------------------------------------------
                tsmiCalculateDistance.Visible = True
                tsmiLocatie.Visible = True
                tsmiCreareTraseu.Visible = False
                tsmiPozKm.Visible = False
                ' Route creation and km-position items depend on privilege flags. Everything else
                ' gets a default visibility first, and the context checks below only turn items
                ' on.
                If ACT Or tmpACT Then tsmiCreareTraseu.Visible = True
                If PozKmEditor Then tsmiPozKm.Visible = True
                'pt modif cerc existent - radius
                tsmiModifyPOIRadius.Visible = False
                'pt mutare cerc POI
                tsmiMovePOI.Visible = False
                tsmiEditPOIPoly.Visible = False
                tsmiEditPOIName.Visible = False
                tsmiDeletePOI.Visible = False
                'pt editare poligon POI
                tsmiDelPoint.Visible = False
                tsmiExitEditMode.Visible = False
                tsmiPozKmMove.Visible = False
                tsmiPozKmDel.Visible = False
                tsmiFortareMotorOprit.Visible = False
                tsmiComutareAfisareSugestii.Visible = False
                tsmiCopiereClipboardData.Visible = False
                ' Route-point actions appear only when a route marker click was recorded before
                ' this event.
                If Not tmpMarkerTraseuClick Is Nothing Then
                    'aceste optiuni merg doar daca am dat click pe traseu
                    tsmiFortareMotorOprit.Visible = True
                    tsmiComutareAfisareSugestii.Visible = True
                    tsmiCopiereClipboardData.Visible = True
                End If
                tsmiDataTerm.Visible = False
                If Not tmpMarkerTerminalClick Is Nothing Then
                    ' The menu caption shows the clicked terminal's name and type, looked up by
                    ' its Id.
                    tsmiDataTerm.Text = "Date - " & MyTerminalsList(tmpMarkerTerminalClick.IdTerminal).Name & " - " & MyTerminalsList(tmpMarkerTerminalClick.IdTerminal).Tip.ToString
                    tsmiDataTerm.Visible = True
                    ' Suspend and memorize items need one of these privileges. When no terminal
                    ' marker was clicked, these three items are not changed here.
                    If SSA Or tmpSSA Or ACT Or tmpACT Then
                        tsmiSuspendTerm.Visible = True
                        tsmiMemIDTerm.Visible = True
                        tsmiMemImeiTerm.Visible = True
                    Else
                        tsmiSuspendTerm.Visible = False
                        tsmiMemIDTerm.Visible = False
                        tsmiMemImeiTerm.Visible = False
                    End If
                End If

                ' In polygon-edit mode the creation and distance items are hidden, and only
                ' exit-edit and point deletion can appear.
                If bolEditPOIPolyMode Then
                    'In Modul POIPoly activat avem urm optiuni valabile
                    tsmiExitEditMode.Visible = True
                    '------------
                    tsmiPOICircular.Visible = False
                    tsmiPOIPoligonal.Visible = False
                    tsmiCalculateDistance.Visible = False
                    tsmiCreareTraseu.Visible = False
                    tsmiLocatie.Visible = False
                    'IMPORTANT: Verificam daca se da click pe vreun punct al poligonului
                    'In acest caz apare tsmiDelPoint - - "Sterge punctul"
                    For Each KeyMarker As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                        If KeyMarker.IsMouseOver Then
                            tsmiDelPoint.Visible = True
                            ' This first gives the index in the marker overlay. The loop below can
                            ' overwrite it with the index in the polygon's point list.
                            POIPolyPointIndex = POIPolyOverlay.Markers.IndexOf(KeyMarker)
                            Exit For
                        End If
                    Next

                    For Each KeyMarker As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                        If KeyMarker.IsMouseOver Then
                            MarkerToMove = KeyMarker
                            Exit For
                        End If
                    Next
                    If MarkerToMove IsNot Nothing Then
                        ' The vertex is found by exact Lat and Lng equality between the marker and
                        ' the polygon point. The first equal point wins, so two identical vertices
                        ' resolve to the earlier one.
                        For Each KeyPoint As PointLatLng In PoligonToEdit.Points
                            If MarkerToMove.Position.Lat = KeyPoint.Lat And MarkerToMove.Position.Lng = KeyPoint.Lng Then
                                POIPolyPointIndex = PoligonToEdit.Points.IndexOf(KeyPoint)
                                If e.Button = Windows.Forms.MouseButtons.Left Then

                                    MouseIsDown = True
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' The click is converted to map coordinates once and reused for every hit test
                    ' below.
                    Dim tmpPntLoc As PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                    If chkOShowPOIonMap.Checked Then
                        ' Only the first circle containing the point is taken. Locked circles
                        ' count only for a super admin.
                        For Each KeyMarker As GMapMarkerCircle In POICircleOverlay.Markers
                            If IsSuperAdmin Or Not KeyMarker.Lock Then
                                If KeyMarker.IsInside(tmpPntLoc) Then
                                    tsmiDeletePOI.Visible = True
                                    tsmiEditPOIName.Visible = True
                                    tsmiMovePOI.Visible = True
                                    tsmiModifyPOIRadius.Visible = True
                                    POICircularToEdit = KeyMarker
                                    Exit For
                                End If
                            End If
                        Next

                        ' The polygon check runs even after a circle was hit, so one click can set
                        ' both POICircularToEdit and RClickPOIPoly.
                        For Each KeyPolyPOI As GMapPolygonPOI In POIPolyOverlay.Polygons
                            If IsSuperAdmin Or Not KeyPolyPOI.Lock Then
                                If KeyPolyPOI.IsInside(tmpPntLoc) Then
                                    tsmiEditPOIPoly.Visible = True
                                    tsmiDeletePOI.Visible = True
                                    tsmiEditPOIName.Visible = True
                                    RClickPOIPoly = KeyPolyPOI
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Km-position markers are hit-tested whether or not POIs are shown on the map.
                    For Each KeyMarkerKm As GMapMarkerKm In PozKmOverlay.Markers
                        If KeyMarkerKm.IsInside(tmpPntLoc) Then
                            tsmiPozKmMove.Visible = True
                            tsmiPozKmDel.Visible = True
                            tmpPozKmSel = KeyMarkerKm
                            Exit For
                        End If
                    Next
                End If
            End If


            If bolEditPOIPolyMode Then
                ' A left press drops the previous target, so a click away from every vertex leaves
                ' MarkerToMove empty and starts no drag.
                If e.Button = Windows.Forms.MouseButtons.Left Then MarkerToMove = Nothing
                For Each KeyMarker As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                    If KeyMarker.IsMouseOver Then
                        MarkerToMove = KeyMarker
                        Exit For
                    End If
                Next

                If MarkerToMove IsNot Nothing Then
                    For Each KeyPoint As PointLatLng In PoligonToEdit.Points
                        If MarkerToMove.Position.Lat = KeyPoint.Lat And MarkerToMove.Position.Lng = KeyPoint.Lng Then
                            POIPolyPointIndex = PoligonToEdit.Points.IndexOf(KeyPoint)
                            ' Only a left press sets MouseIsDown. This is what lets
                            ' MainMap_MouseMove drag the vertex found here.
                            If e.Button = Windows.Forms.MouseButtons.Left Then

                                MouseIsDown = True
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            SendError("MainMap_MouseDown", ex)
        End Try
    End Sub

    Private Sub MainMap_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMap.MouseUp
        Try
            ' MouseIsDown is cleared for any button, which stops MouseMove's vertex dragging.
            MouseIsDown = False

            ' Only a left release clears MarkerToMove. A right release leaves it as MouseDown set
            ' it.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                'La incheierea mutarii punctului, MarkerToMove se sterge in acest punct
                MarkerToMove = Nothing
            End If
        Catch ex As Exception
            SendError("MainMap_MouseUp", ex)
        End Try
    End Sub
#End Region

End Class
