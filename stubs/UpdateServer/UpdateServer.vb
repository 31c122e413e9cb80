' This project's replacement for the update server: serves the files of one folder over HTTP on 127.0.0.1,
' as the program's update check (UpdateApp.vb) reads them: update.upd, the listed files and RenFiles.exe.
' Usage: mono UpdateServer.exe <folder> [port]   (port 8088 by default)
Module UpdateServer
    Sub Main(ByVal args() As String)
        Dim folder As String = Path.GetFullPath(args(0))
        Dim port As String = If(args.Length > 1, args(1), "8088")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Serving " & folder & " on http://127.0.0.1:" & port & "/")
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim name As String = Path.GetFullPath(Path.Combine(folder, Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath).TrimStart("/"c)))
            If name.StartsWith(folder) AndAlso File.Exists(name) Then
                Dim data() As Byte = File.ReadAllBytes(name)
                ctx.Response.ContentLength64 = data.Length
                ctx.Response.OutputStream.Write(data, 0, data.Length)
            Else
                ctx.Response.StatusCode = 404
            End If
            ctx.Response.Close()
        Loop
    End Sub
End Module
