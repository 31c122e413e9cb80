' This project's replacement for RenFiles.exe, the file swap that ends an update: UpdateApp.Update downloads the
' new files as %APPDATA%\GPS Fleet Monitor\<n>.new and lists them in Update.log as "<file>-<n>.new"; the program
' starts this one from its folder and ends. It moves each file into place and starts the program again.
Module RenFiles
    Sub Main()
        ' The program starts it as "<folder>\RenFiles.exe"; under Mono only its path (MONO_IOMAP) gives that folder.
        Dim appDir As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
        Dim updateDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GPS Fleet Monitor")
        Dim updLog As String = Path.Combine(updateDir, "Update.log")
        ' The program ends right after starting this one: give it time to let go of its files.
        Threading.Thread.Sleep(2000)
        If File.Exists(updLog) Then
            For Each line As String In File.ReadAllLines(updLog)
                Dim sep As Integer = line.LastIndexOf("-"c)
                If sep <= 0 Then Continue For
                Dim newFile As String = Path.Combine(updateDir, line.Substring(sep + 1))
                File.Copy(newFile, Path.Combine(appDir, line.Substring(0, sep)), True)
                File.Delete(newFile)
                Console.WriteLine("Updated " & line.Substring(0, sep))
            Next
            File.Delete(updLog)
        End If
        Process.Start(Path.Combine(appDir, "GPSFleetMonitor.exe"))
    End Sub
End Module
