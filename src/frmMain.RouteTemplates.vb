' Rebuilds a route on the map from stored point lists and turns it into records for a terminal.
' Three menu handlers load the points: a named template from MacheteCT.ini, or the last route from
' TempCT.ini, either forwards or reversed. Each handler routes one leg at a time from the last
' reached point and appends it to the shared CalcDistRoute on MapCalcOverlay, with a marker for
' the start, for each point passed and for each pause; pauses are kept in PauseIndex and their
' total in TTotalPauza. Each loader then puts the form into points mode (bolCTPuncte, caption
' "Iesire Creare Traseu"), which tsmiCreareTraseu_Click later ends. That handler saves the markers
' as lat;lng;pause lines and spreads the CTDataStart–CTDataStop window over the route as SQL rows
' built by CTRow. It then hands the script to frmSQLCommnads and resets the shared state.
Imports System.Data.SqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports System.Drawing.Drawing2D
Imports GMap.NET.Projections
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports BSE.Windows.Forms
Imports MySql.Data.MySqlClient
Imports DGVPrinterHelper
Imports System.Environment

Partial Public Class frmMain
    Inherits Form

#Region "Declarari"

    'CALCULARE DISTANTA

#End Region
    ''' <summary>
    ''' Loads a saved template. Only the [title] lines of MacheteCT.ini are offered in the dialog's
    ''' combo, and after OK each line of its points text box is read as lat;lng;pause minutes.
    ''' </summary>
    Private Sub tsmiCTPuncteMachete_Click(sender As Object, e As EventArgs) Handles tsmiCTPuncteMachete.Click
        Try
            Dim CTFilePath = GetFolderPath(SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\MacheteCT.ini"
            ' Without the file the user is told, and nothing on the map is touched.
            If Not File.Exists(CTFilePath) Then
                MessageBox.Show("Nu exista machete", "Machete Traseu", MessageBoxButtons.OK)
                Exit Sub
            End If
            ' Clearing the overlay and the shared route, pause and counter fields makes the new
            ' route start from nothing. CalcDistRoute must be Nothing so that the first routed leg
            ' creates it.
            MapCalcOverlay.Markers.Clear()
            MapCalcOverlay.Routes.Clear()
            CalcDistPoints = Nothing
            CalcDistRoute = Nothing
            tmpStart = Nothing
            PauseIndex = Nothing
            ArrPIndex = 0
            TTotalPauza = 0
            PointsIndex = 0
            Dim Frm As New frmMacheteCT
            Dim StrmRdr As New StreamReader(CTFilePath)
            Dim Rand As String
            ' Only section headers are collected here; the point lines under them are not read.
            Do
                Rand = StrmRdr.ReadLine
                If Rand Is Nothing Then Exit Do
                If Rand.StartsWith("[") Then
                    Frm.cmbTitluMacheta.Items.Add(Rand)
                End If
            Loop While Rand IsNot Nothing
            StrmRdr.Close()
            If Frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim i As Byte = CByte(Frm.txtMachetePuncte.Lines.Length - 1)
                For MLL As Byte = 0 To i
                    Dim linie = Frm.txtMachetePuncte.Lines(MLL)
                    If Not String.IsNullOrEmpty(linie) Then
                        ' Lines starting with # are comments and are skipped, as are empty lines.
                        If linie.StartsWith("#") Then Continue For
                        Dim coloana = linie.Split(";"c)
                        ' While no point has been placed yet, the line becomes the start: a red
                        ' stop marker P0, with no routing.
                        If PointsIndex = 0 Then
                            'prima linie
                            ArrPIndex = 0
                            TTotalPauza = 0
                            PointsIndex = 0
                            tmpStart.Lat = Double.Parse(coloana(0), CultureInfo.InvariantCulture)
                            tmpStart.Lng = Double.Parse(coloana(1), CultureInfo.InvariantCulture)
                            CalcDistMaker = New GMarkerGoogle(tmpStart, GMarkerGoogleType.red_big_stop)
                            CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Plecare"
                            CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                            CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            PointsIndex += 1
                            Continue For
                        End If
                        Dim tempP As PointLatLng
                        tempP.Lat = Double.Parse(coloana(0), CultureInfo.InvariantCulture)
                        tempP.Lng = Double.Parse(coloana(1), CultureInfo.InvariantCulture)
                        'begin path stuff
                        Dim tempcalculated As MapRoute = If(TryCast(MainMap.MapProvider, RoutingProvider), GMapProviders.HereMap).GetRoute(tmpStart, tempP, False, IIf(TipVehiculCalculTraseu = VehicleType.Camion, True, False), CInt(MainMap.Zoom))
                        Dim tool As String = Nothing
                        ' When no route comes back, the point gets no marker and tmpStart stays
                        ' where it is. The next line is then routed from the last reached point,
                        ' and the P numbers stay consecutive.
                        If tempcalculated IsNot Nothing Then
                            If CalcDistRoute Is Nothing Then
                                CalcDistRoute = New GMapRoute("RouteData")
                                CalcDistRoute.IsHitTestVisible = True
                                MapCalcOverlay.Routes.Add(CalcDistRoute)
                                ' On the first leg the start is added to the path only if the
                                ' routed line begins more than 0.007 km from it. The route is then
                                ' drawn from the exact start without a near-duplicate point.
                                If MainMap.MapProvider.Projection.GetDistance(tempcalculated.Points(0), tmpStart) > 0.007 Then
                                    CalcDistRoute.Points.Add(tmpStart)
                                End If
                            End If
                            CalcDistRoute.IsHitTestVisible = False
                            ' In the same way, the leg is closed at the exact target when the
                            ' router stops more than 0.007 km short. This makes the last route
                            ' point the target, which the pause index below relies on.
                            If MainMap.MapProvider.Projection.GetDistance(tempcalculated.Points(tempcalculated.Points.Count - 1), tempP) > 0.007 Then
                                tempcalculated.Points.Add(tempP)
                            End If
                            CalcDistRoute.Points.AddRange(tempcalculated.Points)
                            ' D is this leg's routed distance and T is the route's distance so
                            ' far. For example, legs of 4.2 and 3.1 km show D: 3.100 km and T:
                            ' about 7.300 km on the second marker.
                            tool = "D: " & tempcalculated.Distance.ToString("F3") & " km" & vbNewLine & "T: " & CalcDistRoute.Distance.ToString("F3") & " km"
                            tempcalculated.Points.Add(tempP)
                        End If
                        ' The third column is the pause in whole minutes, from 0 to 255; a pause
                        ' only counts when the leg was routed. A line with fewer than three
                        ' columns, or a value outside that range, throws, and the Catch reports it
                        ' through SendError.
                        TimeToAdd = Byte.Parse(coloana(2))
                        If TimeToAdd > 0 AndAlso tempcalculated IsNot Nothing Then
                            'add pause
                            CalcDistMaker = New GMarkerGoogle(tempP, GMarkerGoogleType.yellow_big_pause)
                            CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Pauza " & TimeToAdd & " min" & vbNewLine & tool
                            ' The marker keeps its pause in Tag, which tsmiCreareTraseu_Click
                            ' writes back as the third column of the saved point.
                            CalcDistMaker.Tag = TimeToAdd
                            CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                            ' PauseIndex grows by one entry per pause and stores the index of this
                            ' point in CalcDistRoute.Points, the last point just added. This lets
                            ' tsmiCreareTraseu_Click stop the clock at that exact route point, and
                            ' TTotalPauza sums the minutes for the timing there.
                            ReDim Preserve PauseIndex(ArrPIndex)
                            PauseIndex(ArrPIndex).Index = CUInt(CalcDistRoute.Points.Count - 1)
                            PauseIndex(ArrPIndex).Pause = TimeToAdd
                            TTotalPauza += TimeToAdd
                            ArrPIndex += 1
                        Else
                            CalcDistMaker = New GMarkerGoogle(tempP, GMarkerGoogleType.green_big_go)
                            CalcDistMaker.ToolTipText = "P" & PointsIndex & vbNewLine & tool
                            CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                        End If
                        If tempcalculated IsNot Nothing Then
                            CalcDistRoute.Stroke = New Pen(CreateRouteColour, CalcDistRouteWidth)
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                            CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            ' tmpStart moves on only after a successful leg, so that it becomes
                            ' the origin of the next leg.
                            tmpStart = tempP
                            PointsIndex += 1
                        End If
                    End If
                Next
                MainMap.ZoomAndCenterRoute(CalcDistRoute)
                ' The record window defaults to one hour from CTLastDate, with the seconds cut
                ' off.
                Dim tmpDate = ResetSec(CTLastDate)
                TimeToAdd = 1
                CTDataStart = tmpDate
                CTDataStop = ResetSec(CTLastDate.AddHours(1))
                ' The caption starting with Iesire, together with bolCTPuncte = True, puts the
                ' form in points mode, in which tsmiCreareTraseu_Click saves and ends. The other
                ' map tools stay hidden until then.
                tsmiCreareTraseu.Text = "Iesire Creare Traseu"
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
                bolCTPuncte = True
                UpdateStatusBar()
            End If
            Frm.Dispose()
        Catch ex As Exception
            SendError("tsmiCTPuncteMachete_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the route last saved by tsmiCreareTraseu_Click to TempCT.ini, in file order, with
    ''' the same leg-by-leg routing and marker rules as the template loader. Without the file it
    ''' returns silently.
    ''' </summary>
    Private Sub tsmiCTTraseuAnterior_Click(sender As Object, e As EventArgs) Handles tsmiCTTraseuAnterior.Click
        Try
            Dim CTFilePath = GetFolderPath(SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\TempCT.ini"
            If Not File.Exists(CTFilePath) Then Exit Sub
            MapCalcOverlay.Markers.Clear()
            MapCalcOverlay.Routes.Clear()
            CalcDistPoints = Nothing
            CalcDistRoute = Nothing
            tmpStart = Nothing
            PauseIndex = Nothing
            ArrPIndex = 0
            TTotalPauza = 0
            PointsIndex = 0
            ' curLine counts every line read, blank or # lines included, so the start is taken
            ' from the file's first line. TempCT.ini is written from the overlay markers, the
            ' first of which is the start marker.
            Dim curLine As Byte = CByte(0)
            Using StrmRdr As New StreamReader(CTFilePath)
            Dim Rand As String
            Do
                Rand = StrmRdr.ReadLine
                ' ReadLine returns Nothing at the end of the file; that last pass adds nothing,
                ' and the Until test then ends the loop.
                If Not String.IsNullOrEmpty(Rand) AndAlso Not Rand.StartsWith("#") Then
                    Dim coloana = Rand.Split(";"c)
                    If curLine = 0 Then
                        'prima linie
                        ArrPIndex = 0
                        TTotalPauza = 0
                        PointsIndex = 0
                        tmpStart.Lat = Double.Parse(coloana(0), CultureInfo.InvariantCulture)
                        tmpStart.Lng = Double.Parse(coloana(1), CultureInfo.InvariantCulture)
                        CalcDistMaker = New GMarkerGoogle(tmpStart, GMarkerGoogleType.red_big_stop)
                        CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Plecare"
                        CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                        CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                        CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                        MapCalcOverlay.Markers.Add(CalcDistMaker)
                        PointsIndex += 1
                    Else
                        Dim tempP As PointLatLng
                        tempP.Lat = Double.Parse(coloana(0), CultureInfo.InvariantCulture)
                        tempP.Lng = Double.Parse(coloana(1), CultureInfo.InvariantCulture)
                        'begin path stuff
                        Dim tempcalculated As MapRoute = If(TryCast(MainMap.MapProvider, RoutingProvider), GMapProviders.HereMap).GetRoute(tmpStart, tempP, False, IIf(TipVehiculCalculTraseu = VehicleType.Camion, True, False), CInt(MainMap.Zoom))
                        Dim tool As String = Nothing
                        If tempcalculated IsNot Nothing Then
                            If CalcDistRoute Is Nothing Then
                                CalcDistRoute = New GMapRoute("RouteData")
                                CalcDistRoute.IsHitTestVisible = True
                                MapCalcOverlay.Routes.Add(CalcDistRoute)
                                If MainMap.MapProvider.Projection.GetDistance(tempcalculated.Points(0), tmpStart) > 0.007 Then
                                    CalcDistRoute.Points.Add(tmpStart)
                                End If
                            End If
                            CalcDistRoute.IsHitTestVisible = False
                            If MainMap.MapProvider.Projection.GetDistance(tempcalculated.Points(tempcalculated.Points.Count - 1), tempP) > 0.007 Then
                                tempcalculated.Points.Add(tempP)
                            End If
                            CalcDistRoute.Points.AddRange(tempcalculated.Points)
                            tool = "D: " & tempcalculated.Distance.ToString("F3") & " km" & vbNewLine & "T: " & CalcDistRoute.Distance.ToString("F3") & " km"
                            tempcalculated.Points.Add(tempP)
                        End If
                        TimeToAdd = Byte.Parse(coloana(2))
                        If TimeToAdd > 0 AndAlso tempcalculated IsNot Nothing Then
                            'add pause
                            CalcDistMaker = New GMarkerGoogle(tempP, GMarkerGoogleType.yellow_big_pause)
                            CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Pauza " & TimeToAdd & " min" & vbNewLine & tool
                            CalcDistMaker.Tag = TimeToAdd
                            CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                            ReDim Preserve PauseIndex(ArrPIndex)
                            PauseIndex(ArrPIndex).Index = CUInt(CalcDistRoute.Points.Count - 1)
                            PauseIndex(ArrPIndex).Pause = TimeToAdd
                            TTotalPauza += TimeToAdd
                            ArrPIndex += 1
                        Else
                            CalcDistMaker = New GMarkerGoogle(tempP, GMarkerGoogleType.green_big_go)
                            CalcDistMaker.ToolTipText = "P" & PointsIndex & vbNewLine & tool
                            CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                        End If
                        If tempcalculated IsNot Nothing Then
                            CalcDistRoute.Stroke = New Pen(CreateRouteColour, CalcDistRouteWidth)
                            CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                            CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                            CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                            MapCalcOverlay.Markers.Add(CalcDistMaker)
                            tmpStart = tempP
                            PointsIndex += 1
                        End If
                    End If
                End If
                curLine += 1
            Loop Until Rand Is Nothing
            StrmRdr.Close()
            End Using
            ' The end state matches the template loader's, including the one-hour window and
            ' points mode.
            MainMap.ZoomAndCenterRoute(CalcDistRoute)
            Dim tmpDate = ResetSec(CTLastDate)
            TimeToAdd = 1
            CTDataStart = tmpDate
            CTDataStop = ResetSec(CTLastDate.AddHours(1))
            tsmiCreareTraseu.Text = "Iesire Creare Traseu"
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
            bolCTPuncte = True
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiCTTraseuAnterior_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads TempCT.ini backwards: the file's last point becomes the start, and the route runs
    ''' towards the first point. All kept lines are buffered in arrR first, because StreamReader
    ''' only reads forwards.
    ''' </summary>
    Private Sub tsmiCTTraseuAnteriorInv_Click(sender As Object, e As EventArgs) Handles tsmiCTTraseuAnteriorInv.Click
        Try
            Dim CTFilePath = GetFolderPath(SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\TempCT.ini"
            If Not File.Exists(CTFilePath) Then Exit Sub
            MapCalcOverlay.Markers.Clear()
            MapCalcOverlay.Routes.Clear()
            CalcDistPoints = Nothing
            CalcDistRoute = Nothing
            tmpStart = Nothing
            PauseIndex = Nothing
            ArrPIndex = 0
            TTotalPauza = 0
            PointsIndex = 0
            Dim curLine As Byte = CByte(0)
            Dim StrmRdr As New StreamReader(CTFilePath)
            Dim Rand As String
            Dim arrR() As String,
                arrI As Integer = 0
            Do
                Rand = StrmRdr.ReadLine
                If Not String.IsNullOrEmpty(Rand) Then
                    ' Comment and blank lines are dropped before buffering, so arrR holds only
                    ' points and arrI is their count.
                    If Rand.StartsWith("#") Then Continue Do
                    ReDim Preserve arrR(arrI)
                    arrR(arrI) = Rand
                    arrI += 1
                End If
            Loop Until Rand Is Nothing
            StrmRdr.Close()
            ' An empty or all-comment file leaves arrR as Nothing, and the handler ends with the
            ' overlay already cleared.
            If arrR Is Nothing Then Exit Sub
            ' Each pause stays on its own point. For example, lines A;B;C become the legs C→B and
            ' B→A, and a pause saved on B is still made at B.
            For i As Integer = arrI - 1 To 0 Step -1
                Dim coloana = arrR(i).Split(";"c)
                ' Here curLine counts processed points only, so the first one taken, which is the
                ' file's last, becomes the start.
                If curLine = 0 Then
                    'prima linie
                    ArrPIndex = 0
                    TTotalPauza = 0
                    PointsIndex = 0
                    tmpStart.Lat = Double.Parse(coloana(0), CultureInfo.InvariantCulture)
                    tmpStart.Lng = Double.Parse(coloana(1), CultureInfo.InvariantCulture)
                    CalcDistMaker = New GMarkerGoogle(tmpStart, GMarkerGoogleType.red_big_stop)
                    CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Plecare"
                    CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                    CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                    CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                    CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                    MapCalcOverlay.Markers.Add(CalcDistMaker)
                    PointsIndex += 1
                Else
                    Dim tempP As PointLatLng
                    tempP.Lat = Double.Parse(coloana(0), CultureInfo.InvariantCulture)
                    tempP.Lng = Double.Parse(coloana(1), CultureInfo.InvariantCulture)
                    'begin path stuff
                    Dim tempcalculated As MapRoute = If(TryCast(MainMap.MapProvider, RoutingProvider), GMapProviders.HereMap).GetRoute(tmpStart, tempP, False, IIf(TipVehiculCalculTraseu = VehicleType.Camion, True, False), CInt(MainMap.Zoom))
                    Dim tool As String = Nothing
                    If tempcalculated IsNot Nothing Then
                        If CalcDistRoute Is Nothing Then
                            CalcDistRoute = New GMapRoute("RouteData")
                            CalcDistRoute.IsHitTestVisible = True
                            MapCalcOverlay.Routes.Add(CalcDistRoute)
                            If MainMap.MapProvider.Projection.GetDistance(tempcalculated.Points(0), tmpStart) > 0.007 Then
                                CalcDistRoute.Points.Add(tmpStart)
                            End If
                        End If
                        CalcDistRoute.IsHitTestVisible = False
                        If MainMap.MapProvider.Projection.GetDistance(tempcalculated.Points(tempcalculated.Points.Count - 1), tempP) > 0.007 Then
                            tempcalculated.Points.Add(tempP)
                        End If
                        CalcDistRoute.Points.AddRange(tempcalculated.Points)
                        tool = "D: " & tempcalculated.Distance.ToString("F3") & " km" & vbNewLine & "T: " & CalcDistRoute.Distance.ToString("F3") & " km"
                        tempcalculated.Points.Add(tempP)
                    End If
                    TimeToAdd = Byte.Parse(coloana(2))
                    If TimeToAdd > 0 AndAlso tempcalculated IsNot Nothing Then
                        'add pause
                        CalcDistMaker = New GMarkerGoogle(tempP, GMarkerGoogleType.yellow_big_pause)
                        CalcDistMaker.ToolTipText = "P" & PointsIndex & "-Pauza " & TimeToAdd & " min" & vbNewLine & tool
                        CalcDistMaker.Tag = TimeToAdd
                        CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                        ReDim Preserve PauseIndex(ArrPIndex)
                        PauseIndex(ArrPIndex).Index = CUInt(CalcDistRoute.Points.Count - 1)
                        PauseIndex(ArrPIndex).Pause = TimeToAdd
                        TTotalPauza += TimeToAdd
                        ArrPIndex += 1
                    Else
                        CalcDistMaker = New GMarkerGoogle(tempP, GMarkerGoogleType.green_big_go)
                        CalcDistMaker.ToolTipText = "P" & PointsIndex & vbNewLine & tool
                        CalcDistMaker.ToolTip.Offset = New Point(20, -50)
                    End If
                    If tempcalculated IsNot Nothing Then
                        CalcDistRoute.Stroke = New Pen(CreateRouteColour, CalcDistRouteWidth)
                        CalcDistMaker.ToolTipMode = MarkerTooltipMode.Always
                        CalcDistMaker.ToolTip.TextPadding = New Size(5, 5)
                        CalcDistMaker.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        MapCalcOverlay.Markers.Add(CalcDistMaker)
                        tmpStart = tempP
                        PointsIndex += 1
                    End If
                End If
                curLine += 1
            Next
            MainMap.ZoomAndCenterRoute(CalcDistRoute)
            Dim tmpDate = ResetSec(CTLastDate)
            TimeToAdd = 1
            CTDataStart = tmpDate
            CTDataStop = ResetSec(CTLastDate.AddHours(1))
            tsmiCreareTraseu.Text = "Iesire Creare Traseu"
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
            bolCTPuncte = True
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiCTTraseuAnteriorInv_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' While the caption reads "Iesire ...", ends route, template or working-time creation. The
    ''' records go to frmSQLCommnads to be checked and sent; the points of a route go to TempCT.ini,
    ''' those of a template to MacheteCT.ini under its [title]. Then the map menu is restored.
    ''' </summary>
    Private Sub tsmiCreareTraseu_Click(sender As Object, e As EventArgs) Handles tsmiCreareTraseu.Click
        ' In any other caption state the click is ignored; in this mode the menu item serves as
        ' the exit.
        If Not tsmiCreareTraseu.Text.StartsWith("Iesire") Then Exit Sub
        Try
            Dim AD As String = GetFolderPath(SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\"
            Dim Puncte As New List(Of String)
            ' Markers are saved in overlay order as lat;lng;pause, the format the loaders read
            ' back. CInt of an empty Tag gives 0, so only pause markers carry minutes.
            For Each m As GMapMarker In MapCalcOverlay.Markers
                Puncte.Add(m.Position.Lat.ToString(CultureInfo.InvariantCulture) & ";" & m.Position.Lng.ToString(CultureInfo.InvariantCulture) & ";" & CInt(m.Tag))
            Next
            Dim sb As New System.Text.StringBuilder
            If bolCTClicks Then
                ' The last record was written one step before CTData.
                sb = sbCreareTraseu.Replace("'aici'", "'" & CTData.AddMinutes(-TimeToAdd).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "'")
            ElseIf bolCTCreareMacheta Then
                Using Titlu As New frmInputBox("Introduceti titlul machetei", "Macheta Traseu", Nothing)
                    ' A template needs a start and at least one more point. It is appended under a
                    ' new [title] header, so earlier templates are kept and the template loader
                    ' lists each header.
                    If Puncte.Count > 1 AndAlso Titlu.ShowDialog(Me) = DialogResult.OK Then File.AppendAllLines(AD & "MacheteCT.ini", {"[" & Titlu.txtInputText.Text & "]"}.Concat(Puncte))
                End Using
            ElseIf bolCTPuncte AndAlso CalcDistRoute IsNot Nothing Then
                ' TempCT.ini is overwritten, so only the latest route can be reloaded.
                File.WriteAllLines(AD & "TempCT.ini", Puncte)
                ' The terminal comes from the combo of whichever panel is expanded: the route
                ' panel first, then reports, otherwise the third panel's.
                CTTerm = MyTerminalsList.Item(If(pnlRoute.Expand, cmbTTerminals, If(pnlReports.Expand, cmbRTerminals, cmbTHTerminals)).SelectedItem.ToString())
                sb.AppendLine("#Traseu " & CTTerm.Name)
                ' The existing records in the window are deleted first so that the generated ones
                ' replace them. Both bounds are inclusive and in UTC, as in CTRow.
                sb.AppendLine("DELETE FROM terminal_" & CTTerm.Id & "_data WHERE `date` >= '" & CTDataStart.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <= '" & CTDataStop.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "';")
                ' The window less the pauses is the driving time, shared out by distance. A record
                ' is kept every 30 s, at each pause (engine off, then on) and at the end (off).
                Dim MinPerKm As Double = ((CTDataStop - CTDataStart).TotalMinutes - TTotalPauza) / CalcDistRoute.Distance
                Dim t As Date = CTDataStart, tRec As Date = CTDataStart
                Dim Dist As Double = 0
                Dim pts As List(Of PointLatLng) = CalcDistRoute.Points
                ' t is the simulated time at point i, tRec is the time of the last record written,
                ' and Dist is the km covered since that record.
                For i As Integer = 0 To pts.Count - 1
                    If i > 0 Then
                        Dim d As Double = MainMap.MapProvider.Projection.GetDistance(pts(i - 1), pts(i))
                        ' A 0.1 km step at 2 min/km moves t on by 0.2 min, or 12 s, so about three
                        ' such steps pass before the 30 s rule writes a record.
                        Dist += d : t = t.AddMinutes(d * MinPerKm)
                    End If
                    Dim Pauza As Single = 0
                    If PauseIndex IsNot Nothing Then
                        ' All PauseIndex entries that point at this route index are summed, so two
                        ' pauses saved on the same point add up.
                        For Each P As CTPause In PauseIndex
                            If P.Index = i Then Pauza += P.Pause
                        Next
                    End If
                    If i = 0 OrElse i = pts.Count - 1 OrElse Pauza > 0 OrElse (t - tRec).TotalSeconds >= 30 Then
                        ' Speed is the km since the last record over the time taken, in km/h: 0.5
                        ' km in 0.5 min gives 60. At the first point t equals tRec, so the speed
                        ' is 0. Dist is written in metres, and the bearing runs from the previous
                        ' point.
                        sb.AppendLine(CTRow(t, pts(i), If(t > tRec, CInt(Dist * 60 / (t - tRec).TotalMinutes), 0), CInt(Dist * 1000), Bearing(pts(Math.Max(i - 1, 0)), pts(i)), True))
                        Dist = 0 : tRec = t
                    End If
                    If Pauza > 0 OrElse i = pts.Count - 1 Then
                        ' A stop is written as engine off one second after arrival; then the clock
                        ' jumps by the pause and the engine comes back on at the same spot. At the
                        ' last point only the off record is written. tRec moves as well, so the
                        ' next speed leaves the stop out.
                        sb.AppendLine(CTRow(t.AddSeconds(1), pts(i), 0, 0, 0, False))
                        t = t.AddMinutes(Pauza) : tRec = t
                        If i < pts.Count - 1 Then sb.AppendLine(CTRow(t, pts(i), 0, 0, 0, True))
                    End If
                Next
            ElseIf bolCTTimpF AndAlso Not tmpStart.IsEmpty Then
                ' frmCurse collects the working intervals: engine on at each start, off at each end.
                CTTerm = MyTerminalsList.Item(If(pnlRoute.Expand, cmbTTerminals, If(pnlReports.Expand, cmbRTerminals, cmbTHTerminals)).SelectedItem.ToString())
                Using Curse As New frmCurse
                    If Curse.ShowDialog(Me) = DialogResult.OK Then
                        sb.AppendLine("#Timp functionare " & CTTerm.Name)
                        ' Column 1 of each table row is read as the start time and column 2 as the
                        ' end. Both records use the position of the marker at tempMarkerIndex.
                        For i As Integer = 0 To Curse.tlpTabel.RowCount - 1
                            sb.AppendLine(CTRow(CType(Curse.tlpTabel.GetControlFromPosition(1, i), DateTimePicker).Value, MapCalcOverlay.Markers(tempMarkerIndex).Position, 0, 0, 0, True))
                            sb.AppendLine(CTRow(CType(Curse.tlpTabel.GetControlFromPosition(2, i), DateTimePicker).Value, MapCalcOverlay.Markers(tempMarkerIndex).Position, 0, 0, 0, False))
                        Next
                    End If
                End Using
            End If
            ' Only a branch that produced SQL opens frmSQLCommnads, so saving a template, or a
            ' route with no routed leg, shows nothing.
            If sb.Length > 0 Then
                Dim frmSql As New frmSQLCommnads
                frmSql.txtSQLCmd.Text = sb.ToString
                frmSql.Show()
            End If
        Catch ex As Exception
            SendError("tsmiCreareTraseu_Click", ex)
        End Try
        ' The reset runs after the Try, so even a failed save leaves every creation mode off and
        ' the map cleared.
        bolCTPuncte = False : bolCTClicks = False : bolCTTimpF = False : bolCTCreareMacheta = False : bolSuspendCalcDist = False
        tsmiCreareTraseu.Text = "Creare Traseu"
        tsmiCTPuncte.Visible = True : tsmiCTClicks.Visible = True : tsmiCTTimpF.Visible = True
        ' In this single-line If, both statements after Then depend on the test, so Dispose is
        ' never called on Nothing.
        If Not lblMapDist Is Nothing Then lblMapDist.Dispose() : lblMapDist = Nothing
        tmpStart = Nothing
        MapCalcOverlay.Routes.Clear() : MapCalcOverlay.Markers.Clear()
        CalcDistPoints = Nothing : CalcDistRoute = Nothing : CalcDistMaker = Nothing
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' One record of CTTerm at time t, with the engine on (moving) or off, in the layout the
    ''' click-by-click route writes (frmMain.MapMouseClick.vb).
    ''' </summary>
    Private Function CTRow(ByVal t As Date, ByVal p As PointLatLng, ByVal Speed As Integer, ByVal Dist As Integer, ByVal Bear As Integer, ByVal Motor As Boolean) As String
        ' The motor flag goes into the io string as 1 or 0 and also picks one of two fixed values.
        ' The io ids used depend on whether CTTerm is of type FM, while the last two pairs are the
        ' same for both. CTTerm must be set before the call, as both callers do.
        Dim m As Integer = If(Motor, 1, 0)
        Dim sio As String = If(CTTerm.Tip = TerminalsType.FM, "1:" & m & ";66:" & If(Motor, 28000, 13000) & ";199:" & Dist & ";240:" & m,
                                "5:" & m & ";29:" & If(Motor, 28000, 13000) & ";77:" & Dist & ";173:" & m) & ";258:" & Bear & ";259:9"
        ' REPLACE INTO overwrites a record already stored under the same key. The time is written
        ' in UTC, and longitude comes before latitude, both with six decimals and a dot as the
        ' separator.
        Return "REPLACE INTO terminal_" & CTTerm.Id & "_data (`date`,lon,lat,speed,io) VALUES ('" & t.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "'," &
            p.Lng.ToString("F6", CultureInfo.InvariantCulture) & "," & p.Lat.ToString("F6", CultureInfo.InvariantCulture) & "," & Speed & ",'" & sio & "');"
    End Function

End Class
