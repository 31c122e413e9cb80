Imports System.Runtime.Serialization
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

' frmMain's own small rules and its settings file, through the members the program calls.
Public Class MainTests
    ' These rules read no control, so a frmMain without its controls will do.
    Private Shared ReadOnly Fm As frmMain = CType(FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)

    <Fact>
    Public Sub Times_drop_seconds_round_to_whole_seconds_and_take_the_earlier_date()
        Dim d As New Date(2026, 3, 5, 10, 42, 37, 815)
        Assert.Equal(New Date(2026, 3, 5, 10, 42, 0), Fm.ResetSec(d))
        ' Half a second rounds up (1:02.5 gives 1:03) and 0.4 s rounds down to zero.
        Assert.Equal(New TimeSpan(0, 1, 3), Fm.RoundTSSec(New TimeSpan(0, 1, 2).Add(TimeSpan.FromMilliseconds(500))))
        Assert.Equal(TimeSpan.Zero, Fm.RoundTSSec(TimeSpan.FromMilliseconds(400)))
        Assert.Equal(d.AddDays(-1), Fm.MinDate(d, d.AddDays(-1)))
        Assert.Equal(d, Fm.MinDate(d, d.AddDays(1)))
    End Sub

    <Fact>
    Public Sub Names_with_protocol_characters_are_refused_and_days_are_Romanian_with_Sunday_last()
        For Each rau As String In {"a|b", "Doc`", "x~y", "O'Neil"}
            ' Each of the characters | ` ~ and ' makes a name forbidden; the second argument names
            ' the failing case.
            Assert.True(Fm.ForbidChar(rau), rau)
        Next
        ' Commas, spaces, hyphens and digits are allowed.
        Assert.False(Fm.ForbidChar("ITP 2026, Nord-2"))
        ' 20 December 2026 is a Sunday, which maps to D.
        Assert.Equal("D", Fm.GetRomDayOfWeek(New Date(2026, 12, 20).DayOfWeek).ToString)
        Assert.Equal("L", Fm.GetRomDayOfWeek(DayOfWeek.Monday).ToString)
        Assert.Equal("S", Fm.GetRomDayOfWeek(DayOfWeek.Saturday).ToString)
    End Sub

    <Fact>
    Public Sub Settings_saved_to_Config_ini_are_read_back_at_the_next_start()
        ' The default instance is shared by the tests below, so whatever they change is set back
        ' in Finally.
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        If m.MainMap.MapProvider Is Nothing Then m.MainMap.MapProvider = GMap.NET.MapProviders.OpenStreetMapProvider.Instance
        ' Config.ini starts empty for the test and the old file comes back after it.
        OwnTests.CuFisier("Config.ini", "",
            Sub()
                ' The culture is changed at the end of the test and must be restored in Finally.
                Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                Try
                    m.txtOPort.Text = "4321" : m.MinSpeedToIgnore = 7 : m.AutoUpdate = False : m.SavPinPos = False
                    m.chkORemeberPass.Checked = True : m.Pass = "ion=1234"
                    m.SaveSettings()
                    ' The values in memory are overwritten before reading, so the asserts can only
                    ' pass if ReadSettings takes them from the file; the file's port sets both
                    ' Port and the text box.
                    m.txtOPort.Text = "1501" : m.Port = 1501 : m.MinSpeedToIgnore = 0 : m.AutoUpdate = True : m.SavPinPos = True
                    m.ReadSettings()
                    Assert.Equal(4321, CInt(m.Port))
                    Assert.Equal("4321", m.txtOPort.Text)
                    Assert.Equal(7, CInt(m.MinSpeedToIgnore))
                    Assert.False(m.AutoUpdate)
                    Assert.False(m.SavPinPos)
                    Assert.Equal("ion=1234", m.Pass)
                    ' An emptied port field saves nothing and keeps the settings saved before.
                    m.txtOPort.Text = ""
                    m.SaveSettings()
                    m.ReadSettings()
                    Assert.Equal("4321", m.txtOPort.Text)
                    ' A coordinate written with a point is refused where the decimal separator is a comma.
                    Dim lon As Single = m.MapLon
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ro-RO")
                    ' MemSetting applies one name=value line as ReadSettings would; under ro-RO
                    ' the point is not the decimal separator, so MapLon keeps its old value.
                    m.MemSetting("MapLon=26.2525")
                    Assert.Equal(lon, m.MapLon)
                Finally
                    Threading.Thread.CurrentThread.CurrentCulture = cultura
                    ' Defaults are put back so later tests on the same instance start from them.
                    m.txtOPort.Text = "1501" : m.Port = 1501 : m.MinSpeedToIgnore = 0 : m.AutoUpdate = True : m.SavPinPos = True
                    m.chkORemeberPass.Checked = False : m.Pass = String.Empty
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Pins_kept_at_exit_come_back_at_the_next_start_also_with_a_two_line_label()
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        OwnTests.CuFisier("PinPos.ini", "",
            Sub()
                m.ReadSettings()
                m.PinPosOverlay = New GMapOverlay("PinPosOverlay")
                ' The label "Cautare Coordonate" gives its pin.
                m.PinPosOverlay.Markers.Add(New GMarkerGoogle(New PointLatLng(44.44, 26.13), GMarkerGoogleType.red_pushpin) With {.ToolTipText = "Latitudine: 44,44" & vbCrLf & "Longitudine: 26,13"})
                m.PinPosOverlay.Markers.Add(New GMarkerGoogle(New PointLatLng(45.5, 25.5), GMarkerGoogleType.red_pushpin) With {.ToolTipText = "Depozit"})
                m.SavePinPos()
                ' A new overlay, so the markers asserted next come only from PinPos.ini.
                m.PinPosOverlay = New GMapOverlay("PinPosOverlay")
                m.LoadPinPos()
                ' The line break of the first label comes back as a space, and the order of the
                ' pins is kept.
                Assert.Equal({"Latitudine: 44,44 Longitudine: 26,13", "Depozit"}, m.PinPosOverlay.Markers.Select(Function(p) p.ToolTipText))
                ' Positions come back to five decimals.
                Assert.Equal(45.5, m.PinPosOverlay.Markers(1).Position.Lat, 5)
            End Sub)
    End Sub

    <Fact>
    Public Sub Optiuni_Avansate_shows_the_panel_values_presets_a_port_and_Apply_hands_the_values_to_the_panel_that_login_and_Config_ini_read()
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Apply redraws the map's overlays, which frmMain_Load makes; no "what is new" box or update check at the start.
        Dim v As Version = GetType(frmMain).Assembly.GetName().Version
        AddHandler m.Load, Sub()
                               ' Version is private, so reflection sets it to the assembly's
                               ' Major.Minor.
                               GetType(frmMain).GetField("Version", flags).SetValue(m, v.Major & "." & v.Minor)
                               m.ShowWhatIsNew = False : m.AutoUpdate = False
                           End Sub
        ' Show raises Load, so the handler above runs before the test goes on.
        m.Show()
        m.cmbOLoginServer.Text = "127.0.0.1" : m.txtOPort.Text = "1512"
        ' The click handler is private and is called through reflection; the dialog it opens is
        ' found as the last open frmAdvOpt.
        GetType(frmMain).GetMethod("btnOOptiuniAvansate_Click", flags).Invoke(m, {Nothing, EventArgs.Empty})
        Dim d As frmAdvOpt = Application.OpenForms.OfType(Of frmAdvOpt).Last
        Try
            ' The dialog starts from the main form's server and port.
            Assert.Equal({"127.0.0.1", "1512"}, {d.cmbOCLoginServer.Text, d.txtOCPort.Text})
            ' Choosing this server fills in its port, 2501.
            d.cmbOCLoginServer.SelectedItem = "srv2.tracking.example"
            Assert.Equal("2501", d.txtOCPort.Text)
            d.chkOCRemeberPass.Checked = True
            d.chkOPShowPOIonMap.Checked = False
            ' Apply copies the values back to the main form's controls, where login and Config.ini
            ' read them.
            GetType(frmAdvOpt).GetMethod("btnOAplly_Click", flags).Invoke(d, {Nothing, EventArgs.Empty})
            Assert.Equal("srv2.tracking.example", m.cmbOLoginServer.Text)
            Assert.Equal("2501", m.txtOPort.Text)
            Assert.True(m.chkORemeberPass.Checked)
            Assert.False(m.chkOShowPOIonMap.Checked)
        Finally
            ' Closes the dialog and restores the shared form's controls and fields.
            d.Close() : m.Hide()
            m.cmbOLoginServer.Text = "127.0.0.1" : m.txtOPort.Text = "1501" : m.chkORemeberPass.Checked = False : m.chkOShowPOIonMap.Checked = True
            m.RemeberPass = False : m.ShowPOIonMap = True : m.btnOOptiuniAvansate.Enabled = True
        End Try
    End Sub
End Class
