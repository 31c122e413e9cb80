' Runs the main form's quick terminal-administration panel and parses incoming pipe-delimited
' records for terminal models, relocations, fuel norms and users. The admin buttons switch the
' panel between a read-only view and an edit mode. Deleting or saving sends a pipe-separated
' message through SendMessage, then updates MyTerminalsList, the map markers and every list or
' combo that shows terminal names or groups. ReinitTerminalsAdminUI resets the controls and
' refills lstAGTerminals through cmbAGShowGroup_SelectedIndexChanged. Each record parser handles
' one line per call, and a set flag makes the next record discard the previous list so a new batch
' replaces the old one.
Imports System.IO.Ports
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports BSE.Windows.Forms
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports DGVPrinterHelper
Imports FunctionEvaluation.FunctionEvaluation



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Administrare rapida Terminale"
    ''' <summary>
    ''' Outside edit mode the button is hidden; when its caption is "Anulare" a click only leaves
    ''' edit mode. Otherwise deletion needs a selected terminal, the Shift key held during the
    ''' click, and a Yes to a prompt whose default button is No.
    ''' </summary>
    Private Sub btnAGDelTerm_Click(sender As System.Object, e As System.EventArgs) Handles btnAGDelTerm.Click
        Try
            If btnAGDelTerm.Text = "Anulare" Then
                ReinitTerminalsAdminUI()
                Exit Sub
            End If


            ' Or evaluates both sides, so the handler stops when nothing is selected or when Shift
            ' is not held.
            If lstAGTerminals.SelectedItem Is Nothing Or My.Computer.Keyboard.ShiftKeyDown = False Then Exit Sub

            ' The selected display name is used to look up the terminal and get its Id; the later
            ' lookups and the Remove use that Id.
            Dim TmpId As UInteger = MyTerminalsList.Item(lstAGTerminals.SelectedItem).Id

            If MessageBox.Show("Doriti sa stergeti terminalul " & lstAGTerminals.SelectedItem & "?", "Stergere Terminal", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' The delete message goes out before any local change, and the local removal below
            ' runs without waiting for a reply.
            Dim MessageText As String = "DTR|" & TmpId & "|1`~"
            SendMessage(MessageText)

            ' Name and group are read before Remove drops the entry, because they are needed
            ' afterwards to clean the controls.
            Dim TmpName = MyTerminalsList(TmpId).Name
            Dim TmpGroup As String = MyTerminalsList(TmpId).Group
            MyTerminalsList.Remove(TmpId)
            RemoveTerminalMarker(TmpId)

            ' Each control that lists terminal names loses this terminal by name; Items.Remove
            ' takes only the first matching entry.
            cmbTHTerminals.Items.Remove(TmpName)
            cmbTTerminals.Items.Remove(TmpName)
            cmbRTerminals.Items.Remove(TmpName)
            lstAGTerminals.Items.Remove(TmpName)
            clbAUVisTerm.Items.Remove(TmpName)
            lstAETerminals.Items.Remove(TmpName)

            ' This runs after Remove so the deleted terminal no longer counts; the group leaves
            ' the combos only if no remaining terminal still uses it.
            DelGrupFromControls(TmpGroup)

            lstAGTerminals.SelectedIndex = -1
            ReinitTerminalsAdminUI()
        Catch ex As Exception
            SendError("btnAGDelTerm_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The button has two states. The first click enters edit mode and changes the caption to
    ''' "Salvare", and the next click saves. The terminal is resolved from the selected name before
    ''' either branch.
    ''' </summary>
    Private Sub btnAGModifyTerm_Click(sender As System.Object, e As System.EventArgs) Handles btnAGModifyTerm.Click
        Try
            If lstAGTerminals.SelectedItem Is Nothing Then Exit Sub

            Dim MyTerminal As TerminalInfoCL = MyTerminalsList.Item(lstAGTerminals.SelectedItem)

            If btnAGModifyTerm.Text = "Modifica Datele Terminalului" Then
                btnAGModifyTerm.Text = "Salvare"
                btnAGModifyTerm.Width = 72
                btnAGDelTerm.Visible = True
                btnAGAdvSet.Enabled = False

                txtAGTermName.Visible = True
                txtAGTermName.Focus()
                ' Admins pick only an existing group from a fixed list, while super admins get an
                ' editable combo and can type a new group; the super-admin check runs second, so
                ' it wins when both flags are set.
                If IsAdmin Then
                    cmbAGGroup.DropDownStyle = ComboBoxStyle.DropDownList
                End If
                If IsSuperAdmin Then
                    cmbAGGroup.DropDownStyle = ComboBoxStyle.DropDown
                End If
                txtAGGroup.Visible = False
                ' An empty group text maps to Nothing, so the combo starts with no selection
                ' instead of looking for an empty item.
                cmbAGGroup.SelectedItem = IIf(String.IsNullOrEmpty(txtAGGroup.Text), Nothing, txtAGGroup.Text)
                cmbAGGroup.Visible = True
                lstAGTerminals.Enabled = False
                lblAGShowGroup.Visible = False
                cmbAGShowGroup.Visible = False
                txtAGVagon.ReadOnly = False
                ' Average consumption and norm type can be edited only while the terminal's
                ' TotalFuel is zero.
                If MyTerminal.TotalFuel = 0 Then
                    numAGConsumMediu.Enabled = True
                    cmbAGTipNorma.Enabled = True
                End If
                txtAGDriverName.ReadOnly = False
                numAGCapTank.Enabled = True
            Else

                If btnAGModifyTerm.Text = "Salvare" Then

                    Dim CheckName As Boolean = False
                    ' The rename test has to run before Name is overwritten on the next line.
                    If MyTerminal.Name <> txtAGTermName.Text Then CheckName = True
                    MyTerminal.Name = txtAGTermName.Text
                    MyTerminal.Group = cmbAGGroup.Text
                    MyTerminal.NrVagon = txtAGVagon.Text
                    MyTerminal.CapTank = numAGCapTank.Value
                    MyTerminal.DriverName = txtAGDriverName.Text
                    MyTerminal.ConsumMediuNorm = numAGConsumMediu.Value
                    ' Combo index 0 maps to norm value 1, and an empty selection (-1) gives 0. A
                    ' positive consumption with no norm type defaults to PerKM, and zero
                    ' consumption forces None whatever type was chosen.
                    MyTerminal.TipNorma = cmbAGTipNorma.SelectedIndex + 1
                    If MyTerminal.ConsumMediuNorm > 0 And MyTerminal.TipNorma = TipNorma.None Then MyTerminal.TipNorma = TipNorma.PerKM
                    If MyTerminal.ConsumMediuNorm = 0 Then MyTerminal.TipNorma = TipNorma.None

                    ' The fields go in a fixed order, separated by "|" and ending with "`~". CUInt
                    ' rounds the tank capacity to a whole number using banker's rounding, so 60.5
                    ' becomes 60 and 61.5 becomes 62.
                    Dim MessageText As String = "MTW|" & MyTerminal.Id & "|" & MyTerminal.Name & "|" & MyTerminal.Group & "|" & MyTerminal.NrVagon & "|" & MyTerminal.DriverName & "|" & MyTerminal.ConsumMediuNorm & "|" & MyTerminal.TipNorma & "|" & CUInt(MyTerminal.CapTank) & "`~"
                    SendMessage(MessageText)
                    MyTerminalsList.Modify(MyTerminal)
                    ' A newly typed group is added to every group combo; if the group already
                    ' exists, AddGrupToControls changes nothing.
                    AddGrupToControls(MyTerminal.Group)
                    ReinitTerminalsAdminUI()

                    ' ReinitTerminalsAdminUI has already rebuilt lstAGTerminals with the new name.
                    If CheckName = True Then
                        ' Calling each tab's group handler rebuilds that tab's name list, so the
                        ' renamed terminal shows under its new name everywhere.
                        cmbTHShowGroup_SelectedIndexChanged(Nothing, Nothing)
                        cmbTShowGroup_SelectedIndexChanged(Nothing, Nothing)
                        cmbRShowGroup_SelectedIndexChanged(Nothing, Nothing)
                        cmbAUShowGroup_SelectedIndexChanged(Nothing, Nothing)
                        cmbAEShowGroup_SelectedIndexChanged(Nothing, Nothing)

                        ' Map markers show the terminal name as a tooltip, so the marker with this
                        ' Id gets the new name.
                        For Each TerminalMarker As MarkerTerminal In TerminalsOverlay.Markers
                            If TerminalMarker.IdTerminal = MyTerminal.Id Then
                                TerminalMarker.ToolTipText = MyTerminal.Name
                            End If
                        Next
                    End If

                    ' The terminal is selected again so its details stay on screen; if the current
                    ' group filter hides it, nothing is selected.
                    If lstAGTerminals.Items.Contains(MyTerminal.Name) Then lstAGTerminals.SelectedItem = MyTerminal.Name

                End If

            End If
        Catch ex As Exception
            SendError("btnAGModifyTerm_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the frmGPSAdv instance from MyTerminalsList: every terminal name, plus each distinct
    ''' non-empty group in three combos. "&lt;Toate&gt;" is added last, so index 0 selects the first
    ''' group found, or "&lt;Toate&gt;" when no terminal has a group. While that window is open,
    ''' this button and the terminal list stay disabled.
    ''' </summary>
    Private Sub btnAGAdvSet_Click(sender As System.Object, e As System.EventArgs) Handles btnAGAdvSet.Click
        Try
            ' The models come once, at login; a window opened after Iesire (which disposes the
            ' last one) gets them from TermModel.
            If frmGPSAdv.cmbModel.Items.Count = 0 AndAlso TermModel IsNot Nothing Then
                For Each Mdl As TerminalModel In TermModel
                    frmGPSAdv.cmbModel.Items.Add(Mdl.Model)
                Next
            End If
            For Each myterm As Object In MyTerminalsList
                Dim TmpTerm As TerminalInfoCL = CType(myterm, TerminalInfoCL)
                frmGPSAdv.lstTerminals.Items.Add(TmpTerm.Name)
                If Not String.IsNullOrEmpty(TmpTerm.Group) AndAlso Not frmGPSAdv.cmbShowGroup.Items.Contains(TmpTerm.Group) Then
                    frmGPSAdv.cmbShowGroup.Items.Add(TmpTerm.Group)
                    frmGPSAdv.cmbGroup.Items.Add(TmpTerm.Group)
                    frmGPSAdv.cmbDislocare.Items.Add(TmpTerm.Group)
                End If
            Next
            ' When either flag is set, the groups from cmbAGGroup's autocomplete source are also
            ' offered in cmbGroup and cmbDislocare, but not in the show-group filter.
            If ComboAddSectiiDN Or IsUserDeszapezire Then
                For Index As Integer = 0 To cmbAGGroup.AutoCompleteCustomSource.Count - 1
                    If Not frmGPSAdv.cmbGroup.Items.Contains(cmbAGGroup.AutoCompleteCustomSource(Index)) Then
                        frmGPSAdv.cmbGroup.Items.Add(cmbAGGroup.AutoCompleteCustomSource(Index))
                        frmGPSAdv.cmbDislocare.Items.Add(cmbAGGroup.AutoCompleteCustomSource(Index))
                    End If
                Next
            End If
            frmGPSAdv.cmbShowGroup.Items.Add("<Toate>")
            frmGPSAdv.cmbShowGroup.SelectedIndex = 0
            frmGPSAdv.Show()
            btnAGAdvSet.Enabled = False
            lstAGTerminals.SelectedIndex = -1
            lstAGTerminals.Enabled = False
        Catch ex As Exception
            SendError("btnAGAdvSet_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the terminal list with the names whose group equals the selected filter, or all
    ''' names for "&lt;Toate&gt;". It then calls the list's selection handler directly, because
    ''' clearing the items leaves the details panel with nothing selected.
    ''' </summary>
    Public Sub cmbAGShowGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAGShowGroup.SelectedIndexChanged
        Try
            lstAGTerminals.BeginUpdate()
            lstAGTerminals.Items.Clear()

            For Each myterm As Object In MyTerminalsList
                Dim TmpTerm As TerminalInfoCL = CType(myterm, TerminalInfoCL)
                If TmpTerm.Group = cmbAGShowGroup.SelectedItem Or cmbAGShowGroup.SelectedItem = "<Toate>" Then
                    lstAGTerminals.Items.Add(TmpTerm.Name)
                End If
            Next

            lstAGTerminals.EndUpdate()
            lstAGTerminals_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("cmbAGShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the read-only view. The advanced-settings and UIT-code buttons are enabled only for
    ''' super admins, and the method finishes by refilling the list so any rename or group change
    ''' shows up.
    ''' </summary>
    Private Sub ReinitTerminalsAdminUI()
        Try
            btnAGDelTerm.Visible = False

            If IsSuperAdmin Then
                btnAGAdvSet.Enabled = True
                btnAGCodeUIT.Enabled = True
            Else
                btnAGAdvSet.Enabled = False
                btnAGCodeUIT.Enabled = False
            End If

            btnAGModifyTerm.Text = "Modifica Datele Terminalului"
            btnAGModifyTerm.Width = 157
            txtAGTermName.Visible = False
            cmbAGGroup.DropDownStyle = ComboBoxStyle.DropDown
            txtAGGroup.Visible = True
            cmbAGGroup.Visible = False
            txtAGVagon.ReadOnly = True
            txtAGDriverName.ReadOnly = True
            lstAGTerminals.Enabled = True
            lblAGShowGroup.Visible = True
            cmbAGShowGroup.Visible = True
            lstAGTerminals.Focus()
            cmbAGShowGroup_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SendError("ReinitTerminalsAdminUI", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first marker with a matching terminal Id. Exit For right after the Remove stops
    ''' the loop from moving on through a collection it has just changed.
    ''' </summary>
    Public Sub RemoveTerminalMarker(ByVal IdTerminal As UInteger)
        Try
            For Each TerminalMarker As MarkerTerminal In TerminalsOverlay.Markers
                If TerminalMarker.IdTerminal = IdTerminal Then
                    TerminalsOverlay.Markers.Remove(TerminalMarker)
                    Exit For
                End If
            Next
        Catch ex As Exception
            SendError("RemoveTerminalMarker", ex)
        End Try
    End Sub

    ''' <summary>
    ''' A fixed error box for a duplicate IMEI; it has no Try block.
    ''' </summary>
    Public Sub ImeiExist()
        MessageBox.Show("Exista deja in baza de date un terminal cu acelasi imei." & vbNewLine &
                        "Verificati corectitudinea datelor." & vbNewLine &
                        "Daca problema persista contactati administratorul.",
                        "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region


    ''' <summary>
    ''' Each call parses one record laid out as prefix|type|name|fuelType. Type and fuel type must
    ''' fit in a Byte, or CByte throws and the record goes to SendError. When TermModelFlag is set,
    ''' the first record of the batch clears the combo and the stored models once.
    ''' </summary>
    Private Sub MakeTerminalsModelList(message As String)
        Try
            If TermModelFlag Then
                TermModelFlag = False
                frmGPSAdv.cmbModel.Items.Clear()
                If TermModel IsNot Nothing Then TermModel.Clear()
            End If

            ' The record is added to both TermModel and the advanced window's model combo, which
            ' keeps the two in the same order.
            Dim ArrayTerm As String() = message.Split("|")
            If TermModel Is Nothing Then TermModel = New TerminalsModel
            Dim TmpType As Byte = CByte(ArrayTerm(1))
            Dim TmpName As String = ArrayTerm(2)
            Dim TmpFuelType As Byte = CByte(ArrayTerm(3))
            TermModel.Add(TmpType, TmpName, TmpFuelType)
            frmGPSAdv.cmbModel.Items.Add(TmpName)
        Catch ex As Exception
            SendError("MakeTerminalsModelList", ex)
        End Try
    End Sub

#Region "Combo-uri grupuri"
    Public Sub AddGrupToControls(ByVal GrupName As String)
        Try
            ' cmbTHShowGroup serves as the membership test for all seven combos, so they are
            ' assumed to hold the same groups.
            If Not String.IsNullOrEmpty(GrupName) AndAlso Not cmbTHShowGroup.Items.Contains(GrupName) Then
                cmbTHShowGroup.Items.Add(GrupName)
                cmbTShowGroup.Items.Add(GrupName)
                cmbRShowGroup.Items.Add(GrupName)
                cmbAGShowGroup.Items.Add(GrupName)
                cmbAUShowGroup.Items.Add(GrupName)
                cmbAEShowGroup.Items.Add(GrupName)
                cmbAGGroup.Items.Add(GrupName)
            End If
        Catch ex As Exception
            SendError("AddGrupToControls", ex)
        End Try
    End Sub

    Public Sub DelGrupFromControls(ByVal GrupName As String)
        Try
            ' An empty group is never listed, and any terminal still in the group keeps it in the
            ' combos.
            If String.IsNullOrEmpty(GrupName) Then Exit Sub

            For Each myterm As Object In MyTerminalsList
                Dim TmpVehicul As TerminalInfoCL = CType(myterm, TerminalInfoCL)
                If TmpVehicul.Group = GrupName Then Exit Sub
            Next

            cmbTHShowGroup.Items.Remove(GrupName)
            cmbTShowGroup.Items.Remove(GrupName)
            cmbRShowGroup.Items.Remove(GrupName)
            cmbAGShowGroup.Items.Remove(GrupName)
            cmbAUShowGroup.Items.Remove(GrupName)
            cmbAEShowGroup.Items.Remove(GrupName)
            cmbAGGroup.Items.Remove(GrupName)
        Catch ex As Exception
            SendError("DelGrupFromControls", ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adds one relocation record, a terminal Id and its relocation base, per call. The flag check
    ''' sits outside Try: a set flag drops the whole previous list, and it is created again below.
    ''' </summary>
    Private Sub ProcessListaDislocari(message As String)
        If TermDislocariFlag Then
            ListaDislocari = Nothing
            TermDislocariFlag = False
        End If
        Try
            Dim arraytermdisl As String()
            arraytermdisl = Split(message, "|")
            If ListaDislocari Is Nothing Then ListaDislocari = New List(Of TerminalDislocat)
            ListaDislocari.Add(New TerminalDislocat With {.Id_terminal = arraytermdisl(1), .BazadeDislocare = arraytermdisl(2)})
        Catch ex As Exception
            SendError("ProcessListaDislocari", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one fuel norm per call and never clears AlimList. Field 1 holds seconds added to a
    ''' base date fixed in the code, so 3600 gives one hour after it. Field 2 is parsed as a Single,
    ''' and field 3 supplies its first character as the type.
    ''' </summary>
    Private Sub ProcessAlimNorm(message As String)
        Try
            Dim arrayalimnorm As String()
            arrayalimnorm = Split(message, "|")
            If AlimList Is Nothing Then AlimList = New List(Of NormAlim)
            Dim _norma As New NormAlim
            _norma.Data = New DateTime(2010, 1, 1, 0, 0, 0, 0)
            _norma.Data = _norma.Data.AddSeconds(CUInt(arrayalimnorm(1)))
            _norma.Valoare = Single.Parse(arrayalimnorm(2), System.Globalization.CultureInfo.CreateSpecificCulture(""))
            _norma.TipAlim = CChar(arrayalimnorm(3))
            AlimList.Add(_norma)
        Catch ex As Exception
            SendError("ProcessAlimNorm", ex)
        End Try
    End Sub

#Region "Managementul Useri-lor"
    ''' <summary>
    ''' Users sit in an array that ReDim Preserve grows by one slot per record. With the list empty,
    ''' Index stays 0; with three users, Length is 3, ReDim(3) makes four slots, and the new user
    ''' goes in slot 3. A failure after the ReDim leaves a partly filled entry.
    ''' </summary>
    Private Sub MakeUserList(ByVal message As String)
        Try
            If UsersListFlag Then
                MyUsersList = Nothing
                UsersListFlag = False
            End If
            Dim ArrayUser As String() = message.Split("|")
            Dim Index As UInteger
            If MyUsersList IsNot Nothing Then Index = MyUsersList.Length
            ReDim Preserve MyUsersList(Index)
            MyUsersList(Index).IdUser = CUInt(ArrayUser(1))
            MyUsersList(Index).UserName = ArrayUser(2)
            MyUsersList(Index).Pass = ArrayUser(3)
            MyUsersList(Index).AdminLevel = CByte(ArrayUser(4))
            ' Field 5 lists visible-terminal Ids separated by ";"; an empty field means no
            ' terminals are added.
            If Not String.IsNullOrEmpty(ArrayUser(5)) Then
                Dim StringArrayTerm As String() = ArrayUser(5).Split(";"c)
                For Each IndexTerm As String In StringArrayTerm
                    MyUsersList(Index).AddVisTerm(CUInt(IndexTerm))
                Next
            End If
            MyUsersList(Index).Grup = ArrayUser(6)
            MyUsersList(Index).Reports = CULng(ArrayUser(7))
            ' CBool accepts "True"/"False" or a number, where any non-zero value is True;
            ' Date.Parse reads the date using the current culture.
            MyUsersList(Index).UserLock = CBool(ArrayUser(8))
            MyUsersList(Index).DataMin = Date.Parse(ArrayUser(9))
        Catch ex As Exception
            SendError("MakeUserList", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Setting UsersListFlag makes the next MakeUserList start a fresh array. Users are added
    ''' directly, but selecting "&lt;Toate&gt;" below fires the group handler, which clears the list
    ''' and refills it, all inside BeginUpdate.
    ''' </summary>
    Private Sub UpdateUserListInterface()
        Try
            UsersListFlag = True
            lstAUUsers.BeginUpdate()
            cmbAUShowUsersGroup.BeginUpdate()
            cmbAUShowUsersGroup.Items.Clear()
            cmbAUShowUsersGroup.Items.Add("<Toate>")

            If MyUsersList IsNot Nothing Then
                For Each User As UserAd In MyUsersList
                    lstAUUsers.Items.Add(User.UserName)
                    If Not cmbAUShowUsersGroup.Items.Contains(User.Grup) Then
                        cmbAUShowUsersGroup.Items.Add(User.Grup)
                    End If
                Next
            Else
                lstAUUsers.Items.Clear()
            End If

            ' The combo was just cleared, so this changes the index from -1 to 0 and raises
            ' SelectedIndexChanged.
            cmbAUShowUsersGroup.SelectedItem = "<Toate>"
            lstAUUsers.EndUpdate()
            cmbAUShowUsersGroup.EndUpdate()

            ' The admin's last group choice is restored only once, then forgotten.
            If LastSelGrupAdmin IsNot Nothing AndAlso cmbAUShowUsersGroup.Items.Contains(LastSelGrupAdmin) Then
                cmbAUShowUsersGroup.SelectedItem = LastSelGrupAdmin
                LastSelGrupAdmin = Nothing
            End If
        Catch ex As Exception
            SendError("UpdateUserListInterface", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Filters users by the chosen group, or shows all for "&lt;Toate&gt;". A remembered user who
    ''' is still visible is selected again; otherwise the memory is cleared and the user selection
    ''' handler is called directly to refresh the dependent fields.
    ''' </summary>
    Private Sub cmbAUShowUsersGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAUShowUsersGroup.SelectedIndexChanged
        Try
            If MyUsersList Is Nothing Then Exit Sub
            lstAUUsers.BeginUpdate()
            lstAUUsers.Items.Clear()

            For Each User As UserAd In MyUsersList
                If User.Grup = cmbAUShowUsersGroup.SelectedItem.ToString Or cmbAUShowUsersGroup.SelectedItem.ToString = "<Toate>" Then
                    lstAUUsers.Items.Add(User.UserName)
                End If
            Next

            If LastSelUserAdmin IsNot Nothing AndAlso lstAUUsers.Items.Contains(LastSelUserAdmin) Then
                lstAUUsers.SelectedItem = LastSelUserAdmin
            Else
                LastSelUserAdmin = Nothing
                lstAUUsers_SelectedIndexChanged(Nothing, Nothing)
            End If
            lstAUUsers.EndUpdate()
        Catch ex As Exception
            SendError("cmbAUShowUsersGroup_SelectedIndexChanged", ex)
        End Try
    End Sub

#End Region

End Class
