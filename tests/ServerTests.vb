Imports System.Reflection
Imports MySql.Data.MySqlClient

' The client's own login, start-up requests, live positions and route request against stubs/GpsServer on 127.0.0.1:1501
' and MariaDB on 127.0.0.1:3306 loaded with db/gfm.sql (both started by .ci/run).
Public Class ServerTests
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' The tests use this connection themselves to write rows the client should then see, and to
    ''' undo changes afterwards.
    ''' </summary>
    Private Const Baza As String = "Server=127.0.0.1;Port=3306;Database=gfm;Uid=db_user;Pwd=YOUR_DB_PASSWORD;SSL Mode=None"

    Private Shared Function Camp(f As frmMain, nume As String) As Object
        ' A wrong field name makes GetField return Nothing, and the test fails on the call.
        Return GetType(frmMain).GetField(nume, Flags).GetValue(f)
    End Function

    Private Shared Function Ultime(f As frmMain) As LastAVLRec()
        ' LastAVLRecs is Nothing until positions arrive. An empty array lets callers use Length
        ' and Any without a null check.
        Return If(CType(Camp(f, "LastAVLRecs"), LastAVLRec()), New LastAVLRec() {})
    End Function

    Private Shared Function Asteapta(conditie As Func(Of Boolean)) As Boolean
        ' Polls for at most 20 s. DoEvents pumps the message loop so work queued on the UI thread
        ' can run while the test thread waits.
        Dim limita As Date = Date.Now.AddSeconds(20)
        While Not conditie() AndAlso Date.Now < limita
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' The condition is evaluated once more, so a result reached on the final pass still
        ' counts.
        Return conditie()
    End Function

    ' Logs in as the administrator of db/gfm.sql and waits for the last positions of its two terminals
    Private Shared Function Conectare() As frmMain
        ' Unlike ReportTests.NewMain, this runs the real constructor, and Show builds the whole
        ' window.
        Dim f As New frmMain()
        ' After the settings are read: no "what is new" box or Monday update check in frmMain_Shown (run inside Show under Mono)
        AddHandler f.Load, Sub()
                               Dim v As Version = GetType(frmMain).Assembly.GetName().Version
                               ' Version becomes Major.Minor of the assembly, e.g. "3.2" for
                               ' version 3.2.0.0.
                               GetType(frmMain).GetField("Version", Flags).SetValue(f, v.Major & "." & v.Minor)
                               f.ShowWhatIsNew = False
                               f.AutoUpdate = False
                           End Sub
        f.Show()
        ' Server, port and credentials go in before the private Login is invoked by reflection.
        f.cmbOLoginServer.Text = "127.0.0.1"
        f.txtOPort.Text = "1501"
        f.User = "admin"
        f.Pass = "admin123"
        GetType(frmMain).GetMethod("Login", Flags).Invoke(f, Nothing)
        ' Passes only when both terminals of the seeded data have a last position and the
        ' terminals overlay is visible; otherwise the message names the failure.
        Assert.True(Asteapta(Function() Ultime(f).Length = 2 AndAlso f.TerminalsOverlay.IsVisibile), "no last positions after login")
        Return f
    End Function

    Private Shared Sub Deconectare(f As frmMain)
        ' Logs out, then closes and disposes the form. The pause lets the next test start after
        ' the shutdown.
        GetType(frmMain).GetMethod("Logout", Flags).Invoke(f, {False})
        f.Close()
        f.Dispose()
        Threading.Thread.Sleep(300)
    End Sub

    <Fact>
    Public Sub Login_loads_the_start_up_lists_and_new_positions_are_pushed()
        Dim f As frmMain = Conectare()
        Try
            Assert.True(f.IsSuperAdmin)
            Assert.Equal("Transport", f.MyGroup)
            Assert.Equal(2, f.MyTerminalsList.Count)
            ' MyTerminalsList is indexed by terminal name.
            Assert.Equal(356307042441013UL, f.MyTerminalsList("B-01-GFM").Imei)
            Assert.Contains(f.CommonIOArray, Function(c) c.Id = 240)
            Assert.Contains(f.CustomIOArray, Function(c) c.IdTerm = 1 AndAlso c.Id = 9)
            Assert.Contains(CType(Camp(f, "MyUsersList"), UserAd()), Function(u) u.UserName = "admin" AndAlso u.AdminLevel = 2)
            Using cn As New MySqlConnection(Baza)
                cn.Open()
                ' A row stamped UTC_TIMESTAMP with speed 77 is written for terminal 2. The wait
                ' below passes only if the client receives it without asking.
                Call New MySqlCommand("REPLACE INTO terminal_2_data VALUES (UTC_TIMESTAMP(), 26.2, 44.5, 77, '1:1;66:28000;199:900;240:1;258:90;259:9')", cn).ExecuteNonQuery()
            End Using
            Assert.True(Asteapta(Function() Ultime(f).Any(Function(r) r.IdTerminal = 2 AndAlso r.AVLRec.Speed = 77)), "no AVL push")
            ' Logged out, Ctrl+F12 on the main form gives no super admin rights.
            GetType(frmMain).GetMethod("Logout", Flags).Invoke(f, {False})
            ' The key handler is called with Control+F12 while logged out.
            GetType(frmMain).GetMethod("frmMain_KeyDown", Flags).Invoke(f, {f, New KeyEventArgs(Keys.Control Or Keys.F12)})
            Assert.False(f.IsSuperAdmin)
        Finally
            Deconectare(f)
        End Try
    End Sub

    <Fact>
    Public Sub Suspending_a_terminal_archives_all_its_records_before_its_table_is_dropped()
        ' A form without a constructor is enough here. The marker carries 98, the terminal whose
        ' tables are prepared below.
        Dim f = ReportTests.NewMain()
        GetType(frmMain).GetField("tmpMarkerTerminalClick", Flags).SetValue(f, New MarkerTerminal(New GMap.NET.PointLatLng, GMap.NET.WindowsForms.Markers.GMarkerGoogleType.red, 98))
        ' The handler is expected to leave a frmSQLCommnads open. Last takes the newest one, and
        ' Using disposes it.
        GetType(frmMain).GetMethod("tsmiSuspendTerm_Click", Flags).Invoke(f, {Nothing, EventArgs.Empty})
        Using sql = Application.OpenForms.OfType(Of frmSQLCommnads).Last, cn As New MySqlConnection(Baza)
            cn.Open()
            ' The archive table is dropped first, and terminal_98_data gets exactly one row. An
            ' archive count of 1 therefore shows that row was copied before the drop.
            Call New MySqlCommand("DROP TABLE IF EXISTS y2025.terminal_98_data; CREATE TABLE terminal_98_data LIKE terminal_data_model; INSERT INTO terminal_98_data VALUES (UTC_TIMESTAMP(), 26.2, 44.5, 0, '1:0')", cn).ExecuteNonQuery()
            ' Line by line, as frmSQLCommnads sends them and the server runs them.
            For Each linie In sql.txtSQLCmd.Lines
                ' Each line of the text box is a separate command.
                Call New MySqlCommand(linie, cn).ExecuteNonQuery()
            Next
            ' COUNT(*) comes back as Int64, hence 1L.
            Assert.Equal(1L, New MySqlCommand("SELECT COUNT(*) FROM y2025.terminal_98_data", cn).ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub Route_request_brings_yesterdays_records_and_draws_the_route()
        Dim f As frmMain = Conectare()
        Try
            f.cmbTTerminals.SelectedItem = "B-01-GFM"
            ' The range runs from yesterday's UTC midnight to one minute before today's, both in
            ' local time, covering the whole previous UTC day.
            f.dtpTDateFrom.Value = Date.UtcNow.Date.AddDays(-1).ToLocalTime()
            f.dtpTDateTo.Value = Date.UtcNow.Date.AddMinutes(-1).ToLocalTime()
            ' The button handler is public and called directly, with no click.
            f.btnTLoadData_Click(Nothing, EventArgs.Empty)
            Assert.True(Asteapta(Function() f.clbTRoutes.Items.Count = 1), "no route")
            Dim rec As AVLRecord() = Camp(f, "ReportsRecords")
            ' 288 is the number of records the seeded data must give for that day.
            Assert.Equal(288, rec.Length)
            ' The last record has parsed IO elements and is later than the first, so records come
            ' in ascending time.
            Assert.True(rec.Last().IoElem IsNot Nothing AndAlso rec.Last().DateTime > rec.First().DateTime)
        Finally
            Deconectare(f)
        End Try
    End Sub

    <Fact>
    Public Sub Due_events_show_the_km_and_interval_of_the_selected_terminals_event()
        Using cn As New MySqlConnection(Baza)
            cn.Open()
            ' One command runs both statements. The Finally block restores odometru 0 and removes
            ' terminal 2's events even when an assertion fails.
            Call New MySqlCommand("UPDATE terminals SET odometru = 199 WHERE id IN (1, 2); REPLACE INTO scheduled_events VALUES (2, 1, 'Revizie', 777000, 20000, 1)", cn).ExecuteNonQuery()
            ' f starts as Nothing, so the Finally block logs out only if Conectare returned a
            ' form.
            Dim f As frmMain = Nothing
            Try
                f = Conectare()
                f.lstAETerminals.SelectedItem = "B-01-GFM"
                f.clbAEEvScadente.SelectedItem = "Revizie"
                Assert.Equal("500000", f.txtAEKmScadent.Text)
                Assert.Equal("15000", f.cmbAEKmInterval.Text)
            Finally
                ' The form is closed before the database is restored.
                If f IsNot Nothing Then Deconectare(f)
                Call New MySqlCommand("UPDATE terminals SET odometru = 0 WHERE id IN (1, 2); DELETE FROM scheduled_events WHERE id_term = 2", cn).ExecuteNonQuery()
            End Try
        End Using
    End Sub
End Class
