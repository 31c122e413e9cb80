Imports System.IO

Public Class UpdateTests
    <Fact>
    Public Sub Update_check_compares_versions_and_downloads_only_newer_files()
        ' A unique temp folder acts as the update server, reached through the file URI built
        ' below.
        Dim srv As String = Path.Combine(Path.GetTempPath(), "gfm-upd-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(srv)
        Dim updateDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GPS Fleet Monitor")
        Directory.CreateDirectory(updateDir)
        Try
            ' Each line is "version~file|file". The newer line lists nou.txt and comun.txt;
            ' vechi.txt appears only in the older line.
            File.WriteAllText(Path.Combine(srv, "update.upd"), "10.0.0.0~nou.txt|comun.txt" & vbCrLf & "1.0.0.0~vechi.txt|comun.txt")
            For Each f In {"nou.txt", "comun.txt", "vechi.txt", "RenFiles.exe"}
                File.WriteAllText(Path.Combine(srv, f), f)
            Next
            Dim url As String = New Uri(srv & "/").AbsoluteUri
            ' The newest version is 10.0.0.0. A folder without update.upd gives "0.00".
            Assert.Equal("10.0.0.0", UpdateApp.LastUpdateVer(url))
            Assert.Equal("0.00", UpdateApp.LastUpdateVer(url & "lipsa/"))
            Assert.True(UpdateApp.Update(url))
            Dim logLines() As String = File.ReadAllLines(Path.Combine(updateDir, "Update.log"))
            ' Only the newer line's files are logged, and comun.txt only once. Each log line is
            ' "name-savedname".
            Assert.Equal({"nou.txt", "comun.txt"}, logLines.Select(Function(l) l.Split("-"c)(0)))
            Assert.Equal("nou.txt", File.ReadAllText(Path.Combine(updateDir, logLines(0).Split("-"c)(1))))
        Finally
            Directory.Delete(srv, True)
            ' Update is expected to place RenFiles.exe beside the test binaries, so it is removed
            ' there.
            File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RenFiles.exe"))
            File.Delete(Path.Combine(updateDir, "Update.log"))
            For Each f In Directory.GetFiles(updateDir, "*.new")
                File.Delete(f)
            Next
        End Try
    End Sub
End Class
