' Manages map points of interest (circles and polygons kept in GMap overlays), the options panel
' and the terminal admin list of the main form. POI shapes are turned into pipe-separated messages
' ending in "`~" and handed to SendMessage. Deleting a polygon clears its vertex markers from
' POIPolyOverlay before the polygon itself. The post code and kilometre-position handlers ask the
' server for data when connected and the overlay is still empty; otherwise they set the overlay's
' visibility and re-run MainMap_OnMapZoomChanged. Most methods catch every exception and pass it
' to SendError under their own name, so a failure ends the method quietly and a Function then
' returns its type's default.
#Region " Imports "
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Deployment.Application
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Reflection
Imports GMap.NET
Imports GMap.NET.WindowsForms
#End Region

Partial Public Class frmMain
    Inherits Form

#Region "POI Circle"
    ''' <summary>
    ''' Removes the vertex under MarkerToMove from the polygon being edited. POIPolyPointIndex must
    ''' be that marker's index in the polygon's Points, or a different vertex is removed.
    ''' MarkerToMove is cleared so a second click does nothing. UpdatePolygonLocalPosition redraws
    ''' the shorter outline.
    ''' </summary>
    Private Sub tsmiDelPoint_Click(sender As Object, e As EventArgs) Handles tsmiDelPoint.Click
        Try
            If bolEditPOIPolyMode And MarkerToMove IsNot Nothing Then
                CType(PoligonToEdit, MapRoute).Points.RemoveAt(POIPolyPointIndex)
                POIPolyOverlay.Markers.Remove(MarkerToMove)
                MarkerToMove = Nothing
                MainMap.UpdatePolygonLocalPosition(PoligonToEdit)
            End If
        Catch exp As Exception
            SendError("tsmiDelPoint_Click", exp)
        End Try
    End Sub

    ''' <summary>
    ''' Sends two messages. The first is "DPP|id`~" on its own. The second joins one "NPP" record
    ''' per vertex, numbered from 1, with longitude before latitude. Example: polygon 7 with three
    ''' points sends "DPP|7`~", then
    ''' "NPP|7|name|1|lng|lat|cat`~NPP|7|name|2|...`~NPP|7|name|3|...`~".
    ''' </summary>
    Private Sub SendPOIPolyToServer(Polygon As GMapPolygonPOI)
        Try
            Dim Mesaj As String = "DPP|" & Polygon.Id & "`~"
            SendMessage(Mesaj)
            Mesaj = String.Empty
            Dim NumarPunct As Integer = 1
            For Each punct As PointLatLng In CType(Polygon, MapRoute).Points
                ' Coordinates use seven decimals and the invariant culture, so the separator is
                ' always a dot, whatever the user's locale.
                Mesaj += "NPP|" & Polygon.Id & "|" & Polygon.Name & "|" & NumarPunct & "|" & punct.Lng.ToString("F7", CultureInfo.InvariantCulture) & "|" & punct.Lat.ToString("F7", CultureInfo.InvariantCulture) & "|" & Polygon.Category & "`~"
                NumarPunct += 1
            Next
            SendMessage(Mesaj)
        Catch exp As Exception
            SendError("SendPOIPolyToServer", exp)
        End Try
    End Sub

    ''' <summary>
    ''' Each pass stops at the first marker whose IdPolygon matches, removes it and starts again
    ''' from index 0, because removing shifts the indexes of the markers still left. The loop ends
    ''' after a pass that removes nothing, or once the overlay is empty. Every marker in
    ''' POIPolyOverlay is cast to GMapMarkerPOIPoly, so any other marker type there makes the cast
    ''' throw.
    ''' </summary>
    Private Sub RemovePOIPoly(Polygon As GMapPolygonPOI)
        Try
            Dim NeedToRemove As Boolean
            Do
                NeedToRemove = False
                For i As Integer = 0 To POIPolyOverlay.Markers.Count - 1
                    Dim tmpMarkerPOIPoly As GMapMarkerPOIPoly = CType(POIPolyOverlay.Markers.Item(i), GMapMarkerPOIPoly)
                    If tmpMarkerPOIPoly.IdPolygon = Polygon.Id Then
                        POIPolyOverlay.Markers.Remove(tmpMarkerPOIPoly)
                        NeedToRemove = True
                        Exit For
                    End If
                Next
            Loop While NeedToRemove And POIPolyOverlay.Markers.Count > 0
            ' The polygon is removed only after its markers, and MidMarker is hidden since it no
            ' longer belongs to any shape.
            POIPolyOverlay.Polygons.Remove(Polygon)
            MidMarker.IsVisible = False
        Catch exp As Exception
            SendError("RemovePOIPoly", exp)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the plain average of the vertices, not the area centroid. Example: (0,0), (0,2) and
    ''' (2,0) give lat 2/3 and lng 2/3. The PointLatLng constructor takes Lat first, so the sums are
    ''' passed in that order.
    ''' </summary>
    Private Function PolyMiddle(list As List(Of PointLatLng)) As PointLatLng
        Try
            Dim Lng, Lat As Double
            For Each point As PointLatLng In list
                Lng += point.Lng
                Lat += point.Lat
            Next
            ' With an empty list both divisions are Double by zero, which gives NaN coordinates
            ' rather than an exception.
            Return New PointLatLng(Lat / list.Count, Lng / list.Count)
        Catch exp As Exception
            SendError("PolyMiddle", exp)
        End Try
    End Function

    ''' <summary>
    ''' "NPC" announces a new circle and "UPC" updates an existing one. Both carry id, name,
    ''' longitude, latitude, radius and category in that order, with coordinates formatted like the
    ''' polygon vertices.
    ''' </summary>
    Private Sub SendPOICircleToServer(ByRef POI As GMapMarkerCircle, Optional NewPOICircle As Boolean = False)
        Try
            Dim Mesaj As String
            If NewPOICircle Then
                Mesaj = "NPC|"
            Else
                Mesaj = "UPC|"
            End If
            Mesaj += POI.Id & "|" & POI.Name & "|" & POI.Position.Lng.ToString("F7", CultureInfo.InvariantCulture) & "|" & POI.Position.Lat.ToString("F7", CultureInfo.InvariantCulture) & "|" & POI.Radius & "|" & POI.Category & "`~"
            SendMessage(Mesaj)
        Catch exp As Exception
            SendError("SendPOICircleToServer", exp)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the smallest positive id that no circle in POICircleOverlay uses. The scan restarts
    ''' after each clash because the markers are in no id order. Example: ids {2, 1, 4} go 1→2 on
    ''' the first pass and 2→3 on the second; the third pass finds no 3, so 3 is returned. The
    ''' method returns 0 only if an exception is caught, for example when a marker is not a
    ''' GMapMarkerCircle.
    ''' </summary>
    Private Function GetUnusedIdPOICircle() As UInteger
        Try
            Dim Used As Boolean = False
            Dim IdCurent As UInteger = 1
            Do
                Used = False
                For Each Circle As GMapMarkerCircle In POICircleOverlay.Markers
                    If Circle.Id = IdCurent Then
                        IdCurent += 1
                        Used = True
                        Exit For
                    End If
                Next
            Loop While Used
            Return IdCurent
        Catch exp As Exception
            SendError("GetUnusedIdPOICircle", exp)
        End Try
    End Function
