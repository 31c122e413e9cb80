' Normalises text typed into the report grid dgvRep and then recomputes the derived columns and
' totals rows for the active report type. CellParsing rewrites each edited value into the fixed
' format for its column before the grid stores it. The Recalc methods then read the stored values
' back from the data rows and write totals below them. All of them share the same ideas: a band of
' data rows from StartRow to EndRow worked out from the grid's shape, the edited cell's position
' in CellEditRow and CellEditCol, and the value CellContVal that gets written back when a value
' can't be used. The chkTimpDecimal check box picks whether times are shown as decimal hours or
' through frmMain.TSShort. A separate focus handler removes a leftover "PinPos" marker from
' frmMain's temporary map overlay.
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets e.Value to the normalised string for the edited column and then sets ParsingApplied, so
    ''' the grid stores that string as it is. Only a FormatException is caught here, and it sends
    ''' the cell back to CellContVal. Any other exception propagates. Cells outside the data band,
    ''' and columns with no case, keep the text as typed.
    ''' </summary>
    Private Sub dgvRep_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles dgvRep.CellParsing
        Try
            Select Case TypeReport
                Case ReportType.FAZ
                    ' The data band starts at row 4 when row 2, column 3 is empty and at row 5
                    ' otherwise. The first row of the band is the carried-over row that RecalcFAZ
                    ' treats as the opening values.
                    Dim StartRow As Byte = IIf(dgvRep.Rows(2).Cells(3).Value Is Nothing, 4, 5) 'Stabilim de unde incepe randul si pana unde
                    ' Row EndRow + 1 is the last grid row, and RecalcFAZ writes the totals there.
                    ' With 40 rows, EndRow is 38 and the totals go in row 39.
                    Dim EndRow As Byte = dgvRep.RowCount - 2
                    If e.RowIndex >= StartRow And e.RowIndex <= EndRow Then
                        Dim TSTemp As TimeSpan
                        Select Case e.ColumnIndex
                            Case 0 'Data - Day is The Day of week like Monday, Tuesday...
                                ' DateTime.Parse uses the current culture, so "3/4/2024" turns
                                ' into a dd.MM.yyyy string. Text that is not a date throws a
                                ' FormatException and ends in the Catch.
                                e.Value = DateTime.Parse(e.Value).ToString("dd.MM.yyyy")
                            Case 2 'Distanta parcursa
                                ' An empty distance becomes "0" here and then "0.00" on the next
                                ' line. Distance therefore never stays blank, which the summing
                                ' loop in RecalcFAZ relies on.
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = 0D.ToString
                                e.Value = Double.Parse(ReplaceDecSep(e.Value.ToString)).ToString("F2")
                            Case 3 'Odometru
                                If e.Value = Nothing Then e.Value = Nothing
                                ' Odometer readings are rounded to whole units, so 12345.6 is
                                ' stored as "12346". An empty cell stays empty.
                                If e.Value IsNot Nothing Then e.Value = Double.Parse(ReplaceDecSep(e.Value.ToString)).ToString("F0")
                            Case 4 'Alimentari
                                If e.Value IsNot Nothing AndAlso e.Value <> Nothing Then
                                    ' Loadings keep two decimals. Unlike distance, an empty value
                                    ' stays blank instead of becoming zero.
                                    e.Value = Double.Parse(ReplaceDecSep(e.Value.ToString)).ToString("F2")
                                ElseIf e.Value = Nothing Then
                                    e.Value = Nothing
                                End If
                                ' Editing columns 4, 5 or 6 shows the save button. The other
                                ' columns in this report do not.
                                btnSaveData.Visible = True
                            Case 5 'Perfuzari
                                If e.Value IsNot Nothing AndAlso e.Value <> Nothing Then
                                    Dim DVal As String = ReplaceDecSep(e.Value.ToString)
                                    ' Values in this column are always stored as negative. Typing
                                    ' "5" gives "-5.00", while "-5" already has the sign and is
                                    ' left as it is.
                                    If Not DVal.Contains("-") Then DVal = String.Concat("-", DVal)
                                    e.Value = Double.Parse(DVal).ToString("F2")
                                ElseIf e.Value = Nothing Then
                                    e.Value = Nothing
                                End If
                                btnSaveData.Visible = True
                            Case 6 'Sold Final
                                ' An empty closing balance becomes 0 and is stored as "0.00".
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = 0
                                e.Value = Double.Parse(ReplaceDecSep(e.Value.ToString)).ToString("F2")
                                btnSaveData.Visible = True
                            Case 8 'Timp de functionare
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                ' The time is parsed into TSTemp, and the next line caps it at one
                                ' day, so "26:00" is stored as 24 hours. With decimal mode on,
                                ' 7:30 is shown as "7.50".
                                TryParseTS(e.Value.ToString, TSTemp)
                                If TSTemp > New TimeSpan(24, 0, 0) Then TSTemp = New TimeSpan(24, 0, 0)
                                If chkTimpDecimal.Checked Then
                                    e.Value = TSTemp.TotalHours.ToString("F2")
                                Else
                                    e.Value = frmMain.TSShort(TSTemp)
                                End If
                        End Select
                    End If
                Case ReportType.RaportAlimentari
                    ' Same start rule as FAZ but tested on column 2. EndRow leaves two rows after
                    ' the band, because RecalcRepAlim writes the incoming sum into EndRow + 1 and
                    ' the outgoing sum into EndRow + 2.
                    Dim StartRow As Byte = IIf(dgvRep.Rows(2).Cells(2).Value Is Nothing, 4, 5) 'Stabilim de unde incepe randul si pana unde
                    Dim EndRow As Byte = dgvRep.RowCount - 3
                    If e.RowIndex >= StartRow And e.RowIndex <= EndRow Then
                        Select Case e.ColumnIndex
                            Case 0 'Data - Day is The Day of week like Monday, Tuesday...
                                ' In this report the date keeps its time of day as well.
                                e.Value = DateTime.Parse(e.Value).ToString("dd.MM.yyyy HH:mm")
                            Case 4
                                ' An empty amount becomes "0.00", so RecalcRepAlim can parse every
                                ' row in the band.
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = 0D.ToString
                                e.Value = Double.Parse(ReplaceDecSep(e.Value.ToString)).ToString("F2")
                        End Select
                    End If
                Case ReportType.RaportTimpFunctionare
                    Dim StartRow As Byte = IIf(dgvRep.Rows(2).Cells(2).Value Is Nothing, 4, 5) 'Stabilim de unde incepe randul si pana unde
                    Dim EndRow As Byte = dgvRep.RowCount - 2
                    If e.RowIndex >= StartRow And e.RowIndex <= EndRow Then
                        Dim TSTemp As TimeSpan
                        Select Case e.ColumnIndex
                            Case 0 'Data - Day is The Day of week like Monday, Tuesday...
                                e.Value = DateTime.Parse(e.Value).ToString("dd.MM.yyyy")
                            ' Columns 2 and 3 always add up to 24 hours. Typing 18:30 here writes
                            ' 05:30 into column 3, or 18.50 and 5.50 in decimal mode.
                            Case 2 'Sfarsit ultima serviciu
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                TryParseTS(e.Value.ToString, TSTemp)
                                If TSTemp > New TimeSpan(24, 0, 0) Then TSTemp = New TimeSpan(24, 0, 0)
                                If chkTimpDecimal.Checked Then
                                    e.Value = TSTemp.TotalHours.ToString("F2")
                                    dgvRep.Rows(e.RowIndex).Cells(3).Value = (New TimeSpan(24, 0, 0) - TSTemp).TotalHours.ToString("F2")
                                Else
                                    e.Value = frmMain.TSShort(TSTemp)
                                    dgvRep.Rows(e.RowIndex).Cells(3).Value = frmMain.TSShort(New TimeSpan(24, 0, 0) - TSTemp)
                                End If
                            ' This is the mirror of column 2: the edited value is capped at 24
                            ' hours and column 2 gets the remainder of the day.
                            Case 3 'Timp inactiv
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                TryParseTS(e.Value.ToString, TSTemp)
                                If TSTemp > New TimeSpan(24, 0, 0) Then TSTemp = New TimeSpan(24, 0, 0)
                                If chkTimpDecimal.Checked Then
                                    e.Value = TSTemp.TotalHours.ToString("F2")
                                    dgvRep.Rows(e.RowIndex).Cells(2).Value = (New TimeSpan(24, 0, 0) - TSTemp).TotalHours.ToString("F2")
                                Else
                                    e.Value = frmMain.TSShort(TSTemp)
                                    dgvRep.Rows(e.RowIndex).Cells(2).Value = frmMain.TSShort(New TimeSpan(24, 0, 0) - TSTemp)
                                End If
                            ' Start and end times are only reformatted through TSShort. They are
                            ' not capped at 24 hours and are never shown as decimals, so RecalcTF
                            ' can parse them as times.
                            Case 4, 5 'Inceput serv, Sfar serv
                                If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                TryParseTS(e.Value.ToString, TSTemp)
                                e.Value = frmMain.TSShort(TSTemp)
                        End Select
                    End If
                Case ReportType.RaportFunctionareDN
                    ' This report has a fixed first data row, and EndRow leaves nine rows after
                    ' the band. Row e.RowIndex + 1, which the cases below read, therefore always
                    ' exists.
                    Dim StartRow As Byte = 8 '(9-er) Stabilim de unde incepe randul si pana unde
                    Dim EndRow As Byte = dgvRep.RowCount - 10
                    If e.RowIndex >= StartRow And e.RowIndex <= EndRow Then
                        Dim TSTemp As TimeSpan
                        Select Case e.ColumnIndex
                            Case 0 'Data - Day is The Day of week like Monday, Tuesday...
                                e.Value = DateTime.Parse(e.Value).ToString("dd.MM.yyyy")
                            Case 1 'Programat
                                ' Flag decides which columns may change. With Flag 0 only column 1
                                ' is accepted, and with Flag 1 only the pair in columns 2 and 3.
                                If Flag = 0 Then
                                    ' An emptied cell falls back to CellContVal instead of to
                                    ' zero.
                                    If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = CellContVal 'programat
                                    TryParseTS(e.Value.ToString, TSTemp)

                                    'Daca timpul de deplasare + timpul programat > de 24, aduc timpul programat la valaoarea 24 ore minus timp deplasare
                                    Dim TSDeplas As TimeSpan = Nothing : TryParseTS(dgvRep.Rows(e.RowIndex).Cells(2).Value, TSDeplas)

                                    Dim TSProgr24h As TimeSpan = New TimeSpan(24, 0, 0)
                                    ' The ceiling for the programmed time plus travel is 24 hours.
                                    ' When the next row has no Tag, the ceiling becomes that row's
                                    ' column 1 value instead.
                                    If dgvRep.Rows(e.RowIndex + 1).Tag Is Nothing Then TryParseTS(dgvRep.Rows(e.RowIndex + 1).Cells(1).Value, TSProgr24h)

                                    ' With programmed 20:00, travel 06:00 and a 24-hour ceiling,
                                    ' the sum reaches the ceiling, so the stored value becomes
                                    ' 18:00.
                                    If TSTemp + TSDeplas >= TSProgr24h Then TSTemp = TSProgr24h - TSDeplas
                                    e.Value = frmMain.TSShort(TSTemp)
                                Else
                                    ' When Flag is not 0, any edit to column 1 is discarded by
                                    ' writing back CellContVal.
                                    e.Value = CellContVal
                                End If
                            Case 2 'Deplasare
                                ' With Flag 1 the travel time and the schedule in column 3 are
                                ' complementary, just like columns 2 and 3 in the working-time
                                ' report.
                                If Flag = 1 Then
                                    If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                    TryParseTS(e.Value.ToString, TSTemp)
                                    If TSTemp > New TimeSpan(24, 0, 0) Then TSTemp = New TimeSpan(24, 0, 0)
                                    If chkTimpDecimal.Checked Then
                                        e.Value = TSTemp.TotalHours.ToString("F2")
                                        dgvRep.Rows(e.RowIndex).Cells(3).Value = (New TimeSpan(24, 0, 0) - TSTemp).TotalHours.ToString("F2")
                                    Else
                                        e.Value = frmMain.TSShort(TSTemp)
                                        dgvRep.Rows(e.RowIndex).Cells(3).Value = frmMain.TSShort(New TimeSpan(24, 0, 0) - TSTemp)
                                    End If
                                Else
                                    ' Otherwise travel is capped so that the programmed time in
                                    ' column 1 plus travel stays under the same ceiling. With
                                    ' programmed 20:00 and 06:00 typed, travel is stored as 04:00.
                                    If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                    TryParseTS(e.Value.ToString, TSTemp)

                                    'Daca timpul de deplasare + timpul programat > de 24, aduc timpul programat la valaoarea 24 ore minus timp deplasare
                                    Dim TSProgr As TimeSpan : TryParseTS(dgvRep.Rows(e.RowIndex).Cells(1).Value.ToString, TSProgr)
                                    Dim TSProgr24h As TimeSpan = New TimeSpan(24, 0, 0)
                                    If dgvRep.Rows(e.RowIndex + 1).Tag Is Nothing Then TryParseTS(dgvRep.Rows(e.RowIndex + 1).Cells(1).Value, TSProgr24h)

                                    If TSProgr + TSTemp >= TSProgr24h Then TSTemp = TSProgr24h - TSProgr
                                    If chkTimpDecimal.Checked Then
                                        e.Value = TSTemp.TotalHours.ToString("F2")
                                    Else
                                        e.Value = frmMain.TSShort(TSTemp)
                                    End If
                                End If
                            ' Editing column 3 under Flag 1 rewrites column 2 as the remainder of
                            ' 24 hours. Under any other Flag the cell is cleared.
                            Case 3 'Program
                                If Flag = 1 Then
                                    If e.Value Is Nothing OrElse e.Value = Nothing Then e.Value = "00:00"
                                    TryParseTS(e.Value.ToString, TSTemp)
                                    If TSTemp > New TimeSpan(24, 0, 0) Then TSTemp = New TimeSpan(24, 0, 0)
                                    If chkTimpDecimal.Checked Then
                                        e.Value = TSTemp.TotalHours.ToString("F2")
                                        dgvRep.Rows(e.RowIndex).Cells(2).Value = (New TimeSpan(24, 0, 0) - TSTemp).TotalHours.ToString("F2")
                                    Else
                                        e.Value = frmMain.TSShort(TSTemp)
                                        dgvRep.Rows(e.RowIndex).Cells(2).Value = frmMain.TSShort(New TimeSpan(24, 0, 0) - TSTemp)
                                    End If
                                Else
                                    e.Value = Nothing 'Aici caseta e readOnly deci ca sa nu faci greseala - stergi continutul daca pe coloana REAL nu exista caracter
                                End If
                        End Select
                    End If
                ' For these two report types no case applies, so the text is accepted as typed.
                Case ReportType.FoaieDeParcursTip1

                Case ReportType.FoaieDeParcursTip2

            End Select

            ' Without this flag the grid would try its own conversion of e.Value to the cell's
            ' value type.
            e.ParsingApplied = True
        Catch fx As FormatException
            ' If the text can't be parsed, the value from before the edit is put back instead of
            ' rejecting the edit.
            e.Value = CellContVal
            e.ParsingApplied = True
        End Try
    End Sub

    ''' <summary>
    ''' Se apeleaza din frmRep.CellValueChanged, cand avem modificari in dgvRep
    ''' </summary>
    ''' <remarks>RecalcFAZ code must from this point be duplicate into Cellbeginedit to -> dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal</remarks>
    Friend Sub RecalcFAZ()
        ' Rebuilds the FAZ report from the data band. The steps are: an optional odometer chain,
        ' column totals, daily consumption, normative consumption, per-row averages, a rolling
        ' fuel balance, and finally the totals row at EndRow + 1. Any exception sends the edited
        ' cell back to CellContVal.
        Try
            ' Here the start row is chosen from row 2, column 5. The row StartRow itself only
            ' holds opening values, so every loop below starts at StartRow + 1.
            Dim StartRow As Byte = IIf(dgvRep.Rows(2).Cells(5).Value Is Nothing, 4, 5) 'Stabilim de unde incepe randul si pana unde
            Dim EndRow As Byte = dgvRep.RowCount - 2

            ' The odometer column is rebuilt only when the terminal's Odometru setting is 0 or 199
            ' and the edited cell is the opening odometer.
            If (Terminal.Odometru = 0 Or Terminal.Odometru = 199) AndAlso (CellEditCol = 3 And CellEditRow = StartRow) Then
                'Odometer has been edited and we must calculate distances also
                Dim Odometer As UInteger = Double.Parse(dgvRep.Rows(StartRow).Cells(3).Value)
                For i As Byte = StartRow + 1 To EndRow
                    ' Odometer is an unsigned integer, so each step is rounded to a whole number.
                    ' From 1000 with distances 12.4 and 7.7 the chain is 1012 and then 1020.
                    Odometer += Double.Parse(dgvRep.Rows(i).Cells(2).Value.ToString)
                    dgvRep.Rows(i).Cells(3).Value = Odometer.ToString("F0")
                Next
            End If

            Dim DistTotala, Incarcari, Descarcari, PerfortTotale, KMperL, Consum, ConsumTotal As Double
            Dim TSFncTotal As TimeSpan

            For i As Int32 = StartRow + 1 To EndRow '+1 Deoarece StartRow e randul cu Odometru ultimei zile din luna precedenta
                DistTotala += Double.Parse(dgvRep.Rows(i).Cells(2).Value.ToString)
                If dgvRep.Rows(i).Cells(4).Value IsNot Nothing Then Incarcari += Double.Parse(dgvRep.Rows(i).Cells(4).Value.ToString)
                ' Loadings are summed as magnitudes: after every addition the running total is
                ' forced non-negative.
                If Incarcari < 0 Then Incarcari *= -1
                If dgvRep.Rows(i).Cells(5).Value IsNot Nothing Then Descarcari += Double.Parse(dgvRep.Rows(i).Cells(5).Value.ToString)
                ' Unloadings are kept non-positive the same way, so the total is written with a
                ' minus sign.
                If Descarcari > 0 Then Descarcari *= -1
                Dim TS As TimeSpan
                ' A blank time cell makes ToString throw, which sends the whole recalculation into
                ' the Catch.
                TryParseTS(dgvRep.Rows(i).Cells(8).Value.ToString, TS)
                TSFncTotal += TS

                Dim DtTemp As Date : TryParseDT(dgvRep.Rows(i).Cells(0).Value, DtTemp)
                ' The weekday in column 1 is refilled from the date in column 0 on every run, so
                ' changing a date also updates its day name.
                dgvRep.Rows(i).Cells(1).Value = frmMain.GetRomDayOfWeek(DtTemp.DayOfWeek).ToString
            Next
            dgvRep.Rows(EndRow + 1).Cells(2).Value = DistTotala.ToString("F2")
            ' A zero total is shown as a blank cell, not as "0.00".
            If Incarcari > 0 Then
                dgvRep.Rows(EndRow + 1).Cells(4).Value = Incarcari.ToString("F2")
            ElseIf Incarcari = 0 Then
                dgvRep.Rows(EndRow + 1).Cells(4).Value = Nothing
            End If
            If Descarcari < 0 Then
                dgvRep.Rows(EndRow + 1).Cells(5).Value = Descarcari.ToString("F2")
            ElseIf Descarcari = 0 Then
                dgvRep.Rows(EndRow + 1).Cells(5).Value = Nothing
            End If
            If chkTimpDecimal.Checked Then
                dgvRep.Rows(EndRow + 1).Cells(8).Value = TSFncTotal.TotalHours.ToString("F2")
            Else
                dgvRep.Rows(EndRow + 1).Cells(8).Value = frmMain.TSShort(TSFncTotal)
            End If

            'Consum si mediu
            If Terminal.TotalFuel > 0 Or Terminal.ConsumMediuNorm > 0 Then
                ' Daily consumption is the previous balance plus loadings plus unloadings minus
                ' the day's closing balance. For example, 50 + 40 + (-5) - 60 gives 25.00. The
                ' closing balance then becomes the opening balance for the next row.
                If Terminal.TotalFuel = Terminal.FuelLevel Then
                    Dim SoldInitial As Double
                    If dgvRep.Rows(StartRow).Cells(6).Value IsNot Nothing Then SoldInitial = Double.Parse(dgvRep.Rows(StartRow).Cells(6).Value.ToString)
                    For i As Int32 = StartRow + 1 To EndRow
                        Dim I1 As Double = 0, I2 As Double = 0, TotalFuel As Double = 0
                        If dgvRep.Rows(i).Cells(4).Value IsNot Nothing Then I1 = Double.Parse(dgvRep.Rows(i).Cells(4).Value.ToString)
                        If dgvRep.Rows(i).Cells(5).Value IsNot Nothing Then I2 = Double.Parse(dgvRep.Rows(i).Cells(5).Value.ToString)
                        If dgvRep.Rows(i).Cells(6).Value IsNot Nothing Then TotalFuel = Double.Parse(dgvRep.Rows(i).Cells(6).Value.ToString)
                        Consum = SoldInitial + I1 + I2 - TotalFuel
                        Consum = Math.Round(Consum, 2)
                        dgvRep.Rows(i).Cells(7).Value = Consum.ToString("F2")
                        ConsumTotal += Consum
                        SoldInitial = TotalFuel
                    Next
                End If
                ' With a norm configured, consumption comes from the norm. TipNorma 1 uses km ×
                ' column 9 / 100, so 150 km at 8 gives 12. TipNorma 2 uses active hours × column
                ' 10, so 2.5 h at 4 gives 10.
                If Terminal.ConsumMediuNorm > 0 Then
                    For RI As Int32 = StartRow + 1 To EndRow
                        If Terminal.TipNorma = 1 Then
                            Consum = Double.Parse(dgvRep.Rows(RI).Cells(2).Value.ToString) * Double.Parse(dgvRep.Rows(RI).Cells(9).Value.ToString) / 100
                        ElseIf Terminal.TipNorma = 2 Then
                            Dim TSActiv As TimeSpan : TryParseTS(dgvRep.Rows(RI).Cells(8).Value.ToString, TSActiv)
                            Consum = TSActiv.TotalHours * Double.Parse(dgvRep.Rows(RI).Cells(10).Value.ToString)
                        End If
                        dgvRep.Rows(RI).Cells("Consum").Value = Consum.ToString("F2")
                    Next
                End If

                Dim SoldInit As Single = 0, BifaConsum As Boolean
                ' The balance is only recomputed from consumption when a norm is configured and
                ' the opening row's column 6 parses as a number. That number is the starting point
                ' for SoldInit.
                If Terminal.ConsumMediuNorm > 0 AndAlso dgvRep.Rows(StartRow).Cells(6).Value IsNot Nothing AndAlso Single.TryParse(dgvRep.Rows(StartRow).Cells(6).Value, SoldInit) Then 'Verifica daca avem sold initial si bife active pt calc consum
                    BifaConsum = True
                End If

                ' The total is rebuilt from column 7 as it stands now, so it includes any values
                ' written by the loops above.
                ConsumTotal = 0
                For i As Int32 = StartRow + 1 To EndRow
                    ' The cell values are converted implicitly, and an empty cell gives 0.
                    Dim km As Double = dgvRep.Rows(i).Cells(2).Value
                    Consum = dgvRep.Rows(i).Cells(7).Value 'Get the value which is entered by user
                    ConsumTotal += Consum : Dim TSActiv As TimeSpan
                    TryParseTS(dgvRep.Rows(i).Cells(8).Value.ToString, TSActiv)
                    ' Below 0.1 L or 1 km the average is forced to 0.00. Otherwise 12 L over 150
                    ' km gives 8.00 L/100 km.
                    If Consum > 0.1 And km > 1 Then
                        dgvRep.Rows(i).Cells(9).Value = (Consum / km * 100).ToString("F2")
                    Else
                        dgvRep.Rows(i).Cells(9).Value = 0.ToString("F2")
                    End If
                    ' The hourly rate needs more than 5 minutes of activity. For example, 10 L
                    ' over 2.5 h gives 4.00.
                    If Consum > 0.1 And TSActiv.TotalMinutes > 5 Then
                        dgvRep.Rows(i).Cells(10).Value = (Consum / TSActiv.TotalHours).ToString("F2")
                    Else
                        dgvRep.Rows(i).Cells(10).Value = 0.ToString("F2")
                    End If
                    If BifaConsum Then
                        'recalculez coloana Sold final (cu consum) 
                        Dim i1, i2 As Single
                        If Not Single.TryParse(dgvRep.Rows(i).Cells(4).Value, i1) Then i1 = 0
                        If Not Single.TryParse(dgvRep.Rows(i).Cells(5).Value, i2) Then i2 = 0
                        ' Rolling balance: an opening 60 with 40 loaded, -5 unloaded and 25
                        ' consumed gives 70.00. Each row starts from the row before it.
                        SoldInit = SoldInit + i1 + i2 - Consum
                        dgvRep.Rows(i).Cells(6).Value = SoldInit.ToString("F2")
                        ' A balance above the tank capacity is painted OrangeRed. Otherwise the
                        ' colour is reset, so a row that is corrected loses the highlight.
                        If Terminal.CapTank > 0 AndAlso SoldInit > Terminal.CapTank Then
                            dgvRep.Rows(i).Cells(6).Style.BackColor = Color.OrangeRed
                        Else
                            dgvRep.Rows(i).Cells(6).Style.BackColor = SystemColors.Window
                        End If
                    End If
                Next
                dgvRep.Rows(EndRow + 1).Cells(7).Value = ConsumTotal.ToString("F2")
                ' The month's averages use the same thresholds as the per-row averages, applied to
                ' the summed distance and summed working time.
                If ConsumTotal > 0.1 And DistTotala > 1 Then
                    dgvRep.Rows(EndRow + 1).Cells(9).Value = (ConsumTotal / DistTotala * 100).ToString("F2")
                Else
                    dgvRep.Rows(EndRow + 1).Cells(9).Value = 0.ToString("F2")
                End If
                If ConsumTotal > 0.1 And TSFncTotal.TotalMinutes > 5 Then
                    dgvRep.Rows(EndRow + 1).Cells(10).Value = (ConsumTotal / TSFncTotal.TotalHours).ToString("F2")
                Else
                    dgvRep.Rows(EndRow + 1).Cells(10).Value = 0.ToString("F2")
                End If
            End If

        Catch ex As Exception
            ' The edited cell is put back to CellContVal and the whole recalculation runs again.
            ' If it fails again with the restored value, the cell already equals CellContVal, so
            ' the check stops any further recursion.
            If Not Object.Equals(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, CellContVal) Then
                dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal
                RecalcFAZ()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Se apeleaza din frmRep.CellValueChanged, cand avem modificari in dgvRep
    ''' </summary>
    ''' <remarks>RecalcFAZ code must from this point be duplicate into Cellbeginedit to -> dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal</remarks>
    Private Sub RecalcRepAlim()
        ' Totals for the fuelling report. The edited column 4 is split into a sum of positive
        ' amounts, written to row EndRow + 1, and a sum of all other amounts, written to EndRow +
        ' 2.
        Try
            Dim StartRow As Byte = IIf(dgvRep.Rows(2).Cells(2).Value Is Nothing, 4, 5) 'Stabilim de unde incepe randul si pana unde
            Dim EndRow As Byte = dgvRep.RowCount - 3
            Dim ValInc, ValDesc As Double

            ' Unlike FAZ, this band has no opening row, so the loop starts at StartRow itself.
            For i As Byte = StartRow To EndRow
                Dim V As Double = Double.Parse(dgvRep.Rows(i).Cells(4).Value.ToString)
                ' Zero counts as outgoing. Amounts of 40, -5 and 0 give totals of 40.00 and -5.00.
                If V > 0 Then ValInc += V Else ValDesc += V
            Next
            dgvRep.Rows(EndRow + 1).Cells(4).Value = ValInc.ToString("F2")
            dgvRep.Rows(EndRow + 2).Cells(4).Value = ValDesc.ToString("F2")

        Catch ex As Exception
            ' Same recovery as in RecalcFAZ: the old value is restored and the totals are
            ' recalculated once more.
            If Not Object.Equals(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, CellContVal) Then
                dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal
                RecalcRepAlim()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Se apeleaza din frmRep.CellValueChanged, cand avem modificari in dgvRep
    ''' </summary>
    ''' <remarks>RecalcFAZ code must from this point be duplicate into Cellbeginedit to -> dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal</remarks>
    Private Sub RecalcTF()
        ' Totals for the working-time report. It sums the working and idle times, keeps each end
        ' time consistent with its start, and, when the grid has the extra cost columns, computes
        ' work time and cost per row.
        Try
            Dim StartRow As Byte = IIf(dgvRep.Rows(2).Cells(2).Value Is Nothing, 4, 5) 'Stabilim de unde incepe randul si pana unde
            Dim EndRow As Byte = dgvRep.RowCount - 2 '-2 lines for totals

            Dim TSFncTotal, TSStatTotal, TSLucruTotal As TimeSpan 'latter in case statistic column is present
            ' The grid has 11 columns only when the work-time, tariff and cost columns (6, 7 and
            ' 8) are present.
            Dim calcStat As Boolean = IIf(dgvRep.ColumnCount = 11, True, False)
            Dim CostTotal As Single
            For i As Byte = StartRow To EndRow
                Dim TSF, TSS As TimeSpan
                If TryParseTS(dgvRep.Rows(i).Cells(2).Value.ToString, TSF) Then TSFncTotal += TSF
                Dim TSI As TimeSpan
                If TryParseTS(dgvRep.Rows(i).Cells(3).Value.ToString, TSI) Then TSStatTotal += TSI
                Dim TSStart As TimeSpan : Dim Cost As Single
                If TryParseTS(dgvRep.Rows(i).Cells(4).Value.ToString, TSStart) AndAlso TryParseTS(dgvRep.Rows(i).Cells(5).Value.ToString, TSS) Then
                    ' The end can't come before start plus working time. With start 08:00, working
                    ' time 09:30 and end 16:00, the end is moved to 17:30.
                    If TSS < TSStart + TSF Then
                        TSS = TSStart + TSF
                        dgvRep.Rows(i).Cells(5).Value = frmMain.TSShort(TSS)
                    End If
                    If calcStat Then
                        Dim TSLucru As TimeSpan = TSS - TSStart
                        TSLucruTotal += TSLucru
                        If chkTimpDecimal.Checked Then
                            dgvRep.Rows(i).Cells(6).Value = TSLucru.TotalHours.ToString("F2")
                        Else
                            dgvRep.Rows(i).Cells(6).Value = frmMain.TSShort(TSLucru)
                        End If
                        Dim Tarif As Single = Single.Parse(dgvRep.Rows(i).Cells(7).Value.ToString)
                        ' Cost is work hours times the tariff in column 7, for example 9.5 h × 20
                        ' = 190.00.
                        Cost = TSLucru.TotalHours * Tarif
                        CostTotal += Cost
                        dgvRep.Rows(i).Cells(8).Value = Cost.ToString("F2")
                    End If
                End If
            Next
            ' Totals follow the same decimal-or-TSShort choice as the rows, so the totals row
            ' matches the format of the cells above it.
            If chkTimpDecimal.Checked Then
                dgvRep.Rows(EndRow + 1).Cells(2).Value = TSFncTotal.TotalHours.ToString("F2")
                dgvRep.Rows(EndRow + 1).Cells(3).Value = TSStatTotal.TotalHours.ToString("F2")
                If calcStat Then dgvRep.Rows(EndRow + 1).Cells(6).Value = TSLucruTotal.TotalHours.ToString("F2")
            Else
                dgvRep.Rows(EndRow + 1).Cells(2).Value = frmMain.TSShort(TSFncTotal)
                dgvRep.Rows(EndRow + 1).Cells(3).Value = frmMain.TSShort(TSStatTotal)
                If calcStat Then dgvRep.Rows(EndRow + 1).Cells(6).Value = frmMain.TSShort(TSLucruTotal)
            End If
            If calcStat Then dgvRep.Rows(EndRow + 1).Cells(8).Value = CostTotal.ToString("F2")

        Catch ex As Exception
            ' On failure the edited cell gets its previous value back and the totals are rebuilt
            ' from it.
            If Not Object.Equals(dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value, CellContVal) Then
                dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal
                RecalcTF()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Se apeleaza din frmRep.CellValueChanged, cand avem modificari in dgvRep
    ''' </summary>
    ''' <remarks>RecalcFAZ code must from this point be duplicate into Cellbeginedit to -> dgvRep.Rows(CellEditRow).Cells(CellEditCol).Value = CellContVal</remarks>
    Private Sub RecalcTFDN()

    End Sub

    ''' <summary>
    ''' Runs whenever the grid gets focus. It removes at most one marker tagged "PinPos" from
    ''' frmMain's temporary overlay, and any exception is swallowed.
    ''' </summary>
    Private Sub dgvRep_GotFocus(sender As Object, e As EventArgs) Handles dgvRep.GotFocus
        'Delete others left markers - Users get crazy with this positions
        Try
            For Each m As GMap.NET.WindowsForms.GMapMarker In frmMain.TempMarkersOverlay.Markers
                If m.Tag = "PinPos" Then
                    ' The loop stops right after Remove, because a For Each can't go on after the
                    ' collection it walks has changed.
                    frmMain.TempMarkersOverlay.Markers.Remove(m)
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
