' Drives the reports panel of the main form and turns coordinates into readable locations for
' report rows. The date pickers keep the end date within the allowed report interval. The
' selection handlers chain together: picking a group rebuilds the terminal list and re-selects a
' terminal, which raises the terminal handler, and that reruns the report-type handler. The
' report-type handler refills the category combo and shows only the options that suit that report
' type and terminal. AdressForReport checks a one-entry cache, then POI circles and polygons,
' optionally kilometre markers, then the geocoder, and finally falls back to raw coordinates.
Imports System.Data.SqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports GMap.NET.WindowsForms.Markers
Imports FunctionEvaluation.CustomFunctions
Imports System.Math
Imports System.Security.Cryptography
Imports GPS_Fleet_Monitor.DateTimeInterval
Imports GPS_Fleet_Monitor.DBConnection
Imports GPS_Fleet_Monitor.StaticProcedures
Imports GPS_Fleet_Monitor.HTMLTemplates
Imports GPS_Fleet_Monitor.Zones
Imports GPS_Fleet_Monitor.FuelNS

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Report"
    ''' <summary>
    ''' Snaps the chosen end date after the picker closes. A past day with a time part is cut to
    ''' midnight, so 12 May 14:30 becomes 12 May 00:00. Picking today moves the value to MaxDate,
    ''' the cap that dtpRDateTo_GotFocus computes, so a report for today runs up to that cap.
    ''' </summary>
    Private Sub dtpRDateTo_CloseUp(sender As System.Object, e As System.EventArgs) Handles dtpRDateTo.CloseUp
        Try
            If dtpRDateTo.Value.Date < Now.Date Then
                If dtpRDateTo.Value.TimeOfDay <> TimeSpan.Zero Then
                    dtpRDateTo.Value = dtpRDateTo.Value.Date
                End If
            End If

            If dtpRDateTo.Value.Date = Now.Date Then
                dtpRDateTo.Value = dtpRDateTo.MaxDate
            End If
        Catch ex As Exception
            SendError("dtpRDateTo_CloseUp", ex)
        End Try

    End Sub

    ''' <summary>
    ''' MaxReportInterval holds a count followed by D (days) or M (months). With "10D" and a start
    ''' of 1 March, the cap is the earlier of 11 March 00:00 and ResetSec(Now). Any other text gives
    ''' a one-month cap.
    ''' </summary>
    Private Sub dtpRDateTo_GotFocus(sender As Object, e As System.EventArgs) Handles dtpRDateTo.GotFocus
        Try
            If MaxReportInterval.Contains("D") Then
                ' CByte limits the count to 0–255. A larger or non-numeric count throws, the
                ' exception goes to SendError, and MaxDate is left unchanged.
                Dim MaxInt As UInteger = CByte(MaxReportInterval.Replace("D", ""))
                ' The dates are converted to OLE automation values so Math.Min can pick the
                ' earlier one, then converted back.
                dtpRDateTo.MaxDate = Date.FromOADate(Math.Min(dtpRDateFrom.Value.AddDays(MaxInt).Date.ToOADate, ResetSec(Now).ToOADate))
            ElseIf MaxReportInterval.Contains("M") Then
                Dim MaxInt As UInteger = CByte(MaxReportInterval.Replace("M", ""))
                dtpRDateTo.MaxDate = Date.FromOADate(Math.Min(dtpRDateFrom.Value.AddMonths(CType(MaxInt, Integer)).Date.ToOADate, ResetSec(Now).ToOADate))
            Else
                dtpRDateTo.MaxDate = Date.FromOADate(Math.Min(dtpRDateFrom.Value.AddMonths(1).Date.ToOADate, ResetSec(Now).ToOADate))
            End If
        Catch ex As Exception
            SendError("dtpRDateTo_GotFocus", ex)
        End Try
    End Sub

    Private Sub cmbRTerminals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRTerminals.SelectedIndexChanged
        Try
            ' Report creation is allowed only when a terminal is chosen and the connection is up.
            If cmbRTerminals.SelectedIndex > -1 And IsConnected Then btnRMakeReport.Enabled = True Else btnRMakeReport.Enabled = False
            ' Reruns the report-type handler with Nothing arguments so the visible options follow
            ' the newly chosen terminal.
            cmbRReportType_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("cmbRTerminals_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub cmbRReportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRReportType.SelectedIndexChanged
        Try
            If cmbRReportType.SelectedIndex = -1 Then
                btnRMakeReport.Enabled = False
                Exit Sub
            End If
            If cmbRTerminals.SelectedIndex > -1 And IsConnected Then btnRMakeReport.Enabled = True Else btnRMakeReport.Enabled = False
            ' The item text must be a ReportType name, as ComboCompleteReportsTypes adds them. Any
            ' other text makes Parse throw, which lands in SendError.
            Dim RType As ReportType = CType([Enum].Parse(GetType(ReportType), CStr(cmbRReportType.SelectedItem)), ReportType)
            ' Hides every optional control first. The Select below then shows only the ones the
            ' chosen type needs.
            lblRIOElem.Visible = False
            lstRIOElem.Visible = False

            lblRLegendItems.Visible = False
            clbRLegendItems.Visible = False

            chkRGrupat.Visible = False
            chkRUseFMSLLS.Visible = False
            chkRUseFMSLLS.Checked = False
            chkRIgnoraStareMotor.Visible = False
            chkRApplyFunction.Visible = False
            chkRNormalizareFMS.Visible = False
            grbROrdRapAgr.Visible = False
            lblRPOICat.Visible = False
            cmbRPDICat.Visible = False
            btnRMakeReport.Text = "Creaza Raport"
            ' With no terminal chosen, the handler stops here and all options stay hidden.
            If cmbRTerminals.SelectedItem Is Nothing Then Exit Sub
            Dim Terminal As TerminalInfoCL = MyTerminalsList(cmbRTerminals.SelectedItem)
            chkRUseFMSLLS.Text = "Utilizeaza date"
            Dim CanUseFMS As Boolean = False
            ' The category combo is refilled before the Select, because the POI cases test its
            ' item count.
            ReportsCatComboComplete(Terminal, RType)

            ' Each case shows its own options. CanUseFMS records whether the terminal has any
            ' extra data source, and the checkbox caption grows with each source, for example
            ' "Utilizeaza date FMS LLS".
            Select Case RType
                Case ReportType.FAZ
                    If IsUsingFMS(Terminal) Then
                        chkRUseFMSLLS.Text += " FMS"
                        CanUseFMS = True
                    End If
                    If IsUsingLLS(Terminal) Then
                        chkRUseFMSLLS.Text += " LLS"
                        CanUseFMS = True
                    End If
                    If IsUsingANFL(Terminal) Then
                        chkRUseFMSLLS.Text += " ANFL"
                        CanUseFMS = True
                    End If
                    If IsUsingFuelCounter(Terminal) Then
                        chkRUseFMSLLS.Text += " CC"
                        CanUseFMS = True
                    End If
                Case ReportType.FoaieDeParcursTip1, ReportType.FoaieDeParcursTip2
                    chkRIgnoraStareMotor.Text = "Ignora opririle motor"
                    chkRIgnoraStareMotor.Checked = True
                    chkRIgnoraStareMotor.Visible = True
                    If IsUsingFMS(Terminal) Then
                        chkRUseFMSLLS.Text += " FMS"
                        CanUseFMS = True
                    End If
                Case ReportType.RaportAlimentari
                    ' CanUseFMS stays False here, so the checkbox is checked but stays hidden.
                    chkRUseFMSLLS.Checked = True
                Case ReportType.GraficElementeIO
                    lblRIOElem.Visible = True
                    lstRIOElem.Visible = True
                    lblRLegendItems.Visible = True
                    clbRLegendItems.Visible = True
                    chkRGrupat.Visible = True
                    btnRMakeReport.Text = "Creaza Grafic"
                    ' The checkbox is set from the terminal's sources without being shown, because
                    ' CanUseFMS is not set in this case.
                    chkRUseFMSLLS.Checked = IsUsingFMS(Terminal) Or IsUsingLLS(Terminal) Or IsUsingANFL(Terminal) Or IsUsingFuelCounter(Terminal)
                    PopulateReportIOList(Terminal)
                Case ReportType.RaportTimpFunctionare
                    lblRPOICat.Visible = True
                    cmbRPDICat.Visible = True
                    ' Restores the grouping choice that chkRGrupat_CheckedChanged last saved.
                    chkRGrupat.Checked = LastGrupat
                    chkRGrupat.Visible = True
                Case ReportType.GraficViteza
                    lblRLegendItems.Visible = True
                    clbRLegendItems.Visible = True
                    chkRGrupat.Visible = True
                    chkRGrupat.Checked = False
                    btnRMakeReport.Text = "Creaza Grafic"
                Case ReportType.DateBrute
                    chkRApplyFunction.Visible = True
                    chkRNormalizareFMS.Visible = True
                Case ReportType.RaportLucrari
                    Dim ConsumptionType As TipConsum = GetConsumptionType(Terminal)
                    Dim FunctionHourType As TipTimpFunctionare = GetFunctionHourType(Terminal)
                    ' The FMS source counts if either consumption or working hours come from FMS.
                    If ConsumptionType = TipConsum.FMS Or FunctionHourType = TipTimpFunctionare.FMS Then
                        chkRUseFMSLLS.Text += " FMS"
                        CanUseFMS = True
                    End If
                    If ConsumptionType = TipConsum.ANFL Then
                        chkRUseFMSLLS.Text += " ANFL"
                        CanUseFMS = True
                    End If
                    If ConsumptionType = TipConsum.FuelCounter Then
                        chkRUseFMSLLS.Text += " CC"
                        CanUseFMS = True
                    End If
                    ' "<Toate>" is preselected only when the list has more than one entry.
                    If cmbRPDICat.Items.Count > 1 Then cmbRPDICat.SelectedItem = "<Toate>"
                    lblRPOICat.Visible = True
                    cmbRPDICat.Visible = True
                    ' rbtROPdi is shared between reports, so its caption is reset per type: "PDI"
                    ' here and "Angajat" for CondicaPrezenta.
                    rbtROPdi.Text = "PDI"
                    grbROrdRapAgr.Visible = True
                Case ReportType.RaportVizitePDI
                    If cmbRPDICat.Items.Count > 1 Then cmbRPDICat.SelectedItem = "<Toate>"
                    lblRPOICat.Visible = True
                    cmbRPDICat.Visible = True
                Case ReportType.CondicaPrezenta
                    grbROrdRapAgr.Visible = True
                    rbtROPdi.Text = "Angajat"
                Case ReportType.RaportDrumuri
                    ' chkRIgnoraStareMotor is reused as the one-day-per-page option here, so its
                    ' meaning depends on the report type.
                    chkRIgnoraStareMotor.Text = "Printare zi pe o pagina"
                    chkRIgnoraStareMotor.Checked = Print1Day1Page
                    chkRIgnoraStareMotor.Visible = True
                Case ReportType.RaportFunctionareDN
                    chkRIgnoraStareMotor.Text = "Printare zi pe o pagina"
                    chkRIgnoraStareMotor.Checked = Print1Day1Page
                    chkRIgnoraStareMotor.Visible = True
                    ' When this assignment changes the value, it raises chkRGrupat_CheckedChanged.
                    ' That handler also unchecks chkRIgnoraStareMotor for this report type.
                    chkRGrupat.Checked = LastGrupat
                    chkRGrupat.Visible = True
            End Select
            ' The data-source checkbox is shown and checked only when at least one source was
            ' found in the cases above.
            If CanUseFMS Then
                chkRUseFMSLLS.Visible = True
                chkRUseFMSLLS.Checked = True
            End If
        Catch ex As Exception
            SendError("cmbRReportType_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub btnRSaveAsImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRSaveAsImage.Click
        Try
            Dim SFD As New SaveFileDialog
            SFD.Filter = "PNG (*.png)|*.png"
            SFD.FileName = "GPS VM Image"
            ' The image is disposed by Using once it is saved. The dialog opens only if the map
            ' produced an image.
            Using ObjImage As Image = MainMap.ToImage
                If ObjImage IsNot Nothing Then
                    If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ObjImage.Save(SFD.FileName)
                        MessageBox.Show("Imaginea a fost salvata in : " & SFD.FileName, "Salvare Imagine", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End Using
        Catch ex As Exception
            ' A save failure is reported to the user instead of going to SendError.
            MessageBox.Show("Imaginea nu a fost salvata: " & ex.Message, "Eroare Salvare", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub cmbRShowGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRShowGroup.SelectedIndexChanged
        Try
            ' Remembers the selected terminal by Id before the list is rebuilt. TerminalId stays 0
            ' when nothing is selected.
            Dim TerminalId As UInteger
            If cmbRTerminals.SelectedIndex >= 0 Then TerminalId = MyTerminalsList(cmbRTerminals.SelectedItem.ToString).Id
            cmbRTerminals.Items.Clear()
            For Each Terminal As TerminalInfoCL In MyTerminalsList
                ' "<Toate>" lists every terminal. Otherwise only terminals in the chosen group are
                ' listed.
                If Terminal.Group = cmbRShowGroup.SelectedItem Or cmbRShowGroup.SelectedItem = "<Toate>" Then cmbRTerminals.Items.Add(Terminal.Name)
            Next
            ' IndexOf returns -1 when the old terminal is not in the new group, and Math.Max turns
            ' that into the first entry. If the list is empty, setting index 0 throws and goes to
            ' SendError.
            Dim i As Integer = Math.Max(cmbRTerminals.Items.IndexOf(MyTerminalsList(TerminalId).Name), 0)
            ' Setting the index raises cmbRTerminals_SelectedIndexChanged, which refreshes the
            ' button and the report options.
            cmbRTerminals.SelectedIndex = i
        Catch ex As Exception
            SendError("cmbRShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub chkRGrupat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRGrupat.CheckedChanged
        ' Only RaportFunctionareDN saves the grouping choice. Changing the grouping there also
        ' clears the print-one-day-per-page option.
        If cmbRReportType.Text = ReportType.RaportFunctionareDN.ToString Then
            LastGrupat = chkRGrupat.Checked
            chkRIgnoraStareMotor.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Refills cmbRPDICat for the report type: the POI categories (as cmbAPCategorii holds them)
    ''' for RaportVizitePDI and RaportLucrari, the terminal's IO element names for
    ''' RaportTimpFunctionare. "<Implicit>" has no IO id, so CreateReport gives 0 for it and the
    ''' engine-run element of the terminal is used.
    ''' </summary>
    Private Sub ReportsCatComboComplete(ByVal Terminal As TerminalInfoCL, ByVal RType As ReportType)
        Try
            Select Case RType
                Case ReportType.RaportVizitePDI, ReportType.RaportLucrari
                    cmbRPDICat.Items.Clear()
                    ' Copies the POI categories item by item. No selection is made here; the
                    ' report-type handler picks "<Toate>".
                    For Each Item In cmbAPCategorii.Items
                        cmbRPDICat.Items.Add(Item)
                    Next
                Case ReportType.RaportTimpFunctionare
                    cmbRPDICat.Items.Clear()
                    cmbRPDICat.Items.Add("<Implicit>")
                    ' Without ExtraSave elements the combo holds only "<Implicit>", which index 0
                    ' then selects.
                    If Terminal.ExtraSave IsNot Nothing Then
                        For Each IOId As UInt16 In Terminal.ExtraSave
                            cmbRPDICat.Items.Add(GetIOElemName(IOId, Terminal))
                        Next
                    End If
                    cmbRPDICat.SelectedIndex = 0
            End Select
        Catch ex As Exception
            SendError("ReportsCatComboComplete", ex)
        End Try
    End Sub

    Public Sub PopulateReportIOList(ByVal Terminal As TerminalInfoCL)
        Try
            ' The list follows the order of Terminal.ExtraSave, and the first element is
            ' preselected when there is one.
            lstRIOElem.Items.Clear()
            If Terminal.ExtraSave IsNot Nothing Then
                For Each IOId As UInt16 In Terminal.ExtraSave
                    lstRIOElem.Items.Add(GetIOElemName(IOId, Terminal))
                Next
            End If
            If lstRIOElem.Items.Count > 0 Then lstRIOElem.SelectedIndex = 0
        Catch ex As Exception
            SendError("PopulateReportIOList", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called with False while a report runs. The make-report button then reads "Intrerupe", so the
    ''' same button stops the run, and the report and track controls are locked.
    ''' </summary>
    Private Sub ReportUI(ByVal Enable As Boolean)
        Try
            If Enable Then
                btnRMakeReport.Text = "Creaza Raport"
            Else
                btnRMakeReport.Text = "Intrerupe"
            End If
            dtpRDateFrom.Enabled = Enable
            dtpRDateTo.Enabled = Enable
            cmbRReportType.Enabled = Enable
            lstRIOElem.Enabled = Enable
            cmbRTerminals.Enabled = Enable
            chkRUseFMSLLS.Enabled = Enable
            chkRIgnoraStareMotor.Enabled = Enable
            cmbRShowGroup.Enabled = Enable

            ' The minimum start dates are refreshed on every call, whether controls are being
            ' enabled or disabled.
            dtpTDateFrom.MinDate = MinDateForReport
            dtpRDateFrom.MinDate = MinDateForReport

            cmbTTerminals.Enabled = Enable
            dtpTDateFrom.Enabled = Enable
            dtpTDateTo.Enabled = Enable
            btnTLoadData.Enabled = Enable
            cmbTShowGroup.Enabled = Enable
            Refresh()
        Catch ex As Exception
            SendError("ReportUI", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Val is a bit mask. Bit 0 enables the route panel, and bit i above 0 adds the ReportType
    ''' whose value is i. For example, Val = 11 (binary 1011) enables the route panel and adds the
    ''' types with values 1 and 3.
    ''' </summary>
    Private Sub ComboCompleteReportsTypes(ByVal Val As UInt32)
        Try
            cmbRReportType.Items.Clear()
            pnlRoute.Enabled = False
            pnlReports.Enabled = False

            ' Any bit above bit 0 makes Val greater than 1, which enables the reports panel.
            If Val > 1 Then pnlReports.Enabled = True

            ' Bit positions map straight to enum values through GetName, so the bits only line up
            ' with the names when report types are numbered from 1 in bit order.
            For i As Integer = 0 To [Enum].GetValues(GetType(ReportType)).Length + 1
                If ((Val >> i) And CType(1, UInt32)) <> 0 Then
                    If i = (0) Then pnlRoute.Enabled = True Else cmbRReportType.Items.Add([Enum].GetName(GetType(ReportType), i))
                End If
            Next
            ' Selecting the first type raises cmbRReportType_SelectedIndexChanged, which sets up
            ' the options.
            If pnlReports.Enabled Then cmbRReportType.SelectedIndex = 0
        Catch ex As Exception
            SendError("ComboCompleteReportsTypes", ex)
        End Try
    End Sub

    Private Function AdressForReport(ByVal Point As PointLatLng, Optional ByVal PozKm As Boolean = False) As String
        Dim RetVal As String = Nothing
        Try
            ' A single-entry cache: consecutive rows at the same point reuse the last address with
            ' no lookup. The coordinate fallback below is never cached.
            If LastPointForAdr = Point Then
                RetVal = LastAdr
                Exit Try
            End If

            Dim Poi As String = GetPOIFromLngLon(Point)
            If Poi IsNot Nothing Then
                LastPointForAdr = Point
                LastAdr = Poi
                RetVal = Poi
                Exit Try
            End If

            ' Kilometre markers are tried only when the caller asks for them, and only after POIs.
            If PozKm Then
                Poi = GetPozKmFromLngLon(Point)
                If Poi IsNot Nothing Then
                    LastPointForAdr = Point
                    LastAdr = Poi
                    RetVal = Poi
                    Exit Try
                End If
            End If

            Poi = GetAdressFromLngLon(Point)
            If Poi IsNot Nothing Then
                LastPointForAdr = Point
                LastAdr = Poi
                RetVal = Poi
                Exit Try
            End If

            ' Last resort when no lookup matched. Coordinates are formatted to five decimals, for
            ' example "Lat:44.43250;Lon:26.10250", using the current culture's decimal separator.
            RetVal = "Lat:" & Point.Lat.ToString("F5") & ";Lon:" & Point.Lng.ToString("F5")

        Catch ex As Exception
            SendError("AdressForReport", ex)
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Returneaza o adresa (formatata)  din GPoint
    ''' </summary>
    ''' <returns>adresa</returns>
    Private Function GetAdressFromLngLon(ByVal Point As PointLatLng) As String
        Dim RetVal As String = Nothing
        Try
            ' GetPlaceMarkFromLngLon returns an empty Placemark instead of Nothing, so the
            ' empty-text check below is what rejects a failed lookup.
            Dim PM As Placemark? = GetPlaceMarkFromLngLon(Point)
            Dim TmpAdr As String = String.Empty
            If PM.HasValue Then
                ' Builds "street number, locality, area, country" from whichever parts are
                ' present.
                If Not String.IsNullOrEmpty(PM.Value.StreetAddress) Then TmpAdr &= PM.Value.StreetAddress & " "
                If Not String.IsNullOrEmpty(PM.Value.HouseNo) Then TmpAdr &= PM.Value.HouseNo & ", "
                If Not String.IsNullOrEmpty(PM.Value.LocalityName) Then TmpAdr &= PM.Value.LocalityName & ", "
                If Not String.IsNullOrEmpty(PM.Value.AdministrativeAreaName) Then TmpAdr &= PM.Value.AdministrativeAreaName & ", "
                If Not String.IsNullOrEmpty(PM.Value.CountryName) Then TmpAdr &= PM.Value.CountryName
                ' These are case-sensitive substring replacements applied anywhere in the text.
                ' Removing a word can leave two spaces, which the last replacement collapses once,
                ' so "Judetul Brasov, " inside the text ends up as " Brasov, ".
                TmpAdr = TmpAdr.Replace("Strada", "Str.")
                TmpAdr = TmpAdr.Replace("Bulevardul", "Bd.")
                TmpAdr = TmpAdr.Replace("Comuna", "")
                TmpAdr = TmpAdr.Replace("Judetul", "")
                TmpAdr = TmpAdr.Replace("Județul", "")
                TmpAdr = TmpAdr.Replace("Municipiul", "")
                TmpAdr = TmpAdr.Replace("Oras", "")
                TmpAdr = TmpAdr.Replace("Oraș", "")
                TmpAdr = TmpAdr.Replace("County", "")
                TmpAdr = TmpAdr.Replace("  ", " ")
                If Not String.IsNullOrEmpty(TmpAdr) Then
                    RetVal = TmpAdr
                    Exit Try
                End If
            End If
            ' An empty address returns Nothing, so AdressForReport falls back to coordinates.
            Return Nothing
        Catch ex As Exception
            SendError("GetAdressFromLngLon", ex)
        End Try
        Return RetVal
    End Function

    Private Function GetPlaceMarkFromLngLon(ByVal Point As PointLatLng) As Placemark
        Dim RetVal As Placemark = New Placemark
        Try
            ' Rounds the point to four decimals before asking the provider.
            Dim RdPoint As New PointLatLng(CDbl(Math.Round(Point.Lat, 4)), CDbl(Math.Round(Point.Lng, 4)))
            ' The status starts at a value the check below rejects, so the result is used only if
            ' the provider sets status 1.
            Dim PlaceStatus As GeoCoderStatusCode = CType(-1, GeoCoderStatusCode)
            ' Uses the map's geocoding provider when it has one, otherwise Google. Deszapezire
            ' users always use Google.
            Dim Provider As GeocodingProvider = If(MainMap.GeocodingProvider, GMapProviders.GoogleMap)
            If IsUserDeszapezire Then Provider = GMapProviders.GoogleMap
            Dim PM As Placemark? = Provider.GetPlacemark(RdPoint, PlaceStatus)
            If PlaceStatus = CType(1, GeoCoderStatusCode) AndAlso PM.HasValue Then
                Return PM.Value
            End If
            Return New Placemark()
        Catch ex As Exception
            SendError("GetPlaceMarkFromLngLon", ex)
        End Try
        Return RetVal
    End Function

    Friend Function GetPOIFromLngLon(ByVal Point As PointLatLng) As String
        Dim RetVal As String = Nothing
        Try
            ' Circles are checked before polygons, and the first match wins. Overlapping POIs
            ' therefore resolve to the earliest circle in overlay order. The function returns
            ' Nothing when no POI contains the point.
            For Each MarkerCircle As GMapMarkerCircle In POICircleOverlay.Markers
                If MarkerCircle.IsInside(Point) Then
                    RetVal = MarkerCircle.Name
                    Exit Try
                End If
            Next
            For Each PolyMark As GMapPolygonPOI In POIPolyOverlay.Polygons
                If PolyMark.IsInside(Point) Then
                    RetVal = PolyMark.Name
                    Exit Try
                End If
            Next

        Catch ex As Exception
            SendError("GetPOIFromLngLon", ex)
        End Try
        Return RetVal
    End Function

    Friend Function GetLngLonFromPOI(ByVal Poi As String) As PointLatLng
        Dim RetVal As PointLatLng = New PointLatLng
        Try
            ' Matches by exact name, and the first circle wins. A polygon POI resolves to
            ' PolyMiddle of its points. An unknown name returns a default PointLatLng.
            For Each MarkerCircle As GMapMarkerCircle In POICircleOverlay.Markers
                If MarkerCircle.Name = Poi Then
                    RetVal = MarkerCircle.Position
                    Exit Try
                End If
            Next
            For Each PolyMark As GMapPolygonPOI In POIPolyOverlay.Polygons
                If PolyMark.Name = Poi Then
                    RetVal = PolyMiddle(PolyMark.Points)
                    Exit Try
                End If
            Next

        Catch ex As Exception
            SendError("GetLngLonFromPOI", ex)
        End Try
        Return RetVal
    End Function

    Private Function GetPozKmFromLngLon(ByVal Point As PointLatLng) As String
        Dim RetVal As String = Nothing
        Try
            ' Starting values larger than any expected distance. With no markers, MinDist stays
            ' large and the function returns Nothing.
            Dim MinDist As Double = 1000000
            Dim SecMinDist As Double = 1000000
            Dim Dist As Double
            Dim MinDrum As String = String.Empty
            Dim SecMinDrum As String = String.Empty

            Dim MinKm As Integer
            Dim SecMinKm As Integer
            Dim RetAdr As String = String.Empty
            Dim JudetRo As String = String.Empty
            Dim LocalRo As String = String.Empty

            ' The first pass finds the nearest kilometre marker. GetDistance is in kilometres
            ' here, as the 1 limit and the metre arithmetic below show.
            For Each PozKm As GMapMarkerKm In PozKmOverlay.Markers
                Dist = MainMap.MapProvider.Projection.GetDistance(PozKm.Position, Point)
                If Dist < MinDist Then
                    MinDrum = PozKm.Drum
                    MinKm = PozKm.Km
                    MinDist = Dist
                    LocalRo = PozKm.Localitate
                    JudetRo = PozKm.Judet
                End If
            Next
            For Each PozKm As GMapMarkerKm In PozKmOverlay.Markers
                Dist = MainMap.MapProvider.Projection.GetDistance(PozKm.Position, Point)
                ' The second pass finds the second-nearest marker. The strict ">" skips markers
                ' exactly as far as the nearest. Locality and county are overwritten here, so the
                ' suffix comes from the second-nearest marker whenever there is one.
                If Dist < SecMinDist AndAlso Dist > MinDist Then
                    SecMinDrum = PozKm.Drum
                    SecMinKm = PozKm.Km
                    SecMinDist = Dist
                    LocalRo = PozKm.Localitate
                    JudetRo = PozKm.Judet
                End If
            Next

            ' A position is given only within 1 km of the nearest marker. Otherwise Nothing is
            ' returned and the geocoder is tried.
            If MinDist < 1 Then
                ' Two adjacent kilometre markers on the same road allow an exact "Km x+m"
                ' position. Int(d·10^PKDigitM)·10^(3−PKDigitM) truncates the km distance to
                ' metres; with PKDigitM = 2, 0.347 km becomes 340 m.
                If MinDrum = SecMinDrum AndAlso Math.Abs(MinKm - SecMinKm) = 1 Then
                    ' Both markers within 1 km means the point lies between them, so it is
                    ' measured from the lower one. With Km 12 at 0.3 and Km 13 at 0.7, the result
                    ' is "Km 12+300 m".
                    If SecMinDist < 1 Then
                        If MinKm < SecMinKm Then
                            RetAdr = MinDrum & " Km " & CStr(MinKm) & "+" & Int(MinDist * 10 ^ PKDigitM) * 10 ^ (3 - PKDigitM) & " m"
                        Else
                            RetAdr = MinDrum & " Km " & CStr(SecMinKm) & "+" & Int(SecMinDist * 10 ^ PKDigitM) * 10 ^ (3 - PKDigitM) & " m"
                        End If
                    Else
                        ' The point lies beyond the nearest marker, on the side away from the
                        ' other one. With Km 12 at 0.2 and Km 13 at 1.2, it lies before Km 12,
                        ' giving "Km 11+800 m".
                        If MinKm < SecMinKm Then
                            RetAdr = MinDrum & " Km " & CStr(MinKm - 1) & "+" & 1000 - Int(MinDist * 10 ^ PKDigitM) * 10 ^ (3 - PKDigitM) & " m"
                        Else
                            RetAdr = MinDrum & " Km " & CStr(MinKm) & "+" & Int(MinDist * 10 ^ PKDigitM) * 10 ^ (3 - PKDigitM) & " m"
                        End If
                    End If
                Else
                    ' Without an adjacent marker on the same road, the distance from the nearest
                    ' marker is shown without a direction.
                    RetAdr = MinDrum & " Km " & CStr(MinKm) & " ± " & Int(MinDist * 10 ^ PKDigitM) * 10 ^ (3 - PKDigitM) & " m"
                End If
                ' Locality and county are appended only when both are known.
                If Not String.IsNullOrEmpty(LocalRo) AndAlso Not String.IsNullOrEmpty(JudetRo) Then
                    RetVal = RetAdr & " - " & LocalRo & " - " & JudetRo
                Else
                    RetVal = RetAdr
                End If
                Exit Try
            End If

        Catch ex As Exception
            SendError("GetPozKmFromLngLon", ex)
        End Try

        Return RetVal
    End Function

#End Region

End Class
