' This project's replacement for the GPS server: one client session. Messages end in `~ (LGI comes without it); every
' request is answered from database gfm on the session's own connection, in the order the client sent them.
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient

Public Class Sesiune
    Private Const Vis As String = "(SELECT id_terminal FROM users_terminals WHERE id_user = @uid)"
    Private Const Secunde As String = "TIMESTAMPDIFF(SECOND, '2010-01-01', `date`)"
    Private Const ColTerm As String = "imei, name, tip, id_model, extra_save, grup, driver_name, driver_tel, min_distance, min_stand, engine_run, odometru, ind_cor_odo, fuel_level, ind_cor_refuel, total_fuel, ind_cor_total_fuel, total_hours, prag_ignora_dif, nr_val_medie, nr_val_norm, cap_tank, consum_mediu_norm, tip_norma, io_stil_c"
    Private Const SelTerm As String = "SELECT t.id, " & ColTerm & ", redirect, nr_vagon, tip_vehicul, IFNULL(uit_codes, ''), cui FROM terminals t WHERE t.na = 0 AND "

    ' Lists: request -> { end marker, reply code, SELECT, reply code, SELECT, ... }
    Private Shared ReadOnly Liste As New Dictionary(Of String, String()) From {
        {"GMT", {"TLD", "MTL", SelTerm & "t.id IN " & Vis & " ORDER BY t.id"}},
        {"GIC", {"COD", "COE", "SELECT tip, id, name, val_names, for_models FROM io_common WHERE lang = IF(EXISTS(SELECT 1 FROM io_common WHERE lang = @p1), @p1, 8) ORDER BY tip, id"}},
        {"GIU", {"CUD", "CUE", "SELECT id_term, id, name, val_names, function_text, alarm_text FROM io_custom WHERE id_term IN " & Vis}},
        {"GTM", {"SMD", "TMD", "SELECT id, model, bit_pos FROM terminal_models ORDER BY id"}},
        {"GMU", {"SLD", "CUU", "SELECT id, `user`, pass, admin_level, IFNULL((SELECT GROUP_CONCAT(id_terminal ORDER BY id_terminal SEPARATOR ';') FROM users_terminals WHERE id_user = u.id), ''), grup, reports, `lock`, data_min FROM users u WHERE @lvl = 2 OR grup = @grp ORDER BY id"}},
        {"GDL", {"", "DLS", "SELECT id, name FROM drivers ORDER BY name"}},
        {"GPA", {"PSD", "POI", "SELECT id, name, lon, lat, radius, category, `lock` FROM poi_circle ORDER BY id", "PIP", "SELECT id, name, nr_punct, lon, lat, category, `lock` FROM poi_poly ORDER BY id, nr_punct"}},
        {"GPC", {"CDD", "PTC", "SELECT id, code, lon, lat, min_zoom, max_zoom, text_size FROM postcodes"}},
        {"GKM", {"KMD", "PKM", "SELECT id, lon_enc, lat_enc, drum, km, judet, tip_drum, localitate FROM km_posts ORDER BY id"}},
        {"GLD", {"OLD", "DLB", "SELECT id_terminal, baza FROM terminal_dislocari WHERE id_terminal IN " & Vis}},
        {"GTN", {"NDD", "NCO", "SELECT tip, id, min_value, max_value, for_models FROM norm_common", "NCS", "SELECT id_term, id, min_value, max_value FROM norm_custom WHERE id_term IN " & Vis}},
        {"GMS", {"", "MSG", "SELECT text FROM messages WHERE id_user = @uid AND read_at IS NULL ORDER BY id"}},
        {"GDC", {"DSD", "DOC", "SELECT id_term, id_doc, name, data_exp, alert FROM documents WHERE id_term IN " & Vis}},
        {"GES", {"ESD", "EVS", "SELECT id_term, id_ev, eveniment, km_expira, interval_km, alert FROM scheduled_events WHERE id_term IN " & Vis}},
        {"CUN", {"", "NUE", "SELECT IFNULL((SELECT id FROM users WHERE `user` = @p1), 0)"}}}

    ' Changes: request -> statement(s); @p1..@pN are the message's fields, @uid the logged-in user
    Private Shared ReadOnly Scrieri As New Dictionary(Of String, String) From {
        {"NTA", "INSERT INTO terminals (" & ColTerm & ", nr_vagon, tip_vehicul) VALUES (" & String.Join(", ", Enumerable.Range(1, 27).Select(Function(i) "@p" & i)) & ")"},
        {"MTA", "UPDATE terminals SET " & String.Join(", ", ColTerm.Split(","c).Select(Function(c, i) c.Trim() & " = @p" & (i + 2))) & ", redirect = @p27 IN ('True', '1'), nr_vagon = @p28, tip_vehicul = @p29 WHERE id = @p1"},
        {"MTW", "UPDATE terminals SET name = @p2, grup = @p3, nr_vagon = @p4, driver_name = @p5, consum_mediu_norm = REPLACE(@p6, ',', '.'), tip_norma = @p7, cap_tank = @p8 WHERE id = @p1"},
        {"DTR", "UPDATE terminals SET na = 1 WHERE id = @p1; DELETE FROM users_terminals WHERE id_terminal = @p1 AND @p2 = '0'; DELETE FROM terminals WHERE id = @p1 AND @p2 = '0'"},
        {"ACN", "INSERT INTO io_custom (id_term, id, name) VALUES (@p1, @p2, @p3) ON DUPLICATE KEY UPDATE name = @p3"},
        {"MCN", "UPDATE io_custom SET name = @p3 WHERE id_term = @p1 AND id = @p2"},
        {"MCV", "UPDATE io_custom SET val_names = @p3 WHERE id_term = @p1 AND id = @p2"},
        {"MCF", "UPDATE io_custom SET function_text = @p3 WHERE id_term = @p1 AND id = @p2"},
        {"MAF", "UPDATE io_custom SET alarm_text = @p3 WHERE id_term = @p1 AND id = @p2"},
        {"DCE", "DELETE FROM io_custom WHERE id_term = @p1 AND id = @p2"},
        {"NPC", "INSERT INTO poi_circle (id, name, lon, lat, radius, category) VALUES (@p1, @p2, @p3, @p4, @p5, @p6)"},
        {"UPC", "UPDATE poi_circle SET name = @p2, lon = @p3, lat = @p4, radius = @p5, category = @p6 WHERE id = @p1"},
        {"DPC", "DELETE FROM poi_circle WHERE id = @p1"},
        {"DPP", "DELETE FROM poi_poly WHERE id = @p1"},
        {"NPP", "INSERT INTO poi_poly (id, name, nr_punct, lon, lat, category) VALUES (@p1, @p2, @p3, @p4, @p5, @p6)"},
        {"UPN", "UPDATE poi_poly SET name = @p2, category = @p3 WHERE id = @p1"},
        {"SKM", "INSERT INTO km_posts (lon_enc, lat_enc, drum, km, judet, tip_drum, localitate) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7)"},
        {"MKM", "UPDATE km_posts SET lon_enc = @p2, lat_enc = @p3 WHERE id = @p1"},
        {"DKM", "DELETE FROM km_posts WHERE id = @p1"},
        {"ANU", "INSERT INTO users (`user`, pass, admin_level, grup, reports, `lock`, data_min) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7)"},
        {"MUI", "UPDATE users SET `user` = @p2, pass = @p3, admin_level = @p4, grup = @p5, reports = @p6, `lock` = @p7, data_min = @p8 WHERE id = @p1"},
        {"DUS", "DELETE FROM users WHERE id = @p1; DELETE FROM users_terminals WHERE id_user = @p1"},
        {"MVT", "DELETE FROM users_terminals WHERE id_user = @p1; INSERT INTO users_terminals SELECT @p1, id FROM terminals WHERE FIND_IN_SET(id, REPLACE(@p2, ';', ','))"},
        {"CMP", "UPDATE users SET pass = @p1 WHERE id = @uid"},
        {"CMU", "UPDATE users SET `user` = @p1 WHERE id = @uid"},
        {"ADD", "REPLACE INTO drivers VALUES (@p1, @p2)"},
        {"DDR", "DELETE FROM drivers WHERE id = @p1"},
        {"NDC", "REPLACE INTO documents VALUES (@p1, @p2, @p3, FLOOR(REPLACE(@p4, ',', '.')), @p5)"},
        {"MDC", "UPDATE documents SET data_exp = FLOOR(REPLACE(@p3, ',', '.')), alert = @p4 IN ('True', '1') WHERE id_term = @p1 AND id_doc = @p2"},
        {"DDC", "DELETE FROM documents WHERE id_term = @p1 AND id_doc = @p2"},
        {"NEV", "REPLACE INTO scheduled_events VALUES (@p1, @p2, @p3, @p4, @p5, @p6)"},
        {"MEV", "UPDATE scheduled_events SET km_expira = @p3, interval_km = @p4, alert = @p5 IN ('True', '1') WHERE id_term = @p1 AND id_ev = @p2"},
        {"DEV", "DELETE FROM scheduled_events WHERE id_term = @p1 AND id_ev = @p2"},
        {"ADL", "REPLACE INTO terminal_dislocari VALUES (@p1, @p2)"},
        {"DDL", "DELETE FROM terminal_dislocari WHERE id_terminal = @p1"},
        {"MRD", "UPDATE messages SET read_at = NOW(), read_note = @p1 WHERE id_user = @uid AND read_at IS NULL ORDER BY id LIMIT 1"},
        {"SMA", "INSERT INTO messages (text) VALUES (@p1)"}}

    Private ReadOnly Sock As Socket
    Private ReadOnly Cn As New MySqlConnection(ConStr)
    Friend IdUser As Integer, Nivel As Integer, Grup As String = "", Gata As Boolean

    Public Sub New(s As Socket)
        Sock = s
    End Sub

    Public Sub Run()
        Dim tampon As String = ""
        Try
            Cn.Open()
            Dim buf(8191) As Byte
            Do
                Dim n As Integer = Sock.Receive(buf)
                If n <= 0 Then Exit Do
                tampon &= Encoding.ASCII.GetString(buf, 0, n)
                If IdUser = 0 Then
                    Dim m As Match = Regex.Match(tampon, "^LGI\|([^|]*)\|([^|]*)\|(\d+\.\d+)(`~)?")
                    If Not m.Success Then Continue Do
                    tampon = tampon.Substring(m.Length)
                    Login(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value)
                End If
                Dim i As Integer = tampon.IndexOf("`~")
                While i >= 0 And IdUser > 0
                    Dim mesaj As String = tampon.Substring(0, i)
                    tampon = tampon.Substring(i + 2)
                    Try
                        Trateaza(mesaj)
                    Catch ex As Exception
                        Console.WriteLine(mesaj.Substring(0, Math.Min(3, mesaj.Length)) & ": " & ex.Message)
                    End Try
                    i = tampon.IndexOf("`~")
                End While
            Loop
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        SyncLock Sesiuni
            Sesiuni.Remove(Me)
        End SyncLock
        Sock.Close()
        Cn.Close()
    End Sub

    ' LGI|1|level|group|reports|minDate|deszapezire, or LGI|0|1 wrong user/password, 2 already connected, 3 suspended, 4 old version
    Private Sub Login(user As String, pass As String, versiune As String)
        Dim r = Citeste(Comanda("SELECT id, pass, admin_level, grup, reports, data_min, deszapezire, `lock` FROM users WHERE `user` = @p1", {"LGI", user}))
        Dim cod As String = "1"
        If r.Count = 1 AndAlso r(0)(1).ToString() = pass Then
            SyncLock Sesiuni
                If Sesiuni.Any(Function(s) s.IdUser = CInt(r(0)(0))) Then
                    cod = "2"
                ElseIf CBool(r(0)(7)) Then
                    cod = "3"
                ElseIf New Version(versiune) < New Version(If(Environment.GetEnvironmentVariable("GFM_MIN_VERSION"), "2.0")) Then
                    cod = "4"
                Else
                    IdUser = CInt(r(0)(0)) : Nivel = CInt(r(0)(2)) : Grup = r(0)(3).ToString()
                    Sesiuni.Add(Me)
                    Trimite(Linie("LGI|1", r(0).Skip(2).Take(5).ToArray()))
                    Exit Sub
                End If
            End SyncLock
        End If
        Trimite("LGI|0|" & cod)
    End Sub

    Private Sub Trateaza(mesaj As String)
        Dim c As String = mesaj.Substring(0, 3)
        Dim sql As String = Nothing
        If Liste.ContainsKey(c) Then sql = String.Join(" ", Liste(c)) Else Scrieri.TryGetValue(c, sql)
        Dim nr As Integer = If(sql Is Nothing, 3, Regex.Matches(sql & " @p0", "@p(\d+)").Cast(Of Match).Max(Function(m) CInt(m.Groups(1).Value)))
        Dim f As String() = mesaj.Split({"|"c}, nr + 1)
        Select Case c
            Case "SQL"
                Dim linii = mesaj.Substring(4).Split({vbCr, vbLf}, StringSplitOptions.None)
                For k As Integer = 0 To linii.Length - 1
                    If linii(k).Trim() = "" OrElse linii(k).StartsWith("#") Then Continue For
                    Try
                        Call New MySqlCommand(linii(k), Cn).ExecuteNonQuery()
                    Catch ex As MySqlException
                        Trimite("SQR|0|" & (k + 1))
                        Exit Sub
                    End Try
                Next
                Trimite("SQR|1")
            Case "GLP"
                For Each t In Citeste(Comanda("SELECT id FROM terminals WHERE na = 0 AND id IN " & Vis & " ORDER BY id", f))
                    Try
                        For Each r In Citeste(Comanda("SELECT " & CInt(t(0)) & ", " & Secunde & ", lon, lat, speed, io FROM terminal_" & CInt(t(0)) & "_data ORDER BY `date` DESC LIMIT 1", f))
                            Trimite(Linie("AVL", r))
                        Next
                    Catch ex As MySqlException
                    End Try
                Next
                Trimite("LPD")
                Gata = True
            Case "GRR", "ARR", "GCP"
                ' NOR|n then n+1 RRR (the client keeps n+1 slots), the fuel norms of the period as ANM, then RSD
                Dim id = Citeste(Comanda("SELECT id FROM terminals WHERE name = @p1 AND id IN " & Vis, f)).Select(Function(r) CInt(r(0))).FirstOrDefault()
                Dim rec As New List(Of Object())
                Try
                    Dim t As String = "terminal_" & id & "_data"
                    Dim q As String = "(SELECT " & Secunde & ", lon, lat, speed, io FROM " & t & " WHERE `date` BETWEEN @p2 AND @p3)"
                    If c = "ARR" Then q &= " UNION ALL (SELECT " & Secunde & ", lon, lat, speed, io FROM " & t & " WHERE `date` < @p2 ORDER BY `date` DESC LIMIT 1)"
                    If id > 0 Then rec = Citeste(Comanda(q & " ORDER BY 1", f))
                Catch ex As MySqlException
                End Try
                Trimite("NOR|" & Math.Max(rec.Count - 1, Math.Min(rec.Count, 1)))
                If rec.Count = 0 Then Exit Sub
                If rec.Count = 1 Then rec.Add(rec(0))
                For Each r In rec
                    Trimite(Linie("RRR", r))
                Next
                For Each r In Citeste(Comanda("SELECT " & Secunde & ", val, tip FROM terminals_norm_alim WHERE id_term = " & id & " AND `date` BETWEEN DATE(@p2) AND @p3 ORDER BY `date`, id", f))
                    Trimite(Linie("ANM", r))
                Next
                Trimite("RSD")
            Case Else
                If Liste.ContainsKey(c) Then
                    Dim l As String() = Liste(c)
                    For k As Integer = 1 To l.Length - 1 Step 2
                        Dim rows = Citeste(Comanda(l(k + 1), f))
                        For Each r In rows
                            Trimite(Linie(l(k), r))
                        Next
                        If l(k) = "PIP" AndAlso rows.Count > 0 Then Trimite("PPD")
                    Next
                    If l(0) <> "" Then Trimite(l(0))
                ElseIf sql IsNot Nothing Then
                    Try
                        Dim cmd As MySqlCommand = Comanda(sql, f)
                        Dim n As Integer = cmd.ExecuteNonQuery()
                        Select Case c
                            Case "SKM" : Trimite("IKM|" & cmd.LastInsertedId)
                            Case "CMU" : Trimite("MUC|" & If(n > 0, f(1), "0"))
                            Case "DTR" : If f(2) = "0" Then Comanda("DROP TABLE IF EXISTS terminal_" & CInt(f(1)) & "_data", f).ExecuteNonQuery()
                            Case "NTA"
                                Dim id As Long = cmd.LastInsertedId
                                Comanda("CREATE TABLE terminal_" & id & "_data LIKE terminal_data_model; INSERT INTO users_terminals VALUES (@uid, " & id & ")", f).ExecuteNonQuery()
                                For Each r In Citeste(Comanda(SelTerm & "t.id = " & id, f))
                                    Trimite(Linie("NTI", r))
                                Next
                        End Select
                    Catch ex As MySqlException When ex.Number = 1062 And (c = "NTA" Or c = "MTA" Or c = "CMU")
                        Trimite(If(c = "CMU", "MUC|0", "IER"))
                    End Try
                End If
        End Select
    End Sub

    Private Function Comanda(sql As String, f As String()) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, Cn)
        For Each m As Match In Regex.Matches(sql, "@p(\d+)")
            If Not cmd.Parameters.Contains(m.Value) Then cmd.Parameters.AddWithValue(m.Value, If(CInt(m.Groups(1).Value) < f.Length, f(CInt(m.Groups(1).Value)), ""))
        Next
        cmd.Parameters.AddWithValue("@uid", IdUser)
        cmd.Parameters.AddWithValue("@lvl", Nivel)
        cmd.Parameters.AddWithValue("@grp", Grup)
        Return cmd
    End Function

    Friend Shared Function Citeste(cmd As MySqlCommand) As List(Of Object())
        Dim rows As New List(Of Object())
        Using r = cmd.ExecuteReader()
            While r.Read()
                Dim v(r.FieldCount - 1) As Object
                r.GetValues(v)
                rows.Add(v)
            End While
        End Using
        Return rows
    End Function

    ' One message: code|field|field... with 1/0 for booleans, yyyy-MM-dd for dates, and no | ` ~ inside the fields
    Friend Shared Function Linie(cod As String, valori As Object()) As String
        Return cod & "|" & String.Join("|", valori.Select(Function(v) If(TypeOf v Is Boolean, If(v, "1", "0"), If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd"), Regex.Replace(Convert.ToString(v), "[|`~\r\n]", " ")))))
    End Function

    Friend Sub Trimite(mesaj As String)
        Dim b As Byte() = Encoding.ASCII.GetBytes(mesaj & "`~")
        SyncLock Sock
            Sock.Send(b)
        End SyncLock
    End Sub
End Class
