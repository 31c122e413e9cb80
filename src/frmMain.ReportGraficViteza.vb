' Builds two report forms for one terminal from the shared ReportsRecords array, and both are
' written to run inside a BackgroundWorker's DoWork handler. MakeSpeedReport fills a frmChart in
' one of two ways. It can draw one polar line series per calendar day, folding every day onto a
' single 24-hour dial, or it can draw a column histogram of how many records fall into each speed
' band. MakeFuelReport takes refuel and drain events from GetRefuel and lays them out in a
' frmReports grid between header rows and total rows. Each returns the finished form, or Nothing
' after cancellation, after an exception that is passed to SendError, or (fuel only) when
' Args.UseFMSLLS is off.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports DGVPrinterHelper
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports System.IO.Ports
Imports System.String
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Drawing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Functii Worker"

    ''' <summary>
    ''' Generarea graficului de viteza
    ''' </summary>
    Private Function MakeSpeedReport(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        ' Set only at the very end of the build, so a cancelled or failed run hands Nothing back
        ' to the caller.
        Dim res As Form = Nothing
        ' Whole-day offset added to each record of the current day so its time lands on the first
        ' day's date. It is 0 until the first day change and is recomputed only when a new day
        ' starts.
        Dim nrOfDays As Integer

        Dim i, j As UInteger
        Dim frmCh = New frmChart

        Try : With frmCh
                ' Reading element 0 first means an empty or missing array throws here, and the
                ' Catch turns that into a Nothing result. The first record's date anchors the axis
                ' range and every day offset.
                Dim dataFrom = ReportsRecords(0).DateTime.Date
                Dim crtDay As DateTime = dataFrom
                Dim sp As Integer
                ' Last valid index, used both as the loop bound and as the divisor for progress
                ' percentages.
                Dim UBoundData As UInteger = CUInt(ReportsRecords.GetUpperBound(0))

                'grafic viteza - grupat pe zile
                If Not Args.Grupat Then

                    '   - grupeaza datele pe zile si le pune pe același grafic

                    ' -Creez legenda

                    'creez un nou chart area
                    Dim lb = New System.Windows.Forms.DataVisualization.Charting.LabelStyle With {.Format = "HH:mm"}
                    frmCh.Chart.ChartAreas.Item(0).Area3DStyle.Enable3D = False

                    frmCh.Chart.ChartAreas.Item(0).AxisX.LabelStyle = lb
                    ' The X axis spans exactly one day from dataFrom, as OLE Automation dates. On
                    ' the polar chart one full turn is therefore 24 hours, and the hourly
                    ' gridlines split the circle into 24 sectors.
                    frmCh.Chart.ChartAreas.Item(0).AxisX.Minimum = dataFrom.ToOADate()
                    frmCh.Chart.ChartAreas.Item(0).AxisX.Maximum = dataFrom.AddDays(1).ToOADate()

                    frmCh.Chart.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = True
                    frmCh.Chart.ChartAreas.Item(0).AxisX.MajorGrid.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Hours
                    frmCh.Chart.ChartAreas.Item(0).AxisX.MajorGrid.Interval = 1

                    frmCh.Chart.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = False
                    frmCh.Chart.ChartAreas.Item(0).AxisX.ScaleView.Zoomable = False
                    frmCh.Chart.ChartAreas.Item(0).AxisX.MajorGrid.Interval = 1

                    frmCh.Chart.ChartAreas.Item(0).AxisX.Crossing = 0

                    frmCh.Chart.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = True

                    ' Removes any designer-defined series so only the per-day series built below
                    ' are drawn.
                    .Chart.Series.Clear()

                    .Chart.Titles.Item(0).Text = "Raport Viteza " & Args.Terminal.Name
                    .Chart.Titles.Item(0).DockedToChartArea = String.Empty
                    .Chart.Titles.Item(0).Alignment = ContentAlignment.TopLeft

                    'cream serii noi pentru fiecare zi
                    Dim datapts As New List(Of Date)
                    Dim dataval As New List(Of Integer)
                    ' Records are taken in order, and their points build up in datapts/dataval
                    ' until the date changes or the last index is reached. At that point the
                    ' built-up points become one series named after crtDay, so each day's records
                    ' must sit next to each other in the array.
                    For i = 0 To UBoundData
                        'trec urmatoarea zi ?
                        If crtDay <> ReportsRecords(i).DateTime.Date Or i = UBoundData Then

                            ' For example, if dataFrom is 1 March and this record is dated 3
                            ' March, the offset is -2. A later 3 March 14:00 reading is then
                            ' plotted as 1 March 14:00, inside the one-day axis range.
                            nrOfDays = (dataFrom.Date - ReportsRecords(i).DateTime.Date).Days

                            .Chart.Series.Add(crtDay.ToString("dd-MM-yyyy")) 'noua serie
                            sp = .Chart.Series.Count - 1

                            ' Polar type with line drawing and a circular area gives the
                            ' clock-face view in which each day is one closed trace.
                            .Chart.Series(sp).ChartType = DataVisualization.Charting.SeriesChartType.Polar
                            .Chart.Series(sp)("PolarDrawingStyle") = "Line" ' "Line", "Column", "Area", "Marker"
                            .Chart.Series(sp).IsXValueIndexed = False

                            .Chart.Series(sp)("AreaDrawingStyle") = "Circle"
                            .Chart.Series(sp)("CircularLabelsStyle") = "Horizontal"

                            .Chart.Series(sp).BorderWidth = 1
                            .Chart.Series(sp).ShadowOffset = 0

                            ' The lists are emptied right after binding and reused for the next
                            ' day's points, so binding must come before the Clear calls.
                            .Chart.Series(sp).Points.DataBindXY(datapts, dataval)
                            datapts.Clear()
                            dataval.Clear()

                            ' From here on, records are compared against the new day.
                            crtDay = ReportsRecords(i).DateTime.Date
                        Else
                            'toti parametrii aici trebuie convertiti in reprez radiala
                            datapts.Add(ReportsRecords(i).DateTime.AddDays(nrOfDays))
                            dataval.Add(ReportsRecords(i).Speed)
                        End If
                        ' Percent done is i over the last index times 100, for example 50 of 200
                        ' gives 25. Index 0 reports 0, so a one-record array never divides by
                        ' zero.
                        BackWork.ReportProgress(IIf(i = 0, 0, i / UBoundData * 100))

                        ' On cancellation e.Cancel is set and the function leaves before res is
                        ' assigned, so the worker's result is Nothing.
                        If worker.CancellationPending = True Then
                            e.Cancel = True
                            Exit Function
                        End If
                    Next

                    'adaug o coloana de legenda
                    'http://social.msdn.microsoft.com/Forums/en-US/MSWinWebChart/thread/f0bd3290-c740-42aa-9c94-0159d4211f34?prof=required

                    Dim legCol = New DataVisualization.Charting.LegendCellColumn
                    ' The first legend column shows each series' colour symbol, and the second
                    ' shows its name, which is the day's date.
                    With legCol
                        .ColumnType = DataVisualization.Charting.LegendCellColumnType.SeriesSymbol
                        .Name = "ColorColumn"
                    End With

                    .Chart.Legends(0).CellColumns.Add(legCol)

                    frmCh.Chart.Legends(0).DockedToChartArea = System.String.Empty 'fara asta isi baga multe aiurele legenda

                    legCol = New DataVisualization.Charting.LegendCellColumn
                    With legCol
                        .Text = "#SERIESNAME"
                        .HeaderText = "Data"
                        .Name = "dataColumn"
                    End With


                    .Chart.Legends(0).CellColumns.Add(legCol)
                    ' SelItemLegend is read as a sum of flags: 8 Total, 4 Avg, 2 Max, 1 Min. Each
                    ' flag is tested from largest to smallest and subtracted when found. For
                    ' example, 13 adds Total, Avg and Min columns in that order. The value in Args
                    ' is changed by this decoding.
                    If Args.SelItemLegend >= 8 Then
                        Args.SelItemLegend -= 8
                        legCol = New DataVisualization.Charting.LegendCellColumn
                        With legCol
                            .Text = "#TOTAL{N2}"
                            .HeaderText = "Total"
                            .Name = "TotalColumn"
                        End With
                        .Chart.Legends(0).CellColumns.Add(legCol)
                    End If

                    If Args.SelItemLegend >= 4 Then
                        Args.SelItemLegend -= 4
                        legCol = New DataVisualization.Charting.LegendCellColumn
                        With legCol
                            .Text = "#AVG{N2}"
                            .HeaderText = "Avg"
                            .Name = "AvgColumn"
                        End With
                        .Chart.Legends(0).CellColumns.Add(legCol)
                    End If

                    If Args.SelItemLegend >= 2 Then
                        Args.SelItemLegend -= 2
                        Dim legColMax = New DataVisualization.Charting.LegendCellColumn
                        With legColMax
                            .Text = "#MAX{N1}"
                            .HeaderText = "Max"
                            .Name = "MaxMinColumn"
                        End With
                        .Chart.Legends(0).CellColumns.Add(legColMax)
                    End If

                    ' For inputs from 0 to 15, only 0 or 1 can remain after the three
                    ' subtractions, so an equality test is enough here.
                    If Args.SelItemLegend = 1 Then
                        Dim legColMin = New DataVisualization.Charting.LegendCellColumn
                        With legColMin
                            .Text = "#MIN{N1}"
                            .HeaderText = "Min"
                            .Name = "MinColumn"
                        End With
                        .Chart.Legends(0).CellColumns.Add(legColMin)
                    End If

                Else

                    ' -Grupeaza datele pe intervale de cite x kmh.
                    Dim minSpeed As Double = ReportsRecords(0).Speed
                    Dim maxSpeed As Double = ReportsRecords(0).Speed
                    For i = 0 To UBoundData
                        minSpeed = Min(minSpeed, ReportsRecords(i).Speed)
                        maxSpeed = Max(maxSpeed, ReportsRecords(i).Speed)
                    Next

                    ' The spread of speeds drives the choice of bucket width below.
                    Dim rng As Integer = maxSpeed - minSpeed 'domeniul valorilor vitezelor
                    ' Candidate widths are tried in this listed order, not sorted. The first width
                    ' that gives between 10 and 20 buckets wins at once.
                    Dim rangeGroups() As UInteger = {10, 100, 1000, 50, 500, 5000, 25, 250, 2500, 10000, 100000}
                    Dim nrGr, i1, bestIndex, bestNrGr As UInteger
                    Dim groupData As Integer()


                    Dim grInterval As UInteger
                    'determinam cea mai buna marime a grupului relativ la domeniu cu criteriul 10 grupuri
                    For k As Integer = 0 To rangeGroups.Length - 1
                        ' Worked case with a range of 300. Width 10 gives 30 buckets and is
                        ' rejected. Width 100 gives 3 and becomes the best so far. Width 1000
                        ' gives 1. Width 50 gives 6 and becomes the new best. Widths 500 and 5000
                        ' give 1 each. Width 25 gives 12, which is in 10–20, so the loop stops
                        ' with 12 buckets of 25.
                        grInterval = rangeGroups(k)
                        ' The count is taken upward, so the maximum lands in the last group. A
                        ' range of 84 with width 10 gives 9 groups.
                        nrGr = Ceiling(rng / grInterval)
                        ' Keeps the largest bucket count that does not exceed 10. On a tie the
                        ' earlier candidate stays, because the test is strictly greater.
                        If (nrGr <= 10) AndAlso (nrGr > bestNrGr) Then 'grapa de 9 grupuri pentru cand nrgr<10
                            bestNrGr = nrGr
                            bestIndex = grInterval

                        End If
                        ' Leaving here keeps the current width and count, which the check after
                        ' the loop then leaves alone because they exceed bestNrGr.
                        If (nrGr <= 20) And (nrGr >= 10) Then Exit For
                    Next
                    ' After a full pass nrGr holds the count for the last candidate, 1 unless the
                    ' range exceeds 100000, so the remembered best is used instead. If every
                    ' speed is equal the range is 0 and no candidate yields a group, so there is
                    ' one group of width 10.
                    If nrGr <= bestNrGr Then
                        nrGr = Max(bestNrGr, 1)
                        grInterval = Max(bestIndex, rangeGroups(0))
                    End If

                    ' One counter per bucket, indexed 0 to nrGr-1.
                    ReDim groupData(nrGr - 1)
                    'estimam nr de minute din fiecare interval
                    For i1 = 0 To UBoundData
                        ' Buckets are closed at their top edge. With min 5 and width 10, speed 15
                        ' gives Ceiling(1)-1 = 0 and speed 16 gives 1. Speed 5 itself would give
                        ' -1, so it is clamped into bucket 0.
                        j = Max(Ceiling((ReportsRecords(i1).Speed - minSpeed) / grInterval) - 1, 0)
                        groupData(j) += 1
                    Next

                    .Chart.Series.Clear()

                    ' A single column series, named by GetIOElemName for the report's IO element,
                    ' holds all buckets.
                    .Chart.Series.Add(GetIOElemName(Args.IoElemId, Args.Terminal))
                    .Chart.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    ' An interval of 1 makes every bucket's range label show on the X axis.
                    .Chart.ChartAreas(0).AxisX.LabelStyle.Interval = 1
                    .Chart.Titles(0).Text = Args.Terminal.Name & "- Viteza"

                    Dim wday As String
                    'adaug datele in grafic
                    For i = 0 To nrGr - 1
                        ' Axis text for bucket i names the speeds it holds: min + width*i + 1 (min itself
                        ' for bucket 0) to min + width*(i+1). For example, min 5, width 10 and i 2 give "26-35".
                        wday = (grInterval * i + minSpeed + If(i = 0, 0, 1)).ToString & "-" & (grInterval * (i + 1) + minSpeed).ToString

                        ' X is the bucket index and the tooltip is the raw record count. The point
                        ' label is that count's share of all records, so 30 records out of 200
                        ' shows as 15% in the P format.
                        .Chart.Series(0).Points.AddXY(i, groupData(i))
                        .Chart.Series(0).Points(i).ToolTip = groupData(i)
                        .Chart.Series(0).Points(i).Label = (groupData(i) / (UBoundData + 1)).ToString("P")
                        .Chart.Series(0).Points(i).AxisLabel = wday

                        ' Progress and cancellation are handled as in the per-day loop, and a
                        ' cancel here also returns Nothing.
                        BackWork.ReportProgress(IIf(i = 0, 0, i / UBoundData * 100))
                        If worker.CancellationPending = True Then
                            e.Cancel = True
                            Exit Function
                        End If
                    Next

                    ' With only one series, the legend is removed entirely.
                    .Chart.Legends.Clear()

                End If

                ' Window title and export name both carry the terminal name and the period. The
                ' end date uses a two-digit year and a dot between hours and minutes.
                .Text = "Grafic de viteza a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
                .ExportName = "GV " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & " " & Args.DataTo.ToString("dd.MM.yy HH.mm")
                .DataFrom = Args.DataFrom
                .DataTo = Args.DataTo

                ' Reached only when neither branch was cancelled or threw.
                res = frmCh
            End With
        Catch ex As Exception
            ' Any exception in either branch is reported under this method's name, and the result
            ' stays Nothing.
            SendError("MakeSpeedReport", ex)
        End Try


        Return res

    End Function

    ''' <summary>
    ''' Lists fuel events for the terminal in a grid, or returns Nothing when Args.UseFMSLLS is
    ''' false. Unlike the speed report, it reports no progress and never reads worker or e, so it
    ''' runs to the end once started.
    ''' </summary>
    Private Function MakeFuelReport(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form

        Dim res As Form = Nothing
        Dim Refuels() As FuelData = Nothing
        If Args.UseFMSLLS Then

            ' -Creeaza raportul de alimentari/descarcari
            Try
                'momentul initializarii primul <--FMS 

                Refuels = Nothing

                ' GetRefuel works over the same shared ReportsRecords array. If it returns
                ' Nothing, the grid gets only header rows and zero totals.
                Refuels = GetRefuel(ReportsRecords, Args.Terminal)

                Dim reportFrm As New frmReports


                With reportFrm
                    ' Pos is hidden, so each event row carries its raw position next to the
                    ' readable address text.
                    .dgvRep.Columns.Clear()
                    .dgvRep.Columns.Add("Date", "Data")
                    .dgvRep.Columns.Add("Zi", "Zi")
                    .dgvRep.Columns.Add("Address", "Adresa")
                    .dgvRep.Columns.Add("Pos", "Pos")
                    .dgvRep.Columns("Pos").Visible = False
                    .dgvRep.Columns.Add("Fuel", "Fuel")
                    .dgvRep.Columns.Add("TankVal1", "TankVal1")
                    .dgvRep.Columns.Add("TankVal2", "TankVal2")

                    ' One bold font is shared by the info rows, the column-title row and the total
                    ' rows.
                    Dim fuelFont As Font = New Font(.dgvRep.Font.FontFamily, .dgvRep.Font.Size, FontStyle.Bold)

                    .dgvRep.Columns.Item("Fuel").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .dgvRep.Columns.Item("TankVal1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .dgvRep.Columns.Item("TankVal2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    Dim index As Integer

                    ' Each info row puts its caption right-aligned in the Date cell and its value
                    ' in the Address cell.
                    index = .dgvRep.Rows.Add()
                    .dgvRep.Rows(index).DefaultCellStyle.Font = fuelFont
                    .dgvRep.Rows(index).Cells("Date").Value = "Autovehicul:"
                    .dgvRep.Rows(index).Cells("Date").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .dgvRep.Rows(index).Cells("Address").Value = Args.Terminal.Name

                    index = .dgvRep.Rows.Add()
                    .dgvRep.Rows(index).DefaultCellStyle.Font = fuelFont
                    .dgvRep.Rows(index).Cells("Date").Value = "Perioada:"
                    .dgvRep.Rows(index).Cells("Date").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .dgvRep.Rows(index).Cells("Address").Value = Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")

                    ' The driver row is added only when the terminal has a non-empty driver name.
                    If Not String.IsNullOrEmpty(Args.Terminal.DriverName) Then
                        index = .dgvRep.Rows.Add()
                        .dgvRep.Rows(index).DefaultCellStyle.Font = fuelFont
                        .dgvRep.Rows(index).Cells("Date").Value = "Sofer:"
                        .dgvRep.Rows(index).Cells("Date").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .dgvRep.Rows(index).Cells("Address").Value = Args.Terminal.DriverName
                    End If

                    ' A blank spacer row separates the info block from the table.
                    index = .dgvRep.Rows.Add
                    .dgvRep.Rows(index).Cells("Date").Value = " "

                    ' Column titles are written as an ordinary data row. Freezing it keeps that
                    ' row, and every row above it, in view while the events are scrolled.
                    index = .dgvRep.Rows.Add()
                    .dgvRep.Rows(index).DefaultCellStyle.Font = fuelFont
                    .dgvRep.Rows(index).Cells("Date").Value = "Data Ora"
                    .dgvRep.Rows(index).Cells("Zi").Value = "Zi"
                    .dgvRep.Rows(index).Cells("Address").Value = "Adresa"
                    .dgvRep.Rows(index).Cells("Fuel").Value = "Cantitate (L)"
                    .dgvRep.Rows(index).Cells("TankVal1").Value = "Nivel Rez. I (L)"
                    .dgvRep.Rows(index).Cells("TankVal2").Value = "Nivel Rez. D (L)"
                    .dgvRep.Rows(index).Frozen = True

                    ' Both totals start at 0 and stay there when no events are listed.
                    Dim totalFuel As Double
                    Dim totalEmpty As Double

                    If Refuels IsNot Nothing Then
                        'populez grila 
                        Dim i As UShort
                        ' One grid row per event, in the order GetRefuel returned them.
                        For i = 0 To Refuels.Length - 1

                            index = .dgvRep.Rows.Add()
                            .dgvRep.Rows(index).Cells("Date").Value = Refuels(i).Data.ToString("dd.MM.yyyy HH:mm")
                            ' The Address cell holds text from AdressForReport, while the hidden
                            ' Pos cell keeps the position value itself.
                            .dgvRep.Rows(index).Cells("Address").Value = AdressForReport(Refuels(i).Position, False)
                            .dgvRep.Rows(index).Cells("Zi").Value = GetRomDayOfWeek(Refuels(i).Data.DayOfWeek).ToString
                            .dgvRep.Rows(index).Cells("Pos").Value = Refuels(i).Position
                            .dgvRep.Rows(index).Cells("Fuel").Value = Refuels(i).Value.ToString("F2")
                            ' TankVal1 is ValTank minus the event amount and TankVal2 is ValTank
                            ' itself. A refuel of 50 with ValTank 120 shows 70.00 and 120.00, and
                            ' a drain of -30 with ValTank 90 shows 120.00 and 90.00.
                            .dgvRep.Rows(index).Cells("TankVal1").Value = (Refuels(i).ValTank - Refuels(i).Value).ToString("F2")
                            .dgvRep.Rows(index).Cells("TankVal2").Value = (Refuels(i).ValTank).ToString("F2")
                            ' Positive amounts add to the refuel total and negative amounts to the
                            ' drain total, so that total is zero or below. Zero amounts count
                            ' toward neither.
                            If Refuels(i).Value > 0 Then
                                totalFuel += Refuels(i).Value
                            ElseIf Refuels(i).Value < 0 Then
                                totalEmpty += Refuels(i).Value
                            End If
                        Next
                    End If

                    'calculati totalurile
                    'cantitate alimentata, scurgeri(desi este singura cifra)

                    index = .dgvRep.Rows.Add()
                    ' Both total rows are always appended, even when no events were found.
                    .dgvRep.Rows(index).DefaultCellStyle.Font = fuelFont
                    .dgvRep.Rows(index).Cells("Address").Value = "Total Alimentari"
                    .dgvRep.Rows(index).Cells("Fuel").Value = totalFuel.ToString("F2")
                    index = .dgvRep.Rows.Add()
                    .dgvRep.Rows(index).DefaultCellStyle.Font = fuelFont
                    .dgvRep.Rows(index).Cells("Address").Value = "Total Returnari"
                    .dgvRep.Rows(index).Cells("Fuel").Value = totalEmpty.ToString("F2")

                    .Text = "Raport Alimentari al " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
                    .ExportName = "RA " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
                    ' The report type is set, and the trip-edit checkbox and trip-delete button
                    ' are hidden for this report.
                    .TypeReport = ReportType.RaportAlimentari
                    .chkAllowModifyTrip.Visible = False : .btnDelTrip.Visible = False
                    ' The form keeps the terminal and period alongside the grid contents.
                    .Terminal = Args.Terminal
                    .DataFrom = Args.DataFrom : .DataTo = Args.DataTo

                    res = reportFrm

                End With

            Catch ex As Exception
                SendError("MakeFuelReport", ex)
            End Try
        End If
        ' Nothing unless the fuel option was on and the grid was fully built.
        Return res
    End Function

#End Region

End Class
