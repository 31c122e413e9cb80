Imports System.Reflection
Imports Xunit
Imports GMap.NET
Imports GMap.NET.WindowsForms

' The rules the reports rest on, through frmMain's own report functions. They read only fields, so
' the form is used without running its constructor (no window, no controls).
Public Class ReportTests
    ''' <summary>
    ''' GetUninitializedObject allocates the form without running any constructor, so no field
    ''' initializer runs either. Every field starts as Nothing, zero or False, and each test sets
    ''' only the fields the report under test reads.
    ''' </summary>
    Friend Shared Function NewMain() As frmMain
        Dim f As frmMain = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        ' The object never went through its constructor, so the finalizer inherited from Component
        ' is suppressed and never runs on this half-built form.
        GC.SuppressFinalize(f)
        Return f
    End Function

    Private Shared Sub SetField(ByVal f As frmMain, ByVal Name As String, ByVal Value As Object)
        ' Only private instance fields are reached. A misspelled name makes GetField return
        ' Nothing, and the SetValue call then throws, so the test fails instead of silently
        ' skipping the field.
        GetType(frmMain).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, Value)
    End Sub

    ' Record i is taken at 08:00 + i minutes; io lists id, value pairs.
    Private Shared Function Rec(ByVal i As Integer, ByVal Speed As UShort, ByVal Lat As Single, ByVal ParamArray io() As Integer) As AVLRecord
        ' Lon is fixed at 25, so a position changes only through Lat; 45 and 45.1 degrees latitude
        ' are about 11 km apart.
        Dim r As New AVLRecord With {.DateTime = New Date(2024, 3, 4, 8, 0, 0).AddMinutes(i), .Lat = Lat, .Lon = 25.0F, .Speed = Speed}
        ' io is read in pairs: (239, 1, 199, 500) becomes the two elements 239=1 and 199=500.
        ' Integer division drops an odd trailing id.
        r.IoElem = Enumerable.Range(0, io.Length \ 2).Select(Function(k) New IOElement With {.Id = CUShort(io(2 * k)), .Value = io(2 * k + 1)}).ToArray
        Return r
    End Function

    Private Shared Function Vehicle() As TerminalInfoCL
        ' EngineRun points at IO 239, the element the engine tests switch on and off.
        Return New TerminalInfoCL With {.Id = 1, .Name = "B 01 GPS", .Tip = TerminalsType.FM, .EngineRun = 239, .MinDistance = 100, .MinStand = 5}
    End Function

    <Fact>
    Public Sub Trips_are_cut_between_stops_with_their_distance_and_stand_times()
        ' Parked 08:00-08:09, driving 08:10-08:29 at 500 m a record, parked again 08:30-08:59.
        Dim recs = Enumerable.Range(0, 60).Select(Function(i) If(i >= 10 And i < 30, Rec(i, 50, 45, 239, 1, 199, 500), Rec(i, 0, 45, 239, 0, 199, 0))).ToArray
        ' Records 10 to 29 move at speed 50 with 199=500 each, so 20 × 500 = 10000 is the distance
        ' expected for the middle trip. It should start at 08:10, its first moving record. The
        ' first stop runs from 08:00 to 08:10 (10 min) and the last from 08:30 to 08:59 (29 min).
        Dim fp = NewMain().DataToFP1(recs, Vehicle())
        Assert.Equal(3, fp.Length)
        Assert.Equal(TimeSpan.FromMinutes(10), fp(0).StandTime)
        Assert.Equal(10000UI, fp(1).Distance)
        Assert.Equal(New Date(2024, 3, 4, 8, 10, 0), fp(1).AVL.DateTime)
        Assert.Equal(TimeSpan.FromMinutes(29), fp(2).StandTime)
    End Sub

    <Fact>
    Public Sub Engine_sessions_end_after_MinStand_off_and_follow_the_chosen_IO()
        ' Engine (239) on 08:00-08:29 and 08:40-08:59; IO 1 on all the time.
        Dim f = NewMain()
        ' GetWorkTimeDetailV2023 takes only the terminal and an index, so its records come from
        ' this field. IO 239 is 0 for records 30 to 39, a 10-minute gap longer than MinStand 5.
        SetField(f, "ReportsRecords", Enumerable.Range(0, 60).Select(Function(i) Rec(i, 0, 45, 239, If(i < 30 Or i >= 40, 1, 0), 1, 1)).ToArray)
        ' With 0, two sessions are expected: one reported at 08:01 lasting 29 min, and one at
        ' 08:40 lasting 19 min.
        Dim tf = f.GetWorkTimeDetailV2023(Vehicle(), 0)
        Assert.Equal(2, tf.Length)
        Assert.Equal(New Date(2024, 3, 4, 8, 1, 0), tf(0).Data)
        Assert.Equal(TimeSpan.FromMinutes(29), tf(0).z)
        Assert.Equal(New Date(2024, 3, 4, 8, 40, 0), tf(1).Data)
        Assert.Equal(TimeSpan.FromMinutes(19), tf(1).z)
        ' With 1, IO 1 never drops to 0, so one session of 58 min is expected.
        Dim io1 = f.GetWorkTimeDetailV2023(Vehicle(), 1)
        Assert.Equal(TimeSpan.FromMinutes(58), io1.Single.z)
    End Sub

    <Fact>
    Public Sub Refuels_and_drains_are_jumps_over_the_threshold()
        ' Level 100 (a wobble to 95 at 08:05), 150 from 08:10, 120 from 08:20 at another place.
        Dim f = NewMain()
        SetField(f, "NormFuelLevelFlag", True)
        ' IO 201 holds the level: 100 for records 0 to 9 (95 at record 5), 150 for 10 to 19 and
        ' 120 for 20 to 29. Lat changes to 45.1 from record 20 on.
        Dim recs = Enumerable.Range(0, 30).Select(Function(i) Rec(i, 0, If(i < 20, 45, 45.1F), 201, If(i < 10, If(i = 5, 95, 100), If(i < 20, 150, 120)))).ToArray
        Dim t = Vehicle()
        ' FuelLevel names the same IO id that carries the levels in recs.
        t.FuelLevel = 201
        t.PragIgnoraDif = 10
        ' Expected: +50 at 08:10 (100 to 150) and −30 (150 to 120) ending at 120 in the tank. The
        ' dip of 5 at 08:05 stays below PragIgnoraDif 10 and gives no entry.
        Dim fills = f.GetRefuel(recs, t)
        Assert.Equal(2, fills.Length)
        Assert.Equal(New Date(2024, 3, 4, 8, 10, 0), fills(0).Data)
        Assert.Equal(50.0F, fills(0).Value)
        Assert.Equal(-30.0F, fills(1).Value)
        Assert.Equal(120.0F, fills(1).ValTank)
    End Sub

    <Fact>
    Public Sub POI_stays_give_entry_exit_engine_time_and_normed_consumption()
        ' Inside the circle 08:00-08:09 (engine on the first 5 min) and 08:20-08:29, away between.
        Dim f = NewMain()
        f.POICircleOverlay = New GMapOverlay("c")
        ' The polygon overlay stays empty, so only the circle marker can match a record.
        f.POIPolyOverlay = New GMapOverlay("p")
        ' Records at Lat 45 sit on the circle's centre. Those at 45.1 are about 11 km north,
        ' outside it.
        f.POICircleOverlay.Markers.Add(New GMapMarkerCircle(New PointLatLng(45, 25), Nothing, Nothing, 1, "Santier", "Lucrari", False) With {.Radius = 200})
        ' IO 239 is 1 only for records 0 to 4, so only the first stay has engine time.
        Dim recs = Enumerable.Range(0, 30).Select(Function(i) Rec(i, 0, If(i >= 10 And i < 20, 45.1F, 45), 239, If(i < 5, 1, 0))).ToArray
        Dim t = Vehicle()
        t.TipNorma = 2
        t.ConsumMediuNorm = 6
        ' The first stay should end at 08:09, its last record inside the circle; record 10 is
        ' already outside. The expected 0.5 matches 6 × 5 / 60, the norm applied to 5 minutes. A
        ' filter naming no known POI is expected to return Nothing.
        Dim st = f.DataToRapLucrari(recs, t, "<Toate>")
        Assert.Equal(2, st.Length)
        Assert.Equal("Santier", st(0).PDI)
        Assert.Equal(New TimeSpan(8, 0, 0), st(0).OraIntrare)
        Assert.Equal(New TimeSpan(8, 9, 0), st(0).OraIesire)
        Assert.Equal(TimeSpan.FromMinutes(5), st(0).TimpFunctionare)
        Assert.Equal(0.5F, st(0).Consum, 3)
        Assert.Equal(New TimeSpan(8, 20, 0), st(1).OraIntrare)
        Assert.Null(f.DataToRapLucrari(recs, t, "Altceva"))
    End Sub

    <Fact>
    Public Sub Attendance_takes_first_and_last_badge_per_employee_and_day()
        ' IO 1 carries the badge: 7 at 08:00, 9 at 08:05, 7 at 16:30 (510 min), 9 at 17:00 (540
        ' min), and 7 at 00:10 the next day (1450 min). That makes three employee-day rows.
        Dim recs = {Rec(0, 0, 45, 1, 7), Rec(5, 0, 45, 1, 9), Rec(510, 0, 45, 1, 7), Rec(540, 0, 45, 1, 9), Rec(1450, 0, 45, 1, 7)}
        Dim cp = NewMain().DataToRapCP(recs)
        Assert.Equal(3, cp.Length)
        Assert.Equal(7, cp(0).IdAngajat)
        Assert.Equal(New TimeSpan(8, 0, 0), cp(0).OraIntrare)
        Assert.Equal(New TimeSpan(16, 30, 0), cp(0).OraIesire)
        Assert.Equal(New TimeSpan(17, 0, 0), cp(1).OraIesire)
        Assert.Equal(New Date(2024, 3, 5), cp(2).Data)
    End Sub

    <Fact>
    Public Sub Flow_meter_consumption_adds_the_counter_rises()
        ' A consumption element without odometer or engine hours is a flow meter; its counter
        ' restarts at 0 once. Rises 2 + 3 + 3 = 8 L, plus the 10% correction.
        Dim f = NewMain()
        ' IO 83 reads 10, 12, 15, 0, 3. The rises 2 and 3, then the 3 after the restart to 0, sum
        ' to 8; 8 + 10% = 8.8. The arguments 0 and 4 are the first and last index of the five
        ' records.
        SetField(f, "ReportsRecords", {10, 12, 15, 0, 3}.Select(Function(v, i) Rec(i, 0, 45, 83, v)).ToArray)
        Dim t = Vehicle()
        t.TotalFuel = 83
        t.IndCorTotalFuel = 10
        Assert.Equal(TipConsum.FuelCounter, f.GetConsumptionType(t))
        Assert.Equal(8.8F, f.GetFCTotalFuelUsed(0, 4, t), 3)
    End Sub

    <Fact>
    Public Sub Raw_data_finds_an_IO_column_by_its_id()
        ' The grid is built without any form. Column names hold the IO id as text, so "199" stands
        ' for IO 199.
        Dim g As New DataGridView
        g.Columns.Add("Date", "Data")
        g.Columns.Add("199", "Odometru")
        ' ColumnExist is private. Its id parameter must receive a UShort (199US), because
        ' reflection will not narrow a boxed Integer and would throw ArgumentException.
        Dim m = GetType(frmMain).GetMethod("ColumnExist", BindingFlags.NonPublic Or BindingFlags.Instance)
        Assert.True(CBool(m.Invoke(NewMain(), New Object() {199US, g})))
        Assert.False(CBool(m.Invoke(NewMain(), New Object() {9US, g})))
    End Sub

    <Fact>
    Public Sub Raw_data_fixes_queue_the_previous_position_as_lat_and_lon_and_each_rows_own_interpolated_speed()
        ' Using disposes the form, which is never shown. Only its grid and queued SQL text are
        ' used.
        Using r As New frmReports With {.Terminal = Vehicle()}
            r.dgvRep.Columns.Add("Date", "Data") : r.dgvRep.Columns.Add("Lat", "Lat") : r.dgvRep.Columns.Add("Lon", "Lon")
            ' Row 0 holds text, not data; rows 1 and 2 are the readings. The row after midnight at
            ' 0,0 should get the previous row's 44.1, 26.2.
            r.dgvRep.Rows.Add("Data", "Lat", "Lon")
            r.dgvRep.Rows.Add("2024-03-04 23:59:30", "44.1", "26.2")
            r.dgvRep.Rows.Add("2024-03-05 00:00:10", "0", "0")
            ' The handler is invoked directly. Its UPDATE statements are read back from the
            ' private StringBuilder sbSQLCommands.
            GetType(frmReports).GetMethod("tsmiNormalizarePozitii24_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r, {Nothing, EventArgs.Empty})
            Dim sql = GetType(frmReports).GetField("sbSQLCommands", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Contains("`lat`=44.1, `lon`=26.2 ", sql.GetValue(r).ToString)

            ' Speeds 10 and 30 selected two rows apart: the row between gets 20, each row's UPDATE its own value.
            sql.SetValue(r, New Text.StringBuilder)
            ' Speed becomes column index 4, and a third data row at 00:01:10 is added.
            r.dgvRep.Columns.Add("X", "X") : r.dgvRep.Columns.Add("Speed", "Viteza")
            r.dgvRep.Rows.Add("2024-03-05 00:01:10", "0", "0", "", "0")
            ' Rows 1 and 3 are 40 s and 60 s from row 2, yet 20 = 10 + (30 − 10) × 1/2 is
            ' expected, so the fill goes by row position.
            r.dgvRep.Rows(1).Cells(4).Value = "10" : r.dgvRep.Rows(3).Cells(4).Value = "30"
            ' Clearing first leaves exactly the two speed cells selected.
            r.dgvRep.ClearSelection()
            r.dgvRep.Rows(1).Cells(4).Selected = True : r.dgvRep.Rows(3).Cells(4).Selected = True
            GetType(frmReports).GetMethod("tsmiNormalizareDate_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r, {Nothing, EventArgs.Empty})
            ' Every `speed`=N is captured in text order, so one UPDATE per row is expected: rows
            ' 1, 2, 3.
            Assert.Equal({"10", "20", "30"}, Text.RegularExpressions.Regex.Matches(sql.GetValue(r).ToString, "`speed`=(\d+)").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))
        End Using
    End Sub
End Class
