' Handles clicks and menu actions on the report grid dgvRep. A click on a cell reading "Traseu" or
' "FAZ" derives a time window from the clicked row and writes it, with the current Terminal, into
' frmMain's route or report controls. It then fires frmMain's own load or report handlers, so the
' main form shows that span. The two menu handlers rewrite grid values in place and queue matching
' UPDATE statements in the shared sbSQLCommands builder rather than running them. btnSaveData
' builds a DELETE/INSERT batch for terminals_norm_alim and runs it through frmSQLCommnads, and
' GreatCircleDist is a standalone distance helper.
Imports FuncEval
Imports System.Globalization
Imports BSE.Windows.Forms
Imports MySql.Data.MySqlClient
Imports System.Text
Imports GMap.NET

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on TypeReport to turn the clicked row into a window held in the shared
    ''' DataOra1/DataOra2 fields. Nothing happens while cell editing is allowed, when
    ''' frmMain.ShowButtonCells is off, or when the clicked cell is empty. Any exception ends the
    ''' handler without a message.
    ''' </summary>
    Private Sub dgvRep_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvRep.CellMouseClick
        Dim IsOK As Boolean
        Try
            ' With editing on, a click is meant to edit the cell, so it must not navigate away.
            If chkAllowEditCell.Checked Then
                Exit Sub
            End If

            If (frmMain.ShowButtonCells) Then
                If dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then Exit Sub
                Dim SelectedRow As UInteger = e.RowIndex
                Select Case TypeReport
                    ' This case has no body, so clicks in this report do nothing.
                    Case ReportType.RaportAlimentari
                    Case ReportType.FAZ
                        Dim ciRO = New System.Globalization.CultureInfo("ro-Ro")
                        ' Only the clicked row is read, and its column 0 must parse as a date in
                        ' the ro-RO culture. The window is then that whole calendar day.
                        IsOK = DateTime.TryParse(dgvRep.Rows(SelectedRow).Cells(0).Value.ToString, ciRO, DateTimeStyles.None, DataOra1)
                        If Not IsOK Then Exit Select

                        DataOra2 = DataOra1
                        If IsOK Then
                            Dim Item As String = dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                            If frmMain.pnlRoute.Enabled AndAlso Item = "Traseu" Then
                                ' If the terminal is missing from the list, the group filter is
                                ' reset to its first entry and its handler is called to refill the
                                ' list. Without this, the SelectedItem assignment below would find
                                ' nothing to select.
                                If Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
                                    frmMain.cmbTShowGroup.SelectedIndex = 0
                                    frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                End If
                                frmMain.dtpTDateFrom.Value = DataOra1.Date
                                ' The end is clamped to the picker's MaxDate by comparing OLE
                                ' Automation values. For a row on day D at 14:30, From is D 00:00
                                ' and To is D+1 00:00, unless MaxDate is earlier.
                                frmMain.dtpTDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpTDateTo.MaxDate.ToOADate, DataOra1.Date.AddDays(1).Date.ToOADate))
                                frmMain.cmbTTerminals.SelectedItem = Terminal.Name
                                ' The dates and terminal must be set before this call, because the
                                ' load handler reads them from frmMain's controls.
                                frmMain.btnTLoadData_Click(Nothing, Nothing)
                                frmMain.XPanderPanelList1.Expand(frmMain.pnlRoute)
                                frmMain.BringToFront()
                            End If
                        End If
                    ' In these reports only some rows carry a date in column 0, so the loop walks
                    ' upward from the clicked row to the nearest one that parses.
                    Case ReportType.FoaieDeParcursTip1, ReportType.RaportDrumuri, ReportType.RaportLEA
                        Dim ciRO = New System.Globalization.CultureInfo("ro-Ro")
                        For i As Integer = SelectedRow To 0 Step -1
                            If dgvRep.Rows(i).Cells(0).Value Is Nothing Then Continue For
                            IsOK = DateTime.TryParse(dgvRep.Rows(i).Cells(0).Value.ToString, ciRO, DateTimeStyles.None, DataOra1)
                            If IsOK Then Exit For
                        Next

                        If Not IsOK Then Exit Select
                        ' A "Total" row in column 4 covers the whole day from the found date. Any
                        ' other row uses its own start time (column 1) and end time (column 3).
                        If dgvRep.Rows(SelectedRow).Cells(4).Value.ToString <> "Total" Then
                            Dim TimpMemorat As TimeSpan, TimpNeeditat As TimeSpan

                            If dgvRep.Rows(SelectedRow).Cells(1).Value Is Nothing Then Exit Select
                            IsOK = TryParseTS(dgvRep.Rows(SelectedRow).Cells(1).Value.ToString, TimpMemorat)
                            If Not IsOK Then Exit Select

                            If dgvRep.Rows(SelectedRow).Cells(3).Value Is Nothing Then Exit Select
                            IsOK = TryParseTS(dgvRep.Rows(SelectedRow).Cells(3).Value.ToString, TimpNeeditat)
                            ' An end of "00:00" is taken as 23:59 so the window does not collapse.
                            ' IsOK still comes from the parse above.
                            If dgvRep.Rows(SelectedRow).Cells(3).Value.ToString = "00:00" Then
                                TimpNeeditat = New TimeSpan(23, 59, 0)
                            End If

                            If Not IsOK Then Exit Select

                            ' DataOra2 must be computed first, while DataOra1 still holds the bare
                            ' date. Each edge is widened by one minute. Example: a date at
                            ' midnight with 08:15 and 10:40 gives 08:14 to 10:41.
                            DataOra2 = DataOra1.AddMinutes(1) + TimpNeeditat
                            DataOra1 = DataOra1.AddMinutes(-1) + TimpMemorat
                        Else
                            DataOra2 = DataOra1.AddDays(1)
                        End If

                        If IsOK Then
                            Dim Item As String = dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                            If frmMain.pnlRoute.Enabled AndAlso Item = "Traseu" Then
                                If Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
                                    frmMain.cmbTShowGroup.SelectedIndex = 0
                                    frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                End If
                                frmMain.dtpTDateFrom.Value = DataOra1
                                frmMain.dtpTDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpTDateTo.MaxDate.ToOADate, DataOra2.ToOADate))
                                frmMain.cmbTTerminals.SelectedItem = Terminal.Name
                                frmMain.btnTLoadData_Click(Nothing, Nothing)
                                frmMain.XPanderPanelList1.Expand(frmMain.pnlRoute)
                                frmMain.BringToFront()
                            End If
                        End If

                        ' This only works when frmMain offers the FAZ report type. It selects that
                        ' type, the terminal and the same window, then builds the report through
                        ' frmMain's own button handler.
                        If frmMain.cmbRReportType.Items.Contains(ReportType.FAZ.ToString) Then
                            If dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "FAZ" Then
                                frmMain.cmbRReportType.SelectedItem = ReportType.FAZ.ToString

                                If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                                    frmMain.cmbRShowGroup.SelectedIndex = 0
                                    frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                End If
                                frmMain.dtpRDateFrom.Value = DataOra1
                                frmMain.dtpRDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra2.ToOADate))
                                frmMain.cmbRTerminals.SelectedItem = Terminal.Name

                                frmMain.btnRMakeReport_Click(Nothing, Nothing)
                            End If
                        End If
                    ' Here column 0 holds the start date and column 3 an end date on the same row,
                    ' with times in columns 1 and 4. An empty cell is skipped, but a non-empty
                    ' cell that fails to parse cancels the click.
                    Case ReportType.FoaieDeParcursTip2
                        Dim ci = New System.Globalization.CultureInfo("ro-Ro")
                        If dgvRep.Rows(SelectedRow).Cells(0).Value IsNot Nothing Then
                            IsOK = DateTime.TryParse(dgvRep.Rows(SelectedRow).Cells(0).Value.ToString, ci, DateTimeStyles.None, DataOra1)
                            If Not IsOK Then Exit Select
                        End If
                        If dgvRep.Rows(SelectedRow).Cells(3).Value IsNot Nothing Then
                            IsOK = DateTime.TryParse(dgvRep.Rows(SelectedRow).Cells(3).Value.ToString, ci, DateTimeStyles.None, DataOra2)
                            If Not IsOK Then Exit Select
                        End If
                        Dim TimpMemorat As TimeSpan, TimpNeeditat As TimeSpan

                        ' An empty time cell leaves its TimeSpan at zero, so that window edge
                        ' falls on the date itself, still shifted by the one-minute margin.
                        If dgvRep.Rows(SelectedRow).Cells(1).Value IsNot Nothing Then
                            IsOK = TryParseTS(dgvRep.Rows(SelectedRow).Cells(1).Value.ToString, TimpMemorat)
                            If Not IsOK Then Exit Select
                        End If
                        If dgvRep.Rows(SelectedRow).Cells(4).Value IsNot Nothing Then
                            IsOK = TryParseTS(dgvRep.Rows(SelectedRow).Cells(4).Value.ToString, TimpNeeditat)
                            If dgvRep.Rows(SelectedRow).Cells(4).Value.ToString = "00:00" Then
                                TimpNeeditat = New TimeSpan(23, 59, 0)
                            End If
                            If Not IsOK Then Exit Select
                        End If

                        ' The same widening as the earlier case is applied, again computing
                        ' DataOra2 before DataOra1 changes.
                        DataOra2 = DataOra1.AddMinutes(1) + TimpNeeditat
                        DataOra1 = DataOra1.AddMinutes(-1) + TimpMemorat

                        If IsOK Then
                            Dim Item As String = dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                            If frmMain.pnlRoute.Enabled AndAlso Item = "Traseu" Then
                                If Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
                                    frmMain.cmbTShowGroup.SelectedIndex = 0
                                    frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                End If
                                frmMain.dtpTDateFrom.Value = DataOra1
                                frmMain.dtpTDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpTDateTo.MaxDate.ToOADate, DataOra2.ToOADate))
                                frmMain.cmbTTerminals.SelectedItem = Terminal.Name
                                frmMain.btnTLoadData_Click(Nothing, Nothing)
                                frmMain.XPanderPanelList1.Expand(frmMain.pnlRoute)
                                frmMain.BringToFront()
                            End If
                        End If

                        If frmMain.cmbRReportType.Items.Contains(ReportType.FAZ.ToString) Then
                            If dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "FAZ" Then
                                frmMain.cmbRReportType.SelectedItem = ReportType.FAZ.ToString

                                If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                                    frmMain.cmbRShowGroup.SelectedIndex = 0
                                    frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                End If
                                frmMain.dtpRDateFrom.Value = DataOra1
                                frmMain.dtpRDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra2.ToOADate))
                                frmMain.cmbRTerminals.SelectedItem = Terminal.Name

                                frmMain.btnRMakeReport_Click(Nothing, Nothing)
                            End If
                        End If
                    ' Only the date in column 0 is used, so both targets get the whole day:
                    ' midnight to the next midnight.
                    Case ReportType.RaportTimpFunctionare
                        Dim ci = New System.Globalization.CultureInfo("ro-Ro")
                        If dgvRep.Rows(SelectedRow).Cells(0).Value IsNot Nothing Then
                            IsOK = DateTime.TryParse(dgvRep.Rows(SelectedRow).Cells(0).Value.ToString, ci, DateTimeStyles.None, DataOra1)
                            If Not IsOK Then Exit Select
                        End If

                        DataOra2 = DataOra1
                        ' Form.Validate must succeed for the active control before either form is
                        ' driven.
                        If Validate() Then
                            Dim Item As String = dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                            If frmMain.pnlRoute.Enabled AndAlso Item = "Traseu" Then
                                If Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
                                    frmMain.cmbTShowGroup.SelectedIndex = 0
                                    frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                End If
                                frmMain.dtpTDateFrom.Value = DataOra1.Date
                                frmMain.dtpTDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpTDateTo.MaxDate.ToOADate, DataOra1.Date.AddDays(1).Date.ToOADate))
                                frmMain.cmbTTerminals.SelectedItem = Terminal.Name
                                frmMain.btnTLoadData_Click(Nothing, Nothing)
                                frmMain.XPanderPanelList1.Expand(frmMain.pnlRoute)
                                frmMain.BringToFront()
                            End If

                            If frmMain.cmbRReportType.Items.Contains(ReportType.FAZ.ToString) Then
                                If dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "FAZ" Then
                                    frmMain.cmbRReportType.SelectedItem = ReportType.FAZ.ToString

                                    If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                                        frmMain.cmbRShowGroup.SelectedIndex = 0
                                        frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
                                    End If
                                    frmMain.dtpRDateFrom.Value = DataOra1.Date
                                    frmMain.dtpRDateTo.Value = DateTime.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra1.AddDays(1).Date.ToOADate))
                                    frmMain.cmbRTerminals.SelectedItem = Terminal.Name

                                    frmMain.btnRMakeReport_Click(Nothing, Nothing)
                                End If
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans consecutive rows from row 1 down. Where the date changes between two rows less than
    ''' 1m30s apart, the later row takes the earlier row's coordinates (columns 1 and 2), and an
    ''' UPDATE keyed by its time is queued. The scan stops at the first date or coordinate that
    ''' fails to parse, and rows already changed stay changed.
    ''' </summary>
    Private Sub tsmiNormalizarePozitii24_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiNormalizarePozitii24.Click
        Try
            Dim lat As Double, lon As Double, DTCurr, DTPrev As DateTime
            ' Dates here parse with the current culture, unlike the ro-RO parsing in the click
            ' handler.
            If Not DateTime.TryParse(dgvRep.Rows(1).Cells(0).Value, DTCurr) Then Exit Sub

            For i As UInteger = 2 To dgvRep.Rows.Count - 1
                If Not DateTime.TryParse(dgvRep.Rows(i).Cells(0).Value, DTPrev) Then Exit Sub

                ' DTCurr holds the earlier row and DTPrev the later one. Example: 23:59:30 then
                ' 00:00:40 the next day is a 70 s gap, so the row is copied; a 2 minute gap is
                ' left alone.
                If (DTCurr.Date <> DTPrev.Date) AndAlso (DTPrev - DTCurr < New TimeSpan(0, 1, 30)) Then
                    If Not Double.TryParse(dgvRep.Rows(i - 1).Cells(1).Value, lat) Then Exit Sub
                    If Not Double.TryParse(dgvRep.Rows(i - 1).Cells(2).Value, lon) Then Exit Sub
                    dgvRep.Rows(i).Cells(1).Value = dgvRep.Rows(i - 1).Cells(1).Value
                    dgvRep.Rows(i).Cells(2).Value = dgvRep.Rows(i - 1).Cells(2).Value

                    sbSQLCommands.Append("UPDATE terminal_")
                    sbSQLCommands.Append(Terminal.Id)
                    sbSQLCommands.Append("_data SET `lat`=")
                    sbSQLCommands.Append(lat.ToString(CultureInfo.InvariantCulture))
                    sbSQLCommands.Append(", `lon`=")
                    sbSQLCommands.Append(lon.ToString(CultureInfo.InvariantCulture))
                    sbSQLCommands.Append(" WHERE `date`='")
                    ' The grid time is converted from local time to UTC before it is matched
                    ' against the date column.
                    sbSQLCommands.Append(DTPrev.ToUniversalTime().ToString("yyyy-MM-dd HH:mm:ss"))
                    sbSQLCommands.AppendLine("';")
                End If
                ' The next comparison starts from this row's time.
                DTCurr = DTPrev
            Next
        Catch ex As Exception
            tsmiNormalizareDate.Text = "Normalizare Date"
            frmMain.SendError("tsmiNormalizareDate_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The two selected cells set the column (from the first selected cell) and the row range. Rows
    ''' strictly between them are rebased so that they continue from the top row's counter while
    ''' keeping their own step sizes. Example: values 100, 5, 7, 12 with the end row below them
    ''' become 100, 100, 102, 107, and the end row is left untouched.
    ''' </summary>
    Private Sub tsmiCorectieTotalFuel_Click(sender As Object, e As EventArgs) Handles tsmiCorectieTotalFuel.Click
        Dim RowIndex, RowCount As Integer, IO As String = String.Empty
        Try
            ' Exactly two cells are needed to mark the start and end of the range.
            If dgvRep.SelectedCells.Count <> 2 Then Exit Sub

            Dim ColIndex As Integer = dgvRep.SelectedCells(0).ColumnIndex, Counter, CounterView, CounterCurrent As Integer, DT As DateTime

            RowIndex = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
            RowCount = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)

            ' A marker line starting with # is written ahead of this batch in the shared builder.
            sbSQLCommands.AppendLine("#Corectie Date TotalFuel " & Terminal.Name)
            ' If a value fails to parse, the counter stays at 0.
            Integer.TryParse(dgvRep.Rows(RowIndex).Cells(ColIndex).Value, Counter)
            Dim dComp As Integer = 0

            ' This starts from the first inner row's own value, so that row's step is 0 and it
            ' takes the top row's counter.
            Integer.TryParse(dgvRep.Rows(RowIndex + 1).Cells(ColIndex).Value, CounterCurrent)

            For i As UInteger = RowIndex + 1 To RowCount - 1
                ' The first row without a parseable date stops the loop. Edits already made to the
                ' grid and queued statements are kept.
                If Not DateTime.TryParse(dgvRep.Rows(i).Cells(0).Value, DT) Then Exit Sub
                Integer.TryParse(dgvRep.Rows(i).Cells(ColIndex).Value, CounterView)
                dComp = CounterView - CounterCurrent

                Counter += dComp
                dgvRep.Rows(i).Cells(ColIndex).Value = Counter

                sbSQLCommands.Append("UPDATE terminal_")
                sbSQLCommands.Append(Terminal.Id)
                ' Rewrites the counter inside the io text by replacing ";id:old;" with ";id:new;",
                ' the column's name being the io id. This only changes a reading stored in exactly
                ' that delimited form.
                sbSQLCommands.Append("_data SET io= REPLACE (io,';" & dgvRep.Columns(ColIndex).Name & ":")
                sbSQLCommands.Append(CounterView)
                sbSQLCommands.Append(";',';" & dgvRep.Columns(ColIndex).Name & ":")
                sbSQLCommands.Append(Counter)
                sbSQLCommands.Append(";') WHERE `date`='")
                sbSQLCommands.Append(DT.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                sbSQLCommands.AppendLine("';")
                ' The next step is measured from this row's original value, not the rewritten one.
                CounterCurrent = CounterView

            Next

        Catch ex As Exception
            tsmiCorectieDate.Text = "Corectie Lipsa Odometru"
            frmMain.SendError("tsmiCorectieLipsaDate_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works only for the FAZ report. It deletes the terminal's stored rows between DataFrom and
    ''' DataTo, then inserts one row for each filled value. Column 4 gives type 'A' and column 5
    ''' type 'R'. Column 6 of the boundary rows gives type 'S'. Every value is written with two
    ''' decimals in the invariant culture.
    ''' </summary>
    Private Sub btnSaveData_Click(sender As Object, e As EventArgs) Handles btnSaveData.Click
        Dim Rec As Byte, Final As Integer, SQLQuery As String, x As Double, i As Integer
        Try
            If TypeReport = ReportType.FAZ Then
                ' The first data row is 4 or 5, depending on whether row 2 has a value in column
                ' 5.
                Rec = CByte(IIf(dgvRep.Rows(2).Cells(5).Value Is Nothing, 4, 5))
                ' The last grid row is not read.
                Final = dgvRep.RowCount - 2
                SQLQuery = "DELETE FROM terminals_norm_alim WHERE id_term = " & Terminal.Id & " AND `date` >= '" & DataFrom.ToString("yyyy-MM-dd") & "' AND `date` <= '" & DataTo.ToString("yyyy-MM-dd  HH:mm:ss") & "';" & vbNewLine
                If dgvRep.Rows(Rec).Cells(6).Value IsNot Nothing Then
                    ' Double.Parse throws on text that is not a number. Because the batch only
                    ' runs at the end, a throw means nothing is deleted or inserted.
                    x = Double.Parse(dgvRep.Rows(Rec).Cells(6).Value.ToString)
                    Dim DT As DateTime
                    TryParseDT(dgvRep.Rows(Rec + 1).Cells(0).Value, DT)
                    ' The opening 'S' value is saved only when the first data day is the 1st of a
                    ' month.
                    If DT.Day = 1 Then
                        SQLQuery &= "INSERT INTO terminals_norm_alim (`id_term`, `date`, `val`, `tip`) VALUES (" & Terminal.Id & ", '" & DT.ToString("yyyy-MM-dd") & "', " & x.ToString("F2", CultureInfo.InvariantCulture) & ", 'S');" & vbNewLine
                    End If
                End If

                For i = Rec + 1 To Final
                    If dgvRep.Rows(i).Cells(4).Value IsNot Nothing Then
                        x = Double.Parse(dgvRep.Rows(i).Cells(4).Value.ToString)
                        Dim DT As DateTime
                        TryParseDT(dgvRep.Rows(i).Cells(0).Value, DT)
                        SQLQuery &= "INSERT INTO terminals_norm_alim (`id_term`, `date`, `val`, `tip`) VALUES (" & Terminal.Id & ", '" & DT.ToString("yyyy-MM-dd") & "', " & x.ToString("F2", CultureInfo.InvariantCulture) & ", 'A');" & vbNewLine
                    End If

                    If dgvRep.Rows(i).Cells(5).Value IsNot Nothing Then
                        x = Double.Parse(dgvRep.Rows(i).Cells(5).Value.ToString)
                        Dim DT As DateTime
                        TryParseDT(dgvRep.Rows(i).Cells(0).Value, DT)
                        SQLQuery &= "INSERT INTO terminals_norm_alim (`id_term`, `date`, `val`, `tip`) VALUES (" & Terminal.Id & ", '" & DT.ToString("yyyy-MM-dd") & "', " & x.ToString("F2", CultureInfo.InvariantCulture) & ", 'R');" & vbNewLine
                    End If
                Next

                If dgvRep.Rows(Final).Cells(6).Value IsNot Nothing Then
                    x = Double.Parse(dgvRep.Rows(Final).Cells(6).Value.ToString)
                    Dim DT As DateTime
                    TryParseDT(dgvRep.Rows(Final).Cells(0).Value, DT)
                    ' The closing 'S' value is saved only when the last day ends its month, and it
                    ' is dated the following day. For example, a last row on the 30th of a 30-day
                    ' month gives a row dated the 1st of the next month.
                    If DT.Day = Date.DaysInMonth(DT.Year, DT.Month) Then
                        DT = DT.AddDays(1)
                        SQLQuery &= "INSERT INTO terminals_norm_alim (`id_term`, `date`, `val`, `tip`) VALUES (" & Terminal.Id & ", '" & DT.ToString("yyyy-MM-dd") & "', " & x.ToString("F2", CultureInfo.InvariantCulture) & ", 'S');" & vbNewLine
                    End If
                End If
                ' The batch is placed in a frmSQLCommnads instance and run through its execute
                ' handler. That form is then disposed and frmMain is flagged to refresh.
                Dim frmSQLCMD As New frmSQLCommnads
                frmSQLCMD.txtSQLCmd.Text = SQLQuery
                frmSQLCMD.btnExecuta_Click(Nothing, Nothing)
                frmSQLCMD.Dispose()
                frmMain.SQLRefresh = True
            End If

        Catch ex As Exception
            frmMain.SendError("btnSaveData_Click", ex)
        End Try

    End Sub

    ''' <summary>
    ''' This handler does no work; clicks are handled in CellMouseClick.
    ''' </summary>
    Private Sub dgvRep_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRep.CellContentClick

    End Sub

    ''' <summary>
    ''' Haversine distance in metres between two points given in degrees. Example: one degree of
    ''' latitude along a meridian gives an angle of about 0.0174533 rad, which times 6,376,500 m is
    ''' about 111,291 m.
    ''' </summary>
    Public Shared Function GreatCircleDist(Lat1 As Double, Long1 As Double, Lat2 As Double, Long2 As Double) As UInteger
        Dim DegressToRadiansFactor As Double = Math.PI / 180
        Dim lat1Rad As Double = Lat1 * DegressToRadiansFactor
        Dim long1Rad As Double = Long1 * DegressToRadiansFactor
        Dim lat2Rad As Double = Lat2 * DegressToRadiansFactor
        Dim long2Rad As Double = Long2 * DegressToRadiansFactor
        Dim dLongRad As Double = long2Rad - long1Rad
        ' Get the square of half the chord length between the posns
        Dim a As Double = Math.Pow(Math.Sin((lat2Rad - lat1Rad) / 2), 2) + Math.Cos(lat1Rad) * Math.Cos(lat2Rad) * Math.Pow(Math.Sin(dLongRad / 2), 2)
        ' Angular distance in radians
        Dim angDist As Double = 2 * Math.Asin(Math.Sqrt(a))
        ' The radius is given in km, and the return line multiplies by 1000 to get metres.
        Dim EarthRadiusKm As Double = 6376.5

        ' The Double result is converted to UInteger, so it is rounded to whole metres.
        Return EarthRadiusKm * 1000.0 * angDist
    End Function

    ''' <summary>
    ''' This only turns the decimal-time box on when frmMain's default says so; otherwise the
    ''' designer state is kept.
    ''' </summary>
    Private Sub frmReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If frmMain.TimpDecimalDefault Then chkTimpDecimal.Checked = True
    End Sub
End Class
