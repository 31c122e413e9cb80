' Handles the custom IO part of the advanced GPS form: renaming an IO element, resetting it,
' editing its list of number:description values, and editing its function and alarm expressions.
' Each edit follows the same path. Input comes from a modal dialog and is validated. The selected
' terminal is looked up in frmMain.MyTerminalsList and the element id through
' frmMain.GetCustIOElemId. A pipe-separated command ending in "`~" goes out through
' frmMain.SendMessage, and the matching entry in the shared frmMain.CustomIOArray, keyed by
' terminal id and element id, is updated. After a rename or reset, the IO list and combo are
' rebuilt and frmMain's report list is refreshed when it shows the same terminal.
Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

#Region "Custom IO elements"

    Private Sub btnIOModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIOModify.Click
        Try
            Dim SelIndex As Integer = clbIO.SelectedIndex
            Dim SelValue As String = clbIO.SelectedItem
            Dim TextValid As Boolean
            Dim WrongtextMessage As String = ""

            ' Keeps reopening the input dialog until the text passes every check; cancelling the
            ' dialog leaves the handler without sending anything or changing any state.
            Do
                TextValid = True
                ' The suggestion list is rebuilt on each pass and only offers autocomplete hints;
                ' it does not restrict what may be typed.
                Dim ACollection As AutoCompleteStringCollection = New AutoCompleteStringCollection
                ACollection.AddRange(New String() _
              {"Stare Motor", "Nivel Combustibil (L)", _
               "Km Bord", "Total Combustibil", "Total Ore Functionare"})

                Dim aux1, aux2 As String

                aux1 = "Introduceti o descriere noua (max 25 caractere)."
                aux2 = "Descriere Noua"
                ' The current name is the starting text, and after a failed check SelValue holds
                ' the rejected text, so the user edits it instead of retyping.
                Using TextInput As New frmInputBox(aux1, aux2, SelValue)
                    TextInput.txtInputText.AutoCompleteCustomSource = ACollection
                    TextInput.txtInputText.AutoCompleteSource = AutoCompleteSource.CustomSource
                    TextInput.txtInputText.AutoCompleteMode = AutoCompleteMode.SuggestAppend

                    If TextInput.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        SelValue = TextInput.txtInputText.Text
                    Else
                        Exit Sub
                    End If
                End Using
                'End of Customised input box

                If String.IsNullOrEmpty(SelValue) Then
                    ' Only the first failing check is reported, in this order: empty, longer than
                    ' 25 characters, then text that frmMain.ForbidChar rejects; a 26-character
                    ' name with a forbidden character is reported as too long.
                    WrongtextMessage = "Descrierea este invalida"
                    TextValid = False
                ElseIf SelValue.Length > 25 Then
                    WrongtextMessage = "Descrierea este prea lunga."
                    TextValid = False
                ElseIf frmMain.ForbidChar(SelValue) Then
                    WrongtextMessage = "Descrierea contine caracter interzis (`,~,',|)."
                    TextValid = False
                End If
                If Not TextValid Then
                    MessageBox.Show(WrongtextMessage, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Loop While Not TextValid

            ' The index is saved because PopulateListIOEl rebuilds clbIO; it is restored
            ' afterwards so the same element stays selected.
            LastSelCustIOIndex = clbIO.SelectedIndex
            Dim selTerm As TerminalInfoCL = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem)
            ' A nonzero id takes the branch that edits an existing custom entry, while zero takes
            ' the branch that creates one for a standard element.
            Dim GPSId As UInt16 = frmMain.GetCustIOElemId(clbIO.SelectedItem, selTerm.Id)

            If GPSId <> 0 Then
                'is a Custom IO, send modiy message
                frmMain.SendMessage("MCN|" & selTerm.Id & "|" & GPSId & "|" & SelValue & "`~")

                ' Every entry matching both terminal id and element id is renamed, since this loop
                ' has no Exit For.
                For i As UInt32 = 0 To frmMain.CustomIOArray.Length - 1
                    If frmMain.CustomIOArray(i).IdTerm = selTerm.Id And frmMain.CustomIOArray(i).Id = GPSId Then
                        frmMain.CustomIOArray(i).Name = SelValue
                    End If
                Next
            Else
                'is a Standard IO, create msg
                Dim ComId As UInt16 = frmMain.GetComIOElemId(clbIO.SelectedItem, selTerm)
                ' A standard element gets its id from GetComIOElemId and uses the ACN command
                ' instead of MCN, and a new entry is appended instead of an existing one being
                ' updated.
                frmMain.SendMessage("ACN|" & selTerm.Id & "|" & ComId & "|" & SelValue & "`~")
                Dim ArrIndex As UInt32
                ' When the array is Nothing, ArrIndex stays 0 and ReDim Preserve creates a
                ' one-element array; otherwise it grows by one, e.g. length 3 gives a new last
                ' index of 3.
                If Not frmMain.CustomIOArray Is Nothing Then ArrIndex = frmMain.CustomIOArray.Length
                ReDim Preserve frmMain.CustomIOArray(ArrIndex)
                frmMain.CustomIOArray(ArrIndex).IdTerm = selTerm.Id
                frmMain.CustomIOArray(ArrIndex).Id = ComId
                frmMain.CustomIOArray(ArrIndex).Name = SelValue
                ' The new entry starts with no custom values; btnAddCustIOVal_Click fills them
                ' later.
                frmMain.CustomIOArray(ArrIndex).Values = Nothing
            End If
            PopulateListIOEl(selTerm.Id)
            clbIO.SelectedIndex = LastSelCustIOIndex
            ComboComplete(selTerm)

            'Refresh report if needed
            If frmMain.lstRIOElem.Visible And frmMain.cmbRTerminals.SelectedItem = lstTerminals.SelectedItem Then
                ' The report list in frmMain is rebuilt only when it is visible and its selected
                ' terminal equals the one selected here.
                frmMain.PopulateReportIOList(selTerm)
            End If

        Catch ex As Exception
            frmMain.SendError("btnIOModify_Click", ex)
        End Try
    End Sub

    Private Sub btnIODefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIODefault.Click
        Try
            ' Button2 makes No the default answer, so pressing Enter cancels the reset.
            If MessageBox.Show("Doriti revenirea la descrierile si valorile implicite?", "Valori Implicite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Dim SelTerm As TerminalInfoCL = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem)
            Dim GPSId As UInt16 = frmMain.GetCustIOElemId(clbIO.SelectedItem, SelTerm.Id)
            LastSelCustIOIndex = clbIO.SelectedIndex
            ' DCE carries only the terminal and element ids, with no text part.
            frmMain.SendMessage("DCE|" & SelTerm.Id & "|" & GPSId & "`~")

            'Remove entry from Custom IO array
            Dim TmpArray(frmMain.CustomIOArray.GetUpperBound(0) - 1) As CustomIOData
            ' TmpArray has one slot fewer than CustomIOArray; entries not matching the selected
            ' terminal and element are copied into it in their original order.
            Dim TmpArrayIndex As Integer = 0
            If Not frmMain.CustomIOArray Is Nothing Then
                For Each CustIOEntry In frmMain.CustomIOArray
                    If Not (CustIOEntry.IdTerm = SelTerm.Id And GPSId = CustIOEntry.Id) Then
                        TmpArray(TmpArrayIndex) = CustIOEntry
                        TmpArrayIndex += 1
                    End If
                Next
                ' The shared array is replaced, not edited in place, so later lookups in frmMain
                ' see only the copied entries.
                frmMain.CustomIOArray = TmpArray
            End If
            PopulateListIOEl(SelTerm.Id)
            clbIO.SelectedIndex = LastSelCustIOIndex
            ComboComplete(SelTerm)

            'Refresh report if needed
            If frmMain.lstRIOElem.Visible And frmMain.cmbRTerminals.SelectedItem = lstTerminals.SelectedItem Then
                frmMain.PopulateReportIOList(SelTerm)
            End If

        Catch ex As Exception
            frmMain.SendError("btnIODefault_Click", ex)
        End Try
    End Sub

    Private Sub lstCustIOValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCustIOValues.SelectedIndexChanged
        Try
            ' Delete is enabled only when a value is selected and the element's custom id is
            ' greater than zero.
            If lstCustIOValues.SelectedIndex > -1 Then
                'Check if exist GPS element id
                If frmMain.GetCustIOElemId(clbIO.SelectedItem, frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem).id) > 0 Then
                    btnDelCustIOVal.Enabled = True
                Else
                    ' The jump into the Else branch lets this case share the code that disables
                    ' Delete and sets Add from frmMain.IsConnected.
                    GoTo DisableDelButton
                End If
            Else
