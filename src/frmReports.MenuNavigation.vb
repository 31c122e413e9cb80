' Context-menu, search and data-correction handlers for the report grid dgvRep, acting on the
' row's terminal (Terminal) and its time window (DataOra1 to DataOra2). Most menu items copy these
' values into frmMain's report or route controls, clamp them to each date picker's range, and then
' start frmMain's report or route loading. Search keeps its position in FindStartRow and
' FindStartCol, which btnCautare and txtCauta reset and btnStartCauta advances. The SQL tools put
' queries on the clipboard, delete one local day, or add UPDATE statements to sbSQLCommands after
' editing grid cells, with timestamps always written in UTC.
Imports System.Text
Imports System.Globalization

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ' meniu contextual

    Private Sub tsmiCursaFAZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiCursaFAZ.Click
        Try
            ' The report type is chosen before the terminal and dates, and the report is built
            ' last, so btnRMakeReport_Click runs with all inputs set.
            frmMain.cmbRReportType.SelectedItem = ReportType.FAZ.ToString

            ' When the terminal is not in the current group's list, the group is set to index 0
            ' and its change handler is called directly so the terminal list is refilled before
            ' the terminal is selected below.
            If Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then frmMain.cmbRShowGroup.SelectedIndex = 0 : frmMain.cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)

            ' selectam perioada "favorita"
            frmMain.dtpRDateFrom.Value = DataOra1.AddMinutes(-1)
            ' Widening the window by one minute on each side keeps records stamped exactly at
            ' DataOra1 or DataOra2 inside the report. For example, 08:15 to 09:40 becomes 08:14 to
            ' 09:41.
            frmMain.dtpRDateTo.Value = DataOra2.AddMinutes(1)

            frmMain.cmbRTerminals.SelectedItem = Terminal.Name

            ' facem raportul
            frmMain.btnRMakeReport_Click(Nothing, Nothing)
        Catch ex As Exception : frmMain.SendError("tsmiCursaFAZ_Click", ex)
        End Try
    End Sub

    Private Sub tsmiTraseuZiua_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiTraseuZiua.Click
        Try
            ' When the route panel is disabled, the handler does nothing: no dates are changed and
            ' no route is loaded.
            If Not frmMain.pnlRoute.Enabled Then Exit Sub

            If Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then frmMain.cmbTShowGroup.SelectedIndex = 0 : frmMain.cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)

            ' The route covers the whole calendar day of DataOra1, from its midnight to the next
            ' midnight, whatever the time of the clicked row.
            frmMain.dtpTDateFrom.Value = DataOra1.Date
            frmMain.dtpTDateTo.Value = DataOra1.Date.AddDays(1)

            frmMain.cmbTTerminals.SelectedItem = Terminal.Name

            frmMain.btnTLoadData_Click(Nothing, Nothing)

            ' frmMain is brought forward and the route panel expanded only after the data has
            ' loaded.
            frmMain.BringToFront()
            frmMain.XPanderPanelList1.Expand(frmMain.pnlRoute)
        Catch ex As Exception : frmMain.SendError("tsmiTraseuZiua_Click", ex)
        End Try
    End Sub

    Private Sub tsmiSQLEditareInreg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiSQLEditareInreg.Click
        Try
            Dim selCel As Integer = dgvRep.SelectedCells.Count

            ' With one selected cell, the query uses DataOra1 instead of the cell's row.
            If selCel = 1 Then
                ' The table name is built from Terminal.Id. Local times are converted to UTC
                ' before formatting, so on a machine at UTC+2 a local 14:00:00 becomes 12:00:00 in
                ' the query.
                Clipboard.SetDataObject("SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` = '" & DataOra1.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "';")
            ElseIf selCel = 2 Then
                ' Which of the two selected cells comes first depends on the order of selection,
                ' so Min and Max give the earlier and later row whatever order the user clicked
                ' them in.
                Dim iRow1 As Integer = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
                Dim iRow2 As Integer = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)

                ' Column 0 must hold the row's timestamp. If either end does not parse, nothing is
                ' copied and the clipboard stays as it was.
                Dim D1 As DateTime : If Not DateTime.TryParse(dgvRep.Rows(iRow1).Cells(0).Value, D1) Then Exit Sub
                Dim D2 As DateTime : If Not DateTime.TryParse(dgvRep.Rows(iRow2).Cells(0).Value, D2) Then Exit Sub

                Clipboard.SetDataObject("SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" & D1.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <= '" & D2.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "';")
            ElseIf selCel >= 3 Then
                Dim D As DateTime
                Dim Result As String = Nothing
                ' One SELECT is written per selected cell, not per row, so several cells in the
                ' same row give repeated lines. Rows whose timestamp does not parse are skipped.
                For index As UInteger = 0 To dgvRep.SelectedCells.Count - 1
                    If DateTime.TryParse(dgvRep.Rows(dgvRep.SelectedCells(index).RowIndex).Cells(0).Value, D) Then
                        Result &= "SELECT * FROM terminal_" & Terminal.Id & "_data WHERE `date` = '" & D.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "';" & vbCrLf
                    End If
                Next
                ' If no selected row had a parseable timestamp, the clipboard is left untouched.
                If Not String.IsNullOrEmpty(Result) Then Clipboard.SetDataObject(Result)
            End If

        Catch ex As Exception : frmMain.SendError("tsmiSQLEditareInreg_Click", ex)
        End Try
    End Sub

    ' cautare in raport

    Private Sub txtCauta_TextChanged(sender As Object, e As EventArgs) Handles txtCauta.TextChanged
        Try
            ' Empty text disables search. Any other text makes Enter trigger btnStartCauta.
            If String.IsNullOrEmpty(txtCauta.Text) Then
                btnStartCauta.Enabled = False
            Else
                Me.AcceptButton = btnStartCauta

                btnStartCauta.Enabled = True
                ' Changing the text restarts the search from the top-left cell.
                FindStartRow = 0
                FindStartCol = 0
            End If
        Catch ex As Exception : frmMain.SendError("txtCauta_TextChanged", ex)
        End Try
    End Sub

    Private Sub btnCloseCauta_Click(sender As Object, e As EventArgs) Handles btnCloseCauta.Click
        ' This guard stops a second close from adding another 40 pixels to the grid height.
        If Not btnCloseCauta.Visible Then Exit Sub

        btnCloseCauta.Visible = False
        lblCauta.Visible = False
        txtCauta.Visible = False
        btnStartCauta.Visible = False
        ' The 40 pixels given back here match the 40 pixels btnCautare_Click takes when it shows
        ' the search bar.
        dgvRep.Height += 40

        ' pentru a deselecta textul din cea ce a fost gasit in datagridview
        dgvRep.Rows(0).Cells(0).Selected = True
        ' Selecting and then deselecting cell (0,0) clears the highlight of the last match. This
        ' line needs at least one row in the grid.
        dgvRep.Rows(0).Cells(0).Selected = False

        ' Multi-selection was turned off by btnStartCauta_Click and is restored here for the copy
        ' and normalize tools.
        dgvRep.MultiSelect = True
    End Sub

    Private Sub btnStartCauta_Click(sender As Object, e As EventArgs) Handles btnStartCauta.Click
        Try
            ' With single selection, selecting a match deselects the previous one, so only the
            ' current hit is highlighted.
            dgvRep.MultiSelect = False

            ' The scan goes row by row, left to right, starting from the saved position.
            For iRow_Rep As Integer = FindStartRow To dgvRep.Rows.Count - 1 'radul a fost gasit - coloana sa o gasim.
                For iCol_Rep As Integer = FindStartCol To dgvRep.Columns.Count - 1
                    ' The match is a case-insensitive substring test on visible cells with a value
                    ' only. Hidden columns and empty cells never match.
                    If dgvRep.Rows(iRow_Rep).Cells(iCol_Rep).Visible AndAlso
                    dgvRep.Rows(iRow_Rep).Cells(iCol_Rep).Value IsNot Nothing AndAlso
                    dgvRep.Rows(iRow_Rep).Cells(iCol_Rep).Value.ToString.ToLower.Contains(txtCauta.Text.ToLower) Then
                        dgvRep.Rows(iRow_Rep).Cells(iCol_Rep).Selected = True
                        ' The position after the match is stored so the next click continues from
                        ' there. For example, a hit at row 3, column 2 makes the next search start
                        ' at row 3, column 3.
                        FindStartRow = iRow_Rep
                        FindStartCol = iCol_Rep + 1
                        Exit Sub
                    End If
                Next

                ' Only the first row scanned resumes mid-row. Every later row starts again at
                ' column 0.
                FindStartCol = 0
            Next

            ' Reaching the end without a hit shows a message and wraps the next search back to the
            ' top.
            MessageBox.Show("Cautarea a ajuns la sfarsitul documentului.", "Cautare", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            FindStartRow = 0
            FindStartCol = 0
        Catch ex As Exception : frmMain.SendError("btnStartCauta_Click", ex)
        End Try
    End Sub

    Private Sub btnCautare_Click(sender As Object, e As EventArgs) Handles btnCautare.Click
        Try
            ' The bar is only shown and the grid only shrunk when it is hidden, so a second click
            ' does not shrink the grid again.
            If Not btnCloseCauta.Visible Then
                btnCloseCauta.Visible = True
                lblCauta.Visible = True
                txtCauta.Visible = True
                btnStartCauta.Visible = True
                dgvRep.Height -= 40

                txtCauta.Focus()
            End If
            ' Whether or not the bar was already open, any highlight is cleared and the search
            ' restarts from the top.
            dgvRep.Rows(0).Cells(0).Selected = True
            dgvRep.Rows(0).Cells(0).Selected = False
            FindStartCol = 0
            FindStartRow = 0
        Catch ex As Exception : frmMain.SendError("btnCautare_Click", ex)
        End Try
    End Sub

    Private Sub tsmiSetDataStartH_Click(sender As Object, e As EventArgs) Handles tsmiSetDataStartH.Click
        frmMain.XPanderPanelList1.Expand(frmMain.pnlRoute)
        ' If the terminal is missing from the route list, the group is set to index 0. The
        ' selection and date below are applied only if the terminal is then found.
        If Not frmMain.cmbTTerminals.SelectedText = Terminal.Name AndAlso Not frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
            frmMain.cmbTShowGroup.SelectedIndex = 0
        End If

        If frmMain.cmbTTerminals.Items.Contains(Terminal.Name) Then
            frmMain.cmbTTerminals.SelectedItem = Terminal.Name

            ' DataOra1 is assigned only when it lies inside the picker's MinDate to MaxDate range,
            ' because an out-of-range Value throws. Otherwise the start date is left unchanged.
            If frmMain.dtpTDateFrom.MinDate <= DataOra1 AndAlso frmMain.dtpTDateFrom.MaxDate >= DataOra1 Then frmMain.dtpTDateFrom.Value = DataOra1
        End If
    End Sub

    ''' <summary>
    ''' Same steps as tsmiSetDataStartH_Click, but for the report panel's terminal list and start
    ''' date.
    ''' </summary>
    Private Sub tsmiSetDataStartR_Click(sender As Object, e As EventArgs) Handles tsmiSetDataStartR.Click
        frmMain.XPanderPanelList1.Expand(frmMain.pnlReports)
        If Not frmMain.cmbRTerminals.SelectedText = Terminal.Name AndAlso Not frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
            frmMain.cmbRShowGroup.SelectedIndex = 0
        End If

        If frmMain.cmbRTerminals.Items.Contains(Terminal.Name) Then
            frmMain.cmbRTerminals.SelectedItem = Terminal.Name

            If frmMain.dtpRDateFrom.MinDate <= DataOra1 AndAlso frmMain.dtpRDateFrom.MaxDate >= DataOra1 Then frmMain.dtpRDateFrom.Value = DataOra1
        End If
    End Sub

    Private Sub tsmiSetDataEndH_Click(sender As Object, e As EventArgs) Handles tsmiSetDataEndH.Click
        ' DataOra2 is clamped to the picker's range instead of being skipped, so an out-of-range
        ' end time becomes the nearest allowed date. Then route data is reloaded.
        If DataOra2 < frmMain.dtpTDateTo.MinDate Then
            frmMain.dtpTDateTo.Value = frmMain.dtpTDateTo.MinDate
        ElseIf DataOra2 > frmMain.dtpTDateTo.MaxDate Then
            frmMain.dtpTDateTo.Value = frmMain.dtpTDateTo.MaxDate
        Else
            frmMain.dtpTDateTo.Value = DataOra2
        End If
        frmMain.btnTLoadData_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Sets only the report end date, clamped the same way. No report is started.
    ''' </summary>
    Private Sub tsmiSetDataEndR_Click(sender As Object, e As EventArgs) Handles tsmiSetDataEndR.Click
        If DataOra2 < frmMain.dtpRDateTo.MinDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MinDate
        ElseIf DataOra2 > frmMain.dtpRDateTo.MaxDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MaxDate
        Else
            frmMain.dtpRDateTo.Value = DataOra2
        End If
    End Sub

    ''' <summary>
    ''' After the end date is set, the report type is switched to DateBrute and the report is built.
    ''' </summary>
    Private Sub tsmiSetDataEndDB_Click(sender As Object, e As EventArgs) Handles tsmiSetDataEndDB.Click
        If DataOra2 < frmMain.dtpRDateTo.MinDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MinDate
        ElseIf DataOra2 > frmMain.dtpRDateTo.MaxDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MaxDate
        Else
            frmMain.dtpRDateTo.Value = DataOra2
        End If
        frmMain.cmbRReportType.SelectedItem = ReportType.DateBrute.ToString
        frmMain.btnRMakeReport_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same clamping, then the report is built as FoaieDeParcursTip1.
    ''' </summary>
    Private Sub tsmiSetDataEndFP_Click(sender As Object, e As EventArgs) Handles tsmiSetDataEndFP.Click
        If DataOra2 < frmMain.dtpRDateTo.MinDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MinDate
        ElseIf DataOra2 > frmMain.dtpRDateTo.MaxDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MaxDate
        Else
            frmMain.dtpRDateTo.Value = DataOra2
        End If
        frmMain.cmbRReportType.SelectedItem = ReportType.FoaieDeParcursTip1.ToString
        frmMain.btnRMakeReport_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same clamping, then the report is built as FAZ.
    ''' </summary>
    Private Sub tsmiSetDataEndFAZ_Click(sender As Object, e As EventArgs) Handles tsmiSetDataEndFAZ.Click
        If DataOra2 < frmMain.dtpRDateTo.MinDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MinDate
        ElseIf DataOra2 > frmMain.dtpRDateTo.MaxDate Then
            frmMain.dtpRDateTo.Value = frmMain.dtpRDateTo.MaxDate
        Else
            frmMain.dtpRDateTo.Value = DataOra2
        End If
        frmMain.cmbRReportType.SelectedItem = ReportType.FAZ.ToString
        frmMain.btnRMakeReport_Click(Nothing, Nothing)
    End Sub

    Private Sub tsmiStergeZiua_Click(sender As Object, e As EventArgs) Handles tsmiStergeZiua.Click
        Try
            ' The default button is No (Button2), so pressing Enter does not delete anything.
            If MessageBox.Show("Doriti stergerea datelor zilei de " & DataOra1.Date.ToString("dd-MM-yyyy") & " pt. " & Terminal.Name, "Stergere Zi - " & Terminal.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' The offset is read separately for the start and end of the day because a clock
                ' change can fall inside the day, making the two offsets differ.
                Dim LocalOffSet As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(DataOra1.Date) ' ce decalaj are fata de UTC
                Dim LocalOffSetADay As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(DataOra1.Date.AddDays(1)) ' pentru a lua in considerare si o eventuala schimbare de ora.
                ' MySQL subtracts each local offset from the local midnights to get UTC bounds. At
                ' +120 minutes, local midnight becomes 22:00 UTC of the previous day. Both bounds
                ' are inclusive, so a record exactly at the next midnight is deleted too.
                Dim strSQL As String = "DELETE FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" & DataOra1.Date.ToString("yyyy-MM-dd HH:mm:ss") & "' - INTERVAL " & CInt(LocalOffSet.TotalMinutes).ToString("D") & " MINUTE AND `date` <= '" & DataOra1.Date.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' - INTERVAL " & CInt(LocalOffSetADay.TotalMinutes).ToString("D") & " MINUTE;" 'cu ora UTC.

                Dim frmCMDsql As New frmSQLCommnads

                frmCMDsql.txtSQLCmd.Text = "#" & Terminal.Name & " - Stergere zi: " & DataOra1.Date.ToString("dd-MM-yyyy") & vbCrLf
                frmCMDsql.txtSQLCmd.Text &= strSQL
                ' The statement is passed to frmMain.ScrieMySQLCMD whichever path follows.
                frmMain.ScrieMySQLCMD(strSQL)

                ' With ShowSQLCmd set, the editor opens with the command for the user to review
                ' and run. Otherwise it runs at once, and the hidden form is disposed before the
                ' user is told the data was deleted.
                If frmMain.ShowSQLCmd Then
                    frmCMDsql.Show()
                Else
                    frmCMDsql.btnExecuta_Click(Nothing, Nothing)
                    frmCMDsql.Dispose()
                    frmCMDsql = Nothing
                    MessageBox.Show("Datele au fost stearse." & vbCrLf & "Verificati corectitudinea rapoartelor.", "Verificati Rapoartele", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception : frmMain.SendError("tsmiStergeZiua_Click", ex)
        End Try
    End Sub

    Private Sub tsmiNormalizareDate_Click(sender As Object, e As EventArgs) Handles tsmiNormalizareDate.Click
        Try
            ' pentru suprimare date false sau gresite, citite cu GPS-ul defect, cu erori de citire date

            If dgvRep.SelectedCells.Count <> 2 OrElse dgvRep.SelectedCells(0).ColumnIndex <> dgvRep.SelectedCells(1).ColumnIndex Then
                Exit Sub
            End If
            Dim col As Integer = dgvRep.SelectedCells(0).ColumnIndex

            Dim iRow1 As Integer = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
            Dim iRow2 As Integer = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)

            Dim MediaInt1, MediaInt2 As Integer, row As UInteger, SumaInt As Integer
            Dim Media1, Media2 As Single
            Dim D As DateTime
            Dim tmpS As Single

            ' The first row's value must be numeric. For latitude and longitude it is also the
            ' value written back.
            If Not Single.TryParse(dgvRep.Rows(iRow1).Cells(col).Value, tmpS) Then Exit Sub

            If col = 1 Or col = 2 Then ' => FAZ
                ' Each row copies the row above it, so every row from iRow1+1 to iRow2 ends up
                ' with the value of row iRow1. The loop stops at the first row whose timestamp
                ' does not parse, after earlier rows were already changed and queued.
                For row = iRow1 + 1 To iRow2
                    If Not DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value, D) Then Exit Sub
                    dgvRep.Rows(row).Cells(col).Value = dgvRep.Rows(row - 1).Cells(col).Value
                    sbSQLCommands.Append("UPDATE terminal_" & Terminal.Id & "_data SET ")

                    Select Case col
                        Case 1
                            ' F5 with the invariant culture writes five decimals with a dot
                            ' separator, whatever the machine's locale.
                            sbSQLCommands.Append("`lat`=" & tmpS.ToString("F5", CultureInfo.InvariantCulture))
                        Case 2
                            sbSQLCommands.Append("`lon`=" & tmpS.ToString("F5", CultureInfo.InvariantCulture))
                    End Select

                    sbSQLCommands.Append(" WHERE `date`='" & D.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                    sbSQLCommands.Append("';")
                    sbSQLCommands.Append(vbCrLf)
                Next

            Else
                If Not Integer.TryParse(dgvRep.Rows(iRow1).Cells(col).Value.ToString, MediaInt1) Then Exit Sub
                If Not Integer.TryParse(dgvRep.Rows(iRow2).Cells(col).Value.ToString, MediaInt2) Then Exit Sub

                ' The two cells are in different rows of the same column, so this row span is at
                ' least 1 and the division below has a nonzero divisor.
                SumaInt = iRow2 - iRow1
                ' Linear interpolation between the two end values. For rows 10 to 14 holding 100
                ' and 140, the step is 10, giving 100, 110, 120, 130 and 140.
                Media1 = (MediaInt2 - MediaInt1) / SumaInt

                Media2 = CSng(MediaInt1)
                For row = iRow1 To iRow2
                    ' CUInt rounds the running Single to a whole number before it is written to
                    ' the cell.
                    dgvRep.Rows(row).Cells(col).Value = CUInt(Media2)
                    Media2 += Media1
                    If Not DateTime.TryParse(dgvRep.Rows(row).Cells(0).Value, D) Then Exit Sub
                    sbSQLCommands.Append("UPDATE terminal_" & Terminal.Id & "_data SET ")
                    Select Case col

                        Case 4

                            ' The speed statement uses the value just written into the cell, so
                            ' the database matches the grid.
                            sbSQLCommands.Append("`speed`=" & dgvRep.Rows(row).Cells(col).Value.ToString)

                        Case Is > 4

                            ' The io field is rebuilt from every column from index 5 on whose
                            ' value parses as an integer, written as Name:value pairs joined by
                            ' semicolons. Non-numeric columns are left out.
                            sbSQLCommands.Append("`io`='")
                            Dim TMPstr As String = String.Empty
                            Dim tmpInt As Integer

                            For XCol = 5 To dgvRep.ColumnCount - 1
                                If Integer.TryParse(dgvRep.Rows(row).Cells(XCol).Value, tmpInt) Then
                                    TMPstr &= dgvRep.Columns(XCol).Name & ":" & dgvRep.Rows(row).Cells(XCol).Value & ";"
                                End If
                            Next
                            ' This removes the separator left after the last pair before the
                            ' closing quote.
                            TMPstr = TMPstr.TrimEnd(";")
                            TMPstr &= "'"
                            sbSQLCommands.Append(TMPstr)
                    End Select
                    sbSQLCommands.Append(" WHERE `date`='" & D.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                    sbSQLCommands.Append("';")
                    sbSQLCommands.Append(vbCrLf)
                Next
            End If

        Catch ex As Exception
            ' On error the menu item's caption is reset before the error is reported.
            tsmiNormalizareDate.Text = "Normalizare Date"
            frmMain.SendError("tsmiNormalizareDate_Click", ex)
        End Try
    End Sub
End Class
