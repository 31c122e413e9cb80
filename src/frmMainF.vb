' Builds a driving-style report as a set of column charts, one per IO element listed for the
' terminal, and keeps the report date pickers within the allowed interval. For each element, the
' report code looks up a value list and conversion text, first among the terminal's custom IO
' definitions and then among the common ones for its type and model. It then counts the records in
' ReportsRecords that pass EngineRun. Elements with a value list are counted per listed value, and
' the others are counted into numeric ranges whose width comes from a fixed list. It runs under a
' BackgroundWorker, reports progress and checks for cancellation after each element, and returns
' the filled frmChart or Nothing. The picker handlers work as a pair: CloseUp snaps the start to
' midnight, and ValueChanged recomputes the end picker's limits and default from MaxReportInterval
' and DefReportInterval.
Imports System.Math
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Drawing2D
Imports GMap.NET.WindowsForms.ToolTips
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports BSE.Windows.Forms
Imports GMap.NET.Projections
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging
Imports DGVPrinterHelper

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '*******************new IO ARRAY***************************

    Private Function MakeDStyleReport(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker,
                                      ByVal e As DoWorkEventArgs) As Form
        ' Returns a frmChart holding one chart area, one series and one title per entry of
        ' Args.Terminal.IOStilC, all reached by index jj. It returns Nothing on cancellation or
        ' when any step throws. With an empty ReportsRecords, converting its upper bound of -1 to
        ' UInteger throws, so the method ends in the Catch and returns Nothing.
        Try
            Dim found As Boolean
            ' MaxWhithD4 and MaxWhithBin hold the bin width being tried and the bin count it
            ' gives. BestD4 and BestBin keep the width that gave the largest count not above 10.
            ' Only BestBin and BestD4 are reset for each element.
            Dim MaxWhithBin, MaxWhithD4, BestBin, BestD4 As UInteger
            ' Conversion text comes only from a matching custom definition, so values found
            ' through common definitions are used raw.
            Dim DCode As String = String.Empty
            Dim TypeStil As Double
            Dim FormChart As New frmChart

            ' The chart starts empty so its collections line up with jj. Both branches add exactly
            ' one area, series and title per element and then address them by index jj.
            FormChart.Chart.Series.Clear()
            FormChart.Chart.ChartAreas.Clear()
            FormChart.Chart.Titles.Clear()
            FormChart.Chart.Legends.Clear()


            Dim maxIndex As UInteger = ReportsRecords.GetUpperBound(0)

            ' jj is a Byte. An empty IOStilC makes CByte(-1) throw, and more than 256 entries
            ' overflow the counter; either way the Catch returns Nothing.
            For jj As Byte = 0 To CByte(Args.Terminal.IOStilC.Length - 1)
                ' Nothing here means the element is charted as numeric ranges instead of per
                ' listed value.
                Dim IOArr() As IOValueName = Nothing
                found = False
                DCode = String.Empty
                BestBin = 0
                BestD4 = 0
                ''****Search in  CustomIOArray
                If CustomIOArray IsNot Nothing Then
                    ' A custom definition must match both the terminal id and the IO id, and the
                    ' first match wins. It sets found even when its value list is Nothing, so such
                    ' an element skips the common search and goes to the numeric branch with its
                    ' conversion text.
                    For Each eee As CustomIOData In CustomIOArray
                        If eee.IdTerm = Args.Terminal.Id Then

                            If eee.Id = Args.Terminal.IOStilC(jj) Then
                                found = True
                                If eee.Values IsNot Nothing Then
                                    IOArr = eee.Values
                                End If
                                DCode = eee.FunctionText
                                Exit For
                            End If
                        End If
                    Next
                End If
                ''****Search in CommonIOArray
                If found = False Then
                    ' TmCode is passed with each definition's ForModels to ComIOModel, which must
                    ' return True for the definition to apply.
                    Dim TmCode As Byte = TermModel.GetBitPos(Args.Terminal.IdModel)
                    ' There is no Exit For here, so when several common definitions match type, id
                    ' and model, the last one with a value list is used.
                    For Each eee As CommonIOData In CommonIOArray
                        If Args.Terminal.Tip = eee.Tip Then
                            If Args.Terminal.IOStilC(jj) = eee.Id Then
                                If ComIOModel(eee.ForModels, TmCode) = True Then
                                    If eee.Values IsNot Nothing Then
                                        IOArr = eee.Values
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                ''''verificam daca exista elem care sunt citite din array-ul Valori
                If IOArr IsNot Nothing Then
                    ' One counter per listed value, in the order of IOArr.
                    Dim ValAr(IOArr.Length - 1) As Integer
                    For i As UInteger = 0 To maxIndex
                        ' Records failing EngineRun are left out of the counts but still count in
                        ' the percentage denominator used for the labels.
                        If EngineRun(Args.Terminal, ReportsRecords(i)) Then
                            TypeStil = ReportsRecords(i).GetIOValue(Args.Terminal.IOStilC(jj))
                            ' Conversion order: text containing "IO" is applied together with the
                            ' whole record. The text "viteza" in any letter case replaces the
                            ' value with the record's Speed. Any other text is applied to the
                            ' value alone.
                            If Not String.IsNullOrEmpty(DCode) Then
                                If DCode.Contains("IO") Then
                                    TypeStil = ApplyFunction(TypeStil, DCode, ReportsRecords(i)).Result
                                Else
                                    If DCode.ToLower() = "viteza" Then
                                        TypeStil = ReportsRecords(i).Speed
                                    Else
                                        TypeStil = ApplyFunction(TypeStil, DCode).Result
                                    End If
                                End If
                            End If
                            ' The value is compared exactly with each listed Id. A value matching
                            ' no Id is not counted, and when Ids repeat only the first one gets
                            ' the count.
                            For j As Integer = 0 To IOArr.Length - 1
                                If TypeStil = IOArr(j).Id Then
                                    ValAr(j) += 1
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    ' This name labels the area, series and title and ties the series and title to
                    ' the area. Chart collections need unique names, so two elements with the same
                    ' name make Add throw and the method return Nothing.
                    Dim ElemName As String = GetIOElemName(Args.Terminal.IOStilC(jj), Args.Terminal)
                    FormChart.Chart.ChartAreas.Add(ElemName)
                    FormChart.Chart.ChartAreas(jj).AxisX.IsLabelAutoFit = True
                    FormChart.Chart.ChartAreas(jj).AxisX.LineColor = Drawing.Color.Empty
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorGrid.LineColor = Color.Silver
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorTickMark.LineColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorTickMark.TickMarkStyle = DataVisualization.Charting.TickMarkStyle.AcrossAxis
                    FormChart.Chart.ChartAreas(jj).AxisX.ScaleBreakStyle.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                    FormChart.Chart.ChartAreas(jj).AxisX.ScaleBreakStyle.MaxNumberOfBreaks = 5
                    ' Interval 1 puts a label under every column, so the name of each listed value
                    ' shows.
                    FormChart.Chart.ChartAreas(jj).AxisX.LabelStyle.Interval = 1
                    FormChart.Chart.ChartAreas(jj).AxisY.LabelStyle.Interval = 0
                    FormChart.Chart.ChartAreas(jj).AxisY.LineColor = Drawing.Color.Empty
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorGrid.LineColor = Color.Silver
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorTickMark.LineColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorTickMark.TickMarkStyle = DataVisualization.Charting.TickMarkStyle.AcrossAxis
                    FormChart.Chart.ChartAreas(jj).AxisY.MinorTickMark.LineColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).AxisY.MinorTickMark.TickMarkStyle = DataVisualization.Charting.TickMarkStyle.InsideArea
                    FormChart.Chart.ChartAreas(jj).BackColor = Color.White
                    FormChart.Chart.ChartAreas(jj).BorderColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                    FormChart.Chart.ChartAreas(jj).BorderWidth = 3
                    FormChart.Chart.ChartAreas(jj).ShadowOffset = 15
                    FormChart.Chart.Series.Add(ElemName)
                    FormChart.Chart.Series(jj).ChartArea = ElemName
                    FormChart.Chart.Series(jj).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    FormChart.Chart.Series(jj).ShadowOffset = 3
                    FormChart.Chart.Titles.Add(ElemName)
                    FormChart.Chart.Titles(jj).Text =
                        Args.Terminal.Name & "-" & GetIOElemName(Args.Terminal.IOStilC(jj), Args.Terminal)
                    FormChart.Chart.Titles(jj).DockedToChartArea = ElemName
                    FormChart.Chart.Titles(jj).Alignment = Drawing.ContentAlignment.TopRight
                    FormChart.Chart.Titles(jj).Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular,
                                                               GraphicsUnit.Point, CType(0, Byte))
                    FormChart.Chart.Titles(jj).ForeColor = Color.Navy
                    FormChart.Chart.Titles(jj).TextStyle = DataVisualization.Charting.TextStyle.Shadow
                    FormChart.Chart.Legends.Clear()
                    ' Column j is plotted at X = j with its count as height. Its tooltip shows the
                    ' raw count, its label the share of all records, and its axis label the
                    ' value's name. Example: 25 out of 200 records gives 0.125, which the "P"
                    ' format shows as 12.5 percent in the current culture's style.
                    For j As UInteger = 0 To CUInt(IOArr.Length - 1)
                        Dim xv As String = IOArr(j).Name
                        FormChart.Chart.Series(jj).Points.AddXY(j, ValAr(j))
                        FormChart.Chart.Series(jj).Points(j).ToolTip = ValAr(j)
                        FormChart.Chart.Series(jj).Points(j).Label = (ValAr(j)/(maxIndex + 1)).ToString("P")
                        FormChart.Chart.Series(jj).Points(j).AxisLabel = xv
                    Next
                Else
                    ' Reached when no definition with a value list was found; each converted value
                    ' is then counted into ranges of equal width.
                    Dim ioValue As Double
                    Dim IOMax, IOMin As Double
                    ' Values is indexed like ReportsRecords. Slots of records failing EngineRun
                    ' stay 0 and are skipped again when binning.
                    Dim Values(ReportsRecords.Length - 1) As Double
                    Dim Seeded As Boolean = False
                    ' The range is seeded from the raw value of record 0, but the first record
                    ' passing EngineRun replaces it through Seeded. Record 0 therefore only
                    ' decides the range when no record passes, and then every bin stays empty.
                    IOMin = ReportsRecords(0).GetIOValue(Args.Terminal.IOStilC(jj))
                    IOMax = ReportsRecords(0).GetIOValue(Args.Terminal.IOStilC(jj))
                    Dim MetodeCalc() As UInteger = {10, 100, 1000, 50, 500, 5000, 25, 250, 2500}
                    For i As UInteger = 0 To maxIndex
                        If EngineRun(Args.Terminal, ReportsRecords(i)) Then ''''EngineRun se afiseaza cînd punctul  în plimbare
                            ioValue = ReportsRecords(i).GetIOValue(Args.Terminal.IOStilC(jj))
                            If Not String.IsNullOrEmpty(DCode) Then
                                If DCode.Contains("IO") Then
                                    ioValue = ApplyFunction(ioValue, DCode, ReportsRecords(i)).Result
                                Else
                                    If DCode.ToLower() = "viteza" Then
                                        ioValue = ReportsRecords(i).Speed
                                    Else
                                        ioValue = ApplyFunction(ioValue, DCode).Result
                                    End If
                                End If
                            End If
                            If Not Seeded Then
                                IOMin = ioValue
                                IOMax = ioValue
                                Seeded = True
                            End If
                            Values(i) = ioValue
                            IOMin = Min(IOMin, ioValue)
                            IOMax = Max(IOMax, ioValue)
                        End If
                    Next

                    ' Round the range outward to multiples of 10. Min 37 and max 142 become 30 and
                    ' 150, so Differ is 120. Floor goes downward, so -37 becomes -40.
                    IOMin = Floor(IOMin/10)*10
                    IOMax = Ceiling(IOMax/10)*10
                    Dim Differ As Integer = IOMax - IOMin
                    ' Try the widths in this order and stop at the first one giving 10 to 20 bins.
                    ' Differ 120 with width 10 gives 12 bins and stops at once. The count is taken
                    ' upward, so 30 / 50 = 0.6 gives 1.
                    For i As Integer = 0 To MetodeCalc.Length - 1
                        MaxWhithD4 = MetodeCalc(i)
                        MaxWhithBin = Ceiling(Differ/MaxWhithD4)
                        ' Example with Differ 400: width 10 gives 40 bins, 100 gives 4 (best so
                        ' far), 1000 gives 1, 50 gives 8 (new best), 500 and 5000 give 1, and 25
                        ' gives 16, which ends the loop with 16 bins of 25.
                        If MaxWhithBin <= 10 Then
                            If MaxWhithBin > BestBin Then
                                BestBin = MaxWhithBin
                                BestD4 = MaxWhithD4
                            End If
                        End If
                        ' Differ above 100000 never reaches 20 bins or fewer, so the loop ends on
                        ' width 2500. For example, Differ 200000 keeps 80 bins of 2500.
                        If (MaxWhithBin <= 20 And MaxWhithBin >= 10) Then Exit For
                    Next
                    ' No width gave a better count, so fall back to the largest count of at most
                    ' 10 seen above. Differ 30 ends with 2500 giving 1, and falls back to 3 bins
                    ' of width 10; Differ 0 gives one bin of width 10.
                    If MaxWhithBin <= BestBin Then
                        ' On every path MaxWhithBin ends at least 1, so the later UInteger loop to
                        ' MaxWhithBin - 1 does not wrap below zero.
                        MaxWhithBin = Max(BestBin, 1)
                        MaxWhithD4 = Max(BestD4, MetodeCalc(0))
                    End If
                    ' VB sizes the array by its upper bound, so it has MaxWhithBin + 1 slots, and
                    ' only the first MaxWhithBin are plotted.
                    Dim FilterArr(MaxWhithBin) As Integer
                    For i As UInteger = 0 To maxIndex
                        ' Bin index is Ceiling((value - IOMin) / width) - 1, floored at 0. With
                        ' IOMin 30 and width 10: 30 gives -1, clamped to 0; 40 gives 0; 41 gives
                        ' 1. Records skipped above are not counted.
                        If EngineRun(Args.Terminal, ReportsRecords(i)) Then
                            Dim indx As UInteger = Max(Ceiling((Values(i) - IOMin)/MaxWhithD4) - 1, 0)
                            FilterArr(indx) += 1
                        End If
                    Next
                    Dim ElemName As String = GetIOElemName(Args.Terminal.IOStilC(jj), Args.Terminal)
                    FormChart.Chart.ChartAreas.Add(ElemName)
                    FormChart.Chart.ChartAreas(jj).AxisX.IsLabelAutoFit = True
                    FormChart.Chart.ChartAreas(jj).AxisX.LineColor = Drawing.Color.Empty
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorGrid.LineColor = Color.Silver
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorTickMark.LineColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).AxisX.MajorTickMark.TickMarkStyle = DataVisualization.Charting.TickMarkStyle.AcrossAxis
                    FormChart.Chart.ChartAreas(jj).AxisX.ScaleBreakStyle.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                    FormChart.Chart.ChartAreas(jj).AxisX.ScaleBreakStyle.MaxNumberOfBreaks = 5
                    FormChart.Chart.ChartAreas(jj).AxisX.LabelStyle.Interval = 1
                    FormChart.Chart.ChartAreas(jj).AxisY.LabelStyle.Interval = 0
                    FormChart.Chart.ChartAreas(jj).AxisY.LineColor = Drawing.Color.Empty
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorGrid.LineColor = Color.Silver
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorTickMark.LineColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).AxisY.MajorTickMark.TickMarkStyle = DataVisualization.Charting.TickMarkStyle.AcrossAxis
                    FormChart.Chart.ChartAreas(jj).AxisY.MinorTickMark.LineColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).AxisY.MinorTickMark.TickMarkStyle = DataVisualization.Charting.TickMarkStyle.InsideArea
                    FormChart.Chart.ChartAreas(jj).BackColor = Color.White
                    FormChart.Chart.ChartAreas(jj).BorderColor = Color.Red
                    FormChart.Chart.ChartAreas(jj).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                    FormChart.Chart.ChartAreas(jj).BorderWidth = 3
                    FormChart.Chart.ChartAreas(jj).ShadowOffset = 15
                    FormChart.Chart.Series.Add(ElemName)
                    FormChart.Chart.Series(jj).ChartArea = ElemName
                    FormChart.Chart.Series(jj).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    FormChart.Chart.Series(jj).ShadowOffset = 3
                    FormChart.Chart.Titles.Add(ElemName)
                    FormChart.Chart.Titles(jj).Text =
                        Args.Terminal.Name & "-" & GetIOElemName(Args.Terminal.IOStilC(jj), Args.Terminal)
                    FormChart.Chart.Titles(jj).DockedToChartArea = ElemName
                    FormChart.Chart.Titles(jj).Alignment = Drawing.ContentAlignment.TopRight
                    FormChart.Chart.Titles(jj).Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular,
                                                               GraphicsUnit.Point, CType(0, Byte))
                    FormChart.Chart.Titles(jj).ForeColor = Color.Navy
                    FormChart.Chart.Titles(jj).TextStyle = DataVisualization.Charting.TextStyle.Shadow
                    FormChart.Chart.Legends.Clear()
                    ' Each bin becomes one column at X = j. Its tooltip is the raw count, and its
                    ' label is the count as a share of all records.
                    For j As UInteger = 0 To MaxWhithBin - 1
                        ' Axis text for bin j is IOMin + width*j + 1 (IOMin itself for bin 0) to
                        ' IOMin + width*(j+1). With IOMin 30 and width 10, bin 0 reads "30-40".
                        Dim xv As String = (MaxWhithD4*j + IOMin + If(j = 0, 0, 1)).ToString & "-" &
                                           (MaxWhithD4*(j + 1) + IOMin).ToString
                        FormChart.Chart.Series(jj).Points.AddXY(j, FilterArr(j))
                        FormChart.Chart.Series(jj).Points(j).ToolTip = CStr(FilterArr(j))
                        ' The share is again taken over every record, including those EngineRun
                        ' left out, so the labels can add up to less than 100 percent.
                        FormChart.Chart.Series(jj).Points(j).Label = (FilterArr(j)/(maxIndex + 1)).ToString("P")
                        FormChart.Chart.Series(jj).Points(j).AxisLabel = xv
                    Next
                End If
                ' Progress is jj divided by the last index, as a percentage. With 3 elements the
                ' passes report 0, 50 and 100. With one element the divisor is clamped to 1 and
                ' the single pass reports 0. It is sent through BackWork, not through the worker
                ' argument.
                BackWork.ReportProgress(jj/Max(Args.Terminal.IOStilC.Length - 1, 1)*100)
                ' Cancellation is checked only between elements, so the current chart is finished
                ' first and the partly filled form is then dropped.
                If worker.CancellationPending Then
                    e.Cancel = True
                    Return Nothing
                End If
            Next
            ' The window title and the export name both carry the terminal name and the report
            ' period. The export name uses two-digit years and a dot between hour and minute.
            FormChart.Text = "Grafic Stil Condus a " & Args.Terminal.Name & " pt perioada: " &
                             Args.DataFrom.ToString("dd.MM.yyyy HH:mm:ss") & "-" &
                             Args.DataTo.ToString("dd.MM.yyyy HH:mm:ss")
            FormChart.ExportName = "GRSC " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" &
                                   Args.DataTo.ToString("dd.MM.yy HH.mm")
            FormChart.DataFrom = Args.DataFrom
            FormChart.DataTo = Args.DataTo
            Return FormChart
        Catch ex As Exception
            ' The partial chart is dropped and Nothing is returned, as on cancellation, but
            ' e.Cancel stays unset here.
            SendError("MakeDStyleReport", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs when the start picker's calendar closes. The start keeps only its date, the start
    ''' picker may not go past one minute ago, and the end picker is held between the start and the
    ''' start plus MaxReportInterval, capped at the present.
    ''' </summary>
    Private Sub dtpRDateFrom_CloseUp(ByVal sender As Object, ByVal e As EventArgs) Handles dtpRDateFrom.CloseUp
        Try
            ' Dropping the time part changes Value whenever a time was set. DateTimePicker then
            ' raises ValueChanged, whose handler also rewrites the end picker's limits and value.
            dtpRDateFrom.Value = dtpRDateFrom.Value.Date
            dtpRDateFrom.MaxDate = ResetSec(Now.AddMinutes(-1))
            dtpRDateTo.MinDate = dtpRDateFrom.Value
            ' MaxReportInterval is a number with the letter D for days or M for months, such as
            ' "7D" or "3M". The number must fit a Byte, so 300 throws and goes to SendError. Text
            ' with neither letter falls back to one month.
            If MaxReportInterval.Contains("D") Then
                Dim days As Byte = CByte(MaxReportInterval.Replace("D", ""))
                ' Math.Min has no Date overload, so both dates pass through OLE Automation doubles
                ' and the smaller one is turned back into a Date. For example, a start at midnight
                ' of day N with "7D" gives midnight of day N+7, or the present time if that is
                ' sooner.
                dtpRDateTo.MaxDate = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddDays(days).Date.ToOADate,
                                                             ResetSec(Date.Now).ToOADate))
            Else
                If MaxReportInterval.Contains("M") Then
                    Dim Months As Byte = CByte(MaxReportInterval.Replace("M", ""))
                    dtpRDateTo.MaxDate = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddMonths(Months).Date.ToOADate,
                                                                 ResetSec(Date.Now).ToOADate))
                Else
                    dtpRDateTo.MaxDate = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddMonths(1).Date.ToOADate,
                                                                 ResetSec(Date.Now).ToOADate))
                End If
            End If
        Catch ex As Exception
            SendError("dtpRDateFrom_CloseUp", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Whenever the start changes, recomputes the end picker's allowed range and resets its value
    ''' to the start plus DefReportInterval, both capped at the present.
    ''' </summary>
    Private Sub dtpRDateFrom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpRDateFrom.ValueChanged
        Try
            ' MaxDate is raised to the present before MinDate moves, because DateTimePicker
            ' rejects a MinDate later than its MaxDate. The final MaxDate is set just below.
            dtpRDateTo.MaxDate = ResetSec(Date.Now)
            dtpRDateTo.MinDate = dtpRDateFrom.Value
            If MaxReportInterval.Contains("D") Then
                Dim days As Byte = CByte(MaxReportInterval.Replace("D", ""))
                dtpRDateTo.MaxDate = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddDays(days).Date.ToOADate,
                                                             ResetSec(Date.Now).ToOADate))
            ElseIf MaxReportInterval.Contains("M") Then
                Dim months As Byte = CByte(MaxReportInterval.Replace("M", ""))
                dtpRDateTo.MaxDate = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddMonths(months).Date.ToOADate,
                                                             ResetSec(Date.Now).ToOADate))
            Else
                dtpRDateTo.MaxDate = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddMonths(1).Date.ToOADate,
                                                             ResetSec(Date.Now).ToOADate))
            End If

            ' DefReportInterval uses the same number-plus-D-or-M form. The default end is not
            ' clamped to MaxDate here, so a default longer than the maximum interval makes the
            ' Value assignment throw into SendError, and the end value is not updated.
            If DefReportInterval.Contains("D") Then
                Dim days As Byte = CByte(DefReportInterval.Replace("D", ""))
                dtpRDateTo.Value = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddDays(days).Date.ToOADate,
                                                           ResetSec(Date.Now).ToOADate))
            ElseIf DefReportInterval.Contains("M") Then
                Dim months As Byte = CByte(DefReportInterval.Replace("M", ""))
                dtpRDateTo.Value = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddMonths(months).Date.ToOADate,
                                                           ResetSec(Date.Now).ToOADate))
            Else
                dtpRDateTo.Value = DateTime.FromOADate(Min(dtpRDateFrom.Value.AddMonths(1).Date.ToOADate,
                                                           ResetSec(Date.Now).ToOADate))
            End If
        Catch ex As Exception
            SendError("dtpRDateFrom_ValueChanged", ex)
        End Try

    End Sub


End Class
