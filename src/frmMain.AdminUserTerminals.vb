' Handles the admin tab's editing of which terminals each user can see, the editing of POI names
' and categories, and the parsing of server lines that carry IO elements and normalization limits.
' Terminal editing toggles on the edit button's caption. The first click locks the other controls
' and snapshots the user's VisibleTerms into OrigUserVisTerm. The second click copies the check
' boxes into the user record, sends an MVT message and asks for a fresh user list with GMU, while
' ReinitUserAdminUI rolls back to the snapshot instead. Each Process* routine adds one record per
' message to a shared array and empties it first when its batch flag is set.
Imports System.Threading
Imports System.Globalization
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports iTextSharp.text.pdf
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caption is the only state flag here: "Modifica Terminale" starts an edit and "Salvare"
    ''' saves it, so the captions set below must match these literals exactly.
    ''' </summary>
    Private Sub btnAUModifyUserVisTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUModifyUserVisTerm.Click
        Try
            ' Array.IndexOf returns -1 when the record is not in MyUsersList; indexing with -1
            ' then throws, and the Catch sends the exception to SendError.
            Dim ilist As Integer = Array.IndexOf(MyUsersList, AdminGetUserInfo(lstAUUsers.SelectedItem))
            If btnAUModifyUserVisTerm.Text = "Modifica Terminale" Then 'Incepe modificarea terminale
                ' SelectionMode.One lets items be clicked while editing, and the save branch and
                ' ReinitUserAdminUI set it back to None.
                clbAUVisTerm.SelectionMode = SelectionMode.One
                btnAUDelUser.Text = "Anulare"
                btnAUModifyUserVisTerm.Text = "Salvare"
                cmbAUShowUsersGroup.Enabled = False
                txtAUFiltruU.Enabled = False
                btnAUModifyUserInfo.Enabled = False
                btnAUAddUser.Enabled = False
                lstAUUsers.Enabled = False

                ' The copy is a separate array, so AddVisTerm/RemoveVisTerm changes during the
                ' edit do not touch the snapshot that ReinitUserAdminUI restores from; a user with
                ' no terminals leaves OrigUserVisTerm as it is.
                If Not MyUsersList(ilist).VisibleTerms Is Nothing Then
                    ReDim OrigUserVisTerm(MyUsersList(ilist).VisibleTerms.Length - 1)
                    Array.Copy(MyUsersList(ilist).VisibleTerms, OrigUserVisTerm, OrigUserVisTerm.Length)
                End If
            Else ' Se termina modificarea terminale
                ' Must run before the message is built, because it is what writes the check states
                ' into VisibleTerms.
                SaveIdUserTemp() '  Salvare temporara a terminalelor selectate la modificarea terminale
                ' Records the group shown in the user filter, except when the "<Toate>" entry is
                ' selected.
                If cmbAUShowUsersGroup.SelectedItem <> "<Toate>" Then LastSelGrupAdmin = cmbAUShowUsersGroup.SelectedItem.ToString 'Introdus ca msura de siguranta
                clbAUVisTerm.SelectionMode = SelectionMode.None
                btnAUDelUser.Text = "Sterge"
                btnAUModifyUserVisTerm.Text = "Modifica Terminale"
                cmbAUShowUsersGroup.Enabled = True
                txtAUFiltruU.Enabled = True
                btnAUAddUser.Enabled = True
                btnAUModifyUserInfo.Enabled = True
                btnAUModifyUserVisTerm.Enabled = True
                'MVT|IdUser|Id_Term;Id_Term;....|`~  Move vizibile terminale
                Dim msg As String = "MVT|" & AdminGetUserInfo(lstAUUsers.SelectedItem).IdUser & "|"
                ' For user 7 with terminals 3 and 12 the loop builds "MVT|7|3;12;", and the trim
                ' plus terminator give "MVT|7|3;12`~"; with no terminals the result is "MVT|7|`~".
                If Not MyUsersList(ilist).VisibleTerms Is Nothing Then
                    For Each Item In MyUsersList(ilist).VisibleTerms
                        msg = msg & Item.ToString & ";"
                    Next
                End If
                msg = msg.TrimEnd(New Char() {";"})
                msg = msg & "`~"
                SendMessage(msg)

                ' The GMU request runs through SendMessage on a new thread instead of the UI
                ' thread, and the list is re-enabled without waiting for the reply.
                Dim t1 As New System.Threading.Thread(AddressOf GetUsersList)
                t1.Start()
                lstAUUsers.Enabled = True
                ' Dropping the snapshot after saving means a later rollback finds no snapshot and
                ' clears VisibleTerms instead of restoring stale data.
                OrigUserVisTerm = Nothing
            End If
        Catch ex As Exception
            SendError("btnAUModifyUserVisTerm_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Visits every row of the checklist and maps its item to a terminal Id through
    ''' MyTerminalsList: checked rows are added and unchecked rows removed. Terminals not listed in
    ''' the checklist, for example hidden by a filter, keep their current state.
    ''' </summary>
    Private Sub SaveIdUserTemp()
        Dim ilist As Integer = Array.IndexOf(MyUsersList, AdminGetUserInfo(lstAUUsers.SelectedItem))
        For Ix As Integer = 0 To clbAUVisTerm.Items.Count - 1
            Dim x1 As UInteger = MyTerminalsList.Item(clbAUVisTerm.Items(Ix)).Id

            If clbAUVisTerm.GetItemChecked(Ix) Then
                MyUsersList(ilist).AddVisTerm(x1)
            Else
                MyUsersList(ilist).RemoveVisTerm(x1)
            End If
        Next Ix
    End Sub

    Private Sub ContextMenuAdminUser_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuAdminUser.Opening
        Try
            ' Select-all and deselect-all work only during an edit (caption "Salvare") and with at
            ' least one listed terminal. Group selection shows only when cmbAUShowGroup is past
            ' index 0.
            If clbAUVisTerm.Items.Count >= 1 And btnAUModifyUserVisTerm.Text = "Salvare" Then
                tsmiSelectAllTerm.Enabled = True
                tsmiDeselectAllTerm.Enabled = True
                If cmbAUShowGroup.SelectedIndex > 0 Then
                    tsmiSelectareGrup.Visible = True
                Else
                    tsmiSelectareGrup.Visible = False
                End If
            Else
                tsmiSelectAllTerm.Enabled = False
                tsmiDeselectAllTerm.Enabled = False
                tsmiSelectareGrup.Visible = False
            End If
        Catch ex As Exception
            SendError("ContextMenuAdminUser_Opening", ex)
        End Try
    End Sub

    Private Sub tsmiSelectAllTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSelectAllTerm.Click
        Try
            For Ix As Integer = 0 To clbAUVisTerm.Items.Count - 1
                clbAUVisTerm.SetItemChecked(Ix, True)
            Next Ix
            ' The label shows listed/checked counts, so 10 listed terminals all checked read
            ' "10/10".
            lblAUVisTerm.Text = "Terminale disponibile/vizibile " & clbAUVisTerm.Items.Count & "/" & clbAUVisTerm.CheckedItems.Count
        Catch ex As Exception
            SendError("tsmiSelectAllTerm_Click", ex)
        End Try
    End Sub

    Private Sub tsmiDeselectAllTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDeselectAllTerm.Click
        Try
            For Ix As Integer = 0 To clbAUVisTerm.Items.Count - 1
                clbAUVisTerm.SetItemChecked(Ix, False)
            Next Ix
            lblAUVisTerm.Text = "Terminale disponibile/vizibile " & clbAUVisTerm.Items.Count & "/" & clbAUVisTerm.CheckedItems.Count
        Catch ex As Exception
            SendError("tsmiDeselectAllTerm_Click", ex)
        End Try
    End Sub

    Private Sub tsmiSelectareGrup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSelectareGrup.Click
        Try
            Dim ilist As Integer = Array.IndexOf(MyUsersList, AdminGetUserInfo(lstAUUsers.SelectedItem))
            ' Emptying the user's terminals before checking every row means that, once
            ' SaveIdUserTemp runs on save, the user sees exactly the terminals now listed and none
            ' of the earlier ones.
            MyUsersList(ilist).RemoveAll()
            For Ix As Integer = 0 To clbAUVisTerm.Items.Count - 1
                clbAUVisTerm.SetItemChecked(Ix, True)
            Next Ix
            lblAUVisTerm.Text = "Terminale disponibile/vizibile " & clbAUVisTerm.Items.Count & "/" & clbAUVisTerm.CheckedItems.Count
        Catch ex As Exception
            SendError("tsmiSelectareGrup_Click", ex)
        End Try
    End Sub

    Private Sub GetUsersList()
        SendMessage("GMU`~")
    End Sub

    ''' <summary>
    ''' The id is the second pipe-separated field, so "X|15" yields 15 and is passed to every open
    ''' frmAddUser; a missing or non-numeric field throws and goes to SendError.
    ''' </summary>
    Private Sub UserExist(ByVal Message As String)
        Try
            Dim IdUser As Integer = CUInt(Message.Split("|")(1))
            For Each aForm As Form In Application.OpenForms
                If TypeOf aForm Is frmAddUser Then
                    DirectCast(aForm, frmAddUser).UserExist(IdUser)
                End If
            Next
        Catch ex As Exception
            SendError("btnModifyUserAdmin_Click", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels a terminal edit: puts back the snapshot taken when the edit began, or sets
    ''' VisibleTerms to Nothing when there is none, then restores the captions and the enabled state
    ''' of the controls.
    ''' </summary>
    Private Sub ReinitUserAdminUI()
        Try
            Dim ilist As Integer = Array.IndexOf(MyUsersList, AdminGetUserInfo(lstAUUsers.SelectedItem))
            If OrigUserVisTerm Is Nothing Then
                MyUsersList(ilist).VisibleTerms = Nothing
            Else
                ReDim MyUsersList(ilist).VisibleTerms(OrigUserVisTerm.Length - 1)
                Array.Copy(OrigUserVisTerm, MyUsersList(ilist).VisibleTerms, OrigUserVisTerm.Length - 1)
                MyUsersList(ilist).VisibleTerms = OrigUserVisTerm
                OrigUserVisTerm = Nothing
            End If

            clbAUVisTerm.SelectionMode = SelectionMode.None
            btnAUDelUser.Text = "Sterge"
            btnAUModifyUserInfo.Text = "Modifica Info"
            btnAUModifyUserVisTerm.Text = "Modifica Terminale"
            cmbAUShowUsersGroup.Enabled = True
            txtAUFiltruU.Enabled = True
            btnAUAddUser.Enabled = True
            lstAUUsers.Enabled = True
            ' Clearing the terminal filter raises its TextChanged event, which starts tmrBucketT.
            txtAUFiltruT.Text = String.Empty
            lstAUUsers_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("ReinitUserAdminUI", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filtering is deferred to tmrBucketU's Tick. The group combo stays disabled while a filter is
    ''' being typed, because the two filters would rebuild the same list.
    ''' </summary>
    Private Sub txtAUFiltruU_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAUFiltruU.TextChanged
        tmrBucketU.Enabled = True
        cmbAUShowUsersGroup.Enabled = False
    End Sub

    Private Sub txtFiltruU_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAUFiltruU.GotFocus
        txtAUFiltruU.SelectAll()
    End Sub

    ''' <summary>
    ''' Turning the timer off first makes each start produce a single rebuild. The match is a
    ''' case-insensitive substring test through ToLower, so "ion" matches "Ionescu". An empty filter
    ''' hands the list back to the group filter.
    ''' </summary>
    Private Sub tmrBucketU_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrBucketU.Tick
        Try
            tmrBucketU.Enabled = False
            If Not String.IsNullOrEmpty(txtAUFiltruU.Text) Then
                lstAUUsers.BeginUpdate()
                lstAUUsers.Items.Clear()
                For Each User As UserAd In MyUsersList
                    If User.UserName.ToLower.Contains(txtAUFiltruU.Text.ToLower) Then
                        lstAUUsers.Items.Add(User.UserName)
                    End If
                Next
                lstAUUsers.EndUpdate()
            Else
                cmbAUShowUsersGroup.Enabled = True
                cmbAUShowUsersGroup_SelectedIndexChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            SendError("tmrBucketT_Tick", ex)
        End Try
    End Sub

    Private Sub txtAUFiltruT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAUFiltruT.TextChanged
        tmrBucketT.Enabled = True
    End Sub

    Private Sub clbAUVisTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbAUVisTerm.SelectedIndexChanged
        lblAUVisTerm.Text = "Terminale disponibile/vizibile " & clbAUVisTerm.Items.Count & "/" & clbAUVisTerm.CheckedItems.Count
    End Sub

    ''' <summary>
    ''' Expects fields separated by "|": 1 terminal type name (parsed into TerminalsType ignoring
    ''' case), 2 id, 3 name, 4 values for AddComValues, 5 models. CommIOElemFlag marks the first
    ''' line of a new batch, so the old array is discarded there.
    ''' </summary>
    Private Sub ProcessCommonIOElem(ByVal message As String)
        Dim Ix As UInteger
        Try
            If CommIOElemFlag Then
                CommonIOArray = Nothing
                CommIOElemFlag = False
            End If
            ' Ix stays 0 when the array is Nothing, so ReDim Preserve makes one slot; with 3
            ' records Length is 3 and the array grows to 4, with the new record at index 3.
            If CommonIOArray IsNot Nothing Then Ix = CommonIOArray.Length
            Dim pieces As String() = Split(message, "|")
            ReDim Preserve CommonIOArray(Ix)
            CommonIOArray(Ix).Tip = DirectCast([Enum].Parse(GetType(TerminalsType), pieces(1), True), TerminalsType)
            CommonIOArray(Ix).Id = pieces(2)
            CommonIOArray(Ix).Name = pieces(3)
            CommonIOArray(Ix).AddComValues(pieces(4))
            CommonIOArray(Ix).ForModels = pieces(5)
        Catch ex As Exception
            SendError("ProcessCommonIOElem", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same append pattern as ProcessCommonIOElem, but keyed by terminal id in field 1, with values
    ''' in 4, function text in 5 and alarm text in 6; the batch reset sits outside the Try.
    ''' </summary>
    Private Sub ProcessCustomIOElem(ByVal message As String)
        If CustIOElemFlag Then
            CustomIOArray = Nothing
            CustIOElemFlag = False
        End If
        Dim pieces As String()
        Dim Ix As UInteger
        Try
            pieces = Split(message, "|")
            If CustomIOArray IsNot Nothing Then Ix = CustomIOArray.Length
            ReDim Preserve CustomIOArray(Ix)
            CustomIOArray(Ix).IdTerm = pieces(1)
            CustomIOArray(Ix).Id = pieces(2)
            CustomIOArray(Ix).Name = pieces(3)
            CustomIOArray(Ix).AddCustValues(pieces(4))
            CustomIOArray(Ix).FunctionText = pieces(5)
            CustomIOArray(Ix).AlarmText = pieces(6)
        Catch ex As Exception
            SendError("ProcessCustomIOElem", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fields are type name, id, minimum, maximum and models, appended to NormDataComArray;
    ''' NormalizeComDataSendFlag starts a new batch.
    ''' </summary>
    Private Sub ProcessCommonNormData(ByVal message As String)
        Dim Ix As UInteger
        Try
            If NormalizeComDataSendFlag Then
                NormDataComArray = Nothing
                NormalizeComDataSendFlag = False
            End If
            If NormDataComArray IsNot Nothing Then Ix = NormDataComArray.Length
            Dim pieces As String() = Split(message, "|")
            ReDim Preserve NormDataComArray(Ix)
            NormDataComArray(Ix).Tip = DirectCast([Enum].Parse(GetType(TerminalsType), pieces(1), True), TerminalsType)
            NormDataComArray(Ix).Id = pieces(2)
            NormDataComArray(Ix).MinValue = pieces(3)
            NormDataComArray(Ix).MaxValue = pieces(4)
            NormDataComArray(Ix).ForModels = pieces(5)
        Catch ex As Exception
            SendError("ProcessCommonNomrmData", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fields are terminal id, id, minimum and maximum, appended to NormDataCustArray;
    ''' NormalizeCustDataSendFlag starts a new batch.
    ''' </summary>
    Private Sub ProcessCustomNormData(ByVal message As String)
        If NormalizeCustDataSendFlag Then
            NormDataCustArray = Nothing
            NormalizeCustDataSendFlag = False
        End If
        Dim pieces As String()
        Dim Ix As UInteger
        Try
            pieces = Split(message, "|")
            If NormDataCustArray IsNot Nothing Then Ix = NormDataCustArray.Length
            ReDim Preserve NormDataCustArray(Ix)
            NormDataCustArray(Ix).IdTerm = pieces(1)
            NormDataCustArray(Ix).Id = pieces(2)
            NormDataCustArray(Ix).MinValue = pieces(3)
            NormDataCustArray(Ix).MaxValue = pieces(4)
        Catch ex As Exception
            SendError("ProcessCustomNormData", ex)
        End Try

    End Sub

    Private Sub lstAPPOIs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAPPOIs.SelectedIndexChanged
        Try
            ' Both buttons start disabled, so an empty selection or an exception leaves them off.
            btnAPEditPOI.Enabled = False : btnAPDelPOI.Enabled = False
            If lstAPPOIs.SelectedIndex > -1 Then
                Dim i_lck As Boolean
                For Each mk As GMapMarkerCircle In POICircleOverlay.Markers
                    ' Markers and polygons match on exact name. A polygon match
                    ' overrides the lock and position taken from a marker.
                    If mk.Name = lstAPPOIs.SelectedItem Then
                        i_lck = mk.Lock
                        MainMap.Position = mk.Position
                        Exit For
                    End If
                Next
                For Each gpp As GMapPolygonPOI In POIPolyOverlay.Polygons
                    If gpp.Name = lstAPPOIs.SelectedItem Then
                        i_lck = gpp.Lock
                        MainMap.Position = PolyMiddle(gpp.Points)
                        Exit For
                    End If
                Next

                ' Edit and delete need a connection plus either super-admin rights or admin rights
                ' on an unlocked POI; an admin on a locked POI gets False.
                btnAPEditPOI.Enabled = IsConnected AndAlso (IsSuperAdmin OrElse (IsAdmin And Not i_lck))
                btnAPDelPOI.Enabled = IsConnected AndAlso (IsSuperAdmin OrElse (IsAdmin And Not i_lck))
            End If
        Catch ex As Exception
            SendError("lstAPPOIs_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub lstAPPOIs_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAPPOIs.MouseDoubleClick
        If lstAPPOIs.SelectedIndex <> -1 Then
            btnAPEditPOI_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Finds the POI's current category, prompting until the name is valid. It exits on cancel or
    ''' when nothing changed, then updates the matching circle marker (UPC) or polygon (UPN) and
    ''' sends the change.
    ''' </summary>
    Private Sub btnAPEditPOI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPEditPOI.Click
        Try
            Dim ok As Boolean
            Dim ErrHnd As String = String.Empty
            Dim OrgName As String = lstAPPOIs.SelectedItem
            Dim CName As String = lstAPPOIs.SelectedItem
            Dim OrgCat, CCat As String : OrgCat = String.Empty : CCat = String.Empty

            For Each mk As GMapMarkerCircle In POICircleOverlay.Markers
                If mk.Name = lstAPPOIs.SelectedItem AndAlso Not String.IsNullOrEmpty(mk.Category) Then
                    CCat = mk.Category
                    Exit For
                End If
            Next
            ' A polygon with the same name and a category replaces the category found on a marker.
            For Each gp As GMapPolygonPOI In POIPolyOverlay.Polygons
                If gp.Name = lstAPPOIs.SelectedItem AndAlso Not String.IsNullOrEmpty(gp.Category) Then
                    CCat = gp.Category
                    Exit For
                End If
            Next

            OrgCat = CCat

            Do
                ok = True
                Using nameFrm As New frmPOIName()
                    For Each itm In cmbAPCategorii.Items
                        ' The pseudo entries "<Toate>" and "<Nedefinit>" are left out, so only
                        ' real categories can be chosen.
                        If itm.ToString <> "<Toate>" And itm.ToString <> "<Nedefinit>" Then
                            nameFrm.cmbCategory.Items.Add(itm)
                        End If
                    Next
                    ' Each new prompt starts from the original name and category, not the rejected
                    ' input.
                    nameFrm.txtName.Text = OrgName
                    nameFrm.cmbCategory.SelectedItem = OrgCat
                    If nameFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        CName = nameFrm.txtName.Text
                        CCat = nameFrm.cmbCategory.Text
                    Else
                        Exit Sub
                    End If
                End Using

                ' Empty names are rejected before the unchanged check, so blanking the name shows
                ' an error instead of quietly closing.
                If String.IsNullOrEmpty(CName) Then
                    ErrHnd = "Numele este invalid."
                    ok = False
                ElseIf CName = OrgName AndAlso CCat = OrgCat Then
                    Exit Sub
                ElseIf ForbidChar(CName) Then
                    ErrHnd = "Numele contine caracter interzis (`,~,',|)."
                    ok = False
                End If
                If Not ok Then
                    MessageBox.Show(ErrHnd, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Loop While Not ok

            Dim msgSend As String = Nothing
            ' A circle marker sends "UPC|id|name|lng|lat|radius|category`~" with coordinates in
            ' invariant culture to 7 decimals (for example 26.1025384) and returns, so the polygon
            ' search below is skipped.
            For Each mk As GMapMarkerCircle In POICircleOverlay.Markers
                If mk.Name = lstAPPOIs.SelectedItem Then
                    lstAPPOIs.Items.Remove(mk.Name)
                    mk.ToolTipText = CName
                    mk.Name = CName
                    mk.Category = CCat
                    lstAPPOIs.Items.Add(mk.Name)
                    POICategoryRefresh()
                    msgSend = "UPC|" & mk.Id & "|" & mk.Name & "|" & mk.Position.Lng.ToString("F7", CultureInfo.InvariantCulture) & _
                    "|" & mk.Position.Lat.ToString("F7", CultureInfo.InvariantCulture) & "|" & mk.Radius & "|" & mk.Category & "`~"
                    SendMessage(msgSend)
                    Exit Sub
                End If
            Next

            ' Only reached when no circle marker had the selected name.
            Dim gp_ As GMapPolygonPOI = Nothing
            For Each gp As GMapPolygonPOI In POIPolyOverlay.Polygons
                If gp.Name = lstAPPOIs.SelectedItem Then
                    gp.Name = CName
                    gp.Category = CCat
                    gp_ = gp
                    Exit For
                End If
            Next

            ' The selected entry is removed and the new name added, so the list shows the new name
            ' even though the entry is not moved in place.
            lstAPPOIs.Items.Remove(lstAPPOIs.SelectedItem)
            lstAPPOIs.Items.Add(CName)
            POICategoryRefresh()

            ' A polygon update sends only id, name and category, "UPN|id|name|category`~", since
            ' its points do not change.
            msgSend = "UPN|" & gp_.Id & "|" & CName & "|" & CCat & "`~"
            SendMessage(msgSend)

        Catch ex As Exception
            SendError("btnAPEditPOI_Click", ex)
        End Try
    End Sub

End Class
