' Loads points of interest, postcode markers and kilometre-position markers from pipe-delimited
' server messages onto their GMap overlays, and handles the context-menu actions that create,
' move, resize, rename, edit and delete those points of interest. Polygon points arrive one
' message per vertex: ProcessPOIPoly buffers them in the shared PolyPoints list and the IdPoly,
' NamePoly, CatPoly and LockPoly fields, and FinPOIPoly turns the buffered vertices into a
' polygon. The menu handlers work through shared selection fields (POICircularToEdit,
' RClickPOIPoly, PoligonToEdit) and the mode flags bolEditPoiCircMode and bolEditPOIPolyMode, and
' report changes with SendMessage using strings ending in a backtick and tilde. ClearPOI resets
' the overlays, lists and polygon buffer so a new load starts from nothing.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Threading

Imports System.Drawing.Drawing2D

Imports FunctionEvaluation
Imports DGVPrinterHelper


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' The track bar value is used directly as a list index, so its range has to match the number
    ''' of items in lstTPoints, or setting SelectedIndex throws.
    ''' </summary>
    Private Sub trbRPoints_Scroll(sender As Object, e As EventArgs) Handles trbRPoints.Scroll
        lstTPoints.SelectedIndex = trbRPoints.Value
    End Sub

    ''' <summary>
    ''' Taking focus on the track bar stops playback: the timer is disabled, its interval goes back
    ''' to 500 ms, the direction resets to forward (1), the list is enabled again and the button
    ''' shows the play image.
    ''' </summary>
    Private Sub trbRPoints_GotFocus(sender As Object, e As EventArgs) Handles trbRPoints.GotFocus
        tmrHP.Enabled = False
        tmrHP.Interval = 500
        PlayDir = 1
        lstTPoints.Enabled = True
        btnTRPlay.Image = My.Resources.Play
    End Sub

#End Region

#Region "POIs"

    ''' <summary>
    ''' Empties every point-of-interest overlay, list and category combo, including the ones on
    ''' frmCodUIT. Setting PolyPoints to Nothing makes the next ProcessPOIPoly call create a new
    ''' buffer and take the first incoming polygon id, instead of closing a polygon left from the
    ''' previous load.
    ''' </summary>
    Private Sub ClearPOI()
        POICircleOverlay.Markers.Clear()
        POIPolyOverlay.Polygons.Clear()
        POIPolyOverlay.Markers.Clear()
        lstAPPOIs.Items.Clear()
        cmbAPCategorii.Items.Clear()

        frmCodUIT.cmbCatPDIDesc.Items.Clear()
        frmCodUIT.cmbCatPDIInc.Items.Clear()
        frmCodUIT.cmbPDIDesc.Items.Clear()
        frmCodUIT.cmbPDIInc.Items.Clear()

        PolyPoints = Nothing
        ' MidMarker belongs to ObjectsOverlay, not to the POI overlays cleared above, so it has to
        ' be removed on its own before the reference is dropped.
        If MidMarker IsNot Nothing Then ObjectsOverlay.Markers.Remove(MidMarker)
        MidMarker = Nothing
    End Sub

    ''' <summary>
    ''' Builds one circular point of interest from a message whose fields are: 1 id, 2 name, 3
    ''' longitude, 4 latitude, 5 radius, 6 category, 7 a Boolean flag. For example
    ''' "x|12|Depot|26.1|44.4|300|Fuel|True" gives id 12 at latitude 44.4, longitude 26.1, radius
    ''' 300, drawn with a dash-dot-dot outline.
    ''' </summary>
    Private Sub ProcessPOICircle(ByVal message As String)
        Try
            Dim vData() As String = message.Split("|"c)

            ' CreateSpecificCulture("") gives the invariant culture, so the coordinates always
            ' parse with '.' as the decimal separator, whatever the machine's regional settings
            ' are. Field 4 is the latitude and field 3 the longitude.
            Dim pointLatLng As New PointLatLng(Single.Parse(vData(4), CultureInfo.CreateSpecificCulture("")),
                                               Single.Parse(vData(3), CultureInfo.CreateSpecificCulture("")))

            Dim bolSendToServer As Boolean = CBool(vData(7))
            Dim tmpPen As New Pen(POIColor, POILineWidth)

            ' When the flag is set, the outline is dashed; otherwise the pen stays solid.
            If bolSendToServer Then
                tmpPen.DashStyle = Drawing2D.DashStyle.DashDotDot
            End If

            Dim marker As New GMapMarkerCircle(pointLatLng,
                                               tmpPen,
                                               New SolidBrush(Color.FromArgb(POITransparency, POIColor)),
                                               CUInt(vData(1)),
                                               vData(2),
                                               vData(6),
                                               bolSendToServer) With {.Radius = CUInt(vData(5))}

            marker.ToolTipText = vData(2)
            marker.ToolTip.TextPadding = New Size(5, 5)
            marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
            ' Visibility and fill follow the current option checkboxes when the marker is loaded,
            ' so later changes to them must be applied to markers that already exist.
            marker.IsVisible = chkOShowPOIonMap.Checked
            marker.Fill = chkOFillPOI.Checked
            marker.IsHitTestVisible = True

            POICircleOverlay.Markers.Add(marker)
            lstAPPOIs.Items.Add(vData(2))
            ' The name goes into lstAPPOIs as plain text, and later removals look items up by
            ' name, so two points of interest with the same name share list entries.
            POICategoryAdd(vData(6))

        Catch ex As Exception
            SendError("ProcessPOICircle", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Handles one polygon vertex per message: 1 polygon id, 2 name, 3 point id, 4 longitude, 5
    ''' latitude, 6 category, 7 lock flag. The latitude and longitude sit in different fields here
    ''' than in circle messages. Vertices of one polygon must arrive one after another, because a
    ''' change of id is what closes the previous polygon.
    ''' </summary>
    Private Sub ProcessPOIPoly(ByVal Message As String)
        Try
            Dim vData() As String = Message.Split("|"c)
            Dim PointLat As Single
            Dim Pointlong As Single
            Dim IdPolygon As UInt32 = vData(1)
            Dim Name As String = vData(2)
            Dim Category As String = vData(6)
            Dim IdPoint As UInt32 = vData(3)
            Dim Lock As Boolean = CBool(vData(7))

            PointLat = Single.Parse(vData(5), CultureInfo.CreateSpecificCulture(""))
            Pointlong = Single.Parse(vData(4), CultureInfo.CreateSpecificCulture(""))

            ' First vertex after ClearPOI, or first vertex ever: start a buffer and adopt this id
            ' so the check below does not close an empty polygon.
            If PolyPoints Is Nothing Then
                PolyPoints = New List(Of PointLatLng)
                IdPoly = IdPolygon
            End If
            ' A new id means the previous polygon is complete. Its stored name, category and lock
            ' are passed in, because the locals now hold the new polygon's values. Example:
            ' vertices A and B of polygon 7, then C of polygon 9. On C, polygon 7 is built from A
            ' and B, the buffer is cleared, and C starts polygon 9. The last polygon in a stream
            ' stays in the buffer until FinPOIPoly is called for it.
            If IdPolygon <> IdPoly Then
                FinPOIPoly(IdPoly, NamePoly, CatPoly, LockPoly)
            End If

            Dim point As New PointLatLng(PointLat, Pointlong)
            PolyPoints.Add(point)

            ' Each vertex also gets a hidden marker tagged with its polygon id and point id.
            ' tsmiEditPOIPoly_Click makes these visible to edit that polygon's vertices.
            Dim marker As New GMapMarkerPOIPoly(point, IdPolygon, IdPoint)
            marker.IsVisible = False
            POIPolyOverlay.Markers.Add(marker)

            ' Name, category and lock are saved after the vertex is added, so they describe the
            ' polygon now being buffered when the next id change closes it.
            IdPoly = IdPolygon
            NamePoly = Name
            CatPoly = Category
            LockPoly = Lock
        Catch ex As Exception
            SendError("ProcessPOIPoly", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a polygon from the current PolyPoints buffer and then clears the buffer for the next
    ''' polygon. The Stroke and Fill values assigned first are replaced further down. The pen that
    ''' is finally used is dashed when Lock is set, and the fill is either the POI colour at
    ''' POITransparency or fully transparent.
    ''' </summary>
    Private Sub FinPOIPoly(ByVal IdPolygon As UInt32,
                           ByVal Name As String,
                           Optional ByVal Category As String = Nothing,
                           Optional ByVal Lock As Boolean = False)
        Try
            Dim gmapPoly As New GMapPolygonPOI(PolyPoints,
                                               IdPolygon,
                                               Name,
                                               Category,
                                               Lock)
            gmapPoly.Fill = New SolidBrush(Color.FromArgb(60, Color.Orange))

            If Lock Then
                gmapPoly.Stroke = New Pen(POIColor, POILineWidth)

            Else
                gmapPoly.Stroke = New Pen(POIColor, POILineWidth)

            End If

            Dim tmpPen As New Pen(POIColor, POILineWidth)
            If Lock Then
                tmpPen.DashStyle = Drawing2D.DashStyle.DashDotDot
            End If
            gmapPoly.Stroke = tmpPen
            gmapPoly.IsVisible = chkOShowPOIonMap.Checked
            gmapPoly.IsHitTestVisible = True

            If chkOFillPOI.Checked Then
                gmapPoly.Fill = New SolidBrush(Color.FromArgb(POITransparency, POIColor))
            Else
                ' An alpha of 0 keeps a brush in place while drawing no visible fill when filling
                ' is turned off.
                gmapPoly.Fill = New SolidBrush(Color.FromArgb(0, POIColor))
            End If

            POIPolyOverlay.Polygons.Add(gmapPoly)
            lstAPPOIs.Items.Add(Name)
            POICategoryAdd(Category)
            ' Clearing happens only after the polygon has been constructed and added, so its
            ' vertices come from the buffer as it was before this line.
            PolyPoints.Clear()
            ' One shared MidMarker is created lazily in ObjectsOverlay, hidden and not
            ' hit-testable, with its tooltip always shown. The same block appears in
            ' tsmiExitModEdit_Click, so both paths leave exactly one instance.
            If MidMarker Is Nothing Then
                MidMarker = New GMapMarkerPOIPolyMid(New PointLatLng(0, 0))
                MidMarker.IsVisible = False
                MidMarker.IsHitTestVisible = False
                MidMarker.ToolTipMode = MarkerTooltipMode.Always
                MidMarker.ToolTipText = "POIPolyMidMarker"
                MidMarker.ToolTip.TextPadding = New Size(5, 5)
                ObjectsOverlay.Markers.Add(MidMarker)
            End If
        Catch ex As Exception
            SendError("FinPOIPoly", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a postcode marker from fields 2 name, 3 longitude, 4 latitude and the numeric fields 5,
    ''' 6 (bytes) and 7 (signed byte). The markers are not shown until PostCodeSendDone runs.
    ''' </summary>
    Private Sub ProcessPostCode(ByVal message As String)
        Try

            Dim vData() As String = message.Split("|"c)

            Dim pointLatLng As New PointLatLng(Single.Parse(vData(4), CultureInfo.CreateSpecificCulture("")),
                                               Single.Parse(vData(3), CultureInfo.CreateSpecificCulture("")))

            Dim marker As New GMapMarkerPC(pointLatLng,
                                           vData(2),
                                           CSByte(vData(7)),
                                           CByte(vData(5)),
                                           CByte(vData(6)))


            PostCodeOverlay.Markers.Add(marker)


        Catch ex As Exception
            SendError("ProcessPostCode", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called after all postcode messages have arrived. A marker is visible only when the current
    ''' zoom is within its MinZoom to MaxZoom range, both ends included. For example, with a range
    ''' of 10 to 14, zoom 14 shows it and zoom 15 hides it. Every marker in PostCodeOverlay is cast
    ''' to GMapMarkerPC, so any other marker type there would throw and end up in SendError.
    ''' </summary>
    Private Sub PostCodeSendDone()
        Try
            For Each marker As GMapMarkerPC In PostCodeOverlay.Markers
                If MainMap.Zoom >= marker.MinZoom AndAlso MainMap.Zoom <= marker.MaxZoom Then
                    marker.IsVisible = True
                Else
                    marker.IsVisible = False
                End If
            Next
            PostCodeOverlay.IsVisibile = True
        Catch ex As Exception
            SendError("PostCodeSendDone", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a kilometre-position marker. Its coordinates arrive as integers (field 3 latitude,
    ''' field 2 longitude) and are converted through Dec. Field 1 is the id, field 5 is read as an
    ''' unsigned short, and fields 4, 6, 7 and 8 are passed on as text.
    ''' </summary>
    Private Sub ProcessPozKm(ByVal message As String)
        Try

            Dim vData() As String = message.Split("|"c)
            Dim pointLatLng As New PointLatLng(Dec(Integer.Parse(vData(3))), Dec(Integer.Parse(vData(2))))
            Dim marker As New GMapMarkerKm(CUInt(vData(1)),
                                           pointLatLng,
                                           vData(4),
                                           CUShort(vData(5)),
                                           vData(6),
                                           vData(7),
                                           vData(8))

            marker.IsHitTestVisible = True
            PozKmOverlay.Markers.Add(marker)


        Catch ex As Exception
            SendError("ProcessPozKm", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the zoom-change handler once after the batch is loaded, so the new markers get the same
    ''' treatment as after a real zoom change.
    ''' </summary>
    Private Sub PozKmSendDone()
        Try

            MainMap_OnMapZoomChanged()
        Catch ex As Exception
            SendError("PozKmSendDone", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the server's reply that carries the id for a newly created kilometre position. The
    ''' marker is built from tmpPozKm and the Last* fields, so these must still hold that position's
    ''' data when the reply comes. Only the id is taken from the message.
    ''' </summary>
    Private Sub SetIDPozKm(ByVal message As String)
        Try
            Dim vData() As String = message.Split("|"c)
            Dim ID As UInt32 = UInteger.Parse(vData(1))
            Dim marker As New GMapMarkerKm(ID,
                                           tmpPozKm,
                                           LastRoad, LastKm, LastJud, LastCatDrum, LastLoc)
            marker.IsHitTestVisible = True
            PozKmOverlay.Markers.Add(marker)
            Clipboard.Clear()
            MainMap_OnMapZoomChanged()
        Catch ex As Exception
            SendError("SetIDPozKm", ex)
        End Try
    End Sub
    Private Sub tsmiCreatePOICircular_Click(sender As Object, e As EventArgs) Handles tsmiCreatePOICircular.Click
        Try
            chkOShowPOIonMap.Checked = True
            chkTHCenterMap.Checked = False
            ' The map position comes from the pixel where the context menu was opened, stored
            ' earlier in tmpRClickPoint.
            Dim point As PointLatLng = MainMap.FromLocalToLatLng(tmpRClickPoint.X, tmpRClickPoint.Y)
            Dim usedId As UInt32 = GetUnusedIdPOICircle()

            ' The new circle is drawn with the edit pen and the unused id found above. Its name
            ' "NewPOI" and Nothing category are placeholders until the edit ends.
            NewPOICircle = New GMapMarkerCircle(point,
                                                  New Pen(POIToEditLineColor, POIToEditLineWidth),
                                                  New SolidBrush(Color.FromArgb(POITransparency, POIColor)),
                                                  usedId,
                                                  "NewPOI", Nothing, False)
            ' A bold transparent label is placed in front of the map panel. It is recreated on
            ' every call, and the same setup is repeated in tsmiModifyPOIRadius_Click.
            lblMapDist = New Label
            lblMapDist.Parent = pnlMainMap
            lblMapDist.BringToFront()
            lblMapDist.BackColor = Color.Transparent
            lblMapDist.AutoSize = True
            lblMapDist.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            NewPOICircle.Fill = chkOFillPOI.Checked
            NewPOICircle.ToolTipMode = MarkerTooltipMode.Never
            ' The circle being drawn is excluded from hit testing, so mouse events during edit
            ' mode reach the map and not the marker under the cursor.
            NewPOICircle.IsHitTestVisible = False
            POICircleOverlay.Markers.Add(NewPOICircle)
            tsmiCalculateDistance.Visible = False

            bolEditPoiCircMode = True
            UpdateStatusBar()

        Catch ex As Exception
            SendError("tsmiCreatePOICircular_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only switches polygon edit mode on. No polygon object is created here.
    ''' </summary>
    Private Sub tsmiCreatePOIPoly_Click(sender As Object, e As EventArgs) Handles tsmiCreatePOIPoly.Click
        Try
            chkOShowPOIonMap.Checked = True
            bolEditPOIPolyMode = True
            UpdateStatusBar()
            chkTHCenterMap.Checked = False

        Catch ex As Exception
            SendError("tsmiCreatePOIPoly_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The selected circle moves from POICircularToEdit into MovPOICircle before edit mode starts,
    ''' so the circle edit mode has only that one circle to act on.
    ''' </summary>
    Private Sub tsmiMovePOI_Click(sender As Object, e As EventArgs) Handles tsmiMovePOI.Click
        Try
            MovPOICircle = POICircularToEdit
            POICircularToEdit = Nothing
            chkTHCenterMap.Checked = False
            bolEditPoiCircMode = True
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiMovePOI_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same hand-off as moving, but into ChangeRPOICircle, with the distance label prepared as when
    ''' creating a circle.
    ''' </summary>
    Private Sub tsmiModifyPOIRadius_Click(sender As Object, e As EventArgs) Handles tsmiModifyPOIRadius.Click
        Try
            tsmiCalculateDistance.Visible = False
            lblMapDist = New Label
            lblMapDist.Parent = pnlMainMap
            lblMapDist.BringToFront()
            lblMapDist.BackColor = Color.Transparent
            lblMapDist.AutoSize = True
            lblMapDist.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            ChangeRPOICircle = POICircularToEdit
            POICircularToEdit = Nothing
            chkTHCenterMap.Checked = False
            bolEditPoiCircMode = True
            UpdateStatusBar()
            chkTHCenterMap.Checked = False
        Catch ex As Exception
            SendError("tsmiModifyPOIRadius_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renames or recategorises the selected circle or polygon. If both selections are set, the
    ''' circle's values win here and the circle branch below runs.
    ''' </summary>
    Private Sub tsmiEditPOIName_Click(sender As Object, e As EventArgs) Handles tsmiEditPOIName.Click

        Try
            Dim showInputBox As Boolean
            Dim errMsg As String = String.Empty
            Dim OldName As String = String.Empty
            Dim OldCategory As String = String.Empty
            If RClickPOIPoly IsNot Nothing Then
                OldName = RClickPOIPoly.Name
                OldCategory = RClickPOIPoly.Category
            End If
            If POICircularToEdit IsNot Nothing Then
                OldName = POICircularToEdit.Name
                OldCategory = POICircularToEdit.Category
            End If

            Dim tmpNewName As String = OldName
            Dim tmpNewCategory As String = OldCategory

            ' The dialog is shown again until the name is non-empty and free of forbidden
            ' characters. Cancel clears only POICircularToEdit and leaves RClickPOIPoly set. An
            ' unchanged name and category exits without sending anything and without clearing
            ' either selection.
            Do
                showInputBox = True

                Using nameFrm As New frmPOIName
                    For Each item In cmbAPCategorii.Items
                        ' The "<Toate>" and "<Nedefinit>" entries are skipped so they cannot be
                        ' chosen as a real category.
                        If item.ToString <> "<Toate>" And
                        item.ToString <> "<Nedefinit>" Then
                            nameFrm.cmbCategory.Items.Add(item)
                        End If

                    Next
                    nameFrm.txtName.Text = OldName
                    nameFrm.cmbCategory.SelectedItem = OldCategory
                    If nameFrm.ShowDialog(Me) = DialogResult.OK Then
                        tmpNewName = nameFrm.txtName.Text
                        tmpNewCategory = nameFrm.cmbCategory.Text
                    Else
                        POICircularToEdit = Nothing
                        Exit Sub
                    End If
                End Using


                If String.IsNullOrEmpty(tmpNewName) Then
                    errMsg = "Numele este invalid."
                    showInputBox = False
                ElseIf tmpNewName = OldName AndAlso tmpNewCategory = OldCategory Then
                    Exit Sub
                ElseIf ForbidChar(tmpNewName) Then
                    ' Backtick, tilde and pipe are the message delimiters used by SendMessage
                    ' strings such as "UPN|id|name|category`~", so a name that contained them
                    ' would break the message format.
                    errMsg = "Numele contine caracter interzis (`,~,',|)."
                    showInputBox = False
                End If

                If Not showInputBox Then MessageBox.Show(errMsg, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Loop Until showInputBox
            If POICircularToEdit IsNot Nothing Then
                ' The old name is removed before the rename because list entries are looked up by
                ' text. Items.Remove drops only the first matching entry.
                lstAPPOIs.Items.Remove(POICircularToEdit.Name)
                POICircularToEdit.ToolTipText = tmpNewName
                POICircularToEdit.Name = tmpNewName
                POICircularToEdit.Category = tmpNewCategory
                SendPOICircleToServer(POICircularToEdit, False)
                lstAPPOIs.Items.Add(POICircularToEdit.Name)
                POICategoryRefresh()
                POICircularToEdit = Nothing
                tmpRClickPoint = New Drawing.Point
            ElseIf RClickPOIPoly IsNot Nothing Then
                ' For a polygon, only the first ObjectsOverlay marker whose tooltip equals the old
                ' name is renamed to match.
                For Each marker In ObjectsOverlay.Markers
                    If marker.ToolTipText = RClickPOIPoly.Name Then
                        marker.ToolTipText = tmpNewName
                        Exit For
                    End If
                Next

                lstAPPOIs.Items.Remove(RClickPOIPoly.Name)
                RClickPOIPoly.Name = tmpNewName
                RClickPOIPoly.Category = tmpNewCategory
                lstAPPOIs.Items.Add(RClickPOIPoly.Name)
                POICategoryRefresh()
                Dim tmpSend As String = "UPN|" & RClickPOIPoly.Id & "|" & RClickPOIPoly.Name & "|" & RClickPOIPoly.Category & "`~"
                SendMessage(tmpSend)
                RClickPOIPoly = Nothing
            End If

        Catch ex As Exception
            SendError("tsmiEditPOIName_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes after confirmation. For a circle, the selection is cleared whatever the answer; for
    ''' a polygon, it is cleared only on Yes.
    ''' </summary>
    Private Sub tsmiDeletePOI_Click(sender As Object, e As EventArgs) Handles tsmiDeletePOI.Click
        Try
            If POICircularToEdit IsNot Nothing Then
                If MessageBox.Show("Doriti sa stergeti PDI-ul '" & _
                                   POICircularToEdit.ToolTipText & _
                                   "' ?", _
                                   "Stergere PDI", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    lstAPPOIs.Items.Remove(POICircularToEdit.Name)
                    SendMessage("DPC|" & POICircularToEdit.Id & "`~")
                    POICircleOverlay.Markers.Remove(POICircularToEdit)
                    POICategoryRefresh()
                End If
                POICircularToEdit = Nothing
            ElseIf RClickPOIPoly IsNot Nothing Then
                If MessageBox.Show("Doriti sa stergeti PDI-ul '" &
                                   RClickPOIPoly.Name &
                                   "' ?", _
                                   "Stergere PDI", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    lstAPPOIs.Items.Remove(RClickPOIPoly.Name)
                    RemovePOIPoly(RClickPOIPoly)
                    POICategoryRefresh()
                    ' The id is read after RemovePOIPoly, which works because RClickPOIPoly still
                    ' holds the object until the next line.
                    SendMessage("DPP|" & RClickPOIPoly.Id & "`~")
                    RClickPOIPoly = Nothing

                End If
            End If
        Catch ex As Exception
            SendError("tsmiDeletePOI_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the right-clicked polygon into edit mode. It gets the edit pen and becomes
    ''' PoligonToEdit, and only the vertex markers tagged with its id are shown.
    ''' </summary>
    Private Sub tsmiEditPOIPoly_Click(sender As Object, e As EventArgs) Handles tsmiEditPOIPoly.Click
        Try
            If RClickPOIPoly Is Nothing Then Exit Sub
            RClickPOIPoly.Stroke = New Pen(POIToEditLineColor, POIToEditLineWidth)

            PoligonToEdit = RClickPOIPoly
            For Each marker As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                If marker.IdPolygon = RClickPOIPoly.Id Then
                    marker.IsVisible = True
                End If
            Next
            RClickPOIPoly = Nothing
            chkTHCenterMap.Checked = False
            bolEditPOIPolyMode = True
            UpdateStatusBar()

        Catch ex As Exception
            SendError("tsmiEditPOIPoly_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ends polygon edit mode. A polygon needs more than two points (a triangle or larger) to be
    ''' kept. A polygon with no name is a new one and must be named before it is sent to the server.
    ''' </summary>
    Private Sub tsmiExitModEdit_Click(sender As Object, e As EventArgs) Handles tsmiExitEditMode.Click
        Try
            If PoligonToEdit Is Nothing Then
                bolEditPOIPolyMode = False
                UpdateStatusBar()
                Exit Sub
            End If

            ' With two points or fewer, Yes discards the polygon and No returns while keeping edit
            ' mode on and PoligonToEdit set, so the user can keep adding points.
            If PoligonToEdit.Points.Count > 2 Then
                If PoligonToEdit.Name Is Nothing Then
                    Dim showInputBox As Boolean
                    Dim errMsg As String = String.Empty
                    Dim tmpNewName As String = String.Empty
                    Dim tmpCat As String = String.Empty
                    Do
                        showInputBox = True

                        Using nameFrm As New frmPOIName
                            For Each item In cmbAPCategorii.Items
                                If item.ToString <> "<Toate>" And
                                    item.ToString <> "<Nedefinit>" Then
                                    nameFrm.cmbCategory.Items.Add(item)
                                End If

                            Next
                            If nameFrm.ShowDialog(Me) = DialogResult.OK Then
                                tmpNewName = nameFrm.txtName.Text
                                tmpCat = nameFrm.cmbCategory.Text
                            Else
                                If MessageBox.Show("Doriti sa renuntati la crearea PDI-ului?" & ControlChars.NewLine &
                                               "Apasati ""No"" pentru a continua editarea.",
                                               "Renuntare editare PDI", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                    RemovePOIPoly(PoligonToEdit)
                                    PoligonToEdit = Nothing
                                    bolEditPOIPolyMode = False
                                End If
                                Exit Sub
                            End If
                        End Using

                        If String.IsNullOrEmpty(tmpNewName) Then
                            errMsg = "Numele este invalid."
                            showInputBox = False
                        ElseIf ForbidChar(tmpNewName) Then
                            errMsg = "Numele contine caracter interzis (`,~,',|)."
                            showInputBox = False
                        End If

                        If Not showInputBox Then MessageBox.Show(errMsg, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Loop Until showInputBox

                    PoligonToEdit.Name = tmpNewName
                    PoligonToEdit.Category = tmpCat
                    PoligonToEdit.IsHitTestVisible = True
                    lstAPPOIs.Items.Add(PoligonToEdit.Name)
                    POICategoryRefresh()
                End If

                ' The edit pen is replaced by the normal solid POI pen, and vertex markers with a
                ' non-zero Id are hidden again before the polygon is sent.
                PoligonToEdit.Stroke = New Pen(POIColor, POILineWidth)

                For Each marker As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                    If marker.Id <> 0 Then
                        marker.IsVisible = False
                    End If
                Next
                SendPOIPolyToServer(PoligonToEdit)

            Else

                If MessageBox.Show("Ati definit prea putine puncte pentru un poligon." & ControlChars.NewLine &
                                   "Doriti sa renuntati la crearea PDI-ului?",
                                   "Renuntare creare PDI", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    RemovePOIPoly(PoligonToEdit)
                Else
                    Exit Sub
                End If
            End If
            ' MidMarker is ensured here as well, because a polygon drawn by hand may be the first
            ' one and FinPOIPoly may never have created it.
            If MidMarker Is Nothing Then
                MidMarker = New GMapMarkerPOIPolyMid(New PointLatLng(0, 0))
                MidMarker.IsVisible = False
                MidMarker.IsHitTestVisible = False
                MidMarker.ToolTipMode = MarkerTooltipMode.Always
                MidMarker.ToolTipText = "POIPolyMidMarker"
                MidMarker.ToolTip.TextPadding = New Size(5, 5)
                ObjectsOverlay.Markers.Add(MidMarker)
            End If
            PoligonToEdit = Nothing
            bolEditPOIPolyMode = False
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiEditPOIName_Click", ex)
        End Try

    End Sub

#End Region


End Class
