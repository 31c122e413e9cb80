Imports System.IO
Imports System.Runtime.Serialization

' frmMain's own small rules and its settings file, through the members the program calls.
Public Class MainTests
    ' These rules read no control, so a frmMain without its controls will do.
    Private Shared ReadOnly Fm As frmMain = CType(FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)

    <Fact>
    Public Sub Times_drop_seconds_round_to_whole_seconds_and_take_the_earlier_date()
        Dim d As New Date(2026, 3, 5, 10, 42, 37, 815)
        Assert.Equal(New Date(2026, 3, 5, 10, 42, 0), Fm.ResetSec(d))
        Assert.Equal(New TimeSpan(0, 1, 3), Fm.RoundTSSec(New TimeSpan(0, 1, 2).Add(TimeSpan.FromMilliseconds(500))))
        Assert.Equal(TimeSpan.Zero, Fm.RoundTSSec(TimeSpan.FromMilliseconds(400)))
        Assert.Equal(d.AddDays(-1), Fm.MinDate(d, d.AddDays(-1)))
        Assert.Equal(d, Fm.MinDate(d, d.AddDays(1)))
    End Sub

    <Fact>
    Public Sub Names_with_protocol_characters_are_refused_and_days_are_Romanian_with_Sunday_last()
        For Each rau As String In {"a|b", "Doc`", "x~y", "O'Neil"}
            Assert.True(Fm.ForbidChar(rau), rau)
        Next
        Assert.False(Fm.ForbidChar("ITP 2026, Nord-2"))
        Assert.Equal("D", Fm.GetRomDayOfWeek(New Date(2026, 12, 20).DayOfWeek).ToString)
        Assert.Equal("L", Fm.GetRomDayOfWeek(DayOfWeek.Monday).ToString)
        Assert.Equal("S", Fm.GetRomDayOfWeek(DayOfWeek.Saturday).ToString)
    End Sub

    <Fact>
    Public Sub Settings_saved_to_Config_ini_are_read_back_at_the_next_start()
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        If m.MainMap.MapProvider Is Nothing Then m.MainMap.MapProvider = GMap.NET.MapProviders.OpenStreetMapProvider.Instance
        Dim fisier As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\Config.ini"
        Dim vechi As String = If(File.Exists(fisier), File.ReadAllText(fisier), Nothing)
        Try
            m.txtOPort.Text = "4321" : m.MinSpeedToIgnore = 7 : m.AutoUpdate = False
            m.SaveSettings()
            m.txtOPort.Text = "1501" : m.Port = 1501 : m.MinSpeedToIgnore = 0 : m.AutoUpdate = True
            m.ReadSettings()
            Assert.Equal(4321, CInt(m.Port))
            Assert.Equal("4321", m.txtOPort.Text)
            Assert.Equal(7, CInt(m.MinSpeedToIgnore))
            Assert.False(m.AutoUpdate)
        Finally
            m.txtOPort.Text = "1501" : m.Port = 1501 : m.MinSpeedToIgnore = 0 : m.AutoUpdate = True
            If vechi Is Nothing Then File.Delete(fisier) Else File.WriteAllText(fisier, vechi)
        End Try
    End Sub
End Class
