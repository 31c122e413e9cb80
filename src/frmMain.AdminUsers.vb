Imports GMap.NET.MapProviders
Imports GMap.NET
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Sockets
Imports System.IO.Compression
Imports System.Drawing.Bitmap
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Imports"
#End Region

    Private Sub lstAUUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAUUsers.SelectedIndexChanged
        Try
            If lstAUUsers.SelectedIndex > -1 Then
                Dim temp As UserAd = AdminGetUserInfo(lstAUUsers.SelectedItem)
                ' AdminLevel 0, 1 and 2 are shown as plain user, Admin and SuperAdmin.
                ' btnAUAddUser_Click and btnAUModifyUserInfo_Click send the same numbering to the
                ' server.
                Select Case temp.AdminLevel
                    Case 0
                        lblAULevelGrup.Text = "Nivel:Utilizator"
                    Case 1
                        lblAULevelGrup.Text = "Nivel:Admin"
                    Case 2
                        lblAULevelGrup.Text = "Nivel:SuperAdmin"
                End Select
                lblAULevelGrup.Text &= " - Grup:" & temp.Grup
                Dim i As Integer
                Dim tid As UInteger
                ' Each listed item is a terminal name, so its Id is looked up in MyTerminalsList
                ' by that name. The box is checked only when the Id appears in the user's
                ' VisibleTerms array, and a user whose VisibleTerms is Nothing gets every box
                ' cleared.
                For i = 0 To clbAUVisTerm.Items.Count - 1
                    tid = MyTerminalsList.Item(clbAUVisTerm.Items(i)).Id
                    If temp.VisibleTerms IsNot Nothing AndAlso Array.IndexOf(temp.VisibleTerms, tid) >= 0 Then
                        clbAUVisTerm.SetItemChecked(i, True)
                    Else
                        clbAUVisTerm.SetItemChecked(i, False)
                    End If
                Next
                ' Shows the listed count against the checked count: 12 terminals listed with 3
                ' checked gives "Terminale disponibile/vizibile 12/3". Only the terminals
                ' currently listed are counted, so a group or text filter lowers both numbers.
                lblAUVisTerm.Text = "Terminale disponibile/vizibile " & clbAUVisTerm.Items.Count & "/" & clbAUVisTerm.CheckedItems.Count
                ' While btnAUModifyUserVisTerm reads "Salvare" the terminal list is being edited,
                ' and the info button is left in its current state rather than enabled.
                If btnAUModifyUserVisTerm.Text <> "Salvare" Then
                    btnAUModifyUserInfo.Enabled = True
                End If
                btnAUModifyUserVisTerm.Enabled = True
                btnAUDelUser.Enabled = True
                txtAUFiltruT.Enabled = True
                cmbAUShowGroup.Enabled = True
                ' Remembers the selected name. The add and modify actions overwrite it with the
                ' name they just sent, and delete sets it to Nothing.
                LastSelUserAdmin = lstAUUsers.SelectedItem.ToString
            Else
                ' With no selection every check is cleared, the per-user buttons are disabled and
                ' the filter box is emptied and locked.
                For i As Integer = 0 To clbAUVisTerm.Items.Count - 1
                    clbAUVisTerm.SetItemChecked(i, False)
                Next
                btnAUModifyUserInfo.Enabled = False
                btnAUModifyUserVisTerm.Enabled = False
                btnAUDelUser.Enabled = False
                lblAULevelGrup.Text = String.Empty
                cmbAUShowGroup.Enabled = False
                txtAUFiltruT.Text = String.Empty
                txtAUFiltruT.Enabled = False
                lblAUVisTerm.Text = "Terminale disponibile/vizibile"
            End If
        Catch ex As Exception
            SendError("lstAUUsers_SelectedIndexChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds clbAUVisTerm with the terminals of the chosen group, or with all terminals when
    ''' "&lt;Toate&gt;" is chosen.
    ''' </summary>
    Public Sub cmbAUShowGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAUShowGroup.SelectedIndexChanged
        Try
            ' SaveIdUserTemp runs before Items.Clear, while the edited check marks still exist.
            ' The same guard opens chkAUDoarVizibile_CheckedChanged and tmrBucketT_Tick.
            If btnAUModifyUserVisTerm.Text = "Salvare" Then
                SaveIdUserTemp()
            End If
            ' Clearing the text filter keeps the list driven by the group choice alone.
            txtAUFiltruT.Text = String.Empty
            clbAUVisTerm.BeginUpdate()
            clbAUVisTerm.Items.Clear()
            For Each it As TerminalInfoCL In MyTerminalsList
                If it.Group = cmbAUShowGroup.SelectedItem Or cmbAUShowGroup.SelectedItem = "<Toate>" Then
                    clbAUVisTerm.Items.Add(it.Name)
                End If
            Next
            clbAUVisTerm.EndUpdate()
            ' The rebuilt list has no check marks, so the selection handler is rerun to check the
            ' selected user's visible terminals again. That handler reads only control state, so
            ' Nothing arguments are enough.
            lstAUUsers_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("cmbAUShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Switches clbAUVisTerm between the group-filtered list and a list of only the terminals the
    ''' selected user already has, found by calling temp.Contains on each terminal Id.
    ''' </summary>
    Private Sub chkAUDoarVizibile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAUDoarVizibile.CheckedChanged
        Try
            ' The user is read before the list is rebuilt. With no selection this is an empty
            ' UserAd from AdminGetUserInfo.
            Dim temp As UserAd = AdminGetUserInfo(lstAUUsers.SelectedItem)
            If btnAUModifyUserVisTerm.Text = "Salvare" Then
                SaveIdUserTemp()
            End If
            clbAUVisTerm.BeginUpdate()
            clbAUVisTerm.Items.Clear()
            Dim it As TerminalInfoCL
            If Not chkAUDoarVizibile.Checked Then
                cmbAUShowGroup.Enabled = True
                For Each it In MyTerminalsList
                    If it.Group = cmbAUShowGroup.SelectedItem Or cmbAUShowGroup.SelectedItem = "<Toate>" Then
                        clbAUVisTerm.Items.Add(it.Name)
                    End If
                Next
                clbAUVisTerm.Enabled = True
            Else
                ' This branch ignores the group combo and leaves its Enabled state unchanged.
                For Each it In MyTerminalsList
                    If temp.Contains(it.Id) Then
                        clbAUVisTerm.Items.Add(it.Name)
                    End If
                Next
            End If
            clbAUVisTerm.EndUpdate()
            lstAUUsers_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("chkAUDoarVizibile_CheckedChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Selecting the whole filter on focus lets the next keystrokes replace it instead of appending
    ''' to it.
    ''' </summary>
    Private Sub txtFiltruT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAUFiltruT.GotFocus
        txtAUFiltruT.SelectAll()
    End Sub
    ''' <summary>
    ''' Applies the text in txtAUFiltruT to the terminal list. The timer switches itself off first,
    ''' so each time it is enabled it causes one rebuild.
    ''' </summary>
    Private Sub tmrBucketT_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrBucketT.Tick
        Try
            tmrBucketT.Enabled = False
            If btnAUModifyUserVisTerm.Text = "Salvare" Then
                SaveIdUserTemp()
            End If
            Dim tempname As String, helper As String = Nothing
            ' An empty filter restores the plain group list and re-enables the group combo.
            If String.IsNullOrEmpty(txtAUFiltruT.Text) Then
                clbAUVisTerm.BeginUpdate()
                clbAUVisTerm.Items.Clear()
                cmbAUShowGroup.Enabled = True
                Dim it As TerminalInfoCL
                For Each it In MyTerminalsList
                    If it.Group = cmbAUShowGroup.SelectedItem Or cmbAUShowGroup.SelectedItem = "<Toate>" Then
                        clbAUVisTerm.Items.Add(it.Name)
                    End If
                Next
                clbAUVisTerm.EndUpdate()
                clbAUVisTerm.Enabled = True
            Else
                ' Matching is a case-insensitive substring test with hyphens removed from both
                ' sides: the filter "ab-1" becomes "ab1" and matches "AB-12", which becomes
                ' "ab12". The group combo is disabled while a filter is active, but its current
                ' selection still limits the matches.
                tempname = LCase(txtAUFiltruT.Text).Replace("-", "")
                cmbAUShowGroup.Enabled = False
                clbAUVisTerm.BeginUpdate()
                clbAUVisTerm.Items.Clear()
                For Each it As TerminalInfoCL In MyTerminalsList
                    helper = it.Name.ToLower
                    helper = helper.Replace("-", "")
                    If it.Group = cmbAUShowGroup.SelectedItem OrElse cmbAUShowGroup.SelectedItem = "<Toate>" Then
                        If helper.Contains(tempname) Then
                            clbAUVisTerm.Items.Add(it.Name)
                        End If
                    End If
                Next
                clbAUVisTerm.EndUpdate()
            End If
            ' Reapplies the selected user's checks to the filtered items.
            lstAUUsers_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("tmrBucketT_Tick", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scans MyUsersList for the entry whose UserName equals the item currently selected in
    ''' lstAUUsers. When the list is Nothing, nothing matches or the scan throws, a fresh UserAd is
    ''' returned, so callers always get an object and read its default fields.
    ''' </summary>
    Private Function AdminGetUserInfo(ByVal Name As String) As UserAd
        Dim temp = New UserAd
        Try
            If MyUsersList Is Nothing Then Return temp
            For Each u As UserAd In MyUsersList
                If u.UserName = lstAUUsers.SelectedItem Then
                    temp = u
                    Exit For
                End If
            Next
        Catch ex As Exception
            SendError("AdminGetUserInfo", ex)
        End Try
        Return temp
    End Function


#Region "ACTIONS"
    ''' <summary>
    ''' Sends the new password as "CMP|password`~" and updates Pass at once without waiting for a
    ''' reply, so ShowLoginBox and a later Login use the new value.
    ''' </summary>
    Private Sub btnAUChgMyPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUChgMyPass.Click
        Try
            Dim MsgBoxPort As New frmChangePass
            If MsgBoxPort.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                SendMessage("CMP|" & MsgBoxPort.txtNewPassword.Text & "`~")
                Pass = MsgBoxPort.txtNewPassword.Text
            End If
            ' The dialog is disposed whichever button closed it.
            MsgBoxPort.Dispose()
        Catch ex As Exception
            SendError("btnAUChgMyPass_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a new own user name until it passes the local checks, then sends "CMU|name`~". The
    ''' server's answer arrives as "MUC" and is handled by MyUsernameChangeReply.
    ''' </summary>
    Private Sub btnAUChgMyUserName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUChgMyUserName.Click
        Try
            Dim init As String = String.Empty
            Dim textin As String = String.Empty
            Dim MsgBoxPort As frmInputBox
            Dim ok As Boolean
            Do
                ok = True
                ' Each retry reopens the box prefilled with the last rejected text. Cancel leaves
                ' the handler without sending anything.
                MsgBoxPort = New frmInputBox("Introduceti noul nume (3-15 caractere).", "Nume Nou Utilizator", textin)
                If MsgBoxPort.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    textin = MsgBoxPort.txtInputText.Text
                    MsgBoxPort.Dispose()
                Else
                    MsgBoxPort.Dispose()
                    Exit Sub
                End If
                If String.IsNullOrEmpty(textin) Then
                    init = "Numele este invalid."
                    ok = False
                Else
                    ' Accepted length is 3 to 15 characters inclusive, so both "ab" and a
                    ' 16-character name are rejected.
                    If textin.Length < 3 Then
                        init = "Numele este prea scurt."
                        ok = False
                    Else
                        If textin.Length > 15 Then
                            init = "Numele este prea lung."
                            ok = False
                        Else
                            ' The characters named in the error text include the protocol's
                            ' framing characters. Fields are split on "|" and messages end with
                            ' "`~", so a name containing them would break the message it is sent
                            ' in.
                            If ForbidChar(textin) Then
                                init = "Numele contine caracter interzis (`,~,',|)."
                                ok = False
                            End If
                        End If
                    End If
                End If
                If ok = False Then
                    MessageBox.Show(init, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Loop Until ok
            SendMessage("CMU|" & textin & "`~")
        Catch ex As Exception
            SendError("btnAUChgMyUserName_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the "MUC" reply. Field 1 is "0" when the name is taken; any other value is the
    ''' accepted name. For example, "MUC|ion" sets User to "ion" and, for an admin, the status to
    ''' "Conectat ca ion/Admin".
    ''' </summary>
    Private Sub MyUsernameChangeReply(ByVal message As String)
        Try
            Dim param() As String = message.Split("|")
            If param(1) = "0" Then
                MessageBox.Show("Numele deja exista." & vbCrLf & _
                                "Va rog alegeti altul.", "Numele exista", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                User = param(1)
                Dim AdminServer As String = String.Empty
                If IsAdmin Then AdminServer = "/Admin"
                ' SuperAdmin is tested after Admin, so it wins when both flags are set.
                If IsSuperAdmin Then AdminServer = "/SuperAdmin"
                tsslblconnected.Text = "Conectat ca " & User & AdminServer
            End If
        Catch ex As Exception
            SendError("MyUsernameChangeReply", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens frmAddUser for a new account and sends "ANU" with name, password, level, group, report
    ''' mask, lock flag and minimum date, in that order, separated by "|".
    ''' </summary>
    Private Sub btnAUAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUAddUser.Click
        Try
            Dim MsgBoxPort As New frmAddUser
            ' Only a SuperAdmin sees the group choice and the SuperAdmin level. The group list
            ' starts with MyGroup, followed by each distinct group found in MyUsersList.
            If IsSuperAdmin Then
                MsgBoxPort.cmbUserGrup.BeginUpdate()
                MsgBoxPort.cmbUserGrup.Items.Add(MyGroup)
                If MyUsersList IsNot Nothing Then
                    For Each usr As UserAd In MyUsersList
                        If MsgBoxPort.cmbUserGrup.Items.Contains(usr.Grup) = False Then MsgBoxPort.cmbUserGrup.Items.Add(usr.Grup)
                    Next
                End If
                MsgBoxPort.cmbUserGrup.EndUpdate()
                MsgBoxPort.cmbUserGrup.SelectedItem = MyGroup
                MsgBoxPort.cmbUserGrup.Visible = True
                MsgBoxPort.lblGrup.Visible = True
                MsgBoxPort.rbtSuperAdmin.Visible = True
                MsgBoxPort.chkLock.Checked = False
                ' The minimum date is limited to 1 January 2012 through now and starts at the
                ' lower bound.
                MsgBoxPort.dtpDateMin.Value = New Date(2012, 1, 1)
                MsgBoxPort.dtpDateMin.MinDate = New Date(2012, 1, 1)
                MsgBoxPort.dtpDateMin.MaxDate = Now
            End If
            ' "Traseu" comes first and checked, followed by each report type from cmbRReportType.
            ' Every type starts checked except the seven named below, which start unchecked.
            MsgBoxPort.clbRapoarteDisp.BeginUpdate()
            MsgBoxPort.clbRapoarteDisp.Items.Add("Traseu", True)
            For Each rt As Object In cmbRReportType.Items
                Dim initstate As Boolean = True
                If rt.ToString = "RaportDrumuri" Or _
                rt.ToString = "RaportLucrari" Or _
                rt.ToString = "RaportAlarme" Or _
                rt.ToString = "RaportLEA" Or _
                rt.ToString = "CentralizatorDN" Or _
                rt.ToString = "RaportFunctionareDN" Or _
                rt.ToString = "CondicaPrezenta" Then initstate = False
                MsgBoxPort.clbRapoarteDisp.Items.Add(rt.ToString, initstate)
            Next
            MsgBoxPort.clbRapoarteDisp.EndUpdate()
            If MsgBoxPort.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Level defaults to 0 unless a radio button raises it to 1 or 2. The group
                ' defaults to MyGroup and is replaced only for a SuperAdmin with non-empty group
                ' text.
                Dim admvalue As Byte = 0
                Dim Grup As String = MyGroup
                If MsgBoxPort.rbtAdmin.Checked Then admvalue = 1
                If MsgBoxPort.rbtSuperAdmin.Checked Then admvalue = 2
                Dim lockvalue As Byte = IIf(MsgBoxPort.chkLock.Checked, 1, 0)
                If IsSuperAdmin And Not String.IsNullOrEmpty(MsgBoxPort.cmbUserGrup.Text) Then
                    Grup = MsgBoxPort.cmbUserGrup.Text
                End If
                SendMessage("ANU|" & MsgBoxPort.txtUsername.Text & "|" & MsgBoxPort.mtxPassword.Text & "|" & admvalue & "|" & Grup & "|" & MsgBoxPort.Reports & "|" & lockvalue & "|" & MsgBoxPort.dtpDateMin.Value.ToString("yyyy-MM-dd") & "`~")
                ' GetUsersList runs on a new thread, so the handler returns without waiting for
                ' the reload. LastSelUserAdmin then points at the new name.
                Dim MyThread As New Thread(AddressOf GetUsersList)
                MyThread.Start()
                LastSelUserAdmin = MsgBoxPort.txtUsername.Text
            End If
            MsgBoxPort.Dispose()
        Catch ex As Exception
            SendError("btnAUAddUser_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The same button either deletes the selected user or, when its text is not "Sterge", resets
    ''' the admin UI through ReinitUserAdminUI.
    ''' </summary>
    Private Sub btnAUDelUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUDelUser.Click
        Try
            ' The selected user's position in MyUsersList supplies the IdUser sent with "DUS".
            Dim iduser As Integer = Array.IndexOf(MyUsersList, AdminGetUserInfo(lstAUUsers.SelectedItem))
            If btnAUDelUser.Text = "Sterge" Then
                ' The confirmation defaults to No, so pressing Enter does not delete.
                If MessageBox.Show("Doriti sa stergeti utilizatorul '" & lstAUUsers.SelectedItem & "' ?", "Stergere Utilizator", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
                SendMessage("DUS|" & MyUsersList(iduser).IdUser & "`~")
                Dim MyThread As New Thread(AddressOf GetUsersList)
                MyThread.Start()
                LastSelUserAdmin = Nothing
                ' When the deleted user was the only one listed, the local list is dropped and the
                ' selection handler runs, so the details panel is cleared at once.
                If lstAUUsers.Items.Count = 1 Then
                    MyUsersList = Nothing
                    lstAUUsers_SelectedIndexChanged(Nothing, Nothing)
                End If
            Else
                ReinitUserAdminUI()
            End If
        Catch ex As Exception
            SendError("btnAUDelUser_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Edits the selected user in frmAddUser and sends "MUI" with IdUser followed by the same field
    ''' order as "ANU". Both modify buttons stay disabled while the dialog is open and are
    ''' re-enabled in Finally whatever the outcome.
    ''' </summary>
    Private Sub btnAUModifyUserInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUModifyUserInfo.Click
        Try
            btnAUModifyUserInfo.Enabled = False
            btnAUModifyUserVisTerm.Enabled = False
            Dim temp As UserAd = AdminGetUserInfo(lstAUUsers.SelectedItem)
            Dim MsgBoxPort As New frmAddUser
            MsgBoxPort.UserId = temp.IdUser
            ' Fields are prefilled from the stored user only for an admin. Only a SuperAdmin gets
            ' the SuperAdmin level enabled.
            If IsAdmin Then
                MsgBoxPort.cmbUserGrup.BeginUpdate()
                MsgBoxPort.cmbUserGrup.Items.Add(MyGroup)
                If MyUsersList IsNot Nothing Then
                    For Each usr As UserAd In MyUsersList
                        If MsgBoxPort.cmbUserGrup.Items.Contains(usr.Grup) = False Then MsgBoxPort.cmbUserGrup.Items.Add(usr.Grup)
                    Next
                End If
                MsgBoxPort.cmbUserGrup.EndUpdate()
                MsgBoxPort.cmbUserGrup.SelectedItem = temp.Grup
                MsgBoxPort.cmbUserGrup.Visible = True
                MsgBoxPort.lblGrup.Visible = True

                MsgBoxPort.txtUsername.Text = temp.UserName
                MsgBoxPort.mtxPassword.Text = temp.Pass
                MsgBoxPort.mtxRePassword.Text = temp.Pass
                MsgBoxPort.chkLock.Checked = temp.UserLock
                MsgBoxPort.dtpDateMin.Value = temp.DataMin
                MsgBoxPort.dtpDateMin.MinDate = New Date(2012, 1, 1)
                MsgBoxPort.dtpDateMin.MaxDate = Now
                If temp.AdminLevel = 1 Then
                    MsgBoxPort.rbtAdmin.Checked = True
                End If
                If temp.AdminLevel = 2 Then
                    MsgBoxPort.rbtSuperAdmin.Checked = True
                End If
                If IsSuperAdmin Then MsgBoxPort.rbtSuperAdmin.Enabled = True
            End If
            MsgBoxPort.clbRapoarteDisp.BeginUpdate()
            ' temp.Reports is a bit mask: bit 0 is "Traseu" and bit i is the ReportType whose
            ' value is i. For example, Reports = 5 (binary 101) checks "Traseu" and ReportType 2
            ' and leaves ReportType 1 unchecked.
            For i As Integer = 0 To [Enum].GetValues(GetType(ReportType)).Length
                Dim bol As Boolean = CBool((temp.Reports >> i) And 1)
                If i = 0 Then
                    ' "Traseu" is listed only while pnlRoute is enabled.
                    If pnlRoute.Enabled Then MsgBoxPort.clbRapoarteDisp.Items.Add("Traseu", bol)
                Else
                    ' A report type is listed only if cmbRReportType holds an item with its enum
                    ' name.
                    For Each tempRepx As Object In cmbRReportType.Items
                        If tempRepx.ToString = [Enum].GetName(GetType(ReportType), i).ToString Then
                            MsgBoxPort.clbRapoarteDisp.Items.Add([Enum].GetName(GetType(ReportType), i), bol)
                            Exit For
                        End If
                    Next
                End If
            Next
            MsgBoxPort.clbRapoarteDisp.EndUpdate()
            MsgBoxPort.clbRapoarteDisp.Focus()
            MsgBoxPort.btnOk.Enabled = True
            If MsgBoxPort.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim admvalue As Byte = 0
                Dim Grup As String = MyGroup
                If MsgBoxPort.rbtAdmin.Checked Then admvalue = 1
                If MsgBoxPort.rbtSuperAdmin.Checked Then admvalue = 2
                Dim lockvalue As Byte = IIf(MsgBoxPort.chkLock.Checked, 1, 0)
                If IsSuperAdmin And Not String.IsNullOrEmpty(MsgBoxPort.cmbUserGrup.Text) Then
                    Grup = MsgBoxPort.cmbUserGrup.Text
                End If
                SendMessage("MUI|" & temp.IdUser & "|" & MsgBoxPort.txtUsername.Text & "|" & MsgBoxPort.mtxPassword.Text & "|" & admvalue & "|" & Grup & "|" & MsgBoxPort.Reports & "|" & lockvalue & "|" & MsgBoxPort.dtpDateMin.Value.ToString("yyyy-MM-dd") & "`~")
                LastSelUserAdmin = MsgBoxPort.txtUsername.Text
                ' When the user list is filtered to a specific group and the edited user's group
                ' equals it, LastSelGrupAdmin records that group.
                If cmbAUShowUsersGroup.SelectedItem <> "<Toate>" AndAlso Grup = cmbAUShowUsersGroup.SelectedItem Then LastSelGrupAdmin = Grup
                Dim MyThread As New Thread(AddressOf GetUsersList)
                MyThread.Start()
            End If
            MsgBoxPort.Dispose()
        Catch ex As Exception
            SendError("btnAUModifyUserInfo_Click", ex)
        Finally
            btnAUModifyUserInfo.Enabled = True
            btnAUModifyUserVisTerm.Enabled = True
        End Try
    End Sub
#End Region

End Class
