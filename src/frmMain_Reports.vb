' Builds one report window for a single IO element from the records held in ReportsRecords,
' running inside a BackgroundWorker that it feeds with progress and checks for cancellation. It
' first finds the element's value-name table and function text: the terminal's own custom entry
' wins, and otherwise the common entries matching the terminal type, element id and model bit are
' used. Each record's raw value is then passed through the function text. Args.Grupat chooses a
' distribution chart (counts per named value, or counts per numeric bucket); otherwise named
' values become a timeline of state bars and numeric values become one line per day. Cancellation,
' an empty value range or any exception yields Nothing instead of a form.
Imports System.Math
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.ComponentModel
Imports FunctionEvaluation.FunctionHandler

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Reports "
    ''' <summary>
    ''' Index 0 of ReportsRecords is read directly in several branches, so at least one record is
    ''' assumed. Exit Function never assigns a return value, so it hands back Nothing, the same as
    ''' when no branch produced a form.
    ''' </summary>
    Private Function MakeIOElemReport(Args As ArgsForReport, worker As BackgroundWorker, e As System.ComponentModel.DoWorkEventArgs) As Form
        Dim Chart As frmChart
        Dim Timeline As frmTimeline

        ' Set only when a terminal-specific entry matched; it stops the common-table lookup from
        ' running.
        Dim CustomIOOK As Boolean

        Dim Result As Form = Nothing

        Try
            ' RecLeng is the upper bound, not the length, so every loop runs 0 To RecLeng
            ' inclusive and the record count used for percentages is RecLeng + 1.
            Dim RecLeng As UInt32 = ReportsRecords.GetUpperBound(0)
            ' This default text is replaced by a matching custom entry's FunctionText, even when
            ' that entry's text is empty.
            Dim FunctionText As String = GetIOElemFunction(Args.IoElemId, Args.Terminal.Id)

            If Args.Grupat Then

                Dim TempIOArray As IOValueName() = Nothing
                ' The first custom entry matching both terminal and element ends the search,
                ' whether or not it carries Values.
                If Not CustomIOArray Is Nothing Then
                    For Each rec As CustomIOData In CustomIOArray
                        If rec.IdTerm = Args.Terminal.Id Then
                            If rec.Id = Args.IoElemId Then
                                CustomIOOK = True
                                If Not rec.Values Is Nothing Then
                                    TempIOArray = rec.Values
                                End If
                                FunctionText = rec.FunctionText
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' This loop has no Exit For, so when several common entries match type, id and
                ' model bit, the last one with Values is the one kept.
                If Not CustomIOOK Then
                    Dim Bitpos As Byte = TermModel.GetBitPos(Args.Terminal.IdModel)
                    For Each rec As CommonIOData In CommonIOArray
                        If Args.Terminal.Tip = rec.Tip Then
                            If Args.IoElemId = rec.Id Then
                                If ComIOModel(rec.ForModels, Bitpos) Then
                                    If Not rec.Values Is Nothing Then
                                        TempIOArray = rec.Values
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' With a value-name table the records are counted per named value; without one the
                ' numeric values are bucketed.
                If Not TempIOArray Is Nothing Then

                    ' IOVals runs parallel to TempIOArray: IOVals(j) counts records whose value
                    ' equals TempIOArray(j).Id.
                    Dim IOVals(TempIOArray.Length - 1) As Integer

                    Dim IOElemVal As Double

                    For i As UInt32 = 0 To RecLeng
                        IOElemVal = ReportsRecords(i).GetIOValue(Args.IoElemId)
                        ' The transform order matters: any text containing "IO" goes to the
                        ' record-aware ApplyFunction overload first, text equal to "viteza" in any
                        ' case replaces the value with the record's Speed, and anything else is
                        ' applied to the value alone. The same order repeats in every branch
                        ' below.
                        If String.IsNullOrEmpty(FunctionText) = False Then
                            If FunctionText.Contains("IO") Then
                                IOElemVal = ApplyFunction(IOElemVal, FunctionText, ReportsRecords(i)).Result
                            ElseIf FunctionText.ToLower = "viteza" Then
                                IOElemVal = ReportsRecords(i).Speed
                            Else
                                IOElemVal = ApplyFunction(IOElemVal, FunctionText).Result
                            End If
                        End If
                        ' Matching is exact Double equality against the Ids; a value that matches
                        ' no Id is counted nowhere, so the column percentages can add up to less
                        ' than 100%.
                        For j As Integer = 0 To TempIOArray.Length - 1
                            If IOElemVal = TempIOArray(j).Id Then
                                IOVals(j) += 1
                                Exit For
                            End If
                        Next
                        ' Progress is i / RecLeng * 100, converted to an integer. E.g. RecLeng 199
                        ' and i 50 give 25.125, reported as 25; the last record reports 100.
                        BackWork.ReportProgress(IIf(i = 0, 0, i / RecLeng * 100))
                        ' Setting e.Cancel lets the worker's completion see the cancellation; the
                        ' early exit returns Nothing.
                        If worker.CancellationPending Then
                            e.Cancel = True
                            Exit Function
                        End If
                    Next

                    ' One column series: X is the value's position in the table, the tooltip is
                    ' the raw count, and the axis label is the value's Name.
                    Chart = New frmChart
                    Chart.Chart.Series.Clear()

                    Chart.Chart.Series.Add(GetIOElemName(Args.IoElemId, Args.Terminal))
                    Chart.Chart.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    Chart.Chart.ChartAreas(0).AxisX.LabelStyle.Interval = 1

                    Chart.Chart.Titles(0).Text = Args.Terminal.Name & "-" & GetIOElemName(Args.IoElemId, Args.Terminal)

                    For i As UInt32 = 0 To TempIOArray.Length - 1
                        Dim strText As String = TempIOArray(i).Name
                        Chart.Chart.Series(0).Points.AddXY(i, IOVals(i))
                        Chart.Chart.Series(0).Points(i).ToolTip = IOVals(i)
                        ' The label is the share of all records, formatted as a percent. E.g. 30
                        ' matches out of 120 records give 0.25, shown as 25%.
                        Chart.Chart.Series(0).Points(i).Label = (IOVals(i) / (RecLeng + 1)).ToString("P")
                        Chart.Chart.Series(0).Points(i).AxisLabel = strText
                    Next

                    Chart.Chart.Legends.Clear()

                    Result = Chart

                    ' Caption and ExportName use the same element name, terminal name and period;
                    ' the export name's times are written with dots instead of colons.
                    Chart.Text = "Grafic " & GetIOElemName(Args.IoElemId, Args.Terminal) & " a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm:ss") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm:ss")
                    Chart.ExportName = "GR " & GetIOElemName(Args.IoElemId, Args.Terminal) & " " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")

                Else
                    Dim Val As Double, MinVal As Double, MaxVal As Double
                    Dim ValuesArray(ReportsRecords.Length - 1) As Double

                    ' These seeds are raw values; when a function is set they are reset at i = 0
                    ' to the transformed value, so the raw first value cannot widen the range.
                    MinVal = ReportsRecords(0).GetIOValue(Args.IoElemId)
                    MaxVal = ReportsRecords(0).GetIOValue(Args.IoElemId)

                    ' Candidate bucket widths, tried in exactly this order by the loop below.
                    Dim Steps As UInteger() = {10, 100, 1000, 50, 500, 5000, 25, 250, 2500, 10000, 100000}

                    For i As UInt32 = 0 To RecLeng
                        Val = ReportsRecords(i).GetIOValue(Args.IoElemId)
                        If String.IsNullOrEmpty(FunctionText) = False Then
                            If FunctionText.Contains("IO") Then
                                Val = ApplyFunction(Val, FunctionText, ReportsRecords(i)).Result
                            ElseIf FunctionText.ToLower = "viteza" Then
                                Val = ReportsRecords(i).Speed
                            Else
                                Val = ApplyFunction(Val, FunctionText).Result
                            End If
                            If i = 0 Then
                                MinVal = Val
                                MaxVal = Val
                            End If
                        End If
                        ValuesArray(i) = Val
                        MinVal = Min(MinVal, Val)
                        MaxVal = Max(MaxVal, Val)
                    Next
                    ' Round the range outward to tens. E.g. min 23 and max 187 become 20 and 190,
                    ' giving diffM 170; min -37 becomes -40.
                    MinVal = Floor(MinVal / 10) * 10
                    MaxVal = Math.Ceiling(MaxVal / 10) * 10
                    Dim diffM As Integer = MaxVal - MinVal

                    ' Zero happens only when both rounded ends meet, e.g. every value is 20 (Floor
                    ' and Ceiling of 2 both give 20); all values 23 still give 20 to 30, a range
                    ' of 10. The early exit returns Nothing.
                    If diffM = 0 Then
                        MessageBox.Show("Raportul nu poate fi generat." & vbCrLf & _
                                        "Date Incomplete." & vbCrLf & _
                                        "Alegeti o alta perioada.", "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If

                    ' NrStep is the bucket count for the width being tried, NStepMax the largest
                    ' count of 10 or fewer seen so far, and BestNrStep holds the width that
                    ' produced NStepMax.
                    Dim NrStep As UInteger = 0, NStepMax As UInteger = 0, BestNrStep As UInteger = 0, StepVal As UInteger = 0

                    ' Each width gives Ceiling(diffM / width) buckets, and the first width
                    ' yielding 10 to 20 buckets wins. E.g. diffM 170 stops at once with width 10
                    ' and 17 buckets; diffM 500 tries 10 (50 buckets), 100 (5, remembered), 1000
                    ' (1), then 50 (10, remembered and stops).
                    For i = 0 To Steps.Length - 1
                        StepVal = Steps(i)
                        NrStep = Ceiling(diffM / StepVal)
                        If NrStep <= 10 Then
                            If NrStep > NStepMax Then
                                NStepMax = NrStep
                                BestNrStep = StepVal
                            End If
                        End If

                        If NrStep <= 20 And NrStep >= 10 Then Exit For
                    Next

                    ' This matters when the loop ran out without finding a 10 to 20 bucket width.
                    ' NrStep then holds the last width's count, so fall back to the best width of
                    ' 10 or fewer. E.g. diffM 60 ends with 100000 giving 1 bucket and switches
                    ' back to width 10 with 6 buckets, and diffM 10 to width 10 with 1 bucket. If
                    ' every width needs more than 20 buckets, the last width, 100000, stays.
                    If NStepMax > 0 Then
                        If NrStep <= NStepMax Then
                            NrStep = NStepMax
                            StepVal = BestNrStep
                        End If
                    End If

                    ' One counter per bucket.
                    Dim IOVals(NrStep - 1) As Integer
                    Dim Index As Integer

                    For i As UInt32 = 0 To RecLeng
                        ' Bucket k holds values above MinVal + k*width up to MinVal + (k+1)*width,
                        ' and the minimum is clamped into bucket 0. E.g. MinVal 20, width 10: 20
                        ' and 30 go to bucket 0, 31 to bucket 1, and the rounded maximum 190 to
                        ' bucket 16, the last of 17.
                        Index = Max(Ceiling((ValuesArray(i) - MinVal) / StepVal) - 1, 0)
                        IOVals(Index) += 1
                    Next

                    Chart = New frmChart
                    Chart.Chart.Series.Clear()

                    Chart.Chart.Series.Add(GetIOElemName(Args.IoElemId, Args.Terminal))
                    Chart.Chart.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    Chart.Chart.ChartAreas(0).AxisX.LabelStyle.Interval = 1

                    Chart.Chart.Titles(0).Text = Args.Terminal.Name & "-" & GetIOElemName(Args.IoElemId, Args.Terminal)

                    For i As UInt32 = 0 To NrStep - 1
                        ' Labels follow the same rule: the first bucket starts at MinVal and later
                        ' ones at their lower edge plus one, e.g. "20-30", "31-40" for MinVal 20
                        ' and width 10.
                        Dim strText As String = (StepVal * i + MinVal + If(i = 0, 0, 1)).ToString & "-" & (StepVal * (i + 1) + MinVal).ToString
                        Chart.Chart.Series(0).Points.AddXY(i, IOVals(i))
                        Chart.Chart.Series(0).Points(i).ToolTip = IOVals(i)
                        Chart.Chart.Series(0).Points(i).Label = (IOVals(i) / (RecLeng + 1)).ToString("P")
                        Chart.Chart.Series(0).Points(i).AxisLabel = strText
                        BackWork.ReportProgress(IIf(i = 0, 0, i / RecLeng * 100))
                        If worker.CancellationPending Then
                            e.Cancel = True
                            Exit Function
                        End If
                    Next

                    Chart.Chart.Legends.Clear()

                    Result = Chart

                    Chart.Text = "Grafic " & GetIOElemName(Args.IoElemId, Args.Terminal) & " a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm:ss") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm:ss")
                    Chart.ExportName = "GR " & GetIOElemName(Args.IoElemId, Args.Terminal) & " " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
                End If

            Else
                ' Same lookup as in the grouped branch, feeding either a timeline or a line chart.
                Dim TempIOArray As IOValueName() = Nothing
                If Not CustomIOArray Is Nothing Then
                    For Each rec As CustomIOData In CustomIOArray
                        If rec.IdTerm = Args.Terminal.Id Then
                            If rec.Id = Args.IoElemId Then
                                CustomIOOK = True
                                If Not rec.Values Is Nothing Then
                                    TempIOArray = rec.Values
                                End If
                                FunctionText = rec.FunctionText
                                Exit For
                            End If
                        End If
                    Next
                End If
                If Not CustomIOOK Then
                    Dim Bitpos As Byte = TermModel.GetBitPos(Args.Terminal.IdModel)
                    For Each rec As CommonIOData In CommonIOArray
                        If Args.Terminal.Tip = rec.Tip Then
                            If Args.IoElemId = rec.Id Then
                                If ComIOModel(rec.ForModels, Bitpos) Then
                                    If Not rec.Values Is Nothing Then
                                        TempIOArray = rec.Values
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' A bar is only closed when the time since the current bar started exceeds
                ' Terminal.MinStand minutes, so shorter changes are absorbed into the running bar.
                ' E.g. with MinStand 5: A at 10:00, B at 10:02, B at 10:07 give one bar A from
                ' 10:00 to 10:07, and B starts at 10:07; if the value returns to A before five
                ' minutes pass, A simply continues.
                If Not TempIOArray Is Nothing Then
                    Timeline = New frmTimeline
                    Dim lastDt As Date = ReportsRecords(0).DateTime
                    Dim lastIO As Double
                    Dim nextIO As Double
                    lastIO = ReportsRecords(0).GetIOValue(Args.IoElemId)
                    If String.IsNullOrEmpty(FunctionText) = False Then
                        If FunctionText.Contains("IO") Then
                            lastIO = ApplyFunction(lastIO, FunctionText, ReportsRecords(0)).Result
                        ElseIf FunctionText.ToLower = "viteza" Then
                            lastIO = ReportsRecords(0).Speed
                        Else
                            lastIO = ApplyFunction(lastIO, FunctionText).Result
                        End If
                    End If

                    ' Starts at 1 because record 0 already set lastIO and lastDt.
                    For i As UInt32 = 1 To RecLeng
                        nextIO = ReportsRecords(i).GetIOValue(Args.IoElemId)

                        If String.IsNullOrEmpty(FunctionText) = False Then
                            If FunctionText.Contains("IO") Then
                                nextIO = ApplyFunction(nextIO, FunctionText, ReportsRecords(i)).Result
                            ElseIf FunctionText.ToLower = "viteza" Then
                                nextIO = ReportsRecords(i).Speed
                            Else
                                nextIO = ApplyFunction(nextIO, FunctionText).Result
                            End If
                        End If
                        ' The i = RecLeng test closes the last open bar even without a change,
                        ' provided it is longer than MinStand.
                        If (nextIO <> lastIO Or i = RecLeng) AndAlso ReportsRecords(i).DateTime - lastDt > New TimeSpan(0, Args.Terminal.MinStand, 0) Then
                            Dim IOString As String = Nothing
                            Dim IOUintVal As UInteger
                            For j As UInteger = 0 To TempIOArray.Length - 1
                                If TempIOArray(j).Id = lastIO Then
                                    IOUintVal = j
                                    IOString = Me.Name
                                End If
                            Next
                            ' The bar text comes from the first entry whose Id equals lastIO,
                            ' while the colour index above comes from the last such position.
                            For Each el As IOValueName In TempIOArray
                                If el.Id = lastIO Then
                                    IOString = el.Name
                                    Exit For
                                End If
                            Next
                            Timeline.SimpleTimeline1.AddBar(lastDt, ReportsRecords(i).DateTime, IOString, GetColor(IOUintVal), lastDt.ToString & " - " & ReportsRecords(i).DateTime.ToString)
                            ' Only here does the next bar start; until then lastIO keeps the value
                            ' the open bar shows.
                            lastIO = nextIO
                            lastDt = ReportsRecords(i).DateTime
                        End If
                    Next
                    ' Redraw runs once, after all bars are added.
                    Timeline.SimpleTimeline1.Redraw()
                    Timeline.Text = "Grafic " & GetIOElemName(Args.IoElemId, Args.Terminal) & " a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm:ss") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm:ss")
                    Timeline.ExportName = "GR " & GetIOElemName(Args.IoElemId, Args.Terminal) & " " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
                    Result = Timeline
                Else
                    ' Numeric values without a name table: one FastLine series per calendar day,
                    ' or a single series when Args.GraficBrut is set.
                    Chart = New frmChart
                    Chart.Chart.Series.Clear()

                    ' IODate stays the first record's day; CurDate tracks the day of the series
                    ' currently being filled.
                    Dim IODate As Date = ReportsRecords(0).DateTime.Date
                    Dim CurDate As Date = IODate
                    Dim DateIndex As Integer

                    Chart.Chart.Series.Add(IODate.ToString("dd-MM-yyyy"))
                    DateIndex = Chart.Chart.Series.Count - 1
                    Chart.Chart.Series(DateIndex).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
                    Chart.Chart.Series(DateIndex).XValueType = DataVisualization.Charting.ChartValueType.Time
                    Chart.Chart.Titles(0).Text = Args.Terminal.Name & "-" & GetIOElemName(Args.IoElemId, Args.Terminal)


                    Dim DaysDiff As Integer
                    Dim IOLongVal As Double

                    For i As UInt32 = 0 To RecLeng
                        If Not Args.GraficBrut Then
                            ' On a new day a series named after that day is added. DaysDiff is the
                            ' (negative) day distance back to the first day, so AddDays below
                            ' moves every point onto the first day while keeping its time of day.
                            ' E.g. a record on day 5 at 14:30, with the first record on day 3,
                            ' gives DaysDiff -2 and is plotted at day 3, 14:30, so the days
                            ' overlay on one time axis.
                            If Date.Compare(CurDate, ReportsRecords(i).DateTime.Date) <> 0 Then
                                Dim timeSpan = IODate.Date - ReportsRecords(i).DateTime.Date
                                DaysDiff = timeSpan.Days
                                CurDate = ReportsRecords(i).DateTime.Date

                                Chart.Chart.Series.Add(CurDate.ToString("dd-MM-yyyy"))
                                DateIndex = Chart.Chart.Series.Count - 1
                                Chart.Chart.Series(DateIndex).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
                                Chart.Chart.Series(DateIndex).BorderWidth = 1
                                Chart.Chart.Series(DateIndex).ShadowOffset = 0
                                Chart.Chart.Series(DateIndex).XValueType = DataVisualization.Charting.ChartValueType.Time
                            End If
                        End If

                        IOLongVal = ReportsRecords(i).GetIOValue(Args.IoElemId)
                        ' With GraficBrut the raw value is plotted, DaysDiff stays 0 and real
                        ' timestamps are used.
                        If Not Args.GraficBrut Then
                            If String.IsNullOrEmpty(FunctionText) = False Then
                                If FunctionText.Contains("IO") Then
                                    ' When the element is the terminal's FuelLevel and
                                    ' NormFuelLevelFlag is set, an "IO" formula is skipped and the
                                    ' raw value kept; "viteza" and plain functions still apply.
                                    If Args.IoElemId <> Args.Terminal.FuelLevel OrElse NormFuelLevelFlag = False Then
                                        IOLongVal = ApplyFunction(IOLongVal, FunctionText, ReportsRecords(i)).Result
                                    End If
                                ElseIf FunctionText.ToLower = "viteza" Then
                                    IOLongVal = ReportsRecords(i).Speed
                                Else
                                    IOLongVal = ApplyFunction(IOLongVal, FunctionText).Result
                                End If
                            End If
                        End If
                        Dim newDate As Date = ReportsRecords(i).DateTime.AddDays(DaysDiff)
                        ' X is the shifted time as an OLE Automation date, matching the series'
                        ' Time value type.
                        Dim DateOA As New DataVisualization.Charting.DataPoint(newDate.ToOADate, IOLongVal)
                        Chart.Chart.Series(DateIndex).Points.Add(DateOA)
                        BackWork.ReportProgress(IIf(i = 0, 0, i / RecLeng * 100))
                        If worker.CancellationPending Then
                            e.Cancel = True
                            Exit Function
                        End If
                    Next

                    ' The symbol and series-name columns are always added; the statistics columns
                    ' below depend on SelItemLegend.
                    Dim cYear As New DataVisualization.Charting.LegendCellColumn
                    cYear.ColumnType = DataVisualization.Charting.LegendCellColumnType.SeriesSymbol
                    cYear.Name = "ColorColumn"
                    Chart.Chart.Legends(0).CellColumns.Add(cYear)

                    Dim cName As New DataVisualization.Charting.LegendCellColumn
                    cName.Text = "#SERIESNAME"
                    cName.HeaderText = "Data"
                    cName.Name = "dataColumn"
                    Chart.Chart.Legends(0).CellColumns.Add(cName)

                    ' SelItemLegend is read as flags 8 Total, 4 Avg, 2 Max, 1 Min, removed by
                    ' subtraction from the highest down, and the decremented value is written back
                    ' to Args. E.g. 13 becomes 5 (Total), then 1 (Avg), skips Max, and the final
                    ' test for 1 adds Min.
                    If Args.SelItemLegend - &H8 >= 0 Then
                        Args.SelItemLegend -= &H8
                        Dim cTotal As New DataVisualization.Charting.LegendCellColumn
                        cTotal.Text = "#TOTAL{N2}"
                        cTotal.HeaderText = "Total"
                        cTotal.Name = "TotalColumn"
                        Chart.Chart.Legends(0).CellColumns.Add(cTotal)
                    End If

                    If Args.SelItemLegend - &H4 >= 0 Then
                        Args.SelItemLegend -= &H4
                        Dim cAvg As New DataVisualization.Charting.LegendCellColumn
                        cAvg.Text = "#AVG{N2}"
                        cAvg.HeaderText = "Avg"
                        cAvg.Name = "AvgColumn"
                        Chart.Chart.Legends(0).CellColumns.Add(cAvg)
                    End If

                    If Args.SelItemLegend - &H2 >= 0 Then
                        Args.SelItemLegend -= &H2
                        Dim cMax As New DataVisualization.Charting.LegendCellColumn
                        cMax.Text = "#MAX{N1}"
                        cMax.HeaderText = "Max"
                        cMax.Name = "MaxColumn"
                        Chart.Chart.Legends(0).CellColumns.Add(cMax)
                    End If

                    ' An equality test, so Min only appears once the higher flags have been
                    ' subtracted away.
                    If Args.SelItemLegend = 1 Then
                        Dim cMin As New DataVisualization.Charting.LegendCellColumn
                        cMin.Text = "#MIN{N1}"
                        cMin.HeaderText = "Min"
                        cMin.Name = "MinColumn"
                        Chart.Chart.Legends(0).CellColumns.Add(cMin)
                    End If

                    ' Lets the Y axis fit the data range instead of always starting at zero.
                    Chart.Chart.ChartAreas(0).AxisY.IsStartedFromZero = False

                    Chart.Text = "Grafic " & GetIOElemName(Args.IoElemId, Args.Terminal) & " a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm:ss") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm:ss")
                    Chart.ExportName = "GR " & GetIOElemName(Args.IoElemId, Args.Terminal) & " " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
                    ' Only the line chart receives the period itself, besides the caption.
                    Chart.DataFrom = Args.DataFrom
                    Chart.DataTo = Args.DataTo
                    Result = Chart

                End If
            End If
        Catch ex As Exception
            ' Any failure is reported under this method's name; Result stays Nothing unless a form
            ' had already been assigned before the exception.
            SendError("MakeIOElemReport", ex)
        End Try

        Return Result
    End Function
#End Region

End Class