#End Region

#Region "POI Polygon"
    ''' <summary>
    ''' Same search over POIPolyOverlay.Polygons. Circle and polygon ids are counted separately, so
    ''' a circle and a polygon can get the same number.
    ''' </summary>
    Private Function GetUnusedIdPOIPoly() As UInteger
        Try
            Dim Used As Boolean = False
            Dim IdCurent As UInteger = 1
            Do
                Used = False
                For Each Polygon As GMapPolygonPOI In POIPolyOverlay.Polygons
                    If Polygon.Id = IdCurent Then
                        IdCurent += 1
                        Used = True
                        Exit For
                    End If
                Next
            Loop While Used
            Return IdCurent
        Catch exp As Exception
            SendError("GetUnusedIdPOIPoly", exp)
        End Try
    End Function
#End Region

#Region "Options"
    ''' <summary>
    ''' Auto login can be changed only while the password is remembered. Unticking the password box
    ''' leaves chkOAutoLogin's checked state as it was.
    ''' </summary>
    Private Sub chkORemeberPass_CheckedChanged(sender As Object, e As EventArgs) Handles chkORemeberPass.CheckedChanged
        chkOAutoLogin.Enabled = chkORemeberPass.Checked
    End Sub

    Private Sub txtOPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOPort.KeyPress
        ' Lets only digits and Backspace through to the port box by marking every other key press
        ' as handled.
        If Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = Keys.Back) Then e.Handled = True
    End Sub

    Private Sub chkOShowPOIonMap_CheckedChanged(sender As Object, e As EventArgs) Handles chkOShowPOIonMap.CheckedChanged
        Try
            ' Returns when the circle overlay has not been created yet. From there on
            ' POIPolyOverlay is used without its own check.
            If POICircleOverlay Is Nothing Then Exit Sub
            For Each Circle As GMapMarker In POICircleOverlay.Markers
                Circle.IsVisible = chkOShowPOIonMap.Checked
            Next
            For Each Polygon As GMapPolygonPOI In POIPolyOverlay.Polygons
                Polygon.IsVisible = chkOShowPOIonMap.Checked
            Next

            ' Only polygon markers whose Id is 0 follow the checkbox; markers with any other Id
            ' keep their current visibility.
            For Each tmpMarkerPOIPoly As GMapMarkerPOIPoly In POIPolyOverlay.Markers
                If tmpMarkerPOIPoly.Id = 0 Then
                    tmpMarkerPOIPoly.IsVisible = chkOShowPOIonMap.Checked
                End If
            Next
        Catch exp As Exception
            SendError("chkOShowPOIonMap_CheckedChanged", exp)
        End Try
    End Sub

    Private Sub chkOShowPostCode_CheckedChanged(sender As Object, e As EventArgs) Handles chkOShowPostCode.CheckedChanged
        Try
            ' When connected, newly ticked and with no post code markers loaded, it only asks the
            ' server with "GPC`~" and does not touch the overlay here. Every other case, unticking
            ' included, sets the overlay to ShowPostCode. When showing, it re-runs the zoom
            ' handler to refresh the markers.
            If IsConnected AndAlso ShowPostCode = False AndAlso chkOShowPostCode.Checked And PostCodeOverlay.Markers.Count = 0 Then
                ShowPostCode = chkOShowPostCode.Checked
                SendMessage("GPC`~")
            Else
                ShowPostCode = chkOShowPostCode.Checked
                PostCodeOverlay.IsVisibile = ShowPostCode
                If ShowPostCode Then MainMap_OnMapZoomChanged()
            End If
        Catch exp As Exception
            SendError("chkOShowPostCode_CheckedChanged", exp)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the post code pattern but reads ShowPozKm, which the caller must set first. While
    ''' connected with an empty overlay it sends "GKM`~" whatever ShowPozKm is.
    ''' </summary>
    Friend Sub PozKmProcess()
        Try
            If IsConnected AndAlso PozKmOverlay.Markers.Count = 0 Then
                SendMessage("GKM`~")
            Else
                PozKmOverlay.IsVisibile = ShowPozKm
                If ShowPozKm Then MainMap_OnMapZoomChanged()
            End If
        Catch exp As Exception
            SendError("PozKmProcess", exp)
        End Try
    End Sub

    ''' <summary>
    ''' The message is sent as "SMA|" + User + "-" + text. Empty text sends nothing, and the Using
    ''' block disposes the dialog either way.
    ''' </summary>
    Private Sub btnOSendMsg_Click(sender As Object, e As EventArgs)
        Try
            Using frmMessage As New frmMessage
                If frmMessage.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    If Not String.IsNullOrEmpty(frmMessage.txtMessage.Text) Then SendMessage("SMA|" & User & "-" & frmMessage.txtMessage.Text & "`~")
                End If
            End Using
        Catch exp As Exception
            SendError("btnOSendMsg_Click", exp)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by two buttons. Holding Ctrl picks the first remote-desktop tool, otherwise the
    ''' second. Each is looked for under Program Files, then (for the second tool) under
    ''' LocalApplicationData, then in the application folder. When none is found, the download URL
    ''' is passed to Process.Start, which opens it through the shell.
    ''' </summary>
    Private Sub btnOSuportRDC_Click(sender As Object, e As EventArgs) Handles btnOSuportRDC.Click, btnAGSuportRDC.Click
        Try
            If My.Computer.Keyboard.CtrlKeyDown Then
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\AnyDesk\AnyDesk.exe") Then
                    Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\AnyDesk\AnyDesk.exe")
                ElseIf File.Exists(My.Application.Info.DirectoryPath & "\AnyDesk.exe") Then
                    Process.Start(My.Application.Info.DirectoryPath & "\AnyDesk.exe")
                Else
                    Process.Start("https://download.anydesk.com/AnyDesk.exe")
                End If
            Else
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\RustDesk\RustDesk.exe") Then
                    Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\RustDesk\RustDesk.exe")
                ElseIf File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\rustdesk\rustdesk.exe") Then
                    Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\rustdesk\rustdesk.exe")
                ElseIf File.Exists(My.Application.Info.DirectoryPath & "\RustDesk.exe") Then
                    Process.Start(My.Application.Info.DirectoryPath & "\RustDesk.exe")
                Else
                    Process.Start("https://support.example/download/RustDesk.exe")
                End If
            End If
        Catch exp As Exception
            SendError("btnOSuportRDC_Click", exp)
        End Try
    End Sub

    Private Sub btnOOptiuniAvansate_Click(sender As Object, e As EventArgs) Handles btnOOptiuniAvansate.Click
        Try
            Dim frmAdvOpt As New frmAdvOpt
            ' Lists every public static property declared on Color, which are the named colours.
            ' The five colour combos get the same names so that SelectedItem = someColour.Name
            ' below can match an entry.
            For Each colorprop As PropertyInfo In GetType(Color).GetProperties(System.Reflection.BindingFlags.DeclaredOnly Or _
             System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
                frmAdvOpt.cmbOATextColorPC.Items.Add(colorprop.Name)
                frmAdvOpt.cmbOPPOILineColor.Items.Add(colorprop.Name)
                frmAdvOpt.cmbOPPOIEditLineColor.Items.Add(colorprop.Name)
                frmAdvOpt.cmbOTLineColorCalcDist.Items.Add(colorprop.Name)
                frmAdvOpt.cmbOTLineColorCreateRoute.Items.Add(colorprop.Name)
            Next

            ' The tab shows what panel Optiuni holds now; the server is added if missing so that SelectedItem can match it.
            If Not frmAdvOpt.cmbOCLoginServer.Items.Contains(cmbOLoginServer.Text) Then frmAdvOpt.cmbOCLoginServer.Items.Add(cmbOLoginServer.Text)
            frmAdvOpt.cmbOCLoginServer.SelectedItem = cmbOLoginServer.Text
            frmAdvOpt.txtOCPort.Text = txtOPort.Text
            frmAdvOpt.chkOCRemeberPass.Checked = chkORemeberPass.Checked
            frmAdvOpt.chkOCAutoLogin.Checked = chkOAutoLogin.Checked
            ' The language and vehicle combos are bound to enum values, so SelectedItem is set
            ' with the enum value itself rather than a string.
            frmAdvOpt.cmbOCLanguage.DataSource = System.Enum.GetValues(GetType(MyLanguageType))
            frmAdvOpt.cmbOCLanguage.SelectedItem = Language
            frmAdvOpt.chkOCAutoUpdate.Checked = AutoUpdate
            ' Update-now is enabled only when connected; otherwise it keeps frmAdvOpt's own state.
            If IsConnected Then frmAdvOpt.btnOCUpdateNow.Enabled = True


            frmAdvOpt.chkCShowAlert.Checked = ShowAlerts
            ' NumericUpDown and TrackBar values throw when they fall outside the control's Minimum
            ' and Maximum. A stored setting out of range therefore jumps to the Catch, leaving the
            ' remaining fields unset and the form never shown.
            frmAdvOpt.numOAMinZoom.Value = MinZoom
            frmAdvOpt.chkOAAlarmCenterMap.Checked = AlarmCenterMap
            frmAdvOpt.chkOAAlarmPlaySound.Checked = AlarmPlaySound
            frmAdvOpt.chkOAShowBlueMarker.Checked = ShowBlueMarkers
            frmAdvOpt.numOAShowBlueMarkersLimit.Value = ShowBlueMarkersLimit
            frmAdvOpt.chkOAShowBlueList.Checked = ShowBlueList
            frmAdvOpt.chkOASavePinPos.Checked = SavPinPos
            frmAdvOpt.chkOAShowPC.Checked = ShowPostCode
            frmAdvOpt.cmbOATextColorPC.SelectedItem = PCTextColor.Name
            frmAdvOpt.numOATextSizePC.Value = GeneralPCTextSize
            frmAdvOpt.trbOATextAlphaPC.Value = PCTextAlfa

            ' The interval limits and defaults are handed over as plain fields, not set on any
            ' control here.
            frmAdvOpt.tmpMaxRouteInterval = MaxRouteInterval
            frmAdvOpt.tmpDefHistoryInterval = DefHistoryInterval
            frmAdvOpt.numOTLineSizeRoute.Value = RouteWidth
            frmAdvOpt.numOTLineSizeCalcDist.Value = CalcDistRouteWidth
            frmAdvOpt.cmbOTLineColorCalcDist.SelectedItem = CalcDistRouteColour.Name
            frmAdvOpt.numOTLineSizeCreateRoute.Value = CreateRouteWidth
            frmAdvOpt.cmbOTLineColorCreateRoute.SelectedItem = CreateRouteColour.Name
            frmAdvOpt.cmbOTTypeVehicle.DataSource = System.Enum.GetValues(GetType(VehicleType))
            frmAdvOpt.cmbOTTypeVehicle.SelectedItem = TipVehiculCalculTraseu
            ' The trip-creation group is shown only when ACT or tmpACT is set.
            If ACT Or tmpACT Then
                frmAdvOpt.grbOTAfisareCreareCursa.Visible = True
            Else
                frmAdvOpt.grbOTAfisareCreareCursa.Visible = False
            End If

            frmAdvOpt.tmpMaxReportInterval = MaxReportInterval
            frmAdvOpt.tmpDefReportInterval = DefReportInterval
            frmAdvOpt.numORSpeedMaxToIgnore.Value = MinSpeedToIgnore
            frmAdvOpt.chkORAssumeLastPos.Checked = AssumeLastPosition
            frmAdvOpt.chkORShowIndexOdoFP.Checked = ShowOdoIndexFP
            frmAdvOpt.chkORShowDifIndexOdoFP.Checked = ShowDifOdoRFP
            frmAdvOpt.chkORShowIndexOdoFAZ.Checked = ShowOdoIndexFAZ
            frmAdvOpt.chkORCalcPayTF.Checked = CalcPayTF
            frmAdvOpt.chkORRepTFInclSpeed.Checked = RepTFInclSpeed
            ' The two radio buttons are set as a pair, so exactly one of them is checked.
            frmAdvOpt.rbtORTOreLucrate.Checked = RepTFOreLucrateCalc
            frmAdvOpt.rbtORTOreProgram.Checked = Not frmAdvOpt.rbtORTOreLucrate.Checked
            frmAdvOpt.chkORCalcNightHour.Checked = CalcNightProg
            ' The pickers need a full DateTime, so each stored time of day is added to today's
            ' midnight. OraStartNightProg and OraEndNightProg must hold TimeSpan values for the
            ' CType to succeed.
            frmAdvOpt.dtpOROraStartProgNight.Value = Now.Date + CType(OraStartNightProg, TimeSpan)
            frmAdvOpt.dtpOROraEndProgNight.Value = Now.Date + CType(OraEndNightProg, TimeSpan)
            frmAdvOpt.chkDistNotWorkTime.Checked = ShowDistWorkHour
            frmAdvOpt.chkORPrintReportTitle.Checked = PrintReportTitle
            ' Only days present in WorkHours are ticked and given hours; other days keep the
            ' designer's state. If a day appears twice, the later entry wins.
            If WorkHours IsNot Nothing Then
                For Each tmp As frmMain.ProgLucru In WorkHours
                    Select Case tmp.Zi
                        Case ZileleSaptamanii.Luni
                            frmAdvOpt.chkPLLuni.Checked = True
                            frmAdvOpt.dtpPLLuniH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLLuniH1.Value = Now.Date + tmp.OraSfarsit
                        Case ZileleSaptamanii.Marti
                            frmAdvOpt.chkPLMarti.Checked = True
                            frmAdvOpt.dtpPLMartiH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLMartiH1.Value = Now.Date + tmp.OraSfarsit
                        Case ZileleSaptamanii.Miercuri
                            frmAdvOpt.chkPLMiercuri.Checked = True
                            frmAdvOpt.dtpPLMiercuriH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLMiercuriH1.Value = Now.Date + tmp.OraSfarsit
                        Case ZileleSaptamanii.Joi
                            frmAdvOpt.chkPLJoi.Checked = True
                            frmAdvOpt.dtpPLJoiH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLJoiH1.Value = Now.Date + tmp.OraSfarsit
                        Case ZileleSaptamanii.Vineri
                            frmAdvOpt.chkPLVineri.Checked = True
                            frmAdvOpt.dtpPLVineriH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLVineriH1.Value = Now.Date + tmp.OraSfarsit
                        Case ZileleSaptamanii.Sambata
                            frmAdvOpt.chkPLSambata.Checked = True
                            frmAdvOpt.dtpPLSambataH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLSambataH1.Value = Now.Date + tmp.OraSfarsit
                        Case ZileleSaptamanii.Duminica
                            frmAdvOpt.chkPlDuminica.Checked = True
                            frmAdvOpt.dtpPLDuminicaH0.Value = Now.Date + tmp.OraStart
                            frmAdvOpt.dtpPLDuminicaH1.Value = Now.Date + tmp.OraSfarsit
                    End Select
                Next
            End If

            frmAdvOpt.chkOPShowPOIonMap.Checked = ShowPOIonMap
            frmAdvOpt.chkOPFillPOI.Checked = FillPOI
            frmAdvOpt.numOPPOILineSize.Value = POILineWidth
            frmAdvOpt.cmbOPPOILineColor.SelectedItem = POIColor.Name
            frmAdvOpt.trbOPPOIAlpha.Value = POITransparency
            frmAdvOpt.numOPPOIEditLineSize.Value = POIToEditLineWidth
            frmAdvOpt.cmbOPPOIEditLineColor.SelectedItem = POIToEditLineColor.Name
            frmAdvOpt.chkOPShowArea.Checked = POICalcArea
            frmAdvOpt.cmbOPPOIUMArea.Text = POIAreaUM

            frmAdvOpt.numODMinSpeedInPDI.Value = InPDIMinSpeed
            frmAdvOpt.numODNrPozInPDI.Value = InPDIMinPoz
            frmAdvOpt.chkODShowAvgSpeedRD.Checked = RDAvgSpeed
            frmAdvOpt.chkODShowTextConfirm.Checked = TextConfirm
            frmAdvOpt.chkODShowPozKm.Checked = ShowPozKm
            frmAdvOpt.numODMinZoomShowPozKm.Value = PozKmMinZom
            frmAdvOpt.numODTextSize.Value = PozKmTextSize
            frmAdvOpt.trbODTextAlpha.Value = PozKmTextAlfa
            ' An AlgorithmVer other than 1, 2 or 3 leaves the three radio buttons as designed.
            Select Case AlgorithmVer
                Case 1
                    frmAdvOpt.rbtODVer1.Checked = True
                Case 2
                    frmAdvOpt.rbtODVer2.Checked = True
                Case 3
                    frmAdvOpt.rbtODVer3.Checked = True
            End Select
            frmAdvOpt.numODTimeLimit.Value = TimeLimitAlgorithm
            frmAdvOpt.chkODAutoIncDay.Checked = AutoIncDay
            frmAdvOpt.chkODPrint1Day1Page.Checked = Print1Day1Page
            frmAdvOpt.chkODCombinareDirect.Checked = AutoCombineTrips
            frmAdvOpt.chkODShowCombinareCursaDB.Checked = CombineTripsinDB
            frmAdvOpt.chkODShowSQLCmd.Checked = ShowSQLCmd
            frmAdvOpt.chkODTimpDecimalDefault.Checked = TimpDecimalDefault
            frmAdvOpt.chkODShowAntetDrumuri.Checked = HeaderDN
            If Not (ACT Or tmpACT) Then
                frmAdvOpt.grbOTAfisareCreareCursa.Visible = False
            End If
            ' The report-editing group stays only when SSA or tmpSSA is set.
            If Not (SSA Or tmpSSA) Then
                frmAdvOpt.grbODEditReports.Visible = False
            End If
            ' Show is modeless, so this method returns at once. The button stays disabled while
            ' the advanced options window is open.
            btnOOptiuniAvansate.Enabled = False
            frmAdvOpt.Show()
        Catch exp As Exception
            SendError("btnOOptiuniAvansate_Click", exp)
        End Try
    End Sub
#End Region

#Region "Admin GPSF"
    Private Sub lstAGTerminals_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAGTerminals.SelectedIndexChanged
        Try
            If lstAGTerminals.SelectedIndex > -1 Then
                ' The text of the selected list item is the key into MyTerminalsList.
                Dim term As TerminalInfoCL = MyTerminalsList.Item(lstAGTerminals.SelectedItem.ToString())
                txtAGTermName.Text = term.Name
                txtAGDriverName.Text = term.DriverName
                txtAGVagon.Text = term.NrVagon
                txtAGGroup.Text = term.Group
                ' Average consumption and norm type are filled in but stay disabled in both
                ' branches.
                numAGConsumMediu.Enabled = False
                numAGConsumMediu.Value = term.ConsumMediuNorm
                cmbAGTipNorma.Enabled = False
                ' TipNorma values start at 1 and combo indexes at 0. Example: TipNorma 2 selects
                ' index 1.
                cmbAGTipNorma.SelectedIndex = CInt(term.TipNorma) - 1
                btnAGModifyTerm.Enabled = True
                ' The tank capacity is set here without changing its Enabled state; only the
                ' empty-selection branch disables it.
                numAGCapTank.Value = term.CapTank
            Else
                ' With no selection every field is cleared and the modify button is disabled, so
                ' an earlier terminal's data cannot be edited by mistake.
                txtAGTermName.Text = String.Empty
                txtAGVagon.Text = String.Empty
                txtAGGroup.Text = String.Empty
                txtAGDriverName.Text = String.Empty
                numAGConsumMediu.Value = 0
                numAGConsumMediu.Enabled = False
                cmbAGTipNorma.SelectedIndex = -1
                cmbAGTipNorma.Enabled = False
                btnAGModifyTerm.Enabled = False
                numAGCapTank.Value = 0
                numAGCapTank.Enabled = False
            End If
        Catch exp As Exception
            SendError("lstAGTerminals_SelectedIndexChanged", exp)
        End Try
    End Sub

    Private Sub txtAGTermName_GotFocus(sender As Object, e As EventArgs) Handles txtAGTermName.GotFocus
        ' Selects the whole name on focus, so typing replaces it instead of inserting into it.
        txtAGTermName.SelectAll()
    End Sub
#End Region

    ''' <summary>
    ''' Tests one bit of ForModels, counting from the least significant bit. Example: 5 (binary 101)
    ''' gives True for bitpos 0 and 2 and False for 1. The Byte conversion fails for values outside
    ''' 0–255, and the exception is caught, so the result is False. The second array byte is always
    ''' 0, so bitpos 8 to 15 always returns False, and bitpos 16 or more throws and also returns
    ''' False.
    ''' </summary>
    Function ComIOModel(ForModels As Short, bitpos As Byte) As Boolean
        Try
            Dim BitArrayCM(0 To 1) As Byte
            BitArrayCM(0) = CType(ForModels, Byte)
            Dim BitsCM As New System.Collections.BitArray(BitArrayCM)
            Return BitsCM.Item(bitpos)
        Catch exp As Exception
            SendError("ComIOModel", exp)
        End Try
    End Function

End Class
