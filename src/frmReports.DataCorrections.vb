' Repairs stretches of recorded terminal data shown in the report grid dgvRep, and builds MySQL
' statements for the per-terminal table terminal_<Id>_data. Three handlers rebuild or patch the
' `io` text of each affected row. That text is a semicolon-separated list of id:value pairs whose
' ids depend on Terminal.Tip. These handlers append one UPDATE per row to sbSQLCommands, matched
' on the row's `date` converted to UTC, and change the visible grid cells alongside, so the grid
' and the queued SQL agree. The fourth handler deletes a whole time range after confirmation,
' either showing the DELETE in frmSQLCommnads or running it at once.
Imports MySql.Data.MySqlClient
Imports iTextSharp.text.pdf
Imports System.Text
Imports iTextSharp.text
Imports BSE.Windows.Forms
Imports DGVPrinterHelper
Imports System.Drawing.Printing
Imports GMap.NET

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites a selected range of rows as normal recordings. The first row gets zero distance,
    ''' and each later row gets the great-circle distance from the row before it. Exactly two cells
    ''' must be selected, and their rows bound the range in either order. An unparsable date,
    ''' coordinate or contact cell stops the method, and statements already appended to
    ''' sbSQLCommands stay there.
    ''' </summary>
    Private Sub tsmiCorectieLipsaDate_Click(sender As Object, e As EventArgs) Handles tsmiCorectieLipsaDate.Click
        Try
            If dgvRep.SelectedCells.Count <> 2 Then Exit Sub
            Dim RowStart = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
            Dim RowEnd = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)

            Dim UpdateCommand As String = Nothing
            Dim UpdateCommandComplet As String = String.Empty
            Dim StareContact, TensiuneBaterie, OdometruVirtual, SenzorMiscare, IntrareAnalogica1, Directie, Sateliti As Byte
            ' Columns are located by the text in the first grid row, starting at column 3. A
            ' column that is not found leaves its index at 0, which the analog-input check below
            ' reads as absent.
            For c = 3 To dgvRep.ColumnCount - 1
                Select Case dgvRep.Rows(0).Cells(c).Value
                    Case "Stare Contact"
                        StareContact = c
                    Case "Intrare Analogica 1 (mV)" : IntrareAnalogica1 = c
                    Case "Tensiune Baterie (mV)" : TensiuneBaterie = c
                    Case "Odometru Virtual (m)" : OdometruVirtual = c
                    Case "Senzor Miscare" : SenzorMiscare = c
                    Case "Directie" : Directie = c
                    Case "Sateliti" : Sateliti = c
                End Select
            Next
            Dim DataOraVeche, DataOraNoua As Date
            Dim ContactValue As Byte
            ' Column 0 holds the timestamp and column 4 the contact state; these positions are
            ' fixed, unlike the columns looked up above.
            If Date.TryParse(dgvRep.Rows(RowStart).Cells(0).Value, DataOraVeche) = False Then Exit Sub
            If Byte.TryParse(dgvRep.Rows(RowStart).Cells(4).Value, ContactValue) = False Then Exit Sub
            dgvRep.Rows(RowStart).Cells(OdometruVirtual).Value = "0"
            dgvRep.Rows(RowStart).Cells(SenzorMiscare).Value = "0"
            ' A nonzero index means the analog column exists. Its value is carried into io under
            ' id 9 for FM terminals and 22 otherwise.
            If IntrareAnalogica1 Then
                If dgvRep.Rows(RowStart).Cells(IntrareAnalogica1).Value IsNot Nothing Then UpdateCommand = ";" & IIf(Terminal.Tip = TerminalsType.FM, "9", "22") & ":" & dgvRep.Rows(RowStart).Cells(IntrareAnalogica1).Value
            End If
            ' Example for an FM terminal with contact 0, analog 12000, direction 90 and satellites
            ' 8: io becomes "1:0;9:12000;66:13000;199:0;240:0;258:90;259:8". Other terminals use
            ' ids 5, 29, 77 and 173 in the same positions.
            If ContactValue = 0 Then
                dgvRep.Rows(RowStart).Cells(StareContact).Value = "0"
                dgvRep.Rows(RowStart).Cells(TensiuneBaterie).Value = "13000"
                If Terminal.Tip = TerminalsType.FM Then UpdateCommandComplet = "1:0" & UpdateCommand & ";66:13000;199:0;240:0;258:" & dgvRep.Rows(RowStart).Cells(Directie).Value & ";259:" & dgvRep.Rows(RowStart).Cells(Sateliti).Value Else UpdateCommandComplet = "5:0" & UpdateCommand & ";29:13000;77:0;173:0;258:" & dgvRep.Rows(RowStart).Cells(Directie).Value & ";259:" & dgvRep.Rows(RowStart).Cells(Sateliti).Value
            Else
                dgvRep.Rows(RowStart).Cells(StareContact).Value = "1"
                dgvRep.Rows(RowStart).Cells(TensiuneBaterie).Value = "28000"
                If Terminal.Tip = TerminalsType.FM Then UpdateCommandComplet = "1:1" & UpdateCommand & ";66:28000;199:0;240:1;258:" & dgvRep.Rows(RowStart).Cells(Directie).Value & ";259:" & dgvRep.Rows(RowStart).Cells(Sateliti).Value Else UpdateCommandComplet = "5:1" & UpdateCommand & ";29:28000;77:0;173:1;258:" & dgvRep.Rows(RowStart).Cells(Directie).Value & ";259:" & dgvRep.Rows(RowStart).Cells(Sateliti).Value
            End If
            ' The line starting with # labels the batch with the terminal name.
            ' MySqlHelper.EscapeString escapes the io text before it is placed between single
            ' quotes.
            sbSQLCommands.AppendLine("#Corectie Date Lipsa " & Terminal.Name)
            sbSQLCommands.Append("UPDATE terminal_")
            sbSQLCommands.Append(Terminal.Id)
            sbSQLCommands.Append("_data SET `io`='")
            sbSQLCommands.Append(MySqlHelper.EscapeString(UpdateCommandComplet))
            sbSQLCommands.Append("' WHERE `date`='")
            ' The WHERE clause matches `date` in UTC, so the grid timestamp is converted with
            ' ToUniversalTime before formatting.
            sbSQLCommands.Append(DataOraVeche.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
            sbSQLCommands.AppendLine("';")

            ' Column 1 is read as longitude and column 2 as latitude. The start row's position is
            ' the origin for the first distance.
            Dim LongitudineVeche, LatitudineVeche, LongitudineNoua, LatitudineNoua As Double
            If Double.TryParse(dgvRep.Rows(RowStart).Cells(1).Value, LongitudineVeche) = False Then Exit Sub
            If Double.TryParse(dgvRep.Rows(RowStart).Cells(2).Value, LatitudineVeche) = False Then Exit Sub

            RowStart = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
            RowEnd = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
            Dim DistantaMetri As UInteger
            ' Each iteration measures from the previous row's position and moves the origin
            ' forward at the end, so distances are per step and not cumulative from RowStart.
            For i As UInteger = RowStart + 1 To RowEnd
                If Date.TryParse(dgvRep.Rows(i).Cells(0).Value, DataOraNoua) = False Then Exit Sub
                If Double.TryParse(dgvRep.Rows(i).Cells(1).Value, LongitudineNoua) = False Then Exit Sub
                If Double.TryParse(dgvRep.Rows(i).Cells(2).Value, LatitudineNoua) = False Then Exit Sub
                If Byte.TryParse(dgvRep.Rows(i).Cells(4).Value, ContactValue) = False Then Exit Sub
                DistantaMetri = GreatCircleDist(LatitudineVeche, LongitudineVeche, LatitudineNoua, LongitudineNoua)
                If IntrareAnalogica1 Then
                    If dgvRep.Rows(i).Cells(IntrareAnalogica1).Value IsNot Nothing Then
                        If Terminal.Tip = TerminalsType.FM Then
                            UpdateCommand = ";9:" & dgvRep.Rows(i).Cells(IntrareAnalogica1).Value
                        Else
                            UpdateCommand = ";22:" & dgvRep.Rows(i).Cells(IntrareAnalogica1).Value
                        End If
                    End If
                End If

                ' With contact off, the step distance is dropped and odometer and motion are
                ' forced to 0. With contact on, the distance goes into the Odometru Virtual (m)
                ' cell and into id 199 (FM) or 77.
                If ContactValue = 0 Then
                    dgvRep.Rows(i).Cells(StareContact).Value = "0"
                    dgvRep.Rows(i).Cells(TensiuneBaterie).Value = "13000"
                    dgvRep.Rows(i).Cells(OdometruVirtual).Value = "0"
                    dgvRep.Rows(i).Cells(SenzorMiscare).Value = "0"
                    If Terminal.Tip = TerminalsType.FM Then UpdateCommandComplet = "1:0" & UpdateCommand & ";66:13000;199:0;240:0;258:" & dgvRep.Rows(i).Cells(Directie).Value & ";259:" & dgvRep.Rows(i).Cells(Sateliti).Value Else UpdateCommandComplet = "5:0" & UpdateCommand & ";29:13000;77:0;173:0;258:" & dgvRep.Rows(i).Cells(Directie).Value & ";259:" & dgvRep.Rows(i).Cells(Sateliti).Value
                Else
                    dgvRep.Rows(i).Cells(StareContact).Value = "1"
                    dgvRep.Rows(i).Cells(TensiuneBaterie).Value = "28000"
                    dgvRep.Rows(i).Cells(OdometruVirtual).Value = DistantaMetri
                    dgvRep.Rows(i).Cells(SenzorMiscare).Value = "1"
                    ' Example: contact on, FM terminal, step distance 150 gives "1:1", then the
                    ' analog pair if any, then ";66:28000;199:150;240:1" followed by the row's
                    ' direction and satellite pairs.
                    If Terminal.Tip = TerminalsType.FM Then UpdateCommandComplet = "1:1" & UpdateCommand & ";66:28000;199:" & DistantaMetri & ";240:1;258:" & dgvRep.Rows(i).Cells(Directie).Value & ";259:" & dgvRep.Rows(i).Cells(Sateliti).Value Else UpdateCommandComplet = "5:1" & UpdateCommand & ";29:28000;77:" & DistantaMetri & ";173:1;258:" & dgvRep.Rows(i).Cells(Directie).Value & ";259:" & dgvRep.Rows(i).Cells(Sateliti).Value
                End If

                sbSQLCommands.Append("UPDATE terminal_")
                sbSQLCommands.Append(Terminal.Id)
                sbSQLCommands.Append("_data SET `io`='")
                sbSQLCommands.Append(MySqlHelper.EscapeString(UpdateCommandComplet))
                sbSQLCommands.Append("' WHERE `date`='")
                sbSQLCommands.Append(DataOraNoua.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                sbSQLCommands.AppendLine("';")

                LatitudineVeche = LatitudineNoua
                LongitudineVeche = LongitudineNoua
            Next
        Catch ex As Exception
            ' On failure the menu text is reset and the exception is reported through
            ' frmMain.SendError.
            tsmiCorectieDate.Text = "Corectie Lipsa Date"
            frmMain.SendError("tsmiCorectieLipsaDate_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes per-step distances into the column of the first selected cell, for the rows
    ''' between the two selected cells. It uses the GMap PointLatLng stored in each row's "Pos"
    ''' cell. Unlike the handler above, it patches the stored io text instead of rewriting it.
    ''' </summary>
    Private Sub tsmiCorectieOdometru_Click(sender As Object, e As EventArgs) Handles tsmiCorectieOdometru.Click
        Try
            If dgvRep.SelectedCells.Count <> 2 Then Exit Sub
            Dim UpdateCommand As String = String.Empty

            Dim NrColoana = dgvRep.SelectedCells(0).ColumnIndex
            Dim RowStart = Math.Min(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)
            Dim RowEnd = Math.Max(dgvRep.SelectedCells(0).RowIndex, dgvRep.SelectedCells(1).RowIndex)

            'set previous coord
            Dim PrevCoord = DirectCast(dgvRep.Rows(RowStart).Cells("Pos").Value, GMap.NET.PointLatLng)

            ' The # label is appended once, before the loop, so it heads every UPDATE this click
            ' produces.
            sbSQLCommands.AppendLine("#Corectie Date Odometru " & Terminal.Name)
            Dim DataOraNoua As Date
            Dim DistantaMetri As UInteger
            Dim NewCoord As PointLatLng
            For i As UInteger = RowStart + 1 To RowEnd
                If Date.TryParse(dgvRep.Rows(i).Cells(0).Value, DataOraNoua) = False Then Exit Sub
                ' DirectCast throws if the Pos cell holds anything but a PointLatLng, and the
                ' exception is caught below.
                NewCoord = DirectCast(dgvRep.Rows(i).Cells("Pos").Value, GMap.NET.PointLatLng)

                DistantaMetri = GreatCircleDist(PrevCoord.Lat, PrevCoord.Lng, NewCoord.Lat, NewCoord.Lng)
                dgvRep.Rows(i).Cells(NrColoana).Value = DistantaMetri

                ' REPLACE only changes rows whose io contains the exact token ";199:0;" (FM) or
                ' ";77:0;". Rows that already carry a nonzero odometer are left as they are.
                ' Example: a step of 42 yields REPLACE(io,';199:0;',';199:42;').
                If Terminal.Tip = TerminalsType.FM Then
                    sbSQLCommands.Append("UPDATE terminal_")
                    sbSQLCommands.Append(Terminal.Id)
                    sbSQLCommands.Append("_data SET io= REPLACE (io,';199:0;',';199:")
                    sbSQLCommands.Append(DistantaMetri)

                Else
                    sbSQLCommands.Append("UPDATE terminal_")
                    sbSQLCommands.Append(Terminal.Id)
                    sbSQLCommands.Append("_data SET io= REPLACE (io,';77:0;',';77:")
                    sbSQLCommands.Append(DistantaMetri)
                End If
                ' The leading ";'" ends the replacement token and closes its string literal and
                ' the REPLACE call before the WHERE clause.
                sbSQLCommands.Append(";') WHERE `date`='")
                sbSQLCommands.Append(DataOraNoua.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                sbSQLCommands.AppendLine("';")

                PrevCoord = NewCoord
            Next
        Catch ex As Exception
            tsmiCorectieDate.Text = "Corectie Lipsa Odometru"
            frmMain.SendError("tsmiCorectieOdometru_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Forces the engine state on or off for each selected cell's row, serving both menu items. The
    ''' header search matches the one in the first handler.
    ''' </summary>
    Private Sub tsmiFortareMotor_Click(sender As Object, e As EventArgs) Handles tsmiFortareMotorPornit.Click, tsmiFortareMotorOprit.Click
        Dim UpdateCommand As String = Nothing
        Dim UpdateCommandComplet As String = String.Empty

        Dim StareContact, TensiuneBaterie, OdometruVirtual, SenzorMiscare, IntrareAnalogica1, Directie, Sateliti As Byte
        Try
            For c = 3 To dgvRep.ColumnCount - 1
                Select Case dgvRep.Rows(0).Cells(c).Value
                    Case "Stare Contact"
                        StareContact = c
                    Case "Intrare Analogica 1 (mV)" : IntrareAnalogica1 = c
                    Case "Tensiune Baterie (mV)" : TensiuneBaterie = c
                    Case "Odometru Virtual (m)" : OdometruVirtual = c
                    Case "Senzor Miscare" : SenzorMiscare = c
                    Case "Directie" : Directie = c
                    Case "Sateliti" : Sateliti = c
                End Select
            Next

            Dim RowIndex As Integer
            Dim DataOra As Date
            ' Each selected cell yields one UPDATE, so selecting several cells in the same row
            ' queues the same statement more than once. Rows with an unparsable date are skipped
            ' rather than ending the loop.
            For Each CellSelectata As DataGridViewCell In dgvRep.SelectedCells
                RowIndex = CellSelectata.RowIndex
                If Date.TryParse(dgvRep.Rows(RowIndex).Cells(0).Value, DataOra) = False Then Continue For
                ' The clicked item is recognised by its string form, which for a menu item is its
                ' text. Renaming the "Fortare Motor Oprit" item would make both items act as "on".
                Dim Oprit As Boolean = sender.ToString = "Fortare Motor Oprit"
                ' Off sets contact, motion and odometer to 0 and voltage to 13000. On sets contact
                ' and motion to 1 and voltage to 28000, but keeps the row's existing odometer
                ' value.
                If Oprit Then
                    dgvRep.Rows(RowIndex).Cells(StareContact).Value = 0
                    dgvRep.Rows(RowIndex).Cells(SenzorMiscare).Value = 0
                    dgvRep.Rows(RowIndex).Cells(TensiuneBaterie).Value = 13000
                    dgvRep.Rows(RowIndex).Cells(OdometruVirtual).Value = 0
                Else
                    dgvRep.Rows(RowIndex).Cells(StareContact).Value = 1
                    dgvRep.Rows(RowIndex).Cells(SenzorMiscare).Value = 1
                    dgvRep.Rows(RowIndex).Cells(TensiuneBaterie).Value = 28000
                End If
                If IntrareAnalogica1 Then
                    If dgvRep.Rows(RowIndex).Cells(IntrareAnalogica1).Value IsNot Nothing Then UpdateCommand = ";" & IIf(Terminal.Tip = TerminalsType.FM, "9", "22") & ":" & dgvRep.Rows(RowIndex).Cells(IntrareAnalogica1).Value
                End If
                ' For "on", the odometer id (199 or 77) takes whatever the Odometru Virtual cell
                ' currently shows, so a distance filled in earlier by the correction handlers is
                ' kept.
                If Terminal.Tip = TerminalsType.FM Then UpdateCommandComplet = IIf(Oprit, "1:0", "1:1") & UpdateCommand & IIf(Oprit, ";66:13000;199:0;240:0", ";66:28000;199:" & dgvRep.Rows(RowIndex).Cells(OdometruVirtual).Value & ";240:1") & ";258:" & dgvRep.Rows(RowIndex).Cells(Directie).Value & ";259:" & dgvRep.Rows(RowIndex).Cells(Sateliti).Value Else UpdateCommandComplet = IIf(Oprit, "5:0", "5:1") & UpdateCommand & IIf(Oprit, ";29:13000;77:0;173:0", ";29:28000;77:" & dgvRep.Rows(RowIndex).Cells(OdometruVirtual).Value & ";173:1") & ";258:" & dgvRep.Rows(RowIndex).Cells(Directie).Value & ";259:" & dgvRep.Rows(RowIndex).Cells(Sateliti).Value

                sbSQLCommands.Append("UPDATE terminal_" & Terminal.Id & "_data SET `io`='" & MySqlHelper.EscapeString(UpdateCommandComplet) & "' WHERE `date`='" & DataOra.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "';" & ControlChars.NewLine)
            Next
        Catch ex As Exception
            frmMain.SendError("tsmiFortareMotor_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every record of the terminal from DataOra1 to one minute after DataOra2, after a
    ''' Yes/No prompt whose default button is No.
    ''' </summary>
    Private Sub tsmiStergeCursa_Click(sender As Object, e As EventArgs) Handles tsmiStergeCursa.Click
        Try
            If MessageBox.Show("Doriti stergerea cursei pt. " & Terminal.Name & ControlChars.NewLine & "perioada " & DataOra1.ToString("dd-MM-yyyy HH:mm") & " - " & DataOra2.AddMinutes(1).ToString("dd-MM-yyyy HH:mm"), "Stergere Cursa " & Terminal.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            ' The offset is taken at DataOra1 and applied to both bounds, using only its
            ' whole-hour part. Example: with an offset of +3 h and DataOra1 at 10:00, the
            ' condition is `date` >= '...10:00:00' - INTERVAL 3 HOUR, which means 07:00 UTC.
            Dim ofsTimeZone As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(DataOra1)
            Dim sqlCmnd As New frmSQLCommnads
            sqlCmnd.txtSQLCmd.Text = "#Stergere Cursa pt. " & Terminal.Name & " - " & DataOra1.ToString("dd-MM-yyyy HH:mm") & "-" & DataOra2.AddMinutes(1).ToString("dd-MM-yyyy HH:mm") & ControlChars.NewLine
            Dim SQLCommands As String = "DELETE FROM terminal_" & Terminal.Id & "_data WHERE `date` >= '" & DataOra1.ToString("yyyy-MM-dd HH:mm:ss") & "' - INTERVAL " & ofsTimeZone.Hours.ToString("D") & " HOUR AND `date` <= '" & (DataOra2.AddMinutes(1).ToString("yyyy-MM-dd HH:mm:ss")) & "' - INTERVAL " & ofsTimeZone.Hours.ToString("D") & " HOUR;"
            sqlCmnd.txtSQLCmd.Text &= SQLCommands
            ' The statement is passed to frmMain.ScrieMySQLCMD before the form is shown or the
            ' DELETE is run.
            frmMain.ScrieMySQLCMD(SQLCommands)
            ' When frmMain.ShowSQLCmd is set, the command form opens for review. Otherwise the
            ' DELETE runs directly through btnExecuta_Click, the form is disposed, and the user is
            ' told to check the reports.
            If frmMain.ShowSQLCmd = True Then sqlCmnd.Show() Else sqlCmnd.btnExecuta_Click(Nothing, Nothing) : sqlCmnd.Dispose() : sqlCmnd = Nothing : MessageBox.Show("Cursa a fost stearsa." & ControlChars.NewLine & "Verificati corectitudinea rapoartelor", "Verificati Rapoartele", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            frmMain.SendError("tsmiStergeCursa_Click", ex)
        End Try
    End Sub
End Class
