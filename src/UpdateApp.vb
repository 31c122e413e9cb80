Imports System.Net
Imports System.IO
Imports System.Threading

''' <summary>
''' Reads the remote manifest update.upd and downloads the files listed for versions newer than the
''' running build. RemoteURL gets the file name appended directly, so it must already end with its
''' separator, and each CRLF-separated manifest line reads version~file|file. LastUpdateVer returns
''' the first line's version, while Update collects files from every line IsNewerVersion accepts,
''' saves each as a time-named .new file in the ApplicationData folder, logs the name mapping and
''' fetches RenFiles.exe if absent.
''' </summary>
Public Class UpdateApp
    Public Shared Function LastUpdateVer(ByVal RemoteURL As String) As String
        ' If the manifest is empty, the running version is returned unchanged.
        Dim lCurrentVersion As String = My.Application.Info.Version.ToString
        Try
            'Ne connectam la server pentru a lua fisrele de update
            Dim updateFilename As String = "update.upd"
            Dim updateClient As Net.WebClient = New Net.WebClient
            Dim updateFileStream As StreamReader = New StreamReader(updateClient.OpenRead(RemoteURL & updateFilename))
            Dim updateFileContent As String = updateFileStream.ReadToEnd
            updateFileStream.Close()
            'Obtinem numele fisierelor ce trebuiesc downloadate in lista LFiles
            If Not String.IsNullOrEmpty(updateFileContent) Then
                ' Keeps the text before the first tilde, so "2.1~a.dll|b.exe" yields "2.1"; with
                ' no tilde IndexOf is -1, Substring throws and the Catch returns "0.00".
                lCurrentVersion = updateFileContent.Substring(0, updateFileContent.IndexOf("~"))
            End If
        Catch ex As Exception
            lCurrentVersion = "0.00"
        End Try
        Return lCurrentVersion
    End Function
    Public Shared Function Update(ByVal RemoteURL As String) As Boolean
        ' Stays False for an empty manifest; becomes True once the manifest is processed, even
        ' when nothing is newer.
        Update = False
        Dim updateDir As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\"
        Try
            'Ne connectam la server pentru a lua fisrele de update
            Dim updateFilename As String = "update.upd"
            Dim updateClient As WebClient = New WebClient
            Dim updateFileStream As StreamReader = New StreamReader(updateClient.OpenRead(RemoteURL & updateFilename))
            Dim updateFileContent As String = updateFileStream.ReadToEnd
            updateFileStream.Close()

            'Obtinem numele fisierelor ce trebuiesc downloadate in lista LFiles
            If Not String.IsNullOrEmpty(updateFileContent) Then
                Dim LFiles As List(Of String) = New List(Of String)
                ' A trailing CRLF gives an empty line whose blank version fails Version parsing
                ' and loses the string comparison, so it is skipped.
                For Each CurrVer As String In Split(updateFileContent, Chr(13) & Chr(10))
                    Dim vers() As String = CurrVer.Split("~"c)
                    If IsNewerVersion(vers(0)) Then
                        ' Names repeated across newer versions are kept once: "2.0~a|b" and
                        ' "2.1~b|c" give a, b, c. A newer line without a tilde throws here and
                        ' ends in the cleanup Catch.
                        Dim CurrFiles() As String = vers(1).Split("|"c)
                        For Each cfile As String In CurrFiles
                            If Not LFiles.Contains(cfile) Then LFiles.Add(cfile)
                        Next
                    End If
                Next
                If LFiles.Count > 0 Then
                    Dim FrmUpd As frmUpdate = New frmUpdate
                    ' Value starts at 1 and Maximum is one above the file count, leaving one
                    ' PerformStep per downloaded file.
                    FrmUpd.pgbDownload.Maximum = LFiles.Count + 1
                    FrmUpd.pgbDownload.Value = 1
                    FrmUpd.Show()
                    'Fisrier log update
                    If File.Exists(updateDir & "\Update.log") Then File.Delete(updateDir & "\Update.log")
                    Dim updLog As StreamWriter = File.CreateText(updateDir & "\Update.log")
                    Try
                    'Downloadam fiserele de update in directorul specificat
                    For Each ULF As String In LFiles
                        ' Recomputed each pass to the same folder used by the log and by the
                        ' cleanup.
                        updateDir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\"
                        FrmUpd.lblFileName.Text = "Descarcare " & ULF
                        FrmUpd.Refresh()
                        ' DoEvents lets the form repaint while downloads block the UI thread; the
                        ' 10 ms sleep keeps consecutive temp names apart.
                        Application.DoEvents()
                        Thread.Sleep(10)
                        'Denumim fisierul cu numarul de milisecunde pentru a fi unic
                        Dim TempFile As String = CInt(Now.TimeOfDay.TotalMilliseconds) & ".new"
                        'Downloadam fisierul
                        Dim lDirUpdate As String = Nothing
                        ' lDirUpdate is Nothing, which concatenates as an empty string, so the URL
                        ' is RemoteURL followed by the listed name.
                        updateClient.DownloadFile(RemoteURL & lDirUpdate & ULF, updateDir & "\" & TempFile)
                        'Scriem log-ul
                        updLog.WriteLine(ULF & "-" & TempFile)
                        lDirUpdate = Nothing
                        'Trecem la urmatorul fisier
                        FrmUpd.pgbDownload.PerformStep()
                        FrmUpd.Refresh()
                    Next
                    updLog.Flush()
                    Finally
                        ' Runs even when a download throws, so the log closes and the form goes
                        ' away before the outer Catch removes partial files.
                        updLog.Close()
                        FrmUpd.Dispose()
                    End Try
                    If Not File.Exists(My.Application.Info.DirectoryPath & "\RenFiles.exe") Then
                        updateClient.DownloadFile(RemoteURL & "RenFiles.exe", My.Application.Info.DirectoryPath & "\RenFiles.exe")
                    End If
                End If
                Update = True
            End If
        Catch ex As Exception
            ' Dir with a pattern starts the listing and Dir() continues it, visiting each .new
            ' file; Update.log stays.
            Dim newFile As String = Dir(updateDir & "\*.new", FileAttribute.Normal)
            Do While Not String.IsNullOrEmpty(newFile)
                Try
                    File.Delete(updateDir & "\" & newFile)
                Catch ex2 As Exception
                End Try
                newFile = Dir()
            Loop
            Update = False
        End Try
    End Function
    Private Shared Function IsNewerVersion(ByVal remoteVer As String) As Boolean
        Try
            Return New Version(remoteVer.Trim()) > My.Application.Info.Version
        Catch ex As Exception
            ' Unparseable text falls back to a string comparison with the version's text form.
            Return remoteVer > My.Application.Info.Version.ToString
        End Try
    End Function
    Public Shared Function IsOS64Bit() As Boolean
        ' Decides only by whether this fixed folder exists on drive C.
        If Directory.Exists("C:\Windows\SysWow64") Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
