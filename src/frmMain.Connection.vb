Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports System.Net.Sockets
Imports System.Text
Imports System.Net
Imports System.Drawing.Imaging
Imports System.IO
Imports BSE.Windows.Forms
Imports System.Threading
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the login dialog prefilled with the stored user, password and option checkboxes. On OK
    ''' it copies the choices back and connects through Login.
    ''' </summary>
    Public Sub ShowLoginBox()
        Try
            Dim myLoginForm As New frmLogin

            myLoginForm.chkOptRemeberPass.Checked = chkORemeberPass.Checked
            ' Auto-login can be toggled only while "remember password" is on. Otherwise the
            ' dialog's auto-login box stays disabled.
            If Not chkORemeberPass.Checked Then
                myLoginForm.chkOptAutoLogin.Enabled = False
            Else
                myLoginForm.chkOptAutoLogin.Checked = chkOAutoLogin.Checked
            End If

            myLoginForm.txtUsername.Text = User
            myLoginForm.txtPassword.Text = Pass
            If myLoginForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                User = myLoginForm.txtUsername.Text
                Pass = myLoginForm.txtPassword.Text
                chkORemeberPass.Checked = myLoginForm.chkOptRemeberPass.Checked
                chkOAutoLogin.Checked = myLoginForm.chkOptAutoLogin.Checked

                Login()
            End If

            myLoginForm.Dispose()

        Catch ex As Exception
            SendError("ShowLoginBox", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the server name in cmbOLoginServer and connects a TCP socket to an IPv4 address on
    ''' the port in txtOPort. It returns that socket, or Nothing after showing an error. IPv6
    ''' entries are skipped.
    ''' </summary>
    Private Function NewConnectedSocket() As Socket
        Dim newSckClient As Socket = Nothing
        Dim sckClientTemp As Socket = Nothing

        Try
            sckClientTemp = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Dim lstrIP As IPAddress
            For Each lstrIP In Dns.GetHostEntry(cmbOLoginServer.Text).AddressList
                If lstrIP.AddressFamily = AddressFamily.InterNetwork Then
                    Dim EP As New IPEndPoint(lstrIP, CInt(txtOPort.Text))
                    sckClientTemp.Connect(EP)
                    ' The shared receive buffer data is sized from the socket's receive buffer.
                    ' Because ReDim takes an upper bound, it holds ReceiveBufferSize + 1 bytes.
                    ReDim data(sckClientTemp.ReceiveBufferSize)
                    If sckClientTemp.Connected Then
                        sckClientTemp.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.KeepAlive, True)
                        ' Keep-alive probes start after 30000 ms of idle time and repeat every
                        ' 1000 ms, so a dead link surfaces as a failure of the pending receive.
                        SetKeepAlive(sckClientTemp, 30000, 1000)
                        newSckClient = sckClientTemp
                        Exit For
                    End If
                Else
                    Continue For
                End If
            Next
        Catch ex As SocketException
            ' 10061 is the Winsock "connection refused" code and 11001 is "host not found", and
            ' each gets its own message. Other socket errors share a generic one.
            Select Case ex.ErrorCode
                Case 10061
                    MessageBox.Show("Nu poate fi realizata conexiunea cu serverul." & ControlChars.NewLine & "Conexiunea este refuzata de server." & ControlChars.NewLine & "Verificati setarile.", "Eroare Conectare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 11001
                    MessageBox.Show("Nu poate fi realizata conexiunea cu serverul." & ControlChars.NewLine & "Nu se poate afla adresa IP a serverului." & ControlChars.NewLine & "Verificati conexiunea la internet.", "Eroare Conectare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    MessageBox.Show("Nu poate fi realizata conexiunea cu serverul." & ControlChars.NewLine & "Verificati conexiunea la internet si setarile.", "Eroare Conectare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
            tsslblconnected.Text = "Eroare Conectare"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Eroare Conectare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            tsslblconnected.Text = "Eroare Conectare"
        Finally
            ' A socket that was created but not returned is closed here, so a failed attempt
            ' leaves no open handle.
            If newSckClient Is Nothing AndAlso sckClientTemp IsNot Nothing Then sckClientTemp.Close()
        End Try

        Return newSckClient
    End Function

    ''' <summary>
    ''' Opens the connection and sends the "LGI" login with user, password and the application's
    ''' major.minor version. It then starts the asynchronous receive loop.
    ''' </summary>
    Private Sub Login()
        Try
            tsslblconnected.Text = "Conectare..."

            sckClient = NewConnectedSocket()

            ' A failed connection has already shown its message in NewConnectedSocket.
            If sckClient Is Nothing Then Exit Sub
            sckClient.SendBufferSize = 512

            If Not sckClient Is Nothing Then
                SendMessage("LGI|" & User & "|" & Pass & "|" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)

                ' IsConnected is set as soon as the login is sent, before the server's "LGI" reply
                ' arrives.
                IsConnected = True
                ' The periodic last-position timer runs on every port except 1501.
                If txtOPort.Text <> "1501" Then
                    tmrGetLastPosition.Enabled = True
                Else
                    tmrGetLastPosition.Enabled = False
                End If

                ' Starts the receive chain: ReceiveMessage handles each block and posts the next
                ' BeginReceive into the same buffer.
                sckClient.BeginReceive(data, 0, data.Length, SocketFlags.None, AddressOf ReceiveMessage, sckClient)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Login", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the socket, clears the admin and connection flags and resets the UI. It can run on
    ''' the receive callback thread, so the UI update goes through Me.Invoke.
    ''' </summary>
    Private Sub Logout(ByVal ShowMsg As Boolean)
        Try
            If Not sckClient Is Nothing Then
                If sckClient.Connected Then
                    sckClient.Shutdown(SocketShutdown.Both)
                End If
                ' Close(3) allows up to 3 seconds for queued data to be sent before the socket is
                ' released.
                sckClient.Close(3)
                sckClient = Nothing
            End If

            IsAdmin = False
            IsSuperAdmin = False
            IsConnected = False
            tmrGetLastPosition.Enabled = False
            Me.Invoke(New delUpdateUI(AddressOf UpdateLoginInterface), False)
            ' Any half-received message is dropped, so it cannot be joined onto the first message
            ' of a later session.
            PartialRec = String.Empty

            If ShowMsg Then MessageBox.Show("Conexiunea cu serverul a fost intrerupta." & ControlChars.NewLine & "Verificati conexiunea la internet." & ControlChars.NewLine & "Daca problema persista contactati administratorul.", "Eroare conexiune", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the Windows tcp_keepalive structure: three 32-bit little-endian values for on/off,
    ''' idle time and interval, with both times in milliseconds. Only the low 32 bits of each UInt64
    ''' are packed, so time = 30000 (0x7530) gives bytes 4 to 7 = 0x30, 0x75, 0, 0. Returns False
    ''' when IOControl throws.
    ''' </summary>
    Public Function SetKeepAlive(ByVal sock As Socket, ByVal time As UInt64, ByVal interval As UInt64) As Boolean
        Try
            'Resulting structure
            Dim k As Byte() = New Byte(11) {}
            'Array to hold input values
            Dim input As UInt64() = New UInt64(2) {}
            'Put input values into array
            If (time = 0 Or interval = 0) Then
                ' A zero time or interval writes 0 into the first word, which turns keep-alive off
                ' for the socket.
                input(0) = CType(0UL, UInt64)
            Else
                input(0) = CType(1UL, UInt64)
            End If
            input(1) = time
            input(2) = interval
            'Pack input into byte struct
            For i As Integer = 0 To input.Length - 1
                k(i * 4 + 3) = CType(((input(i) >> 24) And &HFF), Byte)
                k(i * 4 + 2) = CType(((input(i) >> 16) And &HFF), Byte)
                k(i * 4 + 1) = CType(((input(i) >> 8) And &HFF), Byte)
                k(i * 4 + 0) = CType(((input(i) >> 0) And &HFF), Byte)
            Next
            'Create bytestruct for result
            Dim outValue As Byte() = BitConverter.GetBytes(0)
            'Write keep-alive values to Socket IOControl
            sock.IOControl(IOControlCode.KeepAliveValues, k, outValue)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one already-framed message as ASCII bytes in a single blocking Send, so characters
    ''' outside ASCII go out as "?". It returns silently when not connected, and errors are logged
    ''' only when DebugLog is on.
    ''' </summary>
    Public Sub SendMessage(ByVal message As String)
        Dim messageBytes() As Byte
        Try
            If Not sckClient.Connected Then Exit Sub
            messageBytes = Encoding.ASCII.GetBytes(message)
            sckClient.Send(messageBytes, 0, messageBytes.Length, SocketFlags.None)
        Catch ex As Exception
            If DebugLog Then Savelog(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' BeginReceive callback, run on a thread-pool thread. A zero-byte read means the server closed
    ''' the connection, which logs out with a message.
    ''' </summary>
    Public Sub ReceiveMessage(ByVal ar As IAsyncResult)
        Try
            If sckClient Is Nothing Then Exit Sub
            Dim receiveResponse As Integer = sckClient.EndReceive(ar)
            If receiveResponse < 1 Then
                Logout(True)
                MsgBox("Conexiunea a fost inchisa.", MsgBoxStyle.Exclamation, "Eroare Conexiune")
                Exit Sub
            End If
            ' One read may carry several messages or only part of one, and ProcessMessage handles
            ' the framing.
            Dim message As String = Encoding.ASCII.GetString(data, 0, receiveResponse)

            ProcessMessage(message)
            ' The next receive is posted only after this block is processed, so blocks are handled
            ' one at a time and in order.
            sckClient.BeginReceive(data, 0, data.Length, SocketFlags.None, AddressOf ReceiveMessage, sckClient)
        Catch ex As SocketException
            ' A socket error logs out with the disconnect message, while any other error logs out
            ' silently.
            Logout(True)
        Catch ex As Exception
            If DebugLog Then Savelog(ex.Message)
            Logout(False)
        End Try
    End Sub

    ''' <summary>
    ''' Splits received text into messages and dispatches each by its three-letter code. A complete
    ''' message ends in "`~", so splitting on "~" leaves the backtick as the completion mark.
    ''' </summary>
    Private Sub ProcessMessage(ByVal mesaj As String)
        Try
            Dim delim As Char() = {"~"c}
            Dim mesaje() As String = mesaj.Split(delim, StringSplitOptions.RemoveEmptyEntries)

            If mesaje.Length = 0 Then Exit Sub
            For i As UInteger = 0 To mesaje.Length - 1
                ' A fragment held over from the previous block is prefixed to the next piece. For
                ' example, block "A|1`~B|" gives "A|1`" (complete) plus "B|", which is kept in
                ' PartialRec, and the next block "2`~" then yields "B|2`".
                If Not String.IsNullOrEmpty(PartialRec) Then
                    mesaje(i) = PartialRec & mesaje(i)
                    PartialRec = String.Empty
                End If
                ' A piece without a trailing backtick is incomplete and waits in PartialRec for
                ' the rest.
                If Not mesaje(i).EndsWith("`") Then
                    PartialRec = mesaje(i)
                Else
                    mesaje(i) = mesaje(i).TrimEnd("`")
                    ' Handlers that update controls are marshalled to the UI thread with
                    ' Me.Invoke. "COD", "CUD", "SMD", "OLD" and "NDD" only set flags, and "DSD",
                    ' "ESD" and "MSG" call their handlers directly, all on the receive thread.
                    Select Case mesaje(i).Substring(0, 3)
                        Case "LGI" : Me.Invoke(New delProcessStr(AddressOf ReplyLogin), mesaje(i))
                        Case "MTL", "NTI" : Me.Invoke(New delProcessStr(AddressOf ProcessTerminalsList), mesaje(i))
                        Case "TLD" : Me.Invoke(New delSimple(AddressOf TerminalListDone))
                        Case "AVL" : Me.Invoke(New delProcessStr(AddressOf ProcessAVLData), mesaje(i))
                        Case "LPD" : Me.Invoke(New delSimple(AddressOf LastPositionSentDone))
                        Case "COE" : Me.Invoke(New delProcessStr(AddressOf ProcessCommonIOElem), mesaje(i))
                        Case "COD" : CommIOElemFlag = True
                        Case "CUE" : Me.Invoke(New delProcessStr(AddressOf ProcessCustomIOElem), mesaje(i))
                        Case "CUD" : CustIOElemFlag = True
                        Case "POI" : Me.Invoke(New delProcessStr(AddressOf ProcessPOICircle), mesaje(i))
                        Case "PIP" : Me.Invoke(New delProcessStr(AddressOf ProcessPOIPoly), mesaje(i))
                        Case "PPD" : Me.Invoke(New delFinPoly(AddressOf FinPOIPoly), IdPoly, NamePoly, CatPoly, LockPoly)
                        Case "PSD" : PolyPoints = Nothing : Me.Invoke(New delSimple(AddressOf POICategoryRefresh)) : Me.Invoke(New delSimple(AddressOf UpdatePOITollTipText))
                        Case "PTC" : Me.Invoke(New delProcessStr(AddressOf ProcessPostCode), mesaje(i))
                        Case "CDD" : Me.Invoke(New delSimple(AddressOf PostCodeSendDone))
                        Case "PKM" : Me.Invoke(New delProcessStr(AddressOf ProcessPozKm), mesaje(i))
                        Case "KMD" : Me.Invoke(New delSimple(AddressOf PozKmSendDone))
                        Case "IKM" : Me.Invoke(New delProcessStr(AddressOf SetIDPozKm), mesaje(i))
                        Case "CUU" : Me.Invoke(New delProcessStr(AddressOf MakeUserList), mesaje(i))
                        Case "SLD" : Me.Invoke(New delSimple(AddressOf UpdateUserListInterface))
                        Case "TMD" : Me.Invoke(New delProcessStr(AddressOf MakeTerminalsModelList), mesaje(i))
                        Case "SMD" : TermModelFlag = True
                        Case "NCO" : Me.Invoke(New delProcessStr(AddressOf ProcessCommonNormData), mesaje(i))
                        Case "NCS" : Me.Invoke(New delProcessStr(AddressOf ProcessCustomNormData), mesaje(i))
                        Case "NDD" : NormalizeComDataSendFlag = True : NormalizeCustDataSendFlag = True
                        Case "MUC" : Me.Invoke(New delProcessStr(AddressOf MyUsernameChangeReply), mesaje(i))
                        Case "NUE" : Me.Invoke(New delProcessStr(AddressOf UserExist), mesaje(i))
                        Case "RRR" : Me.Invoke(New delProcessStr(AddressOf ProcessReportsRecord), mesaje(i))
                        Case "RSD" : Me.Invoke(New delSimple(AddressOf ReportRecordsSentDone))
                        Case "NOR" : Me.Invoke(New delProcessStr(AddressOf RecordNo), mesaje(i))
                        Case "IER" : Me.Invoke(New delSimple(AddressOf ImeiExist))
                        Case "DOC" : Me.Invoke(New delProcessStr(AddressOf MakeDocList), mesaje(i))
                        Case "DSD" : DocExpire()
                        Case "EVS" : Me.Invoke(New delProcessStr(AddressOf MakeEvScadList), mesaje(i))
                        Case "ESD" : EventsAlert()
                        Case "DLS" : Me.Invoke(New delProcessStr(AddressOf AddDriver), mesaje(i))
                        Case "SET" : Me.Invoke(New delProcessStr(AddressOf SetSetting), mesaje(i))
                        Case "MSG" : MessagesAlert(mesaje(i))
                        Case "SQR" : Me.Invoke(New delProcessStr(AddressOf SQLReply), mesaje(i))
                        Case "DLB" : Me.Invoke(New delProcessStr(AddressOf ProcessListaDislocari), mesaje(i))
                        Case "OLD" : TermDislocariFlag = True
                        Case "ANM" : Me.Invoke(New delProcessStr(AddressOf ProcessAlimNorm), mesaje(i))
                    End Select
                    If DebugLog Then Savelog("Process Message-" & mesaje(i))
                End If
            Next
        Catch ex As Exception
            SendError("Process Message", ex)
        End Try
    End Sub
End Class
