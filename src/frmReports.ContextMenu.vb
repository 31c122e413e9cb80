' Drives the right-click menu of the report grid dgvRep. When the menu opens, the selected row is
' parsed according to TypeReport into the form fields DataOra1 and DataOra2, and only the items
' that suit that report and the user's frmMain flags are made visible. The item handlers read
' those two fields, so they rely on Opening having run for the current selection. Six handlers
' push a time window and the terminal into frmMain's report or route controls and then call
' frmMain's own load handler. Four copy a MySQL query for the window to the clipboard, and the
' handlers wrapped in Try pass failures to frmMain.SendError.
Imports System.Data.OleDb
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GPS_Fleet_Monitor.MySQL
Imports GPS_Fleet_Monitor.Extensions
Imports BSE.Windows.Forms
Imports System.Data.Odbc
Imports FunctionEvaluation
Imports DGVPrinterHelper
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.ComponentModel

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the menu shows. It turns the selected row into a start and end time (DataOra1,
    ''' DataOra2) that the click handlers below use. It also decides which items are visible.
    ''' Setting e.Cancel suppresses the menu entirely, which happens whenever the row cannot yield a
    ''' usable time.
    ''' </summary>
    Private Sub ContextMenuReports_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuReports.Opening
        Try
            ' Every branch reads SelectedCells(0), so with nothing selected the menu is cancelled
            ' before any indexing.
            If dgvRep.SelectedCells.Count < 1 Then
                e.Cancel = True
                Exit Sub
            End If
            ' Every item is hidden first so that nothing from a previous opening stays visible;
            ' each report case below re-enables only its own items.
            tsmiDateBrute.Visible = False
            tsmiClipboardSQL.Visible = False
            tsmiTraseuCursa.Visible = False
            tsmiTraseuZiua.Visible = False
            tsmiTraseuZiua.Visible = False
            tsmiDateBrute24.Visible = False
            tsmiClipboardSQL24.Visible = False
            tsmiSQLEditareInreg.Visible = False
            tsmiCursaFAZ.Visible = False
            tsmiStergeCursa.Visible = False
            tsmiMutaCursa.Visible = False
            tsmiStergeZiua.Visible = False
            tsmiNormalizareDate.Visible = False
            tsmiIncarcaDateBruteCursa.Visible = False
            tsmiCorectieDate.Visible = False
            tsmiFortareMotorOprit.Visible = False
            tsmiFortareMotorPornit.Visible = False

            ' This flag is reused for every parse in a case, so its final value reflects the last
            ' parse attempted; RaportFunctionareDN depends on that.
            Dim IsTimeOK As Boolean
            Select Case TypeReport
                Case ReportType.RaportAlimentari
                    ' The time is taken only from the row of the first selected cell, even if
                    ' cells in several rows are selected.
                    Dim row As UInt32 = dgvRep.SelectedCells(0).RowIndex
                    ' ro-RO culture means dates such as 12.03.2021 are read day first, matching
                    ' the dd.MM.yyyy text this form produces elsewhere.
                    Dim virtureCulture = New CultureInfo("ro-Ro")
                    If dgvRep.Rows(row).Cells(0).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' A refuelling row is a single instant, so both ends of the window are the
                    ' same moment.
                    DataOra2 = DataOra1
                    ' The raw-data items appear only when the DateBrute report type is present in
                    ' frmMain's list of report types, so that list acts as the gate.
                    If frmMain.cmbRReportType.Items.Contains(ReportType.DateBrute.ToString) Then
                        tsmiDateBrute.Visible = True
                        tsmiDateBrute24.Visible = True
                        tsmiIncarcaDateBruteCursa.Visible = True
                    End If
                    ' The SQL clipboard items need either the ACT or the tmpACT flag on frmMain.
                    If frmMain.ACT Or frmMain.tmpACT Then
                        tsmiClipboardSQL.Visible = True
                        tsmiClipboardSQL24.Visible = True
                    End If
                Case ReportType.RaportDrumuri, ReportType.FoaieDeParcursTip1, ReportType.RaportLEA
                    Dim row As UInt32 = dgvRep.SelectedCells(0).RowIndex
                    Dim tmpTS As TimeSpan
                    Dim virtureCulture = New CultureInfo("ro-Ro")
                    ' Only some rows carry the date in column 0, so the loop walks upward from the
                    ' selected row to the nearest row whose column 0 parses as a date. If none is
                    ' found by row 0, the menu is cancelled.
                    For i As Integer = row To 0 Step -1
                        If dgvRep.Rows(i).Cells(0).Value IsNot Nothing Then
                            IsTimeOK = DateTime.TryParse(dgvRep.Rows(i).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                            If IsTimeOK Then Exit For
                        End If
                    Next
                    If Not IsTimeOK Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    If dgvRep.Rows(row).Cells(3).Value IsNot Nothing Then ' ATENTIE la cazul in care terminalul e oprit, campul e gol
                        IsTimeOK = TryParseTS(dgvRep.Rows(row).Cells(3).Value.ToString, tmpTS)
                        ' A duration text of exactly 00:00 is replaced by 23:59 before it is added
                        ' to the date. This keeps the day window within the same day rather than
                        ' collapsing it to midnight.
                        If dgvRep.Rows(row).Cells(3).Value.ToString = "00:00" Then
                            tmpTS = New TimeSpan(23, 59, 00)
                        End If
                        If IsTimeOK Then
                            ' Worked example: column 0 gives 12.03.2021 00:00 and column 3 gives
                            ' 14:30, so DataOra2 becomes 12.03.2021 14:30. DataOra1 temporarily
                            ' takes the same value until column 1 overrides it.
                            DataOra2 = DataOra1 + tmpTS
                            DataOra1 = DataOra2
                            If frmMain.pnlRoute.Enabled Then
                                tsmiTraseuZiua.Visible = True
                            End If
                            If frmMain.cmbRReportType.Items.Contains(ReportType.DateBrute.ToString) Then
                                tsmiDateBrute24.Visible = True
                                tsmiIncarcaDateBruteCursa.Visible = True
                            End If
                            If frmMain.ACT Or frmMain.tmpACT Then
                                tsmiClipboardSQL24.Visible = True
                            End If
                            If frmMain.SSA Or frmMain.tmpSSA Then
                                tsmiStergeZiua.Visible = True
                            End If
                        Else
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    If dgvRep.Rows(row).Cells(1).Value IsNot Nothing Then
                        IsTimeOK = TryParseTS(dgvRep.Rows(row).Cells(1).Value.ToString, tmpTS)
                        If IsTimeOK Then
                            ' Column 1 replaces the time of day while keeping the date. With
                            ' column 1 at 08:15, DataOra1 becomes 12.03.2021 08:15, so the trip
                            ' window runs from 08:15 to 14:30.
                            DataOra1 = DataOra1.Date + tmpTS
                            If frmMain.pnlRoute.Enabled Then
                                tsmiTraseuCursa.Visible = True
                                tsmiTraseuZiua.Visible = True
                            End If
                            If frmMain.cmbRReportType.Items.Contains(ReportType.FAZ.ToString) Then
                                tsmiCursaFAZ.Visible = True
                            End If
                            If frmMain.ACT Or frmMain.tmpACT Then
                                tsmiClipboardSQL24.Visible = True
                            End If
                            If frmMain.SSA Or frmMain.tmpSSA Then
                                tsmiStergeCursa.Visible = True
                                tsmiMutaCursa.Visible = True
                            End If
                        Else
                            ' This leaves without cancelling, so the menu still opens with
                            ' whatever items the column 3 step already made visible.
                            Exit Sub
                        End If
                    End If
                Case ReportType.FoaieDeParcursTip2
                    Dim row As Integer = dgvRep.SelectedCells(0).RowIndex
                    Dim tmpTS1, tmpTS2 As TimeSpan
                    Dim virtureCulture = New CultureInfo("ro-Ro")

                    ' In this layout column 0 and column 3 hold the start and end dates, while
                    ' columns 1 and 4 hold the matching times of day.
                    If dgvRep.Rows(row).Cells(0).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' An empty column 3 is not an error here. DataOra2 simply keeps the value it
                    ' had from the previous menu opening.
                    If dgvRep.Rows(row).Cells(3).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(3).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra2)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If dgvRep.Rows(row).Cells(1).Value IsNot Nothing Then
                        IsTimeOK = TryParseTS(dgvRep.Rows(row).Cells(1).Value.ToString, tmpTS1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If dgvRep.Rows(row).Cells(4).Value IsNot Nothing Then
                        IsTimeOK = TryParseTS(dgvRep.Rows(row).Cells(4).Value.ToString, tmpTS2)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    ' A TimeSpan local starts at zero, so an empty time cell adds nothing. For
                    ' example, 12.03.2021 plus 07:30 in column 1 gives a start of 12.03.2021
                    ' 07:30.
                    DataOra1 += tmpTS1
                    DataOra2 += tmpTS2

                    If frmMain.pnlRoute.Enabled Then
                        tsmiTraseuCursa.Visible = True
                        tsmiTraseuZiua.Visible = True
                    End If
                    If frmMain.cmbRReportType.Items.Contains(ReportType.DateBrute.ToString) Then
                        tsmiDateBrute24.Visible = True
                        tsmiIncarcaDateBruteCursa.Visible = True
                    End If
                    If frmMain.cmbRReportType.Items.Contains(ReportType.FAZ.ToString) Then
                        tsmiCursaFAZ.Visible = True
                    End If
                    If frmMain.ACT Or frmMain.tmpACT Then
                        tsmiClipboardSQL24.Visible = True
                    End If
                    If frmMain.SSA Or frmMain.tmpSSA Then
                        tsmiStergeCursa.Visible = True
                        tsmiMutaCursa.Visible = True
                        tsmiStergeZiua.Visible = True
                    End If
                Case ReportType.FAZ
                    Dim row As UInt32 = dgvRep.SelectedCells(0).RowIndex
                    Dim virtureCulture = New CultureInfo("ro-Ro")
                    If dgvRep.Rows(row).Cells(0).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' A FAZ row is treated as a single instant, and the day-wide items use only
                    ' its date.
                    DataOra2 = DataOra1
                    If frmMain.pnlRoute.Enabled Then
                        tsmiTraseuZiua.Visible = True
                    End If
                    If frmMain.cmbRReportType.Items.Contains(ReportType.DateBrute.ToString) Then
                        tsmiDateBrute24.Visible = True
                    End If
                    If frmMain.ACT Or frmMain.tmpACT Then
                        tsmiClipboardSQL24.Visible = True
                        ' In this case the delete-day item is gated by the ACT flags, whereas the
                        ' trip-report cases gate it by SSA or tmpSSA.
                        tsmiStergeZiua.Visible = True
                    End If
                Case ReportType.RaportTimpFunctionare
                    Dim row As UInt32 = dgvRep.SelectedCells(0).RowIndex
                    Dim virtureCulture = New CultureInfo("ro-Ro")
                    If dgvRep.Rows(row).Cells(0).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    DataOra2 = DataOra1
                    If frmMain.ACT Or frmMain.tmpACT Then
                        tsmiClipboardSQL24.Visible = True
                        tsmiStergeZiua.Visible = True
                    End If
                    If frmMain.cmbRReportType.Items.Contains(ReportType.DateBrute.ToString) Then
                        tsmiDateBrute24.Visible = True
                        tsmiIncarcaDateBruteCursa.Visible = True
                    End If
                Case ReportType.RaportFunctionareDN
                    Dim row As UInt32 = dgvRep.SelectedCells(0).RowIndex
                    Dim tmpTS As TimeSpan
                    Dim virtureCulture = New CultureInfo("ro-Ro")
                    If dgvRep.Rows(row).Cells(0).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' DataOra2 starts equal to the row date so that it still holds a valid value
                    ' if column 2 is empty.
                    DataOra2 = DataOra1
                    If dgvRep.Rows(row).Cells(1).Value IsNot Nothing Then
                        IsTimeOK = TryParseTS(dgvRep.Rows(row).Cells(1).Value.ToString, tmpTS)
                        If IsTimeOK Then
                            DataOra1 = DataOra1.Date + tmpTS
                        End If
                    End If
                    If dgvRep.Rows(row).Cells(2).Value IsNot Nothing Then
                        IsTimeOK = TryParseTS(dgvRep.Rows(row).Cells(2).Value.ToString, tmpTS)
                        If IsTimeOK Then
                            ' The end time is placed on the date of DataOra1. An end time earlier
                            ' than the start therefore gives a window that ends before it begins.
                            DataOra2 = DataOra1.Date + tmpTS
                        End If
                    End If
                    If frmMain.ACT Or frmMain.tmpACT Then
                        tsmiClipboardSQL24.Visible = True
                        tsmiStergeZiua.Visible = True
                        ' IsTimeOK here holds the result of the column 2 parse if that cell has a
                        ' value. Otherwise it holds the column 1 result, or True from the column 0
                        ' parse when both are empty. The trip-level items appear only when that
                        ' final result is True.
                        If IsTimeOK Then tsmiStergeCursa.Visible = True
                    End If
                    If frmMain.cmbRReportType.Items.Contains(ReportType.DateBrute.ToString) Then
                        tsmiDateBrute24.Visible = True
                        If IsTimeOK Then tsmiIncarcaDateBruteCursa.Visible = True
                    End If
                Case ReportType.DateBrute
                    Dim row As UInt32 = dgvRep.SelectedCells(0).RowIndex
                    Dim virtureCulture = New CultureInfo("ro-Ro")
                    ' Unlike the other cases, an empty column 0 does not cancel the menu. DataOra1
                    ' then keeps its value from an earlier opening.
                    If dgvRep.Rows(row).Cells(0).Value IsNot Nothing Then
                        IsTimeOK = DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value.ToString, virtureCulture, DateTimeStyles.None, DataOra1)
                        If Not IsTimeOK Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    DataOra2 = DataOra1
                    ' The editing items need an ACT flag, Flag equal to 1, and the cell-edit
                    ' checkbox to be ticked.
                    If (frmMain.ACT Or frmMain.tmpACT) And Flag = 1 Then
                        If chkAllowEditCell.Checked And Flag = 1 Then
                            tsmiFortareMotorPornit.Visible = True
                            tsmiFortareMotorOprit.Visible = True
                            ' Correction needs exactly two selected cells. Normalisation
                            ' additionally needs both cells to lie in the same column.
                            If dgvRep.SelectedCells.Count = 2 Then
                                tsmiCorectieDate.Visible = True
                                Dim c0 As Integer = dgvRep.SelectedCells(0).ColumnIndex
                                Dim c1 As Integer = dgvRep.SelectedCells(1).ColumnIndex
                                If c0 = c1 Then tsmiNormalizareDate.Visible = True
                            End If
                        End If
                        If frmMain.ACT Or frmMain.tmpACT Then
                            tsmiSQLEditareInreg.Visible = True
                        End If
                    End If
                ' Report types not listed above get no context menu at all.
                Case Else
                    e.Cancel = True
            End Select
        Catch ex As Exception
            ' The exception is only reported. e.Cancel is left as it was, so the menu may still
            ' open with the items set before the failure.
            frmMain.SendError("ContextMenuReports_Opening", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the raw-data report for a window of nimp hours on each side of DataOra1. Holding Shift
    ''' widens the window to a day on each side (1 becomes 24).
    ''' </summary>
    Private Sub tsmiDb1H_Click(sender As Object, e As EventArgs) Handles tsmiDb1H.Click
        Try
            Dim nimp As Integer = 1
            If My.Computer.Keyboard.ShiftKeyDown Then nimp = 24

            If TypeReport = ReportType.RaportAlimentari Then
                ' For refuelling reports, the exact time of the selected row is handed to
                ' SetAutoSearch before the new report is built.
                SetAutoSearch(DataOra1.ToString("dd.MM.yyyy HH:mm"))
            End If
            ' The report type is chosen before the terminal and dates are set. This order is kept
            ' in every handler that rebuilds a report.
            frmMain.cmbRReportType.SelectedItem = ReportType.DateBrute.ToString
            ' If the terminal is not in the current terminal list, the group combo is reset to its
            ' first entry and its change handler is called directly. This repopulates the list
            ' before the terminal is selected.
            If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                frmMain.cmbRShowGroup.SelectedIndex = 0
                frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
            frmMain.dtpRDateFrom.Value = DataOra1.AddHours(-nimp)
            ' The end time is clamped to the picker's MaxDate, because a DateTimePicker throws
            ' when Value exceeds MaxDate. Example: DataOra1 10:00 with Shift gives 10:00 the
            ' previous day to 10:00 the next day, unless that passes MaxDate.
            frmMain.dtpRDateTo.Value = Date.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra1.AddHours(nimp).ToOADate))
            frmMain.cmbRTerminals.SelectedItem = Terminal.Name
            ' The report is built by calling frmMain's button handler directly, using the values
            ' just placed in its controls.
            frmMain.btnRMakeReport_Click(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("tsmiDb1H_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the one-hour handler, with two hours on each side, or 48 with Shift.
    ''' </summary>
    Private Sub tsmiDB2H_Click(sender As Object, e As EventArgs) Handles tsmiDB2H.Click
        Try
            Dim nimp As Integer = 2
            If My.Computer.Keyboard.ShiftKeyDown Then nimp = 48

            If TypeReport = ReportType.RaportAlimentari Then
                SetAutoSearch(DataOra1.ToString("dd.MM.yyyy HH:mm"))
            End If
            frmMain.cmbRReportType.SelectedItem = ReportType.DateBrute.ToString
            If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                frmMain.cmbRShowGroup.SelectedIndex = 0
                frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
            frmMain.dtpRDateFrom.Value = DataOra1.AddHours(-nimp)
            frmMain.dtpRDateTo.Value = Date.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra1.AddHours(nimp).ToOADate))
            frmMain.cmbRTerminals.SelectedItem = Terminal.Name
            frmMain.btnRMakeReport_Click(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("tsmiDB2H_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow again, with six hours on each side, or 144 with Shift.
    ''' </summary>
    Private Sub tsmiDB6H_Click(sender As Object, e As EventArgs) Handles tsmiDB6H.Click
        Try
            Dim nimp As Integer = 6
            If My.Computer.Keyboard.ShiftKeyDown Then nimp = 144

            If TypeReport = ReportType.RaportAlimentari Then
                SetAutoSearch(DataOra1.ToString("dd.MM.yyyy HH:mm"))
            End If
            frmMain.cmbRReportType.SelectedItem = ReportType.DateBrute.ToString
            If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                frmMain.cmbRShowGroup.SelectedIndex = 0
                frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
            frmMain.dtpRDateFrom.Value = DataOra1.AddHours(-nimp)
            frmMain.dtpRDateTo.Value = Date.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra1.AddHours(nimp).ToOADate))
            frmMain.cmbRTerminals.SelectedItem = Terminal.Name
            frmMain.btnRMakeReport_Click(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("tsmiDB6H_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by two menu items. It loads raw data for the whole calendar day of DataOra1, from
    ''' midnight to the next midnight, clamped to MaxDate.
    ''' </summary>
    Private Sub tsmiDBZS_Click(sender As Object, e As EventArgs) Handles tsmiDBZS.Click, tsmiDateBrute24.Click
        Try
            If TypeReport = ReportType.RaportAlimentari Then
                ' This handler assigns frmMain.AutoSearch directly instead of going through
                ' SetAutoSearch as the hour-window handlers do.
                frmMain.AutoSearch = DataOra1.ToString("dd.MM.yyyy HH:mm")
            End If
            frmMain.cmbRReportType.SelectedItem = ReportType.DateBrute.ToString
            If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                frmMain.cmbRShowGroup.SelectedIndex = 0
                frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
            frmMain.dtpRDateFrom.Value = DataOra1.Date
            frmMain.dtpRDateTo.Value = Date.FromOADate(Math.Min(frmMain.dtpRDateTo.MaxDate.ToOADate, DataOra1.AddDays(1).Date.ToOADate))
            frmMain.cmbRTerminals.SelectedItem = Terminal.Name
            frmMain.btnRMakeReport_Click(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("tsmiDBZS_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a query for the terminal's data table covering one hour on each side of DataOra1. The
    ''' bounds are converted from local time to UTC. Example: Terminal.Id 5 and 10:00 local at UTC+2
    ''' give table terminal_5_data and bounds 07:00 to 09:00.
    ''' </summary>
    Private Sub tsmiCC1H_Click(sender As Object, e As EventArgs) Handles tsmiCC1H.Click
        Clipboard.SetDataObject("SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" &
                                DataOra1.AddHours(-1).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <= '" &
                                DataOra1.AddHours(1).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' ORDER BY `date`;")
    End Sub

    ''' <summary>
    ''' Same query shape as above, with two hours on each side of DataOra1.
    ''' </summary>
    Private Sub tsmiCC2H_Click(sender As Object, e As EventArgs) Handles tsmiCC2H.Click
        Clipboard.SetDataObject("SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" &
                                DataOra1.AddHours(-2).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <= '" &
                                DataOra1.AddHours(2).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' ORDER BY `date`;")
    End Sub

    ''' <summary>
    ''' Same query shape as above, with six hours on each side of DataOra1.
    ''' </summary>
    Private Sub tsmiCC6H_Click(sender As Object, e As EventArgs) Handles tsmiCC6H.Click
        Clipboard.SetDataObject("SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" &
                                DataOra1.AddHours(-6).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <= '" &
                                DataOra1.AddHours(6).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' ORDER BY `date`;")
    End Sub

    ''' <summary>
    ''' Loads raw data for exactly the span DataOra1 to DataOra2 that Opening derived from the row,
    ''' padded by one minute at each end.
    ''' </summary>
    Private Sub tsmiIncarcaDateBruteCursa_Click(sender As Object, e As EventArgs) Handles tsmiIncarcaDateBruteCursa.Click
        Try
            frmMain.cmbRReportType.SelectedItem = ReportType.DateBrute.ToString
            If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
                frmMain.cmbRShowGroup.SelectedIndex = 0
                frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
            frmMain.dtpRDateFrom.Value = DataOra1.AddMinutes(-1)
            ' Unlike the hour-window handlers, this end time is not clamped to the picker's
            ' MaxDate.
            frmMain.dtpRDateTo.Value = DataOra2.AddMinutes(1)
            frmMain.cmbRTerminals.SelectedItem = Terminal.Name
            frmMain.btnRMakeReport_Click(Nothing, Nothing)
        Catch ex As Exception
            frmMain.SendError("tsmiIncarcaDateBruteCursa_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by two menu items. It copies a query for the whole local day of DataOra1, both
    ''' UTC-converted bounds included, because the query uses &gt;= and &lt;=.
    ''' </summary>
    Private Sub tsmiCCZS_Click(sender As Object, e As EventArgs) Handles tsmiCCZS.Click, tsmiClipboardSQL24.Click
        Clipboard.SetDataObject("SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" &
                                          DataOra1.Date.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <= '" &
                                          DataOra1.AddDays(1).Date.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' ORDER BY `date`;")
    End Sub

    ''' <summary>
    ''' Loads the route for the DataOra1 to DataOra2 span, padded by one minute, into frmMain's
    ''' route controls (the T-prefixed set) instead of its report controls.
    ''' </summary>
    Private Sub tsmiTraseuCursa_Click(sender As Object, e As EventArgs) Handles tsmiTraseuCursa.Click
        Try
            ' The route panel being disabled means no route can be loaded, so the click does
            ' nothing.
            If Not frmMain.pnlRoute.Enabled Then Exit Sub
            If Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
                frmMain.cmbTShowGroup.SelectedIndex = 0
                frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
            frmMain.dtpTDateFrom.Value = DataOra1.AddMinutes(-1)
            frmMain.dtpTDateTo.Value = DataOra2.AddMinutes(1)
            frmMain.cmbTTerminals.SelectedItem = Terminal.Name
            frmMain.btnTLoadData_Click(Nothing, Nothing)
            ' frmMain is raised after loading so the route is visible over this form.
            frmMain.BringToFront()
        Catch ex As Exception
            frmMain.SendError("tsmiTraseuCursa_Click", ex)
        End Try
    End Sub

End Class
