' Manages the report grid dgvRep on frmReports: HTML export, cell editing, trip selection, map
' pins and queued data changes for raw-data reports. ExportToHTML walks every grid row to build
' one HTML table, folding the leading header rows of some report types into single spanning cells.
' An edit starts in dgvRep_CellBeginEdit, which stores the old value and position in CellContVal,
' CellEditRow and CellEditCol. dgvRep_CellEndEdit then calls the recalculation for the report
' type, and for raw data RecalcDB reads those stored fields to build SQL. RecalcDB and the Delete
' key in dgvRep_KeyDown only append statements to sbSQLCommands and do not run them.
' Double-clicking a position cell centres the map on frmMain and drops a pushpin there.
Imports System.Globalization
Imports BSE.Windows.Forms
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Text

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the visible columns of dgvRep as an HTML table to Filename. It creates the file with
    ''' its opening tags, or, when AppendToFile is True, adds a line break and a further table to
    ''' the existing file. Any failure while building or writing shows an error box and goes to
    ''' frmMain.SendError. Opening the viewer has its own handler, so a failed open is not reported
    ''' as a failed export.
    ''' </summary>
    Private Sub ExportToHTML(ByVal Filename As String, Optional AppendToFile As Boolean = False)
        Try
            ' colsForStop is the number of leading rows treated as header rows: 2 with no driver
            ' name, 3 with one, and 6 for RaportDrumuri when frmMain.HeaderDN is set. IIf returns
            ' Object, so its result is converted to Byte here.
            Dim colsForStop As Byte = IIf(String.IsNullOrEmpty(Terminal.DriverName), 2, 3)
            If TypeReport = ReportType.RaportDrumuri Then
                If My.Forms.frmMain.HeaderDN Then
                    colsForStop = 6
                End If
            End If
            Dim AlternateRow As Boolean
            Dim BoldVal As Boolean
            ' VisibleCols becomes the colspan of each folded header cell, so that cell spans the
            ' table width. For example, 7 visible columns give colspan="7".
            Dim VisibleCols As Integer = 0
            For Each col As DataGridViewColumn In dgvRep.Columns
                If col.Visible Then
                    VisibleCols += 1
                End If
            Next
            Dim sb As New StringBuilder("")
            ' A new file gets the opening html and body tags. An append adds only a line break,
            ' because the earlier content already holds those tags.
            If AppendToFile = False Then
                sb.AppendLine("<html><body>")
            Else
                sb.AppendLine("<br></br>")
            End If

            sb.AppendLine("<table align=""center"" border=""2"" cellpadding=""1"" cellspacing=""1"" style=""font-family: Arial;"">")

            For Each row As DataGridViewRow In dgvRep.Rows
                ' Shading alternates from an unshaded first row: row 0 plain, row 1 #f0f0f0, and
                ' so on. Header rows count in the alternation.
                If AlternateRow Then
                    sb.AppendLine("<tr bgcolor = ""#f0f0f0"">")
                Else
                    sb.AppendLine("<tr>")
                End If
                AlternateRow = Not AlternateRow

                ' For the listed report types, each row with an index below colsForStop is folded
                ' into one bold cell. That cell joins the text of all visible cells except the FAZ
                ' and Traseu columns. With colsForStop = 3, rows 0 to 2 become spanning cells, and
                ' rows from 3 onward are written cell by cell.
                If (TypeReport = ReportType.FAZ Or TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.FoaieDeParcursTip2 Or TypeReport = ReportType.RaportAlimentari Or TypeReport = ReportType.RaportTimpFunctionare Or TypeReport = ReportType.RaportDrumuri) And row.Index < colsForStop Then
                    Dim joinCellVals As String = String.Empty
                    For Each cell As DataGridViewCell In row.Cells
                        If cell.Visible Then
                            If Not (cell.OwningColumn.Name = "FAZ" Or cell.OwningColumn.Name = "Traseu") Then

                                If cell.Value IsNot Nothing Then
                                    ' Each value is prefixed with a space, so the joined text
                                    ' starts with one. Nothing values are skipped and add no
                                    ' separator.
                                    joinCellVals &= " " & cell.Value.ToString
                                End If
                            End If
                        End If
                    Next
                    ' In RaportDrumuri the first three header rows are left-aligned. Any further
                    ' header rows (when colsForStop is 6) are centred.
                    If TypeReport = ReportType.RaportDrumuri And row.Index < 3 Then
                        sb.Append("<td style=""text-align: left;"" colspan=""" & VisibleCols & """>")
                    Else
                        sb.Append("<td style=""text-align: center;"" colspan=""" & VisibleCols & """>")
                    End If
                    sb.Append("<b>")
                    sb.Append(ReplaceChar(joinCellVals))
                    sb.Append("</b>")
                    sb.AppendLine("</td>")
                Else
                    ' Body rows get one right-aligned cell per visible column. The FAZ and Traseu
                    ' columns are skipped here as well.
                    For Each cell As DataGridViewCell In row.Cells
                        ' BoldVal is reset for each cell, so a closing </b> is written only where
                        ' an opening <b> was.
                        BoldVal = False
                        If cell.Visible Then
                            If Not (cell.OwningColumn.Name = "FAZ" Or cell.OwningColumn.Name = "Traseu") Then
                                sb.Append("<td align=""right"">")
                                ' A cell holding a single space counts as empty. It is written as
                                ' &nbsp; so the HTML cell still renders with its border.
                                If cell.Value IsNot Nothing AndAlso cell.Value.ToString <> " " Then
                                    ' Bold is taken only from the row's own default style font.
                                    ' Cell-level and column-level styles are not checked.
                                    If row.HasDefaultCellStyle AndAlso row.DefaultCellStyle.Font IsNot Nothing AndAlso row.DefaultCellStyle.Font.Bold Then
                                        sb.Append("<b>")
                                        BoldVal = True
                                    End If
                                    sb.Append(ReplaceChar(cell.Value.ToString))

                                Else
                                    sb.Append("&nbsp;")
                                End If

                                If BoldVal Then
                                    sb.Append("</b>")
                                End If
                                sb.AppendLine("</td>")
                            End If
                        End If
                    Next
                End If
                sb.AppendLine("</tr>")
            Next
            sb.AppendLine("</table>")
            ' The append flag of the writer follows AppendToFile. Encoding.ASCII writes any
            ' non-ASCII character as a question mark.
            Dim swExport As New StreamWriter(Filename, AppendToFile, System.Text.Encoding.ASCII)
            swExport.Write(sb.ToString)
            ' Close flushes the text and releases the file before the shell may open it.
            swExport.Close()
            If MessageBox.Show("Raportul a fost exportat cu succes in fisierul: " & vbNewLine & Filename & "." & vbNewLine & "Doriti sa-l vizualizati?", "Export Raport", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim p As New Process
                Dim ps As New ProcessStartInfo
                ' UseShellExecute lets a document path be started through the program associated
                ' with its extension, such as the default browser for .html.
                ps.UseShellExecute = True
                ps.FileName = Filename
                p.StartInfo = ps
                Try
                    p.Start()
                Catch ex As Exception
                    MessageBox.Show("A aparut o eroare la deschiderea raportului.", "Vizualizare Raport", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
        Catch ex As Exception
            MessageBox.Show("A aparut o eroare la exportul raportului.", "Export Raport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The method name is passed with the exception so the report names where it happened.
            My.Forms.frmMain.SendError("frmReports.ExportToHTML", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box makes the grid editable. MultiSelect is inverted rather than set from the
    ''' box, so each toggle flips it from its current state. Clearing chkAllowModifyTrip fires that
    ''' box's own handler when its state changes.
    ''' </summary>
    Private Sub chkAllowEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowEditCell.CheckedChanged
        dgvRep.ReadOnly = Not (chkAllowEditCell.Checked)
        dgvRep.MultiSelect = Not (dgvRep.MultiSelect)
        chkAllowModifyTrip.Checked = False
    End Sub

    ''' <summary>
    ''' Closes the search panel through btnCloseCauta_Click before switching modes. While trip
    ''' modification is on, the delete-trip button is shown but disabled, multi-selection follows
    ''' the box, and the edit-cell box is hidden, so the two modes are not offered together.
    ''' </summary>
    Private Sub chkAllowModifyTrip_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowModifyTrip.CheckedChanged
        btnCloseCauta_Click(Nothing, Nothing)
        btnDelTrip.Visible = chkAllowModifyTrip.Checked
        btnDelTrip.Enabled = False
        dgvRep.MultiSelect = chkAllowModifyTrip.Checked
        chkAllowEditCell.Visible = Not (chkAllowModifyTrip.Checked)
    End Sub

    ''' <summary>
    ''' RecalcDB reads these three fields after the edit ends. It uses them to restore rejected
    ''' input and to find the row's original date.
    ''' </summary>
    Private Sub dgvRep_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvRep.CellBeginEdit
        CellContVal = dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        CellEditRow = e.RowIndex
        CellEditCol = e.ColumnIndex
    End Sub

    ''' <summary>
    ''' Clicks do something only while trip modification is on. SelFPTip1 handles FoaieDeParcursTip1
    ''' and RaportDrumuri, and SelFPTip2 handles FoaieDeParcursTip2. When frmMain.AutoCombineTrips
    ''' is set, btnDelTrip_Click runs right after each click.
    ''' </summary>
    Private Sub dgvRep_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRep.CellClick
        If chkAllowModifyTrip.Checked Then
            If TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.RaportDrumuri Then
                SelFPTip1(e)
            End If
            If TypeReport = ReportType.FoaieDeParcursTip2 Then
                SelFPTip2(e)
            End If
            If My.Forms.frmMain.AutoCombineTrips Then btnDelTrip_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Maps the clicked report type and column to a column index kFrRep and a row RowIndex, whose
    ''' cell holds a GMap.NET PointLatLng. It then centres frmMain's map on that point and adds a
    ''' pushpin.
    ''' </summary>
    Private Sub dgvRep_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRep.CellDoubleClick
        Try
            ' Double-clicks are ignored while cell editing is on, so they can start an edit
            ' instead, and on empty cells.
            If chkAllowEditCell.Checked = True Or dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then Exit Sub
            Dim kFrRep As Integer
            Dim RowIndex As Integer
            Select Case TypeReport
                Case ReportType.FoaieDeParcursTip1
                    kFrRep = 9
                    ' In FoaieDeParcursTip1, column 2 reads the point stored on the row above and
                    ' column 4 reads its own row. For example, double-clicking row 5, column 2
                    ' reads Rows(4).Cells(9). Other columns do nothing.
                    Select Case e.ColumnIndex
                        Case 2
                            RowIndex = e.RowIndex - 1
                        Case 4
                            RowIndex = e.RowIndex
                        Case Else
                            Exit Sub
                    End Select
                Case ReportType.FoaieDeParcursTip2
                    kFrRep = 10
                    Select Case e.ColumnIndex
                        Case 2
                            RowIndex = e.RowIndex - 1
                        Case 5
                            RowIndex = e.RowIndex
                        Case Else
                            Exit Sub
                    End Select
                Case ReportType.DateBrute
                    If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then
                        kFrRep = 3
                        RowIndex = e.RowIndex
                    Else
                        Exit Sub
                    End If
                Case ReportType.RaportTimpFunctionare, ReportType.RaportFunctionareDN
                    RowIndex = e.RowIndex
                    ' Flag 0 and Flag 1 both select column 6 when column 5 is clicked. Any other
                    ' Flag value, or any other column, exits.
                    If Flag = 0 And e.ColumnIndex = 5 Then
                        kFrRep = 6
                    ElseIf Flag = 1 And e.ColumnIndex = 5 Then
                        kFrRep = 6
                    Else
                        Exit Sub
                    End If
                Case ReportType.RaportVizitePDI
                    If e.ColumnIndex = 2 Then
                        kFrRep = 4
                        RowIndex = e.RowIndex
                    Else
                        Exit Sub
                    End If
                Case ReportType.RaportAlimentari
                    If e.ColumnIndex = 2 Then
                        kFrRep = 3
                        RowIndex = e.RowIndex

                    Else
                        Exit Sub
                    End If
                ' RaportDrumuri and RaportLEA use the same row-above rule as the trip sheets, with
                ' the point in column 8.
                Case ReportType.RaportDrumuri, ReportType.RaportLEA
                    kFrRep = 8
                    Select Case e.ColumnIndex
                        Case 2
                            RowIndex = e.RowIndex - 1
                        Case 4
                            RowIndex = e.RowIndex
                        Case Else
                            Exit Sub
                    End Select
                Case ReportType.RaportLucrari
                    kFrRep = 2
                    If e.ColumnIndex = 0 Or e.ColumnIndex = 1 Then
                        RowIndex = e.RowIndex
                    Else
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select
            ' The pin is placed only when that cell has a value. CType throws if the value is not
            ' a PointLatLng, and the catch below reports it.
            If dgvRep.Rows(RowIndex).Cells(kFrRep).Value IsNot Nothing Then
                Dim p As GMap.NET.PointLatLng = CType(dgvRep.Rows(RowIndex).Cells(kFrRep).Value, GMap.NET.PointLatLng)
                My.Forms.frmMain.MainMap.Position = p
                ' Zoom is raised to 16 only from 15 or below. A closer zoom already set is kept.
                If My.Forms.frmMain.MainMap.Zoom <= 15 Then
                    My.Forms.frmMain.MainMap.Zoom = 16
                End If
                Dim marker As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(p, GMap.NET.WindowsForms.Markers.GMarkerGoogleType.red_pushpin)
                marker.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.Always
                ' For DateBrute the tooltip shows column 0 plus the speed from column 4. Other
                ' types show the text of the double-clicked cell.
                If TypeReport = ReportType.DateBrute Then
                    marker.ToolTipText = dgvRep.Rows(e.RowIndex).Cells(0).Value.ToString & vbNewLine & "Viteza: " & dgvRep.Rows(e.RowIndex).Cells(4).Value.ToString & " km/h"
                Else
                    marker.ToolTipText = dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
                marker.ToolTip.TextPadding = New System.Drawing.Size(5, 5)
                marker.ToolTip.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                marker.Tag = "PinPos"
                ' Holding Ctrl during the double-click gives the marker the tag "PinPosCtrl"
                ' instead of "PinPos".
                If My.Computer.Keyboard.CtrlKeyDown Then
                    marker.Tag = "PinPosCtrl"
                End If
                ' Earlier pins are not removed here, so each double-click adds one more marker to
                ' TempMarkersOverlay.
                My.Forms.frmMain.TempMarkersOverlay.Markers.Add(marker)
                ' The main form is restored if minimized and the map is focused, so the new pin is
                ' in view.
                If My.Forms.frmMain.WindowState = FormWindowState.Minimized Then
                    My.Forms.frmMain.WindowState = FormWindowState.Normal
                End If
                My.Forms.frmMain.MainMap.Focus()
            End If
        Catch ex As Exception
            My.Forms.frmMain.SendError("frmReports.dgvRep_CellDoubleClick", ex)
        End Try
    End Sub

    Private Sub dgvRep_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRep.CellEndEdit
        Select Case TypeReport
            Case ReportType.FAZ
                ' Refuels, drains and balance show the save button, as dgvRep_CellParsing does where it runs.
                If e.ColumnIndex >= 4 And e.ColumnIndex <= 6 Then btnSaveData.Visible = True
                RecalcFAZ()
            Case ReportType.RaportAlimentari
                RecalcRepAlim()
            Case ReportType.RaportTimpFunctionare
                RecalcTF()
            Case ReportType.RaportFunctionareDN
                RecalcTFDN()
            Case ReportType.DateBrute And Flag = 1
                RecalcDB()
        End Select
    End Sub

    ''' <summary>
    ''' With editing on in DateBrute, Delete queues DELETE statements in sbSQLCommands. Grid rows
    ''' are not removed; their column 0 values are cleared instead.
    ''' </summary>
    Private Sub dgvRep_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvRep.KeyDown
        If chkAllowEditCell.Checked And TypeReport = ReportType.DateBrute AndAlso e.KeyCode = Keys.Delete Then

            ' Two selected cells whose values parse as ro-RO dates are taken as the ends of a
            ' range. The earlier date becomes the lower bound whatever the selection order, so
            ' picking 10:05 then 09:00 gives >= 09:00 and <= 10:05. If either value fails to
            ' parse, nothing is queued, because the ElseIf branch is not reached.
            If dgvRep.SelectedCells.Count = 2 Then
                Dim F1 As DateTime
                Dim f2 As DateTime
                If DateTime.TryParse(dgvRep.SelectedCells(0).Value, CultureInfo.CreateSpecificCulture("ro-RO"), DateTimeStyles.None, F1) AndAlso DateTime.TryParse(dgvRep.SelectedCells(1).Value, CultureInfo.CreateSpecificCulture("ro-RO"), DateTimeStyles.None, f2) Then
                    ' Each bound subtracts, inside the SQL, the whole hours of the local UTC
                    ' offset for that date. For example, an offset of +3 h gives '2024-05-01
                    ' 09:00:00' - INTERVAL 3 HOUR. Minutes of a fractional offset are dropped.
                    Dim timeZoneOffsetF1 As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(F1)
                    Dim timeZoneOffsetf2 As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(f2)
                    Dim SQLCons As New frmSQLCommnads
                    Select Case DateTime.Compare(F1, f2)
                        Case Is < 0
                            sbSQLCommands.Append("DELETE FROM terminal_")
                            sbSQLCommands.Append(Terminal.Id)
                            sbSQLCommands.Append("_data WHERE `date` >= '")
                            sbSQLCommands.Append(F1.ToString("yyyy-MM-dd HH:mm:ss"))
                            sbSQLCommands.Append("' - INTERVAL " & timeZoneOffsetF1.Hours.ToString("D") & " HOUR")
                            sbSQLCommands.Append(" AND `date` <= '")
                            sbSQLCommands.Append(f2.ToString("yyyy-MM-dd HH:mm:ss"))
                            sbSQLCommands.Append("' - INTERVAL " & timeZoneOffsetf2.Hours.ToString("D") & " HOUR;")
                        Case Else
                            sbSQLCommands.Append("DELETE FROM terminal_")
                            sbSQLCommands.Append(Terminal.Id)
                            sbSQLCommands.Append("_data WHERE `date` >= '")
                            sbSQLCommands.Append(f2.ToString("yyyy-MM-dd HH:mm:ss"))
                            sbSQLCommands.Append("' - INTERVAL " & timeZoneOffsetf2.Hours.ToString("D") & " HOUR")
                            sbSQLCommands.Append(" AND `date` <= '")
                            sbSQLCommands.Append(F1.ToString("yyyy-MM-dd HH:mm:ss"))
                            sbSQLCommands.Append("' - INTERVAL " & timeZoneOffsetF1.Hours.ToString("D") & " HOUR;")

                    End Select
                    ' Column 0 is cleared on every row between the two selected rows inclusive, so
                    ' rows inside the range also show as deleted. Exit Sub skips the per-cell
                    ' branch.
                    Dim rowstart As UInteger = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
                    Dim rowend As UInteger = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
                    For cellrow As UInteger = rowstart To rowend
                        dgvRep.Rows(cellrow).Cells(0).Value = Nothing
                    Next
                    Exit Sub
                End If
            ElseIf dgvRep.SelectedCells.Count > 1 Then
                For Each cell As DataGridViewCell In dgvRep.SelectedCells()
                    If cell.ColumnIndex = 0 Then
                        Dim D1 As DateTime
                        If DateTime.TryParse(cell.Value, CultureInfo.CreateSpecificCulture("ro-RO"), DateTimeStyles.None, D1) Then
                            Dim timeZoneOffsetD1 As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(D1)
                            sbSQLCommands.Append("DELETE FROM terminal_")
                            sbSQLCommands.Append(Terminal.Id)
                            sbSQLCommands.Append("_data WHERE `date` = '")
                            sbSQLCommands.Append(D1.ToString("yyyy-MM-dd HH:mm:ss"))
                            sbSQLCommands.Append("' - INTERVAL " & timeZoneOffsetD1.Hours.ToString("D") & " HOUR;")
                            cell.Value = Nothing
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' With editing off in DateBrute, Shift+Down selects the cell in the current column on the
    ''' first row of a later day. Shift+Up walks back to the last row before the current day's
    ''' midnight and selects the row after it, which is the first row of the current day. Exceptions
    ''' are swallowed silently.
    ''' </summary>
    Private Sub dgvRep_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvRep.KeyUp
        Try
            If chkAllowEditCell.Checked Or TypeReport <> ReportType.DateBrute Then Exit Sub
            If My.Computer.Keyboard.ShiftKeyDown Then
                If dgvRep.CurrentCell IsNot Nothing Then
                    Dim rowIndex As Integer = dgvRep.CurrentCell.RowIndex
                    ' When the current cell is in row 0, the day is read from row 1 instead.
                    If rowIndex = 0 Then rowIndex = 1

                    Dim colIndex As Integer = dgvRep.CurrentCell.ColumnIndex
                    Dim curDate As DateTime = CType(dgvRep.Rows(rowIndex).Cells(0).Value, DateTime).Date
                    If e.KeyCode = Keys.Down Then
                        Dim rowIndexLim As Integer = dgvRep.CurrentCell.RowIndex
                        For i As Integer = rowIndexLim To dgvRep.Rows.Count - 1
                            If CType(dgvRep.Rows(i).Cells(0).Value, DateTime).Date > curDate Then
                                dgvRep.Rows(i).Cells(colIndex).Selected = True
                                Exit Sub
                            End If
                        Next
                    ElseIf e.KeyCode = Keys.Up Then
                        Dim rowIndexLim As Integer = dgvRep.CurrentCell.RowIndex
                        For i As Integer = rowIndexLim To 1 Step -1
                            If CType(dgvRep.Rows(i).Cells(0).Value, DateTime) < curDate Then
                                dgvRep.Rows(i + 1).Cells(colIndex).Selected = True
                                Exit Sub
                            End If
                        Next
                    End If
                End If
                ' Handled is set only when Shift is down and no jump was made, because a
                ' successful jump leaves through Exit Sub.
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After an edit in DateBrute, turns the change into one SQL statement appended to
    ''' sbSQLCommands. The statement is keyed by the row's original date converted to UTC. Input
    ''' that fails to parse restores CellContVal into the cell and queues nothing.
    ''' </summary>
    Private Sub RecalcDB()
        Try
            Dim ResBool As Boolean
            Dim TimeZoneOffset As TimeSpan
            Dim DateRow As DateTime
            ' For a date edit, the row's key is the old value in CellContVal. For any other
            ' column, the key is the unchanged date in column 0 of the edited row.
            If CellEditCol = 0 Then
                ResBool = DateTime.TryParse(CellContVal, CultureInfo.CreateSpecificCulture("ro-RO"), DateTimeStyles.None, DateRow)
                ' Emptying a date cell whose old value was a date queues a DELETE for that
                ' timestamp and stops. It uses the same hour-offset form as dgvRep_KeyDown.
                If String.IsNullOrEmpty(dgvRep.Rows(CellEditRow).Cells(0).Value.ToString) Then
                    If ResBool Then
                        TimeZoneOffset = TimeZone.CurrentTimeZone.GetUtcOffset(DateRow)
                        sbSQLCommands.Append("DELETE FROM terminal_")
                        sbSQLCommands.Append(Terminal.Id)
                        sbSQLCommands.Append("_data WHERE `date` = '")
                        sbSQLCommands.Append(DateRow.ToString("yyyy-MM-dd HH:mm:ss"))
                        sbSQLCommands.AppendLine("' - INTERVAL " & TimeZoneOffset.Hours.ToString("D") & " HOUR;" & vbNewLine)
                        Exit Sub
                    End If
                End If
            Else
                ResBool = DateTime.TryParse(dgvRep.Rows(CellEditRow).Cells(0).Value, CultureInfo.CreateSpecificCulture("ro-RO"), DateTimeStyles.None, DateRow)
            End If
            ' Column 0 holds the date, 1 latitude, 2 longitude and 4 speed. Every other column,
            ' column 3 included, is handled as an io parameter.
            Select Case CellEditCol
                Case 0
                    Dim NewDate As DateTime
                    ResBool = DateTime.TryParse(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, CultureInfo.CreateSpecificCulture("ro-RO"), DateTimeStyles.None, NewDate)
                    If ResBool Then
                        sbSQLCommands.Append("UPDATE terminal_")
                        sbSQLCommands.Append(Terminal.Id)
                        sbSQLCommands.Append("_data SET `date`='")
                        ' The new and old dates both go through ToUniversalTime. At UTC+2, for
                        ' example, a local 12:00 is written as 10:00:00.
                        sbSQLCommands.Append(NewDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        sbSQLCommands.Append("' WHERE `date`='")
                        sbSQLCommands.Append(DateRow.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        sbSQLCommands.Append("';")
                        sbSQLCommands.Append(vbNewLine)
                    Else
                        dgvRep.Rows(CellEditRow).Cells(0).Value = CellContVal
                    End If
                Case 1
                    Dim NewLat As Double
                    ResBool = Double.TryParse(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, NewLat)
                    If ResBool Then
                        sbSQLCommands.Append("UPDATE terminal_")
                        sbSQLCommands.Append(Terminal.Id)
                        sbSQLCommands.Append("_data SET `lat`=")
                        ' Parsing uses the current culture, but F7 with the invariant culture
                        ' always writes seven decimals with a dot, e.g. 45.1234567.
                        sbSQLCommands.Append(NewLat.ToString("F7", CultureInfo.InvariantCulture))
                        sbSQLCommands.Append(" WHERE `date`='")
                        sbSQLCommands.Append(DateRow.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        sbSQLCommands.Append("';")
                        sbSQLCommands.Append(vbNewLine)
                    Else
                        dgvRep.Rows(CellEditRow).Cells(1).Value = CellContVal
                    End If
                Case 2
                    Dim NewLon As Double
                    ResBool = Double.TryParse(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, NewLon)
                    If ResBool Then
                        sbSQLCommands.Append("UPDATE terminal_")
                        sbSQLCommands.Append(Terminal.Id)
                        sbSQLCommands.Append("_data SET `lon`=")
                        sbSQLCommands.Append(NewLon.ToString("F7", CultureInfo.InvariantCulture))
                        sbSQLCommands.Append(" WHERE `date`='")
                        sbSQLCommands.Append(DateRow.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "';")
                        sbSQLCommands.Append(vbNewLine)
                    Else
                        dgvRep.Rows(CellEditRow).Cells(2).Value = CellContVal
                    End If
                Case 4
                    Dim NewSpeed As Byte
                    ' Byte.TryParse limits speed to 0–255. An entry of 300 fails and restores the
                    ' old value.
                    ResBool = Byte.TryParse(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, NewSpeed)
                    If ResBool Then
                        sbSQLCommands.Append("UPDATE terminal_")
                        sbSQLCommands.Append(Terminal.Id)
                        sbSQLCommands.Append("_data SET `speed`=")
                        sbSQLCommands.Append(NewSpeed)
                        sbSQLCommands.Append(" WHERE `date`='")
                        sbSQLCommands.Append(DateRow.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        sbSQLCommands.Append("';")
                        sbSQLCommands.Append(vbNewLine)
                    Else
                        dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal
                    End If
                Case Else
                    Dim NewIo As Int32
                    ' The edited value must parse as Int32. The io string is then rebuilt from
                    ' every column from 5 onward, each integer cell adding "Name:value;". Columns
                    ' named A and B holding 1 and 0 give "A:1;B:0" after the trailing semicolon is
                    ' trimmed.
                    ResBool = Int32.TryParse(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, NewIo)
                    If ResBool Then
                        Dim ParStr As String
                        ParStr = String.Empty
                        For iParCol As Integer = 5 To dgvRep.ColumnCount - 1
                            ' NewIo serves only as the parse target here. Cells that don't parse
                            ' as integers are left out of the io string.
                            ResBool = Int32.TryParse(dgvRep.Rows(CellEditRow).Cells(iParCol).Value, NewIo)
                            If ResBool Then
                                ParStr &= dgvRep.Columns(iParCol).Name & ":" & dgvRep.Rows(CellEditRow).Cells(iParCol).Value & ";"
                            End If
                        Next
                        ParStr = ParStr.TrimEnd(";")
                        sbSQLCommands.Append("UPDATE terminal_")
                        sbSQLCommands.Append(Terminal.Id)
                        sbSQLCommands.Append("_data SET `io`='")
                        sbSQLCommands.Append(ParStr)
                        sbSQLCommands.Append("' WHERE `date`='")
                        sbSQLCommands.Append(DateRow.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        sbSQLCommands.Append("';")
                        sbSQLCommands.Append(vbNewLine)
                    Else
                        dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal
                    End If
            End Select
        Catch ex As Exception
            ' Errors are reported through frmMain.SendError, and nothing is queued for the failed
            ' edit.
            My.Forms.frmMain.SendError("frmReports.RecalcDB", ex)
        End Try
    End Sub
End Class
