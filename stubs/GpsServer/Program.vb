' This project's replacement for the GPS server: listens on 127.0.0.1 (port from the command line, default 1501),
' serves each client session from MariaDB (Sesiune.vb) and pushes new rows of terminal_<id>_data as AVL messages.
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MySql.Data.MySqlClient

Module Program
    Friend ConStr As String = "Server=127.0.0.1;Port=3306;Database=gfm;Uid=db_user;Pwd=YOUR_DB_PASSWORD"
    Friend Sesiuni As New List(Of Sesiune)

    ' GpsServer.exe [port] [connection string]; the connection string may also come from the GFM_DB environment variable.
    Sub Main(args As String())
        CultureInfo.DefaultThreadCurrentCulture = CultureInfo.InvariantCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        If args.Length > 1 Then
            ConStr = args(1)
        ElseIf Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("GFM_DB")) Then
            ConStr = Environment.GetEnvironmentVariable("GFM_DB")
        End If
        ConStr &= ";SSL Mode=None;CharSet=utf8mb4;Allow User Variables=True"
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1501)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("GpsServer 127.0.0.1:" & port)
        Dim poll As New Thread(AddressOf PozitiiNoi) With {.IsBackground = True}
        poll.Start()
        Do
            Dim s As New Sesiune(listener.AcceptSocket())
            Dim th As New Thread(AddressOf s.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub

    ' Every second: rows newer than the last seen `date` of each terminal go as AVL to the sessions that see the terminal.
    Private Sub PozitiiNoi()
        Dim ultim As New Dictionary(Of Integer, Date)
        Do
            Try
                Using cn As New MySqlConnection(ConStr)
                    cn.Open()
                    Do
                        Dim vazut As New List(Of Integer())
                        Using r = New MySqlCommand("SELECT t.id, IFNULL(ut.id_user, 0) FROM terminals t LEFT JOIN users_terminals ut ON ut.id_terminal = t.id WHERE t.na = 0", cn).ExecuteReader()
                            While r.Read()
                                vazut.Add({r.GetInt32(0), r.GetInt32(1)})
                            End While
                        End Using
                        For Each id In vazut.Select(Function(v) v(0)).Distinct().ToList()
                            Try
                                Dim cmd As New MySqlCommand("SELECT `date`, " & id & ", TIMESTAMPDIFF(SECOND, '2010-01-01', `date`), lon, lat, speed, io FROM terminal_" & id & "_data WHERE `date` > @d ORDER BY `date`", cn)
                                If Not ultim.ContainsKey(id) Then cmd.CommandText = "SELECT IFNULL(MAX(`date`), '2010-01-01') FROM terminal_" & id & "_data"
                                cmd.Parameters.AddWithValue("@d", If(ultim.ContainsKey(id), ultim(id), Date.MinValue))
                                For Each rand In Sesiune.Citeste(cmd)
                                    ultim(id) = CDate(rand(0))
                                    If rand.Length = 1 Then Exit For
                                    Dim mesaj As String = Sesiune.Linie("AVL", rand.Skip(1).ToArray())
                                    SyncLock Sesiuni
                                        For Each s In Sesiuni.Where(Function(x) x.Gata AndAlso vazut.Any(Function(v) v(0) = id AndAlso v(1) = x.IdUser))
                                            s.Trimite(mesaj)
                                        Next
                                    End SyncLock
                                Next
                            Catch ex As MySqlException
                            End Try
                        Next
                        Thread.Sleep(1000)
                    Loop
                End Using
            Catch ex As Exception
                Console.WriteLine("Poll: " & ex.Message)
                Thread.Sleep(1000)
            End Try
        Loop
    End Sub
End Module