DisableDelButton:
                btnDelCustIOVal.Enabled = False
                btnAddCustIOVal.Enabled = frmMain.IsConnected
            End If
        Catch ex As Exception
            frmMain.SendError("lstCustIOValues_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub btnAddCustIOVal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCustIOVal.Click
        Try
            ' Proposes 0:Oprit when the list is empty and 1:Pornit otherwise, as a template for
            ' the Number:Description format.
            Dim NewVal As String = IIf(lstCustIOValues.Items.Count = 0, "0:Oprit", "1:Pornit")
            Dim TextValid As Boolean
            Dim TextError As String = ""
            Do
                TextValid = True
                Using InputDialog As New frmInputBox("Introduceti noua valoare si descriere in formatul: Numar:Descriere", "Introduceti valoarea noua", NewVal)
                    If InputDialog.ShowDialog(Me) = DialogResult.OK Then
                        NewVal = InputDialog.txtInputText.Text
                    Else
                        Exit Sub
                    End If
                End Using
                ' Every comma in the whole text, description included, becomes a dot before
                ' validation, so 1,5:Text is checked and stored as 1.5:Text.
                NewVal = NewVal.Replace(",", ".")
                If String.IsNullOrEmpty(NewVal) Then
                    ' Only the first failing check is shown, in this order: empty, no colon,
                    ' CheckCustomVal, over 35 characters in total, forbidden characters; the
                    ' dialog then reopens with the rejected text.
                    TextError = "Textul introdus este invalid."
                    TextValid = False
                ElseIf Not NewVal.Contains(":") Then
                    TextError = "Formatul este incorect"
                    TextValid = False
                ElseIf Not CheckCustomVal(NewVal) Then
                    TextError = "Valoarea nu este un numar sau descrierea nu exista"
                    TextValid = False
                ElseIf NewVal.Length > 35 Then
                    TextError = "Descrierea este prea lunga."
                    TextValid = False
                ElseIf frmMain.ForbidChar(NewVal) Then
                    TextError = "Descrierea contine caracter interzis (`,~,',|)."
                    TextValid = False
                End If
                If Not TextValid Then
                    MessageBox.Show(TextError, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Loop While Not TextValid
            Dim SelTerm As UInt32 = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem).id
            Dim GPSId = frmMain.GetCustIOElemId(clbIO.SelectedItem, SelTerm)
            ' The new value is added to the visible list first and the whole list is then joined,
            ' so MCV carries the complete set of values, not just the new one.
            lstCustIOValues.Items.Add(NewVal)
            Dim AuxText As String = ""
            For Each CustVal In lstCustIOValues.Items
                AuxText &= CustVal & ";"
            Next
            ' Only the trailing separator is trimmed; items 0:Oprit and 1:Pornit give
            ' 0:Oprit;1:Pornit.
            AuxText = AuxText.TrimEnd(";"c)

            frmMain.SendMessage("MCV|" & SelTerm & "|" & GPSId & "|" & AuxText & "`~")
            'Add values to array
            For i As UInt32 = 0 To frmMain.CustomIOArray.Length - 1
                If frmMain.CustomIOArray(i).IdTerm = SelTerm And frmMain.CustomIOArray(i).Id = GPSId Then
                    ' Values are cleared and rebuilt from the same joined text that was sent,
                    ' keeping the array in step with the message.
                    frmMain.CustomIOArray(i).ClearValues()
                    frmMain.CustomIOArray(i).AddCustValues(AuxText)
                End If
            Next
        Catch ex As Exception
            frmMain.SendError("btnAddCustIOVal_Click", ex)
        End Try
    End Sub

    Private Sub btnDelCustIOVal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelCustIOVal.Click
        Try
            If MessageBox.Show("Doriti sa stergeti valoarea selectata?", "Stergere Valoare", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            ' The selected item is removed before joining, so MCV lists only the remaining values;
            ' with none left the value part is empty.
            lstCustIOValues.Items.Remove(lstCustIOValues.SelectedItem)
            Dim SelTerm As UInt32 = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem).id
            Dim GPSId As UInt16 = frmMain.GetCustIOElemId(clbIO.SelectedItem, SelTerm)


            Dim AuxText As String = ""
            For Each CustVal In lstCustIOValues.Items
                AuxText &= CustVal.ToString & ";"
            Next
            If AuxText IsNot Nothing Then AuxText = AuxText.TrimEnd(";"c)

            frmMain.SendMessage("MCV|" & SelTerm & "|" & GPSId & "|" & AuxText & "`~")

            For i As UInt32 = 0 To frmMain.CustomIOArray.Length - 1
                If frmMain.CustomIOArray(i).IdTerm = SelTerm And frmMain.CustomIOArray(i).Id = GPSId Then
                    frmMain.CustomIOArray(i).ClearValues()
                    frmMain.CustomIOArray(i).AddCustValues(AuxText)
                End If
            Next
        Catch ex As Exception
            frmMain.SendError("btnDelCustIOVal_Click", ex)
        End Try
    End Sub

    Private Sub btnCustIOFucntion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustIOFucntion.Click
        Try
            Dim oldIOFunction As String = txtCustIOFucntion.Text

            ' The editor opens with the current text; only OK copies its text back, otherwise the
            ' text box is unchanged.
            Dim [function] As New frmFunction()
            [function].cmbFunctionText.Text = txtCustIOFucntion.Text
            If [function].ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtCustIOFucntion.Text = [function].cmbFunctionText.Text
            End If
            [function].Dispose()

            ' Nothing is sent unless the text changed, so confirming the same function sends no
            ' MCF message.
            If txtCustIOFucntion.Text <> oldIOFunction Then
                Dim SelTerm As UInt32 = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem).id
                Dim GPSId As UInt16 = frmMain.GetCustIOElemId(clbIO.SelectedItem, SelTerm)
                'Send message
                frmMain.SendMessage("MCF|" & SelTerm & "|" & GPSId & "|" & txtCustIOFucntion.Text & "`~")

                'Update the rest of code

                For i As UInt32 = 0 To frmMain.CustomIOArray.Length - 1
                    ' Only the first entry matching the terminal and element is updated; Exit For
                    ' ends the search.
                    If (frmMain.CustomIOArray(i).IdTerm = SelTerm) And (frmMain.CustomIOArray(i).Id = GPSId) Then
                        frmMain.CustomIOArray(i).FunctionText = txtCustIOFucntion.Text
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            frmMain.SendError("btnCustIOFucntion_Click", ex)
        End Try
    End Sub

    'Checks if a custom value is correctly formated
    Public Function CheckCustomVal(ByVal StrInput As String) As Boolean
        Try
            ' The result starts True and becomes False for a non-numeric first part or an empty
            ' second part.
            CheckCustomVal = True
            ' Only the first two parts are checked: 1.5:Pornit passes, 1.5: fails, and text
            ' without a colon throws on words(1) and is caught, returning False.
            Dim words() As String = StrInput.Split(":"c)
            Dim Dummy As Single
            If Not Single.TryParse(words(0), Dummy) Then
                CheckCustomVal = False
                Exit Function
            End If
            If String.IsNullOrEmpty(words(1)) Then
                CheckCustomVal = False
            End If
        Catch
            Return False
        End Try
    End Function

    Private Sub btnAlarmTextModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarmTextModify.Click
        Try
            Dim oldAlarmText As String = txtAlarmText.Text
            ' The function dialog is reused for alarm expressions by replacing its caption,
            ' instructions and example list and setting AlarmFlag before showing it.
            Dim [function] As New frmFunction()
            [function].cmbFunctionText.Text = txtAlarmText.Text
            [function].Text = "Introducere si testare functie pentru generarea alarmei"
            [function].lblInstructions.Text = "Utilizati <,>,=,>=,<= despartite de ;"
            [function].cmbFunctionText.Items.Clear()
            [function].cmbFunctionText.Items.Add("=1")
            [function].cmbFunctionText.Items.Add(">=1")
            [function].cmbFunctionText.Items.Add("=1;=5;=7")
            [function].cmbFunctionText.Items.Add(">1;<10")
            [function].AlarmFlag = True
            If [function].ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtAlarmText.Text = [function].cmbFunctionText.Text
            End If
            [function].Dispose()

            ' As with the IO function, MAF is sent and the array updated only when the alarm text
            ' changed.
            If txtAlarmText.Text <> oldAlarmText Then
                Dim SelTerm As UInt32 = frmMain.MyTerminalsList.Item(lstTerminals.SelectedItem).id
                Dim GPSId As UInt16 = frmMain.GetCustIOElemId(clbIO.SelectedItem, SelTerm)

                frmMain.SendMessage("MAF|" & SelTerm & "|" & GPSId & "|" & txtAlarmText.Text & "`~")

                For i As UInt32 = 0 To frmMain.CustomIOArray.Length - 1
                    If frmMain.CustomIOArray(i).IdTerm = SelTerm And frmMain.CustomIOArray(i).Id = GPSId Then
                        frmMain.CustomIOArray(i).AlarmText = txtAlarmText.Text
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            frmMain.SendError("btnAlarmTextModify_Click", ex)
        End Try
    End Sub

#End Region

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing this form re-enables the advanced settings button and terminal list on frmMain.
    ''' </summary>
    Private Sub frmGPSAdv_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        'Enable ag settings button
        frmMain.btnAGAdvSet.Enabled = True
        frmMain.lstAGTerminals.Enabled = True
    End Sub

    Private Sub frmGPSAdv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Calls the terminal selection handler once with no sender so the form fills in for the
        ' terminal already selected.
        lstTerminals_SelectedIndexChanged(Nothing, Nothing)
    End Sub
End Class
