Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
Imports Xunit

' The speed chart as frmMain builds it, then what frmChart does with it: the image and the legend highlight.
Public Class ChartTests
    ''' <summary>frmMain's MakeSpeedReport (or the named report) on these records, as the report worker runs it.</summary>
    Private Shared Function MakeSpeedReport(ByVal recs As AVLRecord(), ByVal args As ArgsForReport, Optional ByVal report As String = "MakeSpeedReport") As frmChart
        ' GetUninitializedObject makes a frmMain without running its constructor, so it has no
        ' controls and only the fields set below hold values; SuppressFinalize keeps the finalizer
        ' from running on that half-built object.
        Dim f = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        GC.SuppressFinalize(f)
        f.TermModel = New TerminalsModel
        f.CommonIOArray = {}
        ' _BackWork and ReportsRecords are private, so reflection sets them; ReportsRecords
        ' carries the records the report is made from.
        GetType(frmMain).GetField("_BackWork", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, New BackgroundWorker With {.WorkerReportsProgress = True})
        GetType(frmMain).GetField("ReportsRecords", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, recs)
        ' An Id of 0 counts as no terminal chosen, and the report then gets terminal 1.
        If args.Terminal.Id = 0 Then args.Terminal = New TerminalInfoCL With {.Id = 1, .Name = "B 01 GPS"}
        ' The private report method is called by name with the arguments, a fresh worker and a
        ' DoWorkEventArgs without argument; the form it returns is the result.
        Return CType(GetType(frmMain).GetMethod(report, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f,
            {args, New BackgroundWorker, New DoWorkEventArgs(Nothing)}), frmChart)
    End Function

    <Fact>
    Public Sub Speed_chart_has_a_series_per_day_and_draws_legend_highlight_and_image()
        ' Two days, 08:00-09:50 every 10 minutes.
        Dim recs = Enumerable.Range(0, 24).Select(Function(i) New AVLRecord With {
            .DateTime = New Date(2024, 3, 4 + i \ 12, 8, 0, 0).AddMinutes(10 * (i Mod 12)), .Speed = CUShort(20 + 5 * (i Mod 7))}).ToArray
        Dim fc = MakeSpeedReport(recs, New ArgsForReport With {.DataFrom = recs(0).DateTime, .DataTo = recs(23).DateTime, .SelItemLegend = 8 + 2})
        Dim c = fc.Chart
        ' Records 0 to 11 fall on 4 March and 12 to 23 on 5 March (i \ 12 is 0 or 1), so there is
        ' one series per day, named dd-MM-yyyy.
        Assert.Equal({"04-03-2024", "05-03-2024"}, c.Series.Select(Function(s) s.Name))
        Assert.Equal(SeriesChartType.Polar, c.Series(1).ChartType)
        Assert.Equal({"", "Data", "Total", "Max"}, c.Legends(0).CellColumns.Select(Function(k) k.HeaderText))

        Dim png = Path.Combine(Path.GetTempPath(), "chart-test.png")
        ' The saved image must have the chart's size, and more than five colours along its middle
        ' row show that lines were drawn, not just an empty background.
        c.SaveImage(png, ChartImageFormat.Png)
        Using b As New Bitmap(png)
            Assert.Equal(c.Size, b.Size)
            Assert.True(Enumerable.Range(0, b.Width).Select(Function(x) b.GetPixel(x, b.Height \ 2).ToArgb).Distinct.Count > 5)
        End Using
        File.Delete(png)

        ' Over the second legend row frmChart's MouseMove handler thickens that day's line only.
        Dim pt = (From y In Enumerable.Range(0, c.Height) From x In Enumerable.Range(0, c.Width)
                  Let h = c.HitTest(x, y) Where h.ChartElementType = ChartElementType.LegendItem AndAlso h.Object.Name = "05-03-2024").First
        ' OnMouseMove is protected, so reflection calls it; it raises MouseMove, which reaches
        ' frmChart's handler as a real mouse move would.
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c,
            {New MouseEventArgs(MouseButtons.None, 0, pt.x, pt.y, 0)})
        ' Width 3 only on the series under the mouse; the other keeps 1.
        Assert.Equal({1, 3}, c.Series.Select(Function(s) s.BorderWidth))
        fc.Dispose()
    End Sub

    <Fact>
    Public Sub Grouped_speed_chart_names_the_speeds_of_each_bar_and_counts_every_record()
        ' Speeds 0, 0, 0 and 84: nine bars 10 km/h wide; 84 falls in the last one.
        Dim recs = {0, 0, 0, 84}.Select(Function(v, i) New AVLRecord With {.DateTime = New Date(2024, 3, 4, 8, 0, 0).AddMinutes(10 * i), .Speed = CUShort(v)}).ToArray
        Dim fc = MakeSpeedReport(recs, New ArgsForReport With {.Grupat = True})
        Dim pts = fc.Chart.Series(0).Points
        Assert.Equal({"0-10", "11-20", "21-30", "31-40", "41-50", "51-60", "61-70", "71-80", "81-90"}, pts.Select(Function(p) p.AxisLabel))
        ' Three of four records fall in the first bar and one in the last, so 75 % and 25 %,
        ' formatted with the current culture's P so the test holds in any culture.
        Assert.Equal({(0.75).ToString("P"), (0.25).ToString("P")}, {pts(0).Label, pts(8).Label})
        fc.Dispose()
        ' Equal speeds make one bar.
        fc = MakeSpeedReport(recs.Take(3).ToArray, New ArgsForReport With {.Grupat = True})
        Assert.Equal({"0-10"}, fc.Chart.Series(0).Points.Select(Function(p) p.AxisLabel))
        fc.Dispose()
    End Sub

    <Fact>
    Public Sub Driving_style_chart_counts_only_records_with_the_engine_on_as_shares_of_all_records()
        ' IO 1 is the engine: the stopped record's 0 is left out, 13 and 19 share one bar.
        Dim recs = {0, 13, 19}.Select(Function(v, i) New AVLRecord With {.DateTime = New Date(2024, 3, 4, 8, i, 0),
            .IoElem = {New IOElement With {.Id = 1, .Value = Math.Sign(v)}, New IOElement With {.Id = 66, .Value = v}}}).ToArray
        ' The terminal gives IO 1 as EngineRun and IO 66 in IOStilC, the values put in the records
        ' above.
        Dim fc = MakeSpeedReport(recs, New ArgsForReport With {.Terminal = New TerminalInfoCL With {.Id = 1, .EngineRun = 1, .IOStilC = {66}}}, "MakeDStyleReport")
        Dim pts = fc.Chart.Series(0).Points
        Assert.Equal({"10-20"}, pts.Select(Function(p) p.AxisLabel))
        ' The share divides the two engine-on records by all three records, the stopped one
        ' included: 2/3.
        Assert.Equal((2 / 3).ToString("P"), pts(0).Label)
        fc.Dispose()
    End Sub

    <Fact>
    Public Sub Grouped_IO_chart_with_all_values_within_ten_has_one_bar_ten_wide()
        Dim recs = {13, 19}.Select(Function(v, i) New AVLRecord With {.DateTime = New Date(2024, 3, 4, 8, i, 0), .IoElem = {New IOElement With {.Id = 66, .Value = v}}}).ToArray
        Dim fc = MakeSpeedReport(recs, New ArgsForReport With {.Grupat = True, .IoElemId = 66}, "MakeIOElemReport")
        ' 13 and 19 both fall in one bar from 10 to 20.
        Assert.Equal({"10-20"}, fc.Chart.Series(0).Points.Select(Function(p) p.AxisLabel))
        fc.Dispose()
    End Sub
End Class
