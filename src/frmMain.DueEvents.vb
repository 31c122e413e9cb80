Option Explicit On

Imports BSE.Windows.Forms
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Windows
Imports System.Windows.Forms.DataVisualization.Charting
Imports iTextSharp.text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Controls"

#End Region

#Region "Alerts"

    ''' <summary>
    ''' Returns the smallest positive document id that no entry in Docs uses for the same terminal.
    ''' For example, if terminal 7 already has ids 1, 2 and 4, candidate 1 clashes and becomes 2, 2
    ''' clashes and becomes 3, and 3 matches nothing, so the result is 3. With Docs Nothing the
    ''' result is 1. If an exception is reported through SendError, the function returns 0, its
    ''' default value.
    ''' </summary>
    Private Function GetUnusedDocId(ByVal idTerm As UInt32) As Byte
        Try
            Dim NotUnique As Boolean = False
            Dim pId As UInt32 = 1
            If Docs Is Nothing Then
                GetUnusedDocId = pId
                Exit Function
            End If
            ' Each clash bumps the candidate and restarts the whole scan. An entry already passed
            ' may match the new candidate, so the order of Docs does not affect the result.
            Do
                NotUnique = False
                For Each tmpDoc As Doc In Docs
                    If tmpDoc.idTerm = idTerm And tmpDoc.idDoc = pId Then
                        pId = pId + 1
                        NotUnique = True
                        Exit For
                    End If
                Next
            Loop Until Not NotUnique
            GetUnusedDocId = pId
        Catch ex As Exception
            SendError("GetUnusedDocId", ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs only when ShowAlerts is on. ShowDocExpire runs on its own thread, so the caller is not
    ''' held up while the message boxes wait one after another to be dismissed.
    ''' </summary>
    Private Sub DocExpire()
        If ShowAlerts Then
            Dim ThDocExpire As New Thread(AddressOf ShowDocExpire)
            ThDocExpire.Start()
        End If
    End Sub

    Private Sub ShowDocExpire()
        Try
            Thread.Sleep(500)
            If Docs Is Nothing Then Exit Sub
            ' Only documents with AlertMsg set are checked. Each one raises at most one box,
            ' whichever of the two date windows below it falls in.
            For Each tmpDoc As Doc In Docs
                If tmpDoc.AlertMsg Then
                    Dim dataExp As Date = tmpDoc.DataExp
                    ' The first window is "expired within the last numAEDaysBefore days" and the
                    ' second is "expires within the next numAEDaysBefore days". With 7 days, a
                    ' document that expired 3 days ago gets "a expirat" and one due in 4 days gets
                    ' "expira". Dates 10 days in the past or future get nothing. An expiry exactly
                    ' at Now satisfies both windows, and the first one wins.
                    If DateTime.Compare(dataExp, Now.AddDays(-1 * numAEDaysBefore.Value)) >= 0 AndAlso dataExp <= Now Then
                        MessageBox.Show(tmpDoc.DocName + " pentru " + MyTerminalsList.Item(tmpDoc.idTerm).Name + " a expirat in data de " + tmpDoc.DataExp.ToLongDateString + ".", "Documente Vehicul", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf DateTime.Compare(dataExp, Now) >= 0 AndAlso dataExp <= Now.AddDays(numAEDaysBefore.Value) Then
                        MessageBox.Show(tmpDoc.DocName + " pentru " + MyTerminalsList.Item(tmpDoc.idTerm).Name + " expira in data de " + tmpDoc.DataExp.ToLongDateString + ".", "Documente Vehicul", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Next
        Catch ex As Exception
            SendError("ShowDocExpire", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns one pipe-separated server line into an EvScadente and appends it to EvScad, creating
    ''' the list on first use. Field 0 is skipped. Fields 1 to 6 are the terminal id, event id,
    ''' name, due km, interval and alert flag, the same order btnAEAddEv sends in NEV. A line with
    ''' fewer than seven fields, or a field that will not convert, throws and is reported through
    ''' SendError. Nothing is added in that case.
    ''' </summary>
    Private Sub MakeEvScadList(ByVal msg As String)
        Try
            Dim splitMsg() As String
            If EvScad Is Nothing Then EvScad = New List(Of EvScadente)
            splitMsg = msg.Split("|")

            Dim tmpEv As EvScadente
            tmpEv.idTerm = splitMsg(1)
            tmpEv.IdEv = splitMsg(2)
            tmpEv.Eveniment = splitMsg(3)
            tmpEv.KmExpira = splitMsg(4)
            tmpEv.Interval = splitMsg(5)
            tmpEv.AlertMsg = splitMsg(6)
            EvScad.Add(tmpEv)

        Catch ex As Exception
            SendError("MakeEvScadList", ex)
        End Try
    End Sub

    Private Sub EventsAlert()
        If ShowAlerts Then
            Dim ThEvAlert As New Thread(AddressOf ShowEvAlert)
            ThEvAlert.Start()
        End If
    End Sub

    ''' <summary>
    ''' For every terminal, and every event of that terminal with AlertMsg on, compares the event's
    ''' due km with the terminal's current odometer. The odometer is read through the IO element id
    ''' configured on the terminal, taken from the terminal's latest AVL record, and converted by
    ''' that element's function from GetIOElemFunction/ApplyFunction.
    ''' </summary>
    Private Sub ShowEvAlert()
        Thread.Sleep(500)
        If EvScad Is Nothing Then Exit Sub
        Try
            For Each term As TerminalInfoCL In MyTerminalsList
                For Each ev As EvScadente In EvScad
                    If ev.AlertMsg Then
                        If term.Id = ev.idTerm Then
                            Dim odoID As UInt16 = MyTerminalsList.Item(term.Id).Odometru
                            ' For a UInt16, Nothing is 0, so terminals with no odometer element
                            ' configured are skipped.
                            If Not odoID = Nothing Then
                                Dim odoIO As Int64 = GetLastAVLRec(term.Id).AVLRec.GetIOValue(odoID)
                                ' Continue For applies to the innermost loop, so a zero reading or
                                ' a failed conversion skips only this event and moves on to the
                                ' terminal's next one.
                                If odoIO = 0 Then
                                    Continue For
                                End If
                                Dim ElemFunc As String = GetIOElemFunction(odoID, term.Id)
                                Dim BKM As FunctionResult = ApplyFunction(odoIO, ElemFunc)
                                Dim IntKM As Integer
                                If BKM.Error = False Then
                                    ' The converted reading is floored to whole km before
                                    ' comparing, so 149600.9 counts as 149600.
                                    IntKM = Math.Floor(BKM.Result)
                                Else
                                    Continue For
                                End If

                                ' With due km 150000 and a threshold of 500: an odometer reading
                                ' of 149600 gives kmDiff 400 and "expira peste 400 km". A reading
                                ' of 150300 gives kmDiff -300 and "a expirat cu 300 km". A kmDiff
                                ' of exactly 0, or a gap of 500 or more either way, shows nothing.
                                Dim kmDiff As Integer = ev.KmExpira - IntKM
                                If kmDiff > 0 AndAlso kmDiff < numAEAlertKMBefore.Value Then
                                    MessageBox.Show(ev.Eveniment + " al vehiculului " + term.Name + " expira peste " + CStr(kmDiff) + " km.", "Eveniment scadent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ElseIf kmDiff < 0 AndAlso Math.Abs(kmDiff) < numAEAlertKMBefore.Value Then
                                    MessageBox.Show(ev.Eveniment + " al vehiculului " + term.Name + " a expirat cu " + CStr(-kmDiff) + " km.", "Eveniment scadent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            SendError("ShowEvAlert", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the incoming text on a separate thread, passed in as the thread's start parameter, so
    ''' the caller does not wait for the user to dismiss it.
    ''' </summary>
    Private Sub MessagesAlert(ByVal Message As String)
        Dim ThMessageAlert As New Thread(AddressOf ShowMessages)
        ThMessageAlert.Start(Message)
    End Sub

    ''' <summary>
    ''' The incoming text is expected as tag|text, and field 1 is what the user sees. A text without
    ''' a "|" throws on splitMsg(1), which is reported through SendError, and no read receipt is
    ''' sent.
    ''' </summary>
    Private Sub ShowMessages(ByVal Message As String)
        Try
            Dim splitMsg() As String
            splitMsg = Message.Split("|")

            If Message.Contains("Server Down") Then
                ' Background mode starts the alarm sound and returns at once, so the message box
                ' appears while it plays.
                My.Computer.Audio.Play(My.Application.Info.DirectoryPath + "\Alarm.wav", AudioPlayMode.Background)
            End If

            ' MessageBox.Show blocks this thread until OK is pressed. The MRD receipt below
            ' therefore carries the time the user actually dismissed the message. Every outgoing
            ' command in this file separates fields with "|" and ends with "`~".
            MessageBox.Show(splitMsg(1), "Mesaj" + Now.ToString("dd.MM.yy HH:mm"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            SendMessage("MRD|Utilizatorul " + User + " a citit mesajul la " + Now.ToString("dd.MM.yy HH:mm:ss") + "`~")
        Catch ex As Exception
            SendError("ShowMessages", ex)
        End Try
    End Sub

#End Region

#Region "Eveniment_Scadent"

    ''' <summary>
    ''' Remembers the due km as it was when the box got focus, so the Leave handler sends a change
    ''' only when the value really differs. Unparsable text stores 0.
    ''' </summary>
    Private Sub txtAEKmScadent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAEKmScadent.GotFocus
        UInt32.TryParse(txtAEKmScadent.Text, tmpKmScadent)
    End Sub

    ''' <summary>
    ''' Lets only digits and Backspace through, so the text normally parses as a UInt32 on Leave.
    ''' </summary>
    Private Sub txtAEKmScadent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAEKmScadent.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = CInt(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Calls EvSModify only when the text parses and differs from the value saved on GotFocus.
    ''' Leaving with 1000 after entering with 1000 sends nothing, and leaving with 1200 sends a MEV.
    ''' Empty text fails to parse, and nothing is sent.
    ''' </summary>
    Private Sub txtAEKmScadent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAEKmScadent.Leave
        Dim tmpValue As UInt32
        If UInt32.TryParse(txtAEKmScadent.Text, tmpValue) Then
            If tmpValue <> tmpKmScadent Then
                EvSModify()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same role as the km box's GotFocus: saves the interval before editing for comparison in
    ''' cmbAEKmInterval_Leave.
    ''' </summary>
    Private Sub cmbAEKmInterval_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAEKmInterval.GotFocus
        UInt32.TryParse(cmbAEKmInterval.Text, tmpInterval)
    End Sub

    ''' <summary>
    ''' Clicking either coordinate label copies both, latitude then longitude separated by a tab, so
    ''' they paste as two separate fields.
    ''' </summary>
    Private Sub tsslblLon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsslblLat.Click, tsslblLon.Click
        Clipboard.Clear()
        Clipboard.SetText(tsslblLat.Text + Microsoft.VisualBasic.ControlChars.Tab + tsslblLon.Text, TextDataFormat.Text)
    End Sub

    ''' <summary>
    ''' Both a click on the connection label and every tick of tmrGetLastPosition send the same GLP
    ''' request.
    ''' </summary>
    Private Sub tsslblconnected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsslblconnected.Click, tmrGetLastPosition.Tick
        SendMessage("GLP`~")
    End Sub

    ''' <summary>
    ''' Picking one of the listed servers fills in its port. Any other text leaves txtOPort
    ''' unchanged.
    ''' </summary>
    Private Sub cmbOLoginServer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOLoginServer.SelectedIndexChanged
        Select Case cmbOLoginServer.Text
            Case "srv1.tracking.example"
                txtOPort.Text = "1501"
            Case "srv2.tracking.example"
                txtOPort.Text = "2501"
            Case "srv3.tracking.example"
                txtOPort.Text = "3501"
            Case "srv4.tracking.example"
                txtOPort.Text = "4501"
            Case "srv5.tracking.example"
                txtOPort.Text = "5501"
        End Select
    End Sub

    Private Sub cmbAEKmInterval_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAEKmInterval.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = CInt(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the km box: a MEV is sent only if the parsed interval differs from the one
    ''' saved on GotFocus.
    ''' </summary>
    Private Sub cmbAEKmInterval_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAEKmInterval.Leave
        Dim tmpValue As UInt32
        If UInt32.TryParse(cmbAEKmInterval.Text, tmpValue) Then
            If tmpValue <> tmpInterval Then
                EvSModify()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every due-event control as one group, so none is left visible on its own.
    ''' </summary>
    Private Sub EvScadUI(ByVal Visible As Boolean)
        lblAEEvScadente.Visible = Visible
        clbAEEvScadente.Visible = Visible
        lblAEScadent.Visible = Visible
        txtAEKmScadent.Visible = Visible
        lblAEKm1.Visible = Visible
        lblAEInterval.Visible = Visible
        cmbAEKmInterval.Visible = Visible
        lblAEKm2.Visible = Visible
        lblAEMesaj3.Visible = Visible
        numAEAlertKMBefore.Visible = Visible
        lblAEKm3.Visible = Visible
        btnAEAddEv.Visible = Visible
        btnAEDelEv.Visible = Visible
        btnAEDoneEv.Visible = Visible
    End Sub

    ''' <summary>
    ''' With no event selected, the edit fields are cleared and locked. Otherwise the selected
    ''' event's due km and interval are loaded. Delete and Done follow IsConnected because both end
    ''' in a server command, while the km and interval boxes stay editable. If GetEvSelIndex returns
    ''' -1, EvScad(-1) throws and the exception goes to SendError.
    ''' </summary>
    Private Sub clbAEEvScadente_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbAEEvScadente.SelectedIndexChanged
        Try
            If clbAEEvScadente.SelectedIndex = -1 Then
                btnAEDelEv.Enabled = False
                btnAEDoneEv.Enabled = False
                txtAEKmScadent.Enabled = False
                cmbAEKmInterval.Enabled = False
                txtAEKmScadent.Text = String.Empty
                cmbAEKmInterval.Text = String.Empty
            Else
                If EvScad Is Nothing Then Exit Sub
                btnAEDelEv.Enabled = IsConnected
                btnAEDoneEv.Enabled = IsConnected
                txtAEKmScadent.Enabled = True
                cmbAEKmInterval.Enabled = True
                Dim ev As EvScadente = EvScad(GetEvSelIndex())
                txtAEKmScadent.Text = CStr(ev.KmExpira)
                cmbAEKmInterval.Text = CStr(ev.Interval)
            End If
        Catch ex As Exception
            SendError("clbAEEvScadente_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the terminal list for the chosen group, where "&lt;Toate&gt;" lists every terminal.
    ''' It then calls the terminal list's handler directly with Nothing arguments, so controls that
    ''' depend on the selected terminal refresh after the list is replaced.
    ''' </summary>
    Public Sub cmbAEShowGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAEShowGroup.SelectedIndexChanged
        Try
            lstAETerminals.Items.Clear()
            For Each term As TerminalInfoCL In MyTerminalsList
                If term.Group = cmbAEShowGroup.SelectedItem Or cmbAEShowGroup.SelectedItem = "<Toate>" Then lstAETerminals.Items.Add(term.Name)
            Next
            lstAETerminals_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("cmbAEShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only while the list has focus. A tick set from code, such as Items.Add with a checked
    ''' item, sends no MEV from here. BeginInvoke queues EvSModify to run after this handler
    ''' returns.
    ''' </summary>
    Private Sub clbAEEvScadente_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbAEEvScadente.ItemCheck
        ' Runs after the tick has changed, so EvSModify reads the new state.
        If clbAEEvScadente.Focused Then BeginInvoke(New MethodInvoker(AddressOf EvSModify))
    End Sub

    ''' <summary>
    ''' Adds a due event for the selected terminal. It takes the name from a dialog, picks the
    ''' smallest event id this terminal does not use yet, and takes the km and interval from the
    ''' edit boxes. It stores the event locally with alerts on and announces it to the server with
    ''' NEV.
    ''' </summary>
    Private Sub btnAEAddEv_Click(sender As Object, e As EventArgs) Handles btnAEAddEv.Click
        Try
            Dim Ev As EvScadente
            Using inputBox As New frmInputBox("Introduceti numele evenimentului (max. 45 car.)." & vbNewLine & "Dupa care setati km scadenti si intervalul.", "Nume Eveniment", "Nume Eveniment")
                If inputBox.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Ev.Eveniment = inputBox.txtInputText.Text
            End Using
            ' The name must be non-empty, at most 45 characters, pass ForbidChar and not be in the
            ' list already. Duplicates matter because GetEvSelIndex finds events by terminal and
            ' name, and would always pick the first of two with the same name.
            If String.IsNullOrEmpty(Ev.Eveniment) OrElse Ev.Eveniment.Length > 45 OrElse ForbidChar(Ev.Eveniment) OrElse clbAEEvScadente.Items.Contains(Ev.Eveniment) Then
                MessageBox.Show("Numele este invalid.", "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If EvScad Is Nothing Then EvScad = New List(Of EvScadente)
            Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
            Dim IdEv As UInt32 = 1
            ' Example: if this terminal's events have ids 1, 2 and 4, the loop stops at 3.
            Do While EvScad.Exists(Function(x) x.idTerm = Id AndAlso x.IdEv = IdEv)
                IdEv += 1
            Loop
            Ev.idTerm = Id
            Ev.IdEv = IdEv
            ' Val turns empty or non-numeric text into 0, so an event can be added before its km
            ' and interval are filled in.
            Ev.KmExpira = Val(txtAEKmScadent.Text)
            Ev.Interval = Val(cmbAEKmInterval.Text)
            Ev.AlertMsg = True
            EvScad.Add(Ev)
            clbAEEvScadente.Items.Add(Ev.Eveniment, True)
            ' Selecting the new item fires clbAEEvScadente_SelectedIndexChanged, which reloads the
            ' edit boxes from the stored event.
            clbAEEvScadente.SelectedItem = Ev.Eveniment
            ' Fields go out in the same order MakeEvScadList reads them, with the alert flag sent
            ' as 1.
            SendMessage("NEV|" & Id & "|" & IdEv & "|" & Ev.Eveniment & "|" & Ev.KmExpira & "|" & Ev.Interval & "|1`~")
        Catch ex As Exception
            SendError("btnAEAddEv_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected event after a Yes/No prompt whose default is No. The DEV command is
    ''' built from EvScad(i) before RemoveAt, because the ids are read from that entry.
    ''' </summary>
    Private Sub btnAEDelEv_Click(sender As Object, e As EventArgs) Handles btnAEDelEv.Click
        Try
            If clbAEEvScadente.SelectedIndex = -1 Then Exit Sub
            If MessageBox.Show("Doriti sa stergeti evenimentul?", "Stergere Eveniment", MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim i As Integer = GetEvSelIndex()
                SendMessage("DEV|" & EvScad(i).idTerm & "|" & EvScad(i).IdEv & "`~")
                EvScad.RemoveAt(i)
                ' Items.Remove takes out the first item with this text. Names are unique per
                ' terminal because btnAEAddEv checks them.
                clbAEEvScadente.Items.Remove(clbAEEvScadente.SelectedItem)
            End If
        Catch ex As Exception
            SendError("btnAEDelEv_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The event was done: the next one falls due one interval after this one.
    ''' </summary>
    Private Sub btnAEDoneEv_Click(sender As Object, e As EventArgs) Handles btnAEDoneEv.Click
        ' Example: due at 150000 with interval 10000 gives 160000. EvSModify then stores the new
        ' value and sends it to the server.
        txtAEKmScadent.Text = CStr(Val(txtAEKmScadent.Text) + Val(cmbAEKmInterval.Text))
        EvSModify()
    End Sub

    ''' <summary>
    ''' Identifies the selected event by the selected terminal's id plus the checked list's item
    ''' text. It returns -1 when nothing matches, and callers index EvScad with the result directly.
    ''' </summary>
    Private Function GetEvSelIndex() As Integer
        Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
        Return EvScad.FindIndex(Function(x) x.idTerm = Id AndAlso x.Eveniment = CStr(clbAEEvScadente.SelectedItem))
    End Function

    ''' <summary>
    ''' Sends the due km, interval and alert tick of the selected event to the server and keeps
    ''' them in EvScad.
    ''' </summary>
    Private Sub EvSModify()
        Try
            Dim i As Integer = GetEvSelIndex()
            ' The event is read out of the list, changed, and then stored back with EvScad(i) = Ev
            ' after the MEV is sent. Without that last assignment, the changes would not reach
            ' EvScad.
            Dim Ev As EvScadente = EvScad(i)
            Ev.KmExpira = Val(txtAEKmScadent.Text)
            Ev.Interval = Val(cmbAEKmInterval.Text)
            ' The alert flag is the tick of the currently selected item. This assumes the ticked
            ' item and the selected item are the same, which holds for a click on the focused
            ' list.
            Ev.AlertMsg = clbAEEvScadente.GetItemChecked(clbAEEvScadente.SelectedIndex)
            SendMessage("MEV|" & Ev.idTerm & "|" & Ev.IdEv & "|" & Ev.KmExpira & "|" & Ev.Interval & "|" & Ev.AlertMsg & "`~")
            EvScad(i) = Ev
        Catch ex As Exception
            SendError("EvSModify", ex)
        End Try
    End Sub

#End Region

#Region "Summary By Terminal By Day"

    ''' <summary>
    ''' The same checkbox is used with more than one caption. Only when its caption is not "Ignora
    ''' opririle motor" does its state go into Print1Day1Page.
    ''' </summary>
    Private Sub chkRIgnoraStareMotor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRIgnoraStareMotor.CheckedChanged
        If Not chkRIgnoraStareMotor.Text = "Ignora opririle motor" Then
            Print1Day1Page = chkRIgnoraStareMotor.Checked
        End If
    End Sub

#End Region

#Region "Web Link Temporar"

    ''' <summary>
    ''' Builds a 12-character token from the 62 letters and digits using the cryptographic random
    ''' generator. Each character takes 4 random bytes as a UInt32, modulo 62. For example, a value
    ''' of 100 gives index 38, which is 'm'. After the dialog is confirmed, a tokens row is inserted
    ''' for the clicked terminal, and the token is placed in a "Adauga la" menu slot.
    ''' </summary>
    Private Sub tsmiTempWebLinkNew_Click(sender As Object, e As EventArgs) Handles tsmiTempWebLinkNew.Click
        Dim chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        ' In VB the array bound is the upper index, so token(11) holds 12 characters and
        ' rndBytes(3) holds 4 bytes.
        Dim token(11) As Char
        Dim rndBytes(3) As Byte
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            For i As Integer = 0 To token.Length - 1
                rng.GetBytes(rndBytes)
                token(i) = chars(CInt(BitConverter.ToUInt32(rndBytes, 0) Mod CUInt(chars.Length)))
            Next
        End Using
        Dim termName As String = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal).Name
        Dim frm As New frmWebLinkTemp(New String(token), termName)
        If frm.ShowDialog(Me) = DialogResult.OK Then
            Dim tokenText As String = frm.txtToken.Text
            Dim descriere As String = frm.txtDescriere.Text
            Dim dateTo As Date = frm.dtpDateTo.Value
            ' The token is escaped with MySqlHelper.EscapeString, and the limit date is written as
            ' yyyy-MM-dd. The description is not stored; it only becomes the menu tooltip.
            Dim sqlCmd As String = "INSERT INTO tokens (token, id_terminal, data_limit) VALUES ('" & MySqlHelper.EscapeString(tokenText) & "'," & tmpMarkerTerminalClick.IdTerminal & ",'" & dateTo.ToString("yyyy-MM-dd") & "');"
            SendMessage("SQL|" + sqlCmd + "`~")
            Dim added As Boolean = False
            ' Available reflects whether an item is set to be shown even while its menu is closed,
            ' whereas the Visible getter would read False then. The first slot not yet shown
            ' receives the token.
            If Not added AndAlso Not tsmiTempWebLink1.Available Then
                tsmiTempWebLink1.Text = "Adauga la " + tokenText
                tsmiTempWebLink1.ToolTipText = IIf(String.IsNullOrEmpty(descriere), tokenText, descriere)
                tsmiTempWebLink1.Visible = True
                added = True
            End If
            If Not added AndAlso Not tsmiTempWebLink2.Available Then
                tsmiTempWebLink2.Text = "Adauga la " + tokenText
                tsmiTempWebLink2.ToolTipText = IIf(String.IsNullOrEmpty(descriere), tokenText, descriere)
                tsmiTempWebLink2.Visible = True
                added = True
            End If
            If Not added AndAlso Not tsmiTempWebLink3.Available Then
                tsmiTempWebLink3.Text = "Adauga la " + tokenText
                tsmiTempWebLink3.ToolTipText = IIf(String.IsNullOrEmpty(descriere), tokenText, descriere)
                tsmiTempWebLink3.Visible = True
                added = True
            End If
            If Not added AndAlso Not tsmiTempWebLink4.Available Then
                tsmiTempWebLink4.Text = "Adauga la " + tokenText
                tsmiTempWebLink4.ToolTipText = IIf(String.IsNullOrEmpty(descriere), tokenText, descriere)
                tsmiTempWebLink4.Visible = True
                added = True
            End If
            ' When slots 1 to 4 are all in use, slot 5 is overwritten with the newest token.
            If Not added Then
                tsmiTempWebLink5.Text = "Adauga la " + tokenText
                tsmiTempWebLink5.ToolTipText = IIf(String.IsNullOrEmpty(descriere), tokenText, descriere)
                tsmiTempWebLink5.Visible = True
                added = True
            End If
        End If
        ' frm is not in a Using block, so it is disposed here after ShowDialog, whichever button
        ' closed it.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Reopens the dialog with this slot's token (the caption minus "Adauga la ") and, on OK,
    ''' inserts another tokens row pairing the token with the currently clicked terminal. The
    ''' description is read but not stored. Slots 2 to 5 below behave the same way.
    ''' </summary>
    Private Sub tsmiTempWebLink1_Click(sender As Object, e As EventArgs) Handles tsmiTempWebLink1.Click
        Dim termName As String = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal).Name
        Using frm As New frmWebLinkTemp(tsmiTempWebLink1.Text.Replace("Adauga la ", ""), termName)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim tokenText As String = frm.txtToken.Text
                Dim descriere As String = frm.txtDescriere.Text
                Dim dateTo As Date = frm.dtpDateTo.Value
                Dim sqlCmd As String = "INSERT INTO tokens (token, id_terminal, data_limit) VALUES ('" & MySqlHelper.EscapeString(tokenText) & "'," & tmpMarkerTerminalClick.IdTerminal & ",'" & dateTo.ToString("yyyy-MM-dd") & "');"
                SendMessage("SQL|" + sqlCmd + "`~")
            End If
        End Using
    End Sub

    Private Sub tsmiTempWebLink2_Click(sender As Object, e As EventArgs) Handles tsmiTempWebLink2.Click
        Dim termName As String = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal).Name
        Using frm As New frmWebLinkTemp(tsmiTempWebLink2.Text.Replace("Adauga la ", ""), termName)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim tokenText As String = frm.txtToken.Text
                Dim descriere As String = frm.txtDescriere.Text
                Dim dateTo As Date = frm.dtpDateTo.Value
                Dim sqlCmd As String = "INSERT INTO tokens (token, id_terminal, data_limit) VALUES ('" & MySqlHelper.EscapeString(tokenText) & "'," & tmpMarkerTerminalClick.IdTerminal & ",'" & dateTo.ToString("yyyy-MM-dd") & "');"
                SendMessage("SQL|" + sqlCmd + "`~")
            End If
        End Using
    End Sub

    Private Sub tsmiTempWebLink3_Click(sender As Object, e As EventArgs) Handles tsmiTempWebLink3.Click
        Dim termName As String = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal).Name
        Using frm As New frmWebLinkTemp(tsmiTempWebLink3.Text.Replace("Adauga la ", ""), termName)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim tokenText As String = frm.txtToken.Text
                Dim descriere As String = frm.txtDescriere.Text
                Dim dateTo As Date = frm.dtpDateTo.Value
                Dim sqlCmd As String = "INSERT INTO tokens (token, id_terminal, data_limit) VALUES ('" & MySqlHelper.EscapeString(tokenText) & "'," & tmpMarkerTerminalClick.IdTerminal & ",'" & dateTo.ToString("yyyy-MM-dd") & "');"
                SendMessage("SQL|" + sqlCmd + "`~")
            End If
        End Using
    End Sub

    Private Sub tsmiTempWebLink4_Click(sender As Object, e As EventArgs) Handles tsmiTempWebLink4.Click
        Dim termName As String = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal).Name
        Using frm As New frmWebLinkTemp(tsmiTempWebLink4.Text.Replace("Adauga la ", ""), termName)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim tokenText As String = frm.txtToken.Text
                Dim descriere As String = frm.txtDescriere.Text
                Dim dateTo As Date = frm.dtpDateTo.Value
                Dim sqlCmd As String = "INSERT INTO tokens (token, id_terminal, data_limit) VALUES ('" & MySqlHelper.EscapeString(tokenText) & "'," & tmpMarkerTerminalClick.IdTerminal & ",'" & dateTo.ToString("yyyy-MM-dd") & "');"
                SendMessage("SQL|" + sqlCmd + "`~")
            End If
        End Using
    End Sub

    Private Sub tsmiTempWebLink5_Click(sender As Object, e As EventArgs) Handles tsmiTempWebLink5.Click
        Dim termName As String = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal).Name
        Using frm As New frmWebLinkTemp(tsmiTempWebLink5.Text.Replace("Adauga la ", ""), termName)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim tokenText As String = frm.txtToken.Text
                Dim descriere As String = frm.txtDescriere.Text
                Dim dateTo As Date = frm.dtpDateTo.Value
                Dim sqlCmd As String = "INSERT INTO tokens (token, id_terminal, data_limit) VALUES ('" & MySqlHelper.EscapeString(tokenText) & "'," & tmpMarkerTerminalClick.IdTerminal & ",'" & dateTo.ToString("yyyy-MM-dd") & "');"
                SendMessage("SQL|" + sqlCmd + "`~")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds a script that copies the clicked terminal's data table into an archive table created
    ''' from gfm.terminal_data_model, then drops the original table. It sets the flags na, lock and
    ''' ht to 1 and records today's date as data_susped. With Shift held, the script is sent at
    ''' once; otherwise it opens in frmSQLCommnads, where it can be read and edited before being
    ''' sent.
    ''' </summary>
    Private Sub tsmiSuspendTerm_Click(sender As Object, e As EventArgs) Handles tsmiSuspendTerm.Click
        Dim sqlCmd As String = "CREATE TABLE IF NOT EXISTS y2025.terminal_" & tmpMarkerTerminalClick.IdTerminal & "_data LIKE gfm.terminal_data_model;" & vbCrLf &
            "INSERT IGNORE INTO y2025.terminal_" & tmpMarkerTerminalClick.IdTerminal & "_data SELECT * FROM gfm.terminal_" & tmpMarkerTerminalClick.IdTerminal & "_data;" & vbCrLf &
            "DROP TABLE terminal_" & tmpMarkerTerminalClick.IdTerminal & "_data;" & vbCrLf &
            "UPDATE terminals SET na = 1, `lock` = 1, ht = 1 WHERE id = " & tmpMarkerTerminalClick.IdTerminal & ";" & vbCrLf &
            "UPDATE terminals SET `data_susped`='" & Now.ToString("yyyy-MM-dd") & "' WHERE id = " & tmpMarkerTerminalClick.IdTerminal & ";"
        If My.Computer.Keyboard.ShiftKeyDown Then
            SendMessage("SQL|" + sqlCmd + "`~")
        Else
            Dim frmSql As New frmSQLCommnads
            frmSql.txtSQLCmd.Text = sqlCmd
            frmSql.Show()
        End If
    End Sub

#End Region

#Region "Cod UIT"

    ''' <summary>
    ''' Opens the default frmCodUIT instance and disables the button, so a second click cannot open
    ''' it again; nothing here enables it again.
    ''' </summary>
    Private Sub btnAGCodeUIT_Click(sender As Object, e As EventArgs) Handles btnAGCodeUIT.Click
        Try
            My.Forms.frmCodUIT.Show()
            btnAGCodeUIT.Enabled = False

        Catch ex As Exception
            SendError("btnAGCodeUIT_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the clicked terminal's UIT codes locally and in the database. The changed entry is
    ''' written back into MyTerminalsList under its id.
    ''' </summary>
    Private Sub tsmiDelAllUITCodes_Click(sender As Object, e As EventArgs) Handles tsmiDelAllUITCodes.Click
        Dim mDevice As TerminalInfoCL = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal)
        mDevice.CoduriUIT = Nothing
        MyTerminalsList.Item(mDevice.Id) = mDevice
        Dim sqlCmd As String = "UPDATE terminals SET uit_codes = NULL WHERE id = " & mDevice.Id & ";"
        SendMessage("SQL|" + sqlCmd + "`~")
    End Sub

    ''' <summary>
    ''' Adds the codes typed in frmUITCodes (";"-separated) to the terminal's UIT codes and sets its CUI.
    ''' </summary>
    Private Sub tsmiAddUITCode_Click(sender As Object, e As EventArgs) Handles tsmiAddUITCode.Click
        ' New codes are typed ";"-separated, and spaces are removed. Existing codes are joined in
        ' front, so {"A1","B2"} plus "C3; D4" gives "A1;B2;C3;D4", which splits into four codes.
        ' Text ending in ";" leaves an empty last entry. Nothing changes if the dialog is
        ' cancelled or ForbidChar rejects the typed codes or CUI.
        Dim mDevice As TerminalInfoCL = MyTerminalsList.Item(tmpMarkerTerminalClick.IdTerminal)
        Using frm As New frmUITCodes
            frm.txtCUI.Text = mDevice.CUI
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse ForbidChar(frm.txtUITCodes.Text & frm.txtCUI.Text) Then Exit Sub
            Dim Coduri As String = frm.txtUITCodes.Text.Replace(" ", "")
            If mDevice.CoduriUIT IsNot Nothing Then Coduri = String.Join(";", mDevice.CoduriUIT) & ";" & Coduri
            mDevice.CoduriUIT = Coduri.Split(";"c)
            mDevice.CUI = frm.txtCUI.Text.Trim
            MyTerminalsList.Item(mDevice.Id) = mDevice
            Dim sqlCmd As String = "UPDATE terminals SET uit_codes = '" & Coduri & "', cui = '" & mDevice.CUI & "' WHERE id = " & mDevice.Id & ";"
            SendMessage("SQL|" + sqlCmd + "`~")
        End Using
    End Sub

#End Region

#Region "Adauga Alimentare"

    ''' <summary>
    ''' A consumption of 0 clears and disables the norm type. Any change to a positive value enables
    ''' it and resets the selection to the first type, even if another one had been chosen.
    ''' </summary>
    Private Sub numAGConsumMediu_ValueChanged(sender As Object, e As EventArgs) Handles numAGConsumMediu.ValueChanged
        If numAGConsumMediu.Value = 0 Then
            cmbAGTipNorma.SelectedIndex = -1
            cmbAGTipNorma.Enabled = False
        End If

        If numAGConsumMediu.Value > 0 Then
            cmbAGTipNorma.SelectedIndex = 0
            cmbAGTipNorma.Enabled = True
        End If
    End Sub

#End Region
End Class
