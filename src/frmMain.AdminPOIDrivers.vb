' Runs the administration panels of the main form for points of interest, drivers and reports. The
' POI list is rebuilt from the circle-marker and polygon overlays, either by the category combo or
' by a text filter applied on a timer tick. Deleting a POI or driver, adding a driver and
' requesting report data all go to the server through SendMessage as pipe-separated text ending in
' "`~". For reports, the click handler either reuses the cached ReportsRecords or asks the server
' for records, which arrive one at a time in ProcessReportsRecord. ReportRecordsSentDone then
' calls CreateReport, which packs the UI options into ArgsForReport and starts BackWork.
Imports GMap.NET.WindowsForms
Imports System.ComponentModel
Imports System.Threading
Imports System.Globalization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "PDI - POI"
    ''' <summary>
    ''' Looks up the selected name first among circle markers, then among polygons, so a circle
    ''' takes precedence if both share a name. The prompt defaults to the second button, so pressing
    ''' Enter cancels.
    ''' </summary>
    Private Sub btnAPDelPOI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPDelPOI.Click
        Try
            If MessageBox.Show("Doriti stergerea PDI-ului '" & lstAPPOIs.SelectedItem & "'?", "Stergere PDI", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

            Dim POIId As UInt32

            ' Every match branch leaves the loop right after removing from the collection being
            ' enumerated, so enumeration never continues over a modified collection.
            For Each Marker As GMapMarkerCircle In POICircleOverlay.Markers
                If Marker.Name = lstAPPOIs.SelectedItem Then
                    POICircleOverlay.Markers.Remove(Marker)
                    ' The marker's Id is sent to the server only after it is removed locally, and
                    ' the method returns at once so the polygon pass and the later message are
                    ' skipped.
                    SendMessage("DPC|" & CType(Marker.Id, String) & "`~")
                    lstAPPOIs.Items.Remove(Marker.Name)
                    POICategoryRefresh()
                    Exit Sub
                End If
            Next

            ' Reached only when no circle marker matched; RemovePOIPoly changes the Polygons
            ' collection, which is why the loop exits straight after the match.
            For Each POLY As GMapPolygonPOI In POIPolyOverlay.Polygons
                If POLY.Name = lstAPPOIs.SelectedItem Then
                    RemovePOIPoly(POLY)
                    POIId = POLY.Id
                    Exit For
                End If
            Next

            lstAPPOIs.Items.Remove(lstAPPOIs.SelectedItem)
            ' Categories are rebuilt because the deleted POI may have been the last one using its
            ' category.
            POICategoryRefresh()

            SendMessage("DPP|" & CType(POIId, String) & "`~")

        Catch ex As Exception
            SendError("btnAPDelPOI_Click", ex)
        End Try
    End Sub

    Private Sub cmbAPCategorii_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAPCategorii.SelectedIndexChanged
        Try
            ' Count > 1 is true once POICategoryAdd has inserted its two fixed entries, and the
            ' SelectedIndex check skips the -1 set by the text filter, so clearing the selection
            ' does not empty the list.
            If cmbAPCategorii.Items.Count > 1 AndAlso cmbAPCategorii.SelectedIndex >= 0 Then
                ' The combo has focus at this point, not the text box, so clearing the filter text
                ' here does not re-arm the filter timer.
                txtAPPFiltru.Text = Nothing
                lstAPPOIs.Items.Clear()
                For Each Marker As GMapMarkerCircle In POICircleOverlay.Markers
                    ' "<Toate>" lists every item, "<Nedefinit>" lists items whose Category is null
                    ' or empty, and any other entry needs an exact match on Category.
                    If cmbAPCategorii.SelectedItem.ToString = "<Toate>" Then
                        lstAPPOIs.Items.Add(Marker.Name)
                    ElseIf cmbAPCategorii.SelectedItem.ToString = "<Nedefinit>" AndAlso String.IsNullOrEmpty(Marker.Category) Then
                        lstAPPOIs.Items.Add(Marker.Name)
                    ElseIf Marker.Category = cmbAPCategorii.SelectedItem.ToString Then
                        lstAPPOIs.Items.Add(Marker.Name)
                    End If
                Next
                For Each Polygon As GMapPolygonPOI In POIPolyOverlay.Polygons
                    If cmbAPCategorii.SelectedItem.ToString = "<Toate>" Then
                        lstAPPOIs.Items.Add(Polygon.Name)
                    ElseIf cmbAPCategorii.SelectedItem.ToString = "<Nedefinit>" AndAlso String.IsNullOrEmpty(Polygon.Category) Then
                        lstAPPOIs.Items.Add(Polygon.Name)
                    ElseIf Polygon.Category = cmbAPCategorii.SelectedItem.ToString Then
                        lstAPPOIs.Items.Add(Polygon.Name)
                    End If
                Next
            End If
        Catch ex As Exception
            SendError("cmbAPCategorii_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both category combos are emptied and refilled from the current overlays. With no markers and
    ''' no polygons, POICategoryAdd is never called, so the combos stay empty and nothing gets
    ''' selected.
    ''' </summary>
    Private Sub POICategoryRefresh()
        Try
            cmbAPCategorii.Items.Clear()
            cmbRPDICat.Items.Clear()
            For Each Marker As GMapMarkerCircle In POICircleOverlay.Markers
                POICategoryAdd(Marker.Category)
            Next
            For Each Polygon As GMapPolygonPOI In POIPolyOverlay.Polygons
                POICategoryAdd(Polygon.Category)
            Next
            If cmbAPCategorii.Items.Count > 1 Then
                ' Selecting "<Toate>" fires cmbAPCategorii_SelectedIndexChanged, which refills
                ' lstAPPOIs with every POI.
                cmbAPCategorii.SelectedItem = "<Toate>"
                cmbRPDICat.SelectedItem = "<Toate>"
            End If
        Catch ex As Exception
            SendError("POICategoryRefresh", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the two fixed entries in both combos on the first call after a clear, then appends
    ''' Category if it is new. The same items go to both combos, so checking duplicates in
    ''' cmbAPCategorii alone covers cmbRPDICat too.
    ''' </summary>
    Private Sub POICategoryAdd(ByVal Category As String)
        Try
            If Not cmbAPCategorii.Items.Contains("<Toate>") Then
                cmbAPCategorii.Items.Add("<Toate>")
                cmbAPCategorii.Items.Add("<Nedefinit>")
                cmbRPDICat.Items.Add("<Toate>")
                cmbRPDICat.Items.Add("<Nedefinit>")
            End If
            ' Null or empty categories add no entry because they are shown through "<Nedefinit>".
            If String.IsNullOrEmpty(Category) Then Exit Sub

            Dim FoundDupplicate As Boolean = False
            For Each Item In cmbAPCategorii.Items
                ' The match is exact and case-sensitive, so "Depozit" and "depozit" become two
                ' separate entries.
                If Item.ToString = Category Then FoundDupplicate = True : Exit For
            Next

            If Not FoundDupplicate Then
                cmbAPCategorii.Items.Add(Category)
                cmbRPDICat.Items.Add(Category)
            End If

        Catch ex As Exception
            SendError("POICategoryRefresh", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the text filter as a case-insensitive substring match on names. An empty filter
    ''' matches every name, because Contains("") is true.
    ''' </summary>
    Private Sub tmrPDIBucket_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPDIBucket.Tick
        Try
            lstAPPOIs.Items.Clear()

            For Each Marker As GMapMarkerCircle In POICircleOverlay.Markers
                If Marker.Name.ToLower.Contains(txtAPPFiltru.Text.ToLower) Then
                    lstAPPOIs.Items.Add(Marker.Name)
                End If
            Next

            For Each Shape As GMapPolygonPOI In POIPolyOverlay.Polygons
                If Shape.Name.ToLower.Contains(txtAPPFiltru.Text.ToLower) Then
                    lstAPPOIs.Items.Add(Shape.Name)
                End If
            Next

            ' The timer switches itself off so the filter runs once per arming by
            ' txtAPPFiltru_TextChanged.
            tmrPDIBucket.Enabled = False
        Catch ex As Exception
            SendError("tmrPDIBucket_Tick", ex)
        End Try
    End Sub

    Private Sub txtAPPFiltru_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAPPFiltru.TextChanged
        Try
            ' Only typing by the user arms the filter; programmatic changes to the text, such as
            ' the clear in the category handler, leave the timer off.
            If txtAPPFiltru.Focused Then
                tmrPDIBucket.Enabled = True
                ' Clearing the category selection shows that the list now follows the text filter;
                ' the category handler ignores the resulting -1 index.
                cmbAPCategorii.SelectedIndex = -1
            End If
        Catch ex As Exception
            SendError("txtAPPFiltru_TextChanged", ex)
        End Try
    End Sub

    Private Sub txtAPPFiltru_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAPPFiltru.GotFocus
        txtAPPFiltru.SelectAll()
    End Sub

    ''' <summary>
    ''' Only circle markers get a tooltip here. The name is followed on a new line by the area when
    ''' POICalcArea is set, treating Shape.Area as square metres.
    ''' </summary>
    Friend Sub UpdatePOITollTipText()
        Dim Tmp As String = Nothing
        For Each Shape As GMapMarkerCircle In POICircleOverlay.Markers
            Tmp = Nothing
            If POICalcArea Then
                Dim Suprafata As Double = Shape.Area
                ' Example for an Area of 25000: "m²" gives 25000 m² (no decimals), "ar" divides by
                ' 100 to give 250.00 ar, and "ha" divides by 10000 to give 2.500 ha. Any other
                ' unit leaves Tmp as Nothing, so the tooltip is the name alone.
                Select Case POIAreaUM
                    Case "m²"
                        Tmp = vbNewLine & Suprafata.ToString("F0") & " m²"
                    Case "ar"
                        Suprafata = Suprafata / 100
                        Tmp = vbNewLine & Suprafata.ToString("F2") & " ar"
                    Case "ha"
                        Suprafata = Suprafata / 10000
                        Tmp = vbNewLine & Suprafata.ToString("F3") & " ha"
                End Select
            End If
            Shape.ToolTipText = Shape.Name & Tmp
        Next
    End Sub

#End Region

#Region "SOFERI"

    ''' <summary>
    ''' Reads a server message in which field 1 is the id and field 2 is the name. They are stored
    ''' as name then id, which is the column layout btnADAdd and GetDriveName also use; the third
    ''' column is left empty.
    ''' </summary>
    Private Sub AddDriver(ByVal Message As String)
        Try
            Dim PartsList() As String = Split(Message, "|")
            Dim DriverItem As ListViewItem = New ListViewItem(New String() {PartsList(2), PartsList(1), Nothing})
            lsvADrivers.Items.Add(DriverItem)
        Catch ex As Exception
            SendError("ProcessCommonIOElem", ex)
        End Try
    End Sub

    Private Sub lsvDrivers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvADrivers.SelectedIndexChanged
        If lsvADrivers.SelectedItems.Count > 0 Then
            btnADDelete.Enabled = True
        Else
            btnADDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reopens a new driver dialog until the input passes every check or the user cancels.
    ''' Cancelling returns before anything is sent.
    ''' </summary>
    Private Sub btnADAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADAdd.Click
        Try
            Dim Succes As Boolean
            Dim Message As String = String.Empty
            Dim DriveName, DriveId As String
            Do
                Succes = True
                Using DriverForm As New frmDriver()
                    If DriverForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        DriveName = DriverForm.txtName.Text
                        DriveId = DriverForm.txtId.Text
                    Else
                        Exit Sub
                    End If
                End Using
                Dim TestId As Integer
                ' The checks run in order and the first failure sets the message. An empty field
                ' is reported before forbidden characters, and those before a non-integer id.
                If String.IsNullOrEmpty(DriveName) OrElse String.IsNullOrEmpty(DriveId) Then
                    Message = "Numele este invalid."
                    Succes = False
                ElseIf (ForbidChar(DriveName) OrElse ForbidChar(DriveId)) Then
                    Message = "Numele contine caracter interzis (`,~,',|)."
                    Succes = False
                ElseIf Not Integer.TryParse(DriveId, TestId) Then
                    Message = "Numarul de identificare este invalid."
                    Succes = False
                End If

                If Succes Then
                    Dim DriverItem As ListViewItem = New ListViewItem(New String() {DriveName, DriveId, Nothing})
                    lsvADrivers.Items.Add(DriverItem)
                    ' The list view is updated before the server is told, with the id ahead of the
                    ' name, which is the reverse of the column order.
                    SendMessage("ADD" & "|" & DriveId & "|" & DriveName & "`~")
                Else
                    MessageBox.Show(Message, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Loop Until Succes
        Catch ex As Exception
            SendError("btnADAdd_Click", ex)
        End Try
    End Sub

    Private Sub btnADDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADDelete.Click
        Try
            ' The button is enabled only while an item is selected, so index 0 exists when it is
            ' clicked normally.
            If Not lsvADrivers.SelectedItems(0) Is Nothing Then
                If MessageBox.Show("Doriti sa stergeti datele soferului?", "Stergere date sofer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Column 1 holds the id; CInt turns it into an integer before it goes into the
                    ' message, which is sent before the row is removed locally.
                    Dim DriverId As Integer = CInt(lsvADrivers.SelectedItems(0).SubItems(1).Text)
                    SendMessage("DDR|" & CType(DriverId, String) & "`~")
                    lsvADrivers.Items.Remove(lsvADrivers.SelectedItems(0))
                End If
            End If
        Catch ex As Exception
            SendError("btnADDelete_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the driver whose id column matches id.ToString and returns the name from the first
    ''' column, or an empty string when there is no match.
    ''' </summary>
    Private Function GetDriveName(ByVal id As Integer) As String
        Dim Result As String = String.Empty
        Try
            For Each itm As ListViewItem In lsvADrivers.Items
                If itm.SubItems(1).Text = id.ToString Then
                    Result = itm.Text
                    Exit For
                End If
            Next
        Catch ex As Exception
            SendError("GetDriveName", ex)
        End Try
        Return Result
    End Function

#End Region

#Region "rapoarte"

    ''' <summary>
    ''' The same button doubles as the cancel control: while its text is "Intrerupe" a click only
    ''' requests cancellation of BackWork.
    ''' </summary>
    Friend Sub btnRMakeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRMakeReport.Click
        Try
            If btnRMakeReport.Text = "Intrerupe" Then
                BackWork.CancelAsync()
                Exit Sub
            End If

            If cmbRReportType.SelectedItem.ToString = ReportType.GraficElementeIO.ToString Then
                If lstRIOElem.SelectedIndex = -1 Then
                    MessageBox.Show("Selectati un element IO din lista.", "Raport", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' Holding Shift while requesting an IO element graph sets GraficBrut.
                    ' CreateReport later copies the flag into the arguments and clears it.
                    If My.Computer.Keyboard.ShiftKeyDown Then GraficBrut = True
                End If
            End If

            Dim SelTerminal As TerminalInfoCL = MyTerminalsList(cmbRTerminals.SelectedItem.ToString)
            ' These availability checks run before any server request, so no data is fetched for a
            ' report the terminal cannot support.
            If cmbRReportType.SelectedItem.ToString = ReportType.RaportAlimentari.ToString And SelTerminal.FuelLevel = 0 Then
                MessageBox.Show("Raportul de alimentari nu este disponibil pentru " & SelTerminal.Name & ".", "Raport Indisponibil", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If cmbRReportType.SelectedItem.ToString = ReportType.GraficStilCondus.ToString And SelTerminal.IOStilC Is Nothing Then
                MessageBox.Show("Graficul Stil de Condus nu este disponibil pentru " & SelTerminal.Name & ".", "Raport Indisponibil", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Clearing TraseuFlag sends the incoming records into a report rather than a route
            ' when ReportRecordsSentDone fires.
            TraseuFlag = False
            ReportUI(False)
            Dim SQLLoad As Boolean = False

            ' Reload when raw data is requested and the normalization checkbox state matches a set
            ' flag (unchecked with NormDataFlag, or checked with NormFuelLevelFlag). Also reload
            ' when the cache holds attendance data but another type is wanted, or the reverse.
            SQLLoad = (cmbRReportType.SelectedItem.ToString = ReportType.DateBrute.ToString And ((chkRNormalizareFMS.Checked = False And NormDataFlag = True) Or (chkRNormalizareFMS.Checked = True And NormFuelLevelFlag = True))) Or _
                 (cmbRReportType.SelectedItem.ToString <> ReportType.CondicaPrezenta.ToString And DateCondicaFlag = True) Or (cmbRReportType.SelectedItem.ToString = ReportType.CondicaPrezenta.ToString And DateCondicaFlag = False)
            ' Holding Ctrl forces a reload, and SQLRefresh forces one just once because it is
            ' cleared here.
            If My.Computer.Keyboard.CtrlKeyDown Or SQLRefresh Then SQLLoad = True : SQLRefresh = False

            ' The cache is valid only for the same terminal and the same local range with seconds
            ' reset. For example, moving dtpRDateTo from 10:00:15 to 10:00:50 keeps the cache,
            ' while 10:01 refetches.
            If ReportsRecords Is Nothing OrElse ReportDateFrom <> ResetSec(dtpRDateFrom.Value) OrElse ReportDateTo <> ResetSec(dtpRDateTo.Value) OrElse _
                 ReportTermName <> cmbRTerminals.SelectedItem OrElse SQLLoad = True Then

                Dim MyTimeZone As TimeZone = TimeZone.CurrentTimeZone
                ' The server receives the range in UTC, whereas the cache keys stored just below
                ' stay in local time.
                Dim FilterDateFrom As DateTime = ResetSec(MyTimeZone.ToUniversalTime(dtpRDateFrom.Value))
                Dim FilterDateTo As DateTime = ResetSec(MyTimeZone.ToUniversalTime(dtpRDateTo.Value))
                ReportTermName = CType(cmbRTerminals.SelectedItem, String)
                ReportDateFrom = ResetSec(dtpRDateFrom.Value)
                ReportDateTo = ResetSec(dtpRDateTo.Value)

                If cmbRReportType.SelectedItem.ToString = ReportType.CondicaPrezenta.ToString Then
                    SendMessage("GCP|" & "GCP|" & FilterDateFrom.ToString("yyyy-MM-dd HH:mm:ss") & "|" & FilterDateTo.ToString("yyyy-MM-dd HH:mm:ss") & "`~")
                    DateCondicaFlag = True
                Else
                    ' AssumeLastPosition picks which of two request prefixes is sent; both carry
                    ' the terminal name and the same UTC range.
                    If AssumeLastPosition Then
                        SendMessage("ARR|" & SelTerminal.Name & "|" & FilterDateFrom.ToString("yyyy-MM-dd HH:mm:ss") & "|" & FilterDateTo.ToString("yyyy-MM-dd HH:mm:ss") & "`~")
                    Else
                        SendMessage("GRR|" & SelTerminal.Name & "|" & FilterDateFrom.ToString("yyyy-MM-dd HH:mm:ss") & "|" & FilterDateTo.ToString("yyyy-MM-dd HH:mm:ss") & "`~")
                    End If
                    ' Clearing AlimList ensures nothing derived from the previous record set is
                    ' reused with the new one.
                    AlimList = Nothing
                    DateCondicaFlag = False
                End If
            Else
                ' With valid cached records there is no server round trip and the report is built
                ' at once.
                CreateReport()
            End If
        Catch ex As Exception
            SendError("btnRMakeReport_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the ReportsRecords slot at RecIndex from one message. Field 1 holds seconds counted
    ''' from 2010-01-01 00:00, field 2 longitude, field 3 latitude, field 4 speed and an optional
    ''' field 5 holds IO elements. ReportsRecords must already be sized to receive the record.
    ''' </summary>
    Private Sub ProcessReportsRecord(ByVal Message As String)
        Try
            Dim PartsList() As String = Message.Split("|"c)
            ReportsRecords(RecIndex).DateTime = New Date(2010, 1, 1, 0, 0, 0, 0)
            ' For example, 86400 gives 2010-01-02 00:00, which the next step converts from UTC to
            ' local time.
            ReportsRecords(RecIndex).DateTime = ReportsRecords(RecIndex).DateTime.AddSeconds(CType(PartsList(1), UInt32))
            Dim MyTimeZone As TimeZone = TimeZone.CurrentTimeZone
            ReportsRecords(RecIndex).DateTime = MyTimeZone.ToLocalTime(ReportsRecords(RecIndex).DateTime)
            ReportsRecords(RecIndex).Lon = Single.Parse(PartsList(2), Globalization.CultureInfo.CreateSpecificCulture(""))
            ReportsRecords(RecIndex).Lat = Single.Parse(PartsList(3), Globalization.CultureInfo.CreateSpecificCulture(""))
            ReportsRecords(RecIndex).Speed = CType(PartsList(4), UInt32)
            If Not String.IsNullOrEmpty(PartsList(5)) Then
                ReportsRecords(RecIndex).IoElem = StrToIOElems(PartsList(5))
            End If

            tspbReceivingData.PerformStep()
            ' RecIndex advances only after every field has parsed, so a record that throws leaves
            ' its slot to be overwritten by the next one.
            RecIndex += 1
        Catch ex As Exception
            SendError("ProcessReportsRecord", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called once all records have arrived. TraseuFlag chooses between drawing a route and
    ''' building a report, and the report path clears both normalization flags first.
    ''' </summary>
    Private Sub ReportRecordsSentDone()
        Try
            If TraseuFlag Then
                CreateRoute()
            Else
                NormDataFlag = False
                NormFuelLevelFlag = False
                CreateReport()
            End If
        Catch ex As Exception
            SendError("ReportRecordsSentDone", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Also reached straight from the click handler on a cache hit, so the availability checks are
    ''' repeated here and each failure restores the UI with ReportUI(True).
    ''' </summary>
    Private Sub CreateReport()
        Try
            tsslblStatus.Text = "Generare Raport..."
            btnRMakeReport.Enabled = True
            Dim TmpArgs As New ArgsForReport
            TmpArgs.Terminal = MyTerminalsList(cmbRTerminals.SelectedItem.ToString)
            ' The selected report-type text must be exactly a ReportType member name, or
            ' Enum.Parse throws and the error is logged.
            TmpArgs.RepType = CType([Enum].Parse(GetType(ReportType), CType(cmbRReportType.SelectedItem, String)), ReportType)
            TmpArgs.IoElemId = 0

            If TmpArgs.RepType = ReportType.RaportAlimentari AndAlso TmpArgs.Terminal.FuelLevel = 0 Then
                MessageBox.Show("Raportul de alimentari nu este disponibil pentru " & TmpArgs.Terminal.Name & ".", "Raport Indisponibil", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ReportUI(True)
                Exit Sub
            End If

            If TmpArgs.RepType = ReportType.GraficElementeIO Then
                If lstRIOElem.SelectedIndex = -1 Then
                    MessageBox.Show("Selectati un element IO din lista.", "Raport", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ReportUI(True)
                    Exit Sub
                Else
                    TmpArgs.IoElemId = GetIOElemId(CType(lstRIOElem.SelectedItem, String), TmpArgs.Terminal)
                    If GraficBrut Then TmpArgs.GraficBrut = True : GraficBrut = False
                End If
            End If
            If TmpArgs.RepType = ReportType.RaportVizitePDI Or TmpArgs.RepType = ReportType.RaportLucrari Then
                TmpArgs.POICat = CType(cmbRPDICat.SelectedItem, String)
            End If
            If TmpArgs.RepType = ReportType.RaportTimpFunctionare Then
                ' For this report type the selection in cmbRPDICat is read as an IO element name
                ' rather than a POI category.
                TmpArgs.IoElemId = GetIOElemId(CType(cmbRPDICat.SelectedItem, String), TmpArgs.Terminal)
            End If

            TmpArgs.DataFrom = ResetSec(dtpRDateFrom.Value)
            TmpArgs.DataTo = ResetSec(dtpRDateTo.Value)

            TmpArgs.UseFMSLLS = chkRUseFMSLLS.Checked
            TmpArgs.IgnoreSM = chkRIgnoraStareMotor.Checked
            TmpArgs.AplicaFunctii = chkRApplyFunction.Checked
            TmpArgs.Normalizare = chkRNormalizareFMS.Checked
            TmpArgs.RAgrOrderByDate = rbtROData.Checked
            TmpArgs.Grupat = chkRGrupat.Checked

            If clbRLegendItems.Visible Then
                ' Builds a bit mask from the checked legend entries, with indices 0 to 3 mapped to
                ' 1, 2, 4 and 8. Checking entries 0 and 2 adds 5; higher indices add nothing.
                For Each SelItem As Integer In clbRLegendItems.CheckedIndices
                    Select Case SelItem
                        Case 0
                            TmpArgs.SelItemLegend += 1
                        Case 1
                            TmpArgs.SelItemLegend += 2
                        Case 2
                            TmpArgs.SelItemLegend += 4
                        Case 3
                            TmpArgs.SelItemLegend += 8
                    End Select
                Next
            End If

            ' When the worker is already busy, the request is dropped and only the UI is restored.
            If Not BackWork.IsBusy Then
                BackWork.RunWorkerAsync(TmpArgs)
            Else
                ReportUI(True)
            End If

        Catch ex As Exception
            SendError("CreateReport", ex)
        End Try
    End Sub

#End Region

End Class
