' Collects a list of trips, each a row holding a start and an end picker in a table layout panel.
' The user sets a start in dtpDataStartC and an end with one of three editors: a full date picker,
' a time-of-day picker read as elapsed time, or a decimal hour count. Ctrl+T cycles through these
' editors. Adding a row appends a label and two pickers, grows the form, keeps that row's length
' as the new default duration and moves the pending start to just after the row's end. Validating
' the panel asks for confirmation on rows over six hours and rejects rows whose start is after
' their end.
Imports System.ComponentModel

Public Class frmCurse
    Private tmpOldVAlue As Decimal
    ''' <summary>
    ''' Default trip length in minutes, used to prefill the end. Each added row overwrites it with
    ''' its own duration, rounded to whole minutes, so later suggestions follow the last row.
    ''' </summary>
    Public DefaultTimpCursa As Integer = 30
    ''' <summary>
    ''' Position in the Ctrl+T cycle. The key handler advances it before applying it, so the first
    ''' press picks decimal hours (1), then the date (2), then the time (0).
    ''' </summary>
    Private ciclu As Byte

    Private Sub btnAddRow_Click(sender As Object, e As EventArgs) Handles btnAddRow.Click
        AddRowToPanel(dtpDataStartC.Value, dtpDataEndC.Value)
        ' The next trip starts three minutes after this end. With a 30-minute default, an end of
        ' 10:30 gives a start of 10:33 and an end of 11:03. Setting the start also fires its
        ' ValueChanged handler, which sets the end as well.
        dtpDataStartC.Value = dtpDataEndC.Value.AddMinutes(3)
        dtpDataEndC.Value = dtpDataStartC.Value.AddMinutes(DefaultTimpCursa)
        dtpDataStartC.Select()
    End Sub

    Private Sub AddRowToPanel(DataStart As Date, DataSfarsit As Date)
        With tlpTabel
            ' The row count is raised first, so RowCount - 1 is the new row's index and the label
            ' number equals the count.
            .RowCount += 1
            .RowStyles.Add(New RowStyle(SizeType.Absolute, 22))

            Dim lblCursa As New Label()
            lblCursa.Text = "Cursa " & tlpTabel.RowCount
            lblCursa.Anchor = AnchorStyles.None
            lblCursa.AutoSize = True
            lblCursa.Location = New System.Drawing.Point(0, 12)
            lblCursa.Name = "lblCursa"
            lblCursa.Size = New System.Drawing.Size(50, 13)

            tlpTabel.Controls.Add(lblCursa, 0, tlpTabel.RowCount - 1)


            Dim dtp As New DateTimePicker()
            dtp.Anchor = AnchorStyles.None
            dtp.CustomFormat = "dd.MM.yyyy HH:mm"
            dtp.Format = DateTimePickerFormat.Custom
            dtp.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
            ' The start picker is capped at the row's end and the end picker is floored at its
            ' start. These bounds are fixed when the row is created.
            dtp.MaxDate = DataSfarsit
            dtp.Size = New System.Drawing.Size(122, 20)
            dtp.Value = DataStart
            .Controls.Add(dtp, 1, tlpTabel.RowCount - 1)

            Dim dtp2 As New DateTimePicker()
            dtp2.Anchor = AnchorStyles.None

            dtp2.CustomFormat = "dd.MM.yyyy HH:mm"
            dtp2.Format = DateTimePickerFormat.Custom
            dtp2.Size = New System.Drawing.Size(122, 20)
            dtp2.MinDate = DataStart
            dtp2.Value = DataSfarsit
            .Controls.Add(dtp2, 2, tlpTabel.RowCount - 1)

            ' The form grows by the 22-pixel row height so the panel has room for the new row.
            Me.Height += 22
            Dim DiferentaTimp As TimeSpan = DataSfarsit - DataStart
            ' For example, 09:00 to 10:15 stores 75.
            DefaultTimpCursa = DiferentaTimp.TotalMinutes
        End With
    End Sub

    Private Sub frmCurse_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        dtpDataStartC.Focus()
        ' Clears any rows placed in the designer. The resulting RowCount of 0 is what btnOk
        ' checks.
        tlpTabel.Controls.Clear()
        tlpTabel.RowStyles.Clear()
        tlpTabel.RowCount = 0
    End Sub

    Private Sub tlpTabel_Validating(sender As Object, e As CancelEventArgs) Handles tlpTabel.Validating
        With tlpTabel
            Dim vDif As System.TimeSpan
            ' First pass: answering No for any row over six hours cancels validation and stops the
            ' checks.
            For i = 0 To .RowCount - 1
                Dim dtp1 As DateTimePicker = .GetControlFromPosition(1, i)
                Dim dtp2 As DateTimePicker = .GetControlFromPosition(2, i)
                vDif = dtp2.Value - dtp1.Value
                If vDif > New TimeSpan(6, 0, 0) Then
                    If MessageBox.Show("Diferenta de timp la cursa" & (i + 1).ToString &
                                       " este de " & frmMain.TSShort(vDif) & vbCrLf &
                                        "Continuati?", "Verifcati datele", MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) =
                                              Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                        Return
                    End If
                End If
            Next
            ' Second pass: any row whose start is after its end is rejected.
            For i = 0 To .RowCount - 1
                Dim dtp1 As DateTimePicker = .GetControlFromPosition(1, i)
                Dim dtp2 As DateTimePicker = .GetControlFromPosition(2, i)
                If dtp1.Value > dtp2.Value Then
                    MessageBox.Show("Eroare la validarea datelor.", "Date Invalide", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Return
                End If
            Next

        End With
    End Sub

    Private Sub dtpDataStartC_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataStartC.ValueChanged
        Try
            If btnAddRow.Enabled = True Then
                dtpDataEndC.MinDate = dtpDataStartC.Value
                dtpDataEndC.Value = dtpDataStartC.Value.AddMinutes(DefaultTimpCursa)
                ' The range is widened before Value is assigned, because a value outside
                ' MinDate/MaxDate throws. It is then narrowed to the start's day.
                dtpDataEndTime.MinDate = New DateTime(1753, 1, 1)
                dtpDataEndTime.MaxDate = New DateTime(9998, 12, 31)
                ' The time of day encodes the duration: 30 minutes shows as 00:30, and numDurata
                ' gets 0.5.
                dtpDataEndTime.Value = dtpDataStartC.Value.Date.AddMinutes(DefaultTimpCursa)
                dtpDataEndTime.MinDate = dtpDataStartC.Value.Date
                dtpDataEndTime.MaxDate = dtpDataStartC.Value.Date.AddDays(1)
                numDurata.Value = dtpDataEndTime.Value.TimeOfDay.TotalHours
            End If
        Catch ex As Exception
            frmMain.SendError("cmbShowGroup_SelectedIndexChanged", ex)
        End Try
    End Sub


    Private Sub dtpDataEndC_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataEndC.ValueChanged

    End Sub

    Private Sub dtpDataEndTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataEndTime.ValueChanged
        ' The time of day is added to the start as a span, so 01:45 gives start plus 1h45.
        dtpDataEndC.Value = dtpDataStartC.Value + dtpDataEndTime.Value.TimeOfDay
    End Sub

    Private Sub numDurata_ValueChanged(sender As Object, e As EventArgs) Handles numDurata.ValueChanged
        ' A value of 1.5 gives an end 90 minutes after the start.
        dtpDataEndC.Value = dtpDataStartC.Value.AddHours(numDurata.Value)
    End Sub

    Private Sub tsmiData_Click(sender As Object, e As EventArgs) Handles tsmiData.Click
        dtpDataEndC.Visible = True
        dtpDataEndTime.Visible = False
        numDurata.Visible = False
        lblFunctionare.Visible = False
        dtpDataEndC.Focus()
    End Sub

    Private Sub tsmiTimp_Click(sender As Object, e As EventArgs) Handles tsmiTimp.Click
        ' Converts the current start-to-end span into the time picker's midnight-based form.
        dtpDataEndTime.Value = dtpDataStartC.Value.Date + (dtpDataEndC.Value - dtpDataStartC.Value)
        dtpDataEndC.Visible = False
        dtpDataEndTime.Visible = True
        numDurata.Visible = False
        lblFunctionare.Visible = True
        dtpDataEndTime.Focus()
    End Sub

    Private Sub tsmiDecimal_Click(sender As Object, e As EventArgs) Handles tsmiDecimal.Click
        Dim ore As Decimal = (dtpDataEndC.Value - dtpDataStartC.Value).TotalHours
        ' The value is copied only when within numDurata.Maximum, since a larger value would
        ' throw.
        If ore <= numDurata.Maximum Then numDurata.Value = ore
        dtpDataEndC.Visible = False
        dtpDataEndTime.Visible = False
        numDurata.Visible = True
        lblFunctionare.Visible = True
        numDurata.Focus()
    End Sub

    Private Sub tsmiStergeCursa_Click(sender As Object, e As EventArgs) Handles tsmiStergeCursa.Click

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' OK adds the pending entry as a row only when the table has none.
        If tlpTabel.RowCount = 0 Then
            AddRowToPanel(dtpDataStartC.Value, dtpDataEndC.Value)
        End If
    End Sub

    Private Sub lblFunctionare_Click(sender As Object, e As EventArgs) Handles lblFunctionare.Click

    End Sub

    Private Sub CicleTime()
        ' The menu handlers are called directly with Nothing, since they don't read their
        ' arguments.
        Select Case ciclu
            Case 0
                tsmiTimp_Click(Nothing, Nothing)
            Case 1
                tsmiDecimal_Click(Nothing, Nothing)
            Case 2
                tsmiData_Click(Nothing, Nothing)
            Case Else

        End Select
    End Sub


    Private Sub frmCurse_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+T does not cycle.
        If e.Modifiers = Keys.Control Then
            If e.KeyCode = Keys.T Then
                ciclu = (ciclu + 1) Mod 3
                CicleTime()
            End If
        End If
    End Sub

End Class
