' Handles the map's right-click and location menu items on the main form: finding an address or
' coordinates, pinning and clearing labelled markers, copying map links, and adding or removing
' kilometre positions. Most handlers turn tmpRClickPoint into a lat/lng with
' MainMap.FromLocalToLatLng, so they depend on that field being set before the menu item runs.
' Pins go into PinPosOverlay, while distance routes go into MapCalcOverlay through the shared
' CalcDistRoute, CalcDistMaker and tmpStart. Kilometre-position changes leave as pipe-delimited
' commands ending in "`~" through SendMessage. The LastRoad, LastKm, LastKmDirection, LastCatDrum,
' LastLoc and LastJud fields carry one entry's values over to prefill the next one.
Imports System.Windows.Forms.DataVisualization.Charting
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports MySql.Data.MySqlClient
Imports SearchEngines = GMap.NET.MapProviders.GMapProviders
Imports BSE.Windows.Forms
Imports System.Globalization
Imports System.Drawing.Drawing2D
Imports Microsoft
Imports System.Net.Mail
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
Imports SimpleTimeline
Imports System.Data.SqlClient

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub tsmiCTCreareMacheta_Click(sender As Object, e As EventArgs) Handles tsmiCTCreareMacheta.Click
        ' Switches into template-creation mode. It clears the distance overlay and resets the
        ' route, points and start so no earlier measurement carries over, hides the point-specific
        ' menu items and turns off map centering.
        bolCTCreareMacheta = True
        tsmiCreareTraseu.Text = "Iesire Creare Macheta"
        MapCalcOverlay.Markers.Clear()
        MapCalcOverlay.Routes.Clear()
        CalcDistPoints = Nothing
        CalcDistRoute = Nothing
        tmpStart = Nothing
        tsmiPOICircular.Visible = False
        tsmiPOIPoligonal.Visible = False
        tsmiEditPOIName.Visible = False
        tsmiDeletePOI.Visible = False
        tsmiCalculateDistance.Visible = False
        tsmiCTPuncte.Visible = False
        tsmiCTClicks.Visible = False
        tsmiCTTimpF.Visible = False
        tsmiPozKm.Visible = False
        tsmiLocatie.Visible = False
        chkTHCenterMap.Checked = False
        UpdateStatusBar()
    End Sub

    Private Sub tsmiCautareAdresa_Click(sender As Object, e As EventArgs) Handles tsmiCautareAdresa.Click
        Try
            Dim strAdresa As String = Nothing
            ' Clipboard text is flattened to one line and written back before being used to
            ' prefill the dialog, so "Str X" CRLF "Cluj" becomes "Str X Cluj".
            If Clipboard.ContainsText Then
                Clipboard.SetText(Clipboard.GetText.Replace(vbCrLf, " "))
                strAdresa = Clipboard.GetText
            End If
            Dim frmInputBox As frmInputBox
            ' A new dialog is built on each pass and disposed straight after, so the prompt
            ' repeats while the entry is empty; Cancel leaves without searching.
            Do
                frmInputBox = New frmInputBox("Introduceti cuvintele cheie ale adresei." & vbCrLf & "Ex.: strada, oras, tara." & vbCrLf & "Inclusiv Firme sau Puncte de Interes.", "Cautare Adresa", strAdresa)
                If frmInputBox.ShowDialog(Me) = DialogResult.OK Then
                    strAdresa = frmInputBox.txtInputText.Text
                    frmInputBox.Dispose()
                Else
                    frmInputBox.Dispose()
                    Exit Sub
                End If
            Loop While String.IsNullOrEmpty(strAdresa)
            ' The keyword geocoder moves the map itself when it succeeds, so MainMap.Position is
            ' the found place from here on; any status other than OK stops here with an error box.
            Dim status = MainMap.SetPositionByKeywords(strAdresa)
            If Not status = GeoCoderStatusCode.OK Then
                MessageBox.Show("Eroare la gasirea adresei.", "Cautare Adresa", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            Dim m As GMarkerGoogle = New GMarkerGoogle(MainMap.Position, GMarkerGoogleType.red_pushpin) With {.ToolTipMode = MarkerTooltipMode.Always}
            ' The tooltip shows the reverse-geocoded address of the found point and falls back to
            ' the typed keywords when that lookup returns nothing.
            Dim strAdrLocatie As String = GetAdressFromLngLon(MainMap.Position)
            If String.IsNullOrEmpty(strAdrLocatie) Then strAdrLocatie = strAdresa
            m.ToolTipText = strAdrLocatie
            m.ToolTip.TextPadding = New Size(5, 5)
            m.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
            PinPosOverlay.Markers.Add(m)
            ' In distance-tracking mode a route is also drawn from the selected terminal's last
            ' AVL record to the found address.
            If bolCalDistTrack Then
                Dim intTerminalId As UInteger = CUInt(MyTerminalsList.Item(cmbTHTerminals.SelectedItem).Id)
                UpdateLabelsData(GetLastAVLRec(intTerminalId))
                tmpStart = New PointLatLng(GetLastAVLRec(intTerminalId).AVLRec.Lat, GetLastAVLRec(intTerminalId).AVLRec.Lon)
                ' The current map provider is used for routing if it supports it; otherwise
                ' HereMap is used.
                Dim rProvider As RoutingProvider = TryCast(MainMap.MapProvider, RoutingProvider)
                If rProvider Is Nothing Then
                    rProvider = GMapProviders.HereMap
                End If
                ' The fourth argument is True only when TipVehiculCalculTraseu is
                ' VehicleType.Camion; a Nothing result draws no route and leaves tmpStart at the
                ' terminal position.
                Dim rt As MapRoute = rProvider.GetRoute(tmpStart, m.Position, False, TipVehiculCalculTraseu = VehicleType.Camion, CInt(MainMap.Zoom))
                If rt IsNot Nothing Then
                    ' The route object is created and added to the overlay only once, then reused,
                    ' so each new leg's points are appended to the earlier ones.
                    If CalcDistRoute Is Nothing Then
                        CalcDistRoute = New GMapRoute("RouteData")
                        MapCalcOverlay.Routes.Add(CalcDistRoute)
                    End If
                    CalcDistRoute.IsHitTestVisible = True
                    CalcDistRoute.Points.AddRange(rt.Points)
                    CalcDistRoute.Stroke = New Pen(CalcDistRouteColour, CalcDistRouteWidth)
                    CalcDistMaker = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(m.Position, GMap.NET.WindowsForms.Markers.GMarkerGoogleType.arrow)
                    ' rt.Distance is the length of this leg, while CalcDistRoute.Distance covers
                    ' every appended point; legs of 2.5 km and then 4 km show "Distanta: 4.000 km"
                    ' and a total of at least 6.500 km, because the gap between one leg's end and
                    ' the next leg's start also counts.
                    CalcDistMaker.ToolTipText = "Distanta: " & rt.Distance.ToString("F3") & " km" & vbCrLf & "Total: " &
                            CalcDistRoute.Distance.ToString("F3") & " km"
                    CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                    CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                    MapCalcOverlay.Markers.Add(CalcDistMaker)
                    ' After the route's screen positions are recomputed, the zoom is stepped out
                    ' and back in, which redraws the map while leaving the zoom where it was.
                    MainMap.UpdateRouteLocalPosition(CalcDistRoute)
                    MainMap.Zoom -= 1
                    MainMap.Zoom += 1
                    ' The destination becomes the start point for any later leg.
                    tmpStart = m.Position
                End If
            End If
        Catch ex As Exception
            SendError("tsmiCautareAdresa_Click", ex)
        End Try
    End Sub

    Private Sub tsmiCautareCoordonate_Click(sender As Object, e As EventArgs) Handles tsmiCautareCoordonate.Click
        Try
            ' The clicked point is the default, and a valid link on the clipboard replaces it.
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            Dim strLink As String = "https://www.google.com/maps/@".ToCharArray
            Dim blFromLink As Boolean
            ' A Google Maps "@" link is read by dropping the prefix and splitting on commas, so
            ' "@45.5,25.25,12z" gives latitude 45.5 and longitude 25.25. The styles allow only a
            ' decimal point, so a value with a minus sign fails to parse and the clicked point is
            ' kept.
            If Clipboard.ContainsText AndAlso Clipboard.GetText.StartsWith(strLink) Then
                Dim arrStr As String() = Clipboard.GetText.Replace(strLink, Nothing).Split(CChar(","))
                If arrStr.Length >= 2 Then
                    Dim douLat As Double
                    Dim douLon As Double
                    If Double.TryParse(arrStr(0), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, douLat) AndAlso
                            Double.TryParse(arrStr(1), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, douLon) Then
                        P = New PointLatLng(douLat, douLon)
                        blFromLink = True
                    End If
                End If
            End If
            Using Frm As New frmCoordonate(P)
                ' A light-blue background on the latitude and longitude boxes shows that the
                ' values came from the link rather than from the click.
                If blFromLink Then
                    Frm.Text = "Coordonate din Link"
                    Frm.numLat.BackColor = Color.FromKnownColor(KnownColor.LightBlue)
                    Frm.numLon.BackColor = Color.FromKnownColor(KnownColor.LightBlue)
                End If
                If Frm.ShowDialog(Me) = DialogResult.OK Then
                    ' Centering is turned off before moving the map, and the pin's tooltip shows
                    ' both coordinates to seven decimals.
                    chkTHCenterMap.Checked = False
                    MainMap.Position = Frm.Punct
                    Dim m As GMarkerGoogle = New GMarkerGoogle(MainMap.Position, GMarkerGoogleType.red_pushpin) With {.ToolTipMode = MarkerTooltipMode.Always}
                    m.ToolTipText = "Latitudine: " & MainMap.Position.Lat.ToString("F7") & vbCrLf & "Longitudine: " & MainMap.Position.Lng.ToString("F7")
                    m.ToolTip.TextPadding = New Size(5, 5)
                    m.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                    PinPosOverlay.Markers.Add(m)
                End If
            End Using
        Catch ex As Exception
            SendError("tsmiCautareCoordonate_Click", ex)
        End Try
    End Sub

    Private Sub tsmiAdaugaMarkerLocatie_Click(sender As Object, e As EventArgs) Handles tsmiAdaugaMarkerLocatie.Click
        Try
            Dim strLocatie As String = Nothing
            ' The point is read before the dialog opens, while tmpRClickPoint still holds the
            ' click.
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            Using frmInputBox As New frmInputBox("Introduceti denumirea pozitiei", "Denumire pozitie", Nothing)
                If frmInputBox.ShowDialog(Me) = DialogResult.OK Then
                    strLocatie = frmInputBox.txtInputText.Text
                Else
                    Exit Sub
                End If
            End Using
            ' An empty name closes the dialog without adding a pin.
            If Not String.IsNullOrEmpty(strLocatie) Then
                Dim m As GMarkerGoogle = New GMarkerGoogle(P, GMarkerGoogleType.red_pushpin) With {.ToolTipMode = MarkerTooltipMode.Always}
                m.ToolTipText = strLocatie
                m.ToolTip.TextPadding = New Size(5, 5)
                m.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                PinPosOverlay.Markers.Add(m)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsmiStergereMarkerLocatie_Click(sender As Object, e As EventArgs) Handles tsmiStergereMarkerLocatie.Click
        Try
            ' Removes every pin in PinPosOverlay, including those placed by address and coordinate
            ' searches.
            PinPosOverlay.Markers.Clear()
        Catch ex As Exception
            tsmiStergereMarkerLocatie_Click(Nothing, Nothing)
        End Try

    End Sub

    Private Sub tsmiRezolvareAdresa_Click(sender As Object, e As EventArgs) Handles tsmiRezolvareAdresa.Click
        Try
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            ' Reverse-geocodes the clicked point; an empty result shows an error and places no
            ' marker.
            Dim strAdresa As String = GetAdressFromLngLon(P)
            If Not String.IsNullOrEmpty(strAdresa) Then
                Dim m As GMarkerGoogle = New GMarkerGoogle(P, GMarkerGoogleType.red_pushpin) With {.ToolTipMode = MarkerTooltipMode.Always}
                m.ToolTipText = strAdresa
                m.ToolTip.TextPadding = New Size(5, 5)
                m.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                PinPosOverlay.Markers.Add(m)
            Else
                MessageBox.Show("Locatia nu poate fi rezolvata intr-o adresa", "Eroare Rezolvare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            SendError("tsmiRezolvareAdresa_Click", ex)
        End Try
    End Sub

    Private Sub tsmiLinkGoogleStreetView_Click(sender As Object, e As EventArgs) Handles tsmiLinkGoogleStreetView.Click
        Try
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            ' Coordinates use six decimals in the invariant culture, so the separator is a dot
            ' under any locale; the link opens in the default browser.
            Process.Start("http://maps.google.com/maps?q=&layer=c&cbll=" & P.Lat.ToString("F6", CultureInfo.InvariantCulture) & "," & P.Lng.ToString("F6", CultureInfo.InvariantCulture) & "&cbp=11,0,0,0,0")
        Catch ex As Exception
            SendError("tsmiLinkGoogleStreetView_Click", ex)
        End Try
    End Sub

    Private Sub tsmiLinkWaze_Click(sender As Object, e As EventArgs) Handles tsmiLinkWaze.Click
        Try
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            ' The Waze link is copied to the clipboard with the copy flag set, so it remains after
            ' the application closes; holding Ctrl while clicking also opens it.
            Dim strLink As String = "https://www.waze.com/ul?ll=" & P.Lat.ToString("F6", CultureInfo.InvariantCulture) & "," & P.Lng.ToString("F6", CultureInfo.InvariantCulture) & "&navigate=yes&zoom=17"
            Clipboard.Clear()
            Clipboard.SetDataObject(strLink, True)
            If My.Computer.Keyboard.CtrlKeyDown Then Process.Start(strLink)
        Catch ex As Exception
            SendError("tsmiLinkWaze_Click", ex)
        End Try
    End Sub

    Private Sub tsmiLinkGoogleMapsRoute_Click(sender As Object, e As EventArgs) Handles tsmiLinkGoogleMapsRoute.Click
        Try
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            ' Builds a Google Maps directions link with the clicked point as the destination,
            ' copied and optionally opened the same way as the Waze link.
            Dim strLink As String = "https://www.google.com/maps/dir/?api=1&destination=" & P.Lat.ToString("F6", CultureInfo.InvariantCulture) & "," &
                P.Lng.ToString("F6", CultureInfo.InvariantCulture)
            Clipboard.Clear()
            Clipboard.SetDataObject(strLink, True)
            If My.Computer.Keyboard.CtrlKeyDown Then Process.Start(strLink)
        Catch ex As Exception
            SendError("tsmiLinkGoogleMapsRoute_Click", ex)
        End Try
    End Sub

    Private Sub tsmiLinkGoogleMapsPoint_Click(sender As Object, e As EventArgs) Handles tsmiLinkGoogleMapsPoint.Click
        Try
            Dim P As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            ' Builds a Google Maps point link at zoom 17 with a Romanian interface, copied and
            ' optionally opened like the other links.
            Dim strLink As String = "https://www.google.com/maps?q=" & P.Lat.ToString("F6", CultureInfo.InvariantCulture) & "," &
                P.Lng.ToString("F6", CultureInfo.InvariantCulture) & "&z=17&hl=ro"
            Clipboard.Clear()
            Clipboard.SetDataObject(strLink, True)
            If My.Computer.Keyboard.CtrlKeyDown Then Process.Start(strLink)
        Catch ex As Exception
            SendError("tsmiLinkGoogleMapsPoint_Click", ex)
        End Try
    End Sub

    Private Sub tsmiPozKm_Click(sender As Object, e As EventArgs) Handles tsmiPozKm.Click
        Try
            ' Nothing happens while disconnected, because the new position can only be stored
            ' through SendMessage.
            If Not IsConnected Then Exit Sub
            tmpPozKm = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            Dim strLink As String = "https://www.google.com/maps/@".ToCharArray
            Dim blFromLink As Boolean
            ' Uses the same clipboard link parsing as the coordinate search, so a valid "@" link
            ' replaces the clicked point.
            If Clipboard.ContainsText AndAlso Clipboard.GetText.StartsWith(strLink) Then
                Dim arrStr As String() = Clipboard.GetText.Replace(strLink, Nothing).Split(CChar(","))
                If arrStr.Length >= 2 Then
                    Dim douLat As Double
                    Dim douLon As Double
                    If Double.TryParse(arrStr(0), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, douLat) AndAlso
                            Double.TryParse(arrStr(1), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, douLon) Then
                        tmpPozKm = New PointLatLng(douLat, douLon)
                        blFromLink = True
                    End If
                End If
            End If
            chkTHCenterMap.Checked = False
            ' A temporary pin marks the point while the dialog is open and is removed afterwards.
            ' The early exits in the locality and county prompts return before that removal, which
            ' leaves the pin on the map.
            Dim grpkm As GMarkerGoogle = New GMarkerGoogle(tmpPozKm, GMarkerGoogleType.red_pushpin) With {.ToolTipMode = MarkerTooltipMode.Always,
                .ToolTipText = "Noua Poz Km"}
            grpkm.ToolTip.TextPadding = New Size(5, 5)
            grpkm.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
            PinPosOverlay.Markers.Add(grpkm)
            Dim Frm As New frmPozKm()
            If blFromLink Then
                grpkm.ToolTipText = "Noua Poz Km din Link"
                Frm.numLat.BackColor = Color.FromKnownColor(KnownColor.LightBlue)
            End If
            Frm.txtDrum.Text = LastRoad
            ' The kilometre is prefilled one step further in the last direction: after km 12
            ' entered going up, the box shows 13.
            Frm.numKm.Value = LastKm + LastKmDirection
            Frm.numLat.Value = CDec(tmpPozKm.Lat)
            Frm.numLon.Value = CDec(tmpPozKm.Lng)
            ' The dialog is placed 400 px left of the form's right edge and 250 px above its
            ' bottom, so the centered point stays visible.
            Frm.Location = New Point(Me.Location.X + Me.Width - 400, Me.Location.Y + Me.Height - 250)
            Frm.cmbCatDrum.SelectedItem = LastCatDrum

            MainMap.Position = grpkm.Position
            MainMap.Zoom = 16
            If Frm.ShowDialog(Me) = DialogResult.OK Then
                Dim strDrum As String = Frm.txtDrum.Text
                Dim intNumKm As Integer = CInt(Frm.numKm.Value)
                LastCatDrum = CStr(Frm.cmbCatDrum.SelectedItem)
                Frm.Dispose()
                If Not String.IsNullOrEmpty(strDrum) Then
                    ' The direction is the sign of the change: 13 after 12 gives +1, 11 gives -1
                    ' and an unchanged km gives 0.
                    LastKmDirection = Math.Sign(intNumKm - LastKm)
                    LastRoad = strDrum
                    LastKm = CUShort(intNumKm)
                    Dim strLoc As String = Nothing
                    Dim strPlacemarkCodJudet As String = Nothing
                    ' Everything below runs only when reverse geocoding returns a placemark;
                    ' without one, no message is sent.
                    Dim Placemark As Placemark? = GetPlaceMarkFromLngLon(tmpPozKm)
                    If Placemark.HasValue Then
                        ' The locality name is tried first, then the sub-administrative area name,
                        ' and only if both are empty is the user asked, with LastLoc prefilled.
                        ' Cancel aborts without sending.
                        If Not String.IsNullOrEmpty(Placemark.Value.LocalityName) Then
                            strLoc = Placemark.Value.LocalityName
                        ElseIf Not String.IsNullOrEmpty(Placemark.Value.SubAdministrativeAreaName) Then
                            strLoc = Placemark.Value.SubAdministrativeAreaName
                        Else
                            Using Frm1 As New frmInputBox("Localitatea nu poate fi detectata" & vbCrLf & "Introduceti localitatea cea mai apropiata de pozitie ", "Denumirea Localitatii", LastLoc)
                                If Frm1.ShowDialog(Me) = DialogResult.OK Then
                                    strLoc = Frm1.txtInputText.Text
                                Else
                                    Exit Sub
                                End If
                            End Using
                        End If
                        ' The locality goes through frmReports.ReplaceChar before it is stored in
                        ' LastLoc, which is also the value sent.
                        LastLoc = frmReports.ReplaceChar(strLoc)
                        ' The county code comes from the placemark's administrative area name
                        ' through GetCodJudet when that name is present, and from the user
                        ' otherwise.
                        If Not String.IsNullOrEmpty(Placemark.Value.AdministrativeAreaName) Then
                            strPlacemarkCodJudet = GetCodJudet(frmReports.ReplaceChar(Placemark.Value.AdministrativeAreaName))
                        Else
                            Using Frm1 As New frmInputBox("Judetul nu poate fi detectat" & vbCrLf & "Introduceti denumirea judetului ", "Denumirea Judetului", LastJud)
                                If Frm1.ShowDialog(Me) = DialogResult.OK Then
                                    ' Typed input longer than three characters is looked up as a
                                    ' name. Exactly two characters, or "Buc", is taken as the code
                                    ' itself. Anything else, such as "Ar" plus one letter or an
                                    ' empty entry, shows an error and aborts.
                                    If Frm1.txtInputText.Text.Length > 3 Then
                                        strPlacemarkCodJudet = GetCodJudet(Frm1.txtInputText.Text)
                                    ElseIf Frm1.txtInputText.Text.Length = 2 Or Frm1.txtInputText.Text = "Buc" Then
                                        strPlacemarkCodJudet = Frm1.txtInputText.Text
                                    Else
                                        MessageBox.Show("Denumirea Judetului nu e corecta", "Denumire Judet", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                Else
                                    Exit Sub
                                End If
                            End Using
                        End If
                        LastJud = strPlacemarkCodJudet
                        ' Field order is encoded longitude, encoded latitude, road, km, county
                        ' code, road category and locality, with longitude coming before latitude.
                        SendMessage("SKM|" & Enc(tmpPozKm.Lng) & "|" & Enc(tmpPozKm.Lat) & "|" & strDrum & "|" & intNumKm & "|" &
                            strPlacemarkCodJudet & "|" & LastCatDrum & "|" & LastLoc & "`~")
                    End If
                End If
            Else
                Frm.Dispose()
            End If
            PinPosOverlay.Markers.Remove(grpkm)
        Catch ex As Exception
            SendError("tsmiPozKm_Click", ex)
        End Try
    End Sub

    Private Sub tsmiPozKmDel_Click(sender As Object, e As EventArgs) Handles tsmiPozKmDel.Click
        Try
            ' The selected marker is moved into PozKmSel and the temporary selection is cleared,
            ' so a later menu use cannot act on the same marker again.
            PozKmSel = tmpPozKmSel : tmpPozKmSel = Nothing
            If PozKmSel Is Nothing Then Exit Sub
            ' A marker with Id 0 cannot be deleted; the message asks for a restart.
            If PozKmSel.Id = 0 Then
                MessageBox.Show("Pozitia kilometrica " & PozKmSel.Drum & " Km:" & PozKmSel.Km & " nu se poate sterge" & vbCrLf &
                                "Reporniti aplicatia si incercati din nou.", "Stergere Poz. Km.",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                PozKmSel = Nothing
                Exit Sub
            End If
            If MessageBox.Show("Doriti sa stergeti pozitia kilometrica " & PozKmSel.Drum & " Km:" & PozKmSel.Km & "?", "Stergere Poz. Km.",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' The delete command carries only the Id, and the marker is removed from the
                ' overlay straight away without waiting for any reply.
                SendMessage("DKM|" & PozKmSel.Id & "`~")
                PozKmOverlay.Markers.Remove(PozKmSel)
            End If
            ' The selection is cleared whether or not the user confirmed.
            PozKmSel = Nothing
        Catch ex As Exception
            SendError("tsmiPozKmDel_Click", ex)
        End Try
    End Sub

    Private Sub tsmiPozKmMove_Click(sender As Object, e As EventArgs) Handles tsmiPozKmMove.Click
        Try
            ' Takes the selected marker the same way as the delete handler, and refuses an Id of 0
            ' with a restart message.
            PozKmSel = tmpPozKmSel : tmpPozKmSel = Nothing
            If PozKmSel Is Nothing Then Exit Sub
            If PozKmSel.Id = 0 Then
                MessageBox.Show("Pozitia kilometrica  nu se poate muta" & vbCrLf &
                                "Reporniti aplicatia si incercati din nou.", "Mutare Poz. Km.",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                PozKmSel = Nothing
                Exit Sub
            End If
        Catch ex As Exception
            SendError("tsmiPozKmMove_Click", ex)
        End Try
    End Sub

End Class
