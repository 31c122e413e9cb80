' Moves or copies one trip, meaning the rows of a terminal's data table between DataOra1 and
' DataOra2, to the same or another terminal, optionally shifted in time and with odometer values
' adjusted. The handler reads the choices from frmMutareCopiereCursa and works out the UTC source
' and destination windows. It asks for confirmation, then builds one batch of SQL statements as
' text. The batch stages the rows in a temporary table, rewrites them there, deletes the
' overlapping rows and inserts the staged rows into the destination. The batch is then either
' shown in frmSQLCommnads or executed at once through that form, depending on frmMain.ShowSQLCmd.
Imports MySql.Data.MySqlClient
Imports GMap.NET


Partial Public Class frmReports
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Handles the menu item. Nothing is written to the database here directly: every statement is
    ''' appended to sqlCMDMutaCursa and handed to frmSQLCommnads at the end, so the statement order
    ''' below is the order of execution.
    ''' </summary>
    Private Sub tsmiMutaCursa_Click(sender As Object, e As EventArgs) Handles tsmiMutaCursa.Click

        Try

            ' The dialog gets the current terminal's name, today's date and the selected trip
            ' bounds. The Using block disposes it however the handler exits, including the Exit
            ' Sub paths.
            Using frm As New frmMutareCopiereCursa(Terminal.Name,
                                             Now.Date,
                                             DataOra1,
                                             DataOra2)
            Dim ti As TerminalInfoCL


            ' The target list holds the names of all terminals in frmMain.MyTerminalsList, and the
            ' chosen name is later used as the key back into that list.
            For Each ti In frmMain.MyTerminalsList
                frm.cmbTerminals.Items.Add(ti.Name)
            Next

            Dim sqlCMDMutaCursa As String = Nothing
            Dim SQLCmd As String


            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim UTC_DataOra1 As Date = DataOra1.ToUniversalTime
                ' One minute is added to the end so the window includes the whole last minute. For
                ' example, 10:00 to 10:59 becomes 10:00 to 11:00 UTC, which gives CursaMinutes =
                ' 60.
                Dim DataOra21 As Date = DataOra2.AddMinutes(1)
                Dim UTC_DataOra2 As Date = DataOra21.ToUniversalTime
                Dim CursaMinutes As Integer = (UTC_DataOra2 - UTC_DataOra1).TotalMinutes
                Dim UTC_DataDest As Date
                Dim UTC_DataDest2 As Date
                Dim CarEnginesTerminalName As String = frm.cmbTerminals.SelectedItem
                ' TerminalToMC is a class field, so the chosen destination stays set on the form
                ' after this handler returns.
                TerminalToMC = frmMain.MyTerminalsList(CarEnginesTerminalName)
                Dim MutareCopiere As Boolean = frm.rbtMutare.Checked
                Dim AdjustDate As Boolean = frm.chkCleanData.Checked
                Dim KmAdjust As Decimal = frm.numDifOdo.Value
                Dim TimeSpam As Integer
                ' TimeSpam is the shift in minutes from the source window to the destination
                ' window. For example, an interval of 01:30 with "-" gives -90, so 10:00–11:00
                ' becomes 08:30–09:30.
                If frm.rbtInterval.Checked Then
                    TimeSpam = (frm.dtpInterval.Value.Hour * 60) + frm.dtpInterval.Value.Minute
                    If frm.cmbPozNeg.Text = "-" Then
                        TimeSpam *= -1
                    End If
                    UTC_DataDest = UTC_DataOra1.AddMinutes(TimeSpam)
                    UTC_DataDest2 = UTC_DataOra2.AddMinutes(TimeSpam)
                ElseIf frm.rbtPlecare.Checked Then
                    ' For a chosen departure time, the shift is the destination start minus the
                    ' source start. For example, a source start of 10:00 and a destination start
                    ' of 12:00 give TimeSpam = 120, and the end is then 12:00 plus CursaMinutes.
                    UTC_DataDest = frm.dtpDataStartC.Value.ToUniversalTime
                    TimeSpam = (UTC_DataDest - UTC_DataOra1).TotalMinutes
                    UTC_DataDest2 = UTC_DataDest.AddMinutes(CursaMinutes)

                ElseIf frm.rbtSosire.Checked Then
                    ' For a chosen arrival time, the shift is measured between the ends, and the
                    ' start is derived back by CursaMinutes.
                    UTC_DataDest2 = frm.dtpDataEndC.Value.ToUniversalTime
                    TimeSpam = (UTC_DataDest2 - UTC_DataOra2).TotalMinutes
                    UTC_DataDest = UTC_DataDest2.AddMinutes(CursaMinutes * -1)
                End If
                ' If no option is checked, TimeSpam stays 0 and both destination dates keep the
                ' default Date value.
                DataOra3 = UTC_DataDest.ToLocalTime
                Dim MutareCopiereStr As String = IIf(MutareCopiere, "mutarea", "copierea")
                SQLCmd = "Doriti " & MutareCopiereStr & " cursei de la " & vbCr & vbLf &
                                     Terminal.Name &
                                      " perioada  " & DataOra1.ToString("dd-MM-yyyy HH:mm") & " --  " &
                                       DataOra2.AddMinutes(1).ToString("dd-MM-yyyy HH:mm") & vbCr & vbLf &
                                      "la" & vbCr & vbLf &
                                      TerminalToMC.Name &
                                     " incepand cu " & DataOra3.ToString("dd-MM-yyyy HH:mm") & "?"
                ' The confirmation text is passed to ScrieMySQLCMD before the user answers the
                ' question.
                frmMain.ScrieMySQLCMD(SQLCmd)
                ' The default button is No, and answering No leaves the method before any SQL is
                ' built.
                If MessageBox.Show(SQLCmd, "Mutare/Copiere Cursa " & Terminal.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                    Exit Sub
                End If

                ' mutam datele
                Dim TempTableName As String = "temp" & Now.Millisecond
                ' The temporary table name is "temp" plus the current millisecond (0–999). It has
                ' the structure of terminal_data_model, which the source and destination tables
                ' must match for the SELECT * copies.
                SQLCmd = "CREATE TEMPORARY TABLE " & TempTableName & " LIKE terminal_data_model;"
                sqlCMDMutaCursa &= SQLCmd & vbCrLf
                ' The rows are staged before any DELETE in the batch, so a move still has its data
                ' after the source rows are removed.
                SQLCmd = "INSERT INTO " & TempTableName & " " &
                         "SELECT * FROM terminal_" & Terminal.Id & "_data " &
                         "WHERE `date` >= '" & UTC_DataOra1.ToString("yyyy-MM-dd HH:mm") & "' AND `date` <= '" & UTC_DataOra2.ToString("yyyy-MM-dd HH:mm") & "';"
                sqlCMDMutaCursa &= SQLCmd & vbCrLf
                ' The two updates together shift each date by exactly TimeSpam minutes, because
                ' the second update subtracts the same constant that the first one added.
                If TimeSpam <> 0 Then
                    SQLCmd = "UPDATE " & TempTableName & " " &
                      "SET `date` = TIMESTAMPADD(MINUTE," & (TimeSpam + 525948) & ",`date`);"
                    sqlCMDMutaCursa &= SQLCmd & vbCrLf
                    SQLCmd = "UPDATE " & TempTableName & " " &
                         "SET `date` = TIMESTAMPADD(MINUTE,-525948,`date`);"
                    sqlCMDMutaCursa &= SQLCmd & vbCrLf
                End If
                ' The io text is remapped only when the terminal types differ, and only for FM or
                ' RT targets. The first statement rewrites the leading "5:x;" to "1:x;" (or the
                ' reverse), and the others swap the codes listed in the inline comments.
                If Terminal.Tip <> TerminalToMC.Tip Then
                    If TerminalToMC.Tip = TerminalsType.FM Then
                        '29:x -> 66:   173 -> 240:  ,77->199:
                        SQLCmd = "UPDATE " & TempTableName & " " &
                                "SET io = CONCAT('1:', SUBSTRING(io,3)) WHERE io LIKE '5:_;%';" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "Set io = REPLACE (io,';29:',';66:');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:',';199:');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';173:',';240:');"
                    End If
                    If TerminalToMC.Tip = TerminalsType.RT Then
                        '66->29; 240->173 , 199->77
                        SQLCmd = "UPDATE " & TempTableName & " " &
                               "SET io = CONCAT('5:', SUBSTRING(io,3)) WHERE io LIKE '1:_;%';" & vbCrLf &
                               "UPDATE " & TempTableName & " " &
                               "Set io = REPLACE (io,';66:',';29:');" & vbCrLf &
                               "UPDATE " & TempTableName & " " &
                               "SET io = REPLACE (io,';199:',';77:');" & vbCrLf &
                               "UPDATE " & TempTableName & " " &
                               "SET io = REPLACE (io,';240:',';173:');"
                    End If
                    sqlCMDMutaCursa &= SQLCmd & vbCrLf
                End If

                ' Only the exact values 100 through 800, in steps of 100, of code 77 (RT) or 199
                ' (FM) are rewritten. For example, KmAdjust = 5 turns ";77:100;" into ";77:105;".
                If KmAdjust <> 0 Then
                    ' adjustam kilometrajul
                    If TerminalToMC.Tip = TerminalsType.RT Then
                        SQLCmd = "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:100;',';77:" & (100 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:200;',';77:" & (200 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:300;',';77:" & (300 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                 "SET io = REPLACE (io,';77:400;',';77:" & (400 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:500;',';77:" & (500 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:600;',';77:" & (600 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';77:700;',';77:" & (700 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                 "SET io = REPLACE (io,';77:800;',';77:" & (800 + KmAdjust).ToString & ";');"
                    ElseIf TerminalToMC.Tip = TerminalsType.FM Then
                        SQLCmd = "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';199:100;',';199:" & (100 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';199:200;',';199:" & (200 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';199:300;',';199:" & (300 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                 "SET io = REPLACE (io,';199:400;',';199:" & (400 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';199:500;',';199:" & (500 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';199:600;',';199:" & (600 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                "SET io = REPLACE (io,';199:700;',';199:" & (700 + KmAdjust).ToString & ";');" & vbCrLf &
                                "UPDATE " & TempTableName & " " &
                                 "SET io = REPLACE (io,';199:800;',';199:" & (800 + KmAdjust).ToString & ";');"

                    End If
                    sqlCMDMutaCursa &= SQLCmd & vbCrLf
                End If

                If MutareCopiere Then
                    ' stergem datele din terminalul vechi

                    If AdjustDate Then
                        ' With AdjustDate, the source delete covers the union of the source and
                        ' destination windows. For example, a source window of 10:00–11:00 and a
                        ' destination window of 10:30–11:30 delete 10:00–11:30 from the source
                        ' table.
                        Dim StartPeriod As Date = UTC_DataOra1
                        Dim StopPeriod As Date = UTC_DataOra2
                        Dim NewDate As Date = UTC_DataDest
                        Dim NewDate2 As Date = UTC_DataDest2
                        Dim SdelDataStart As Double = StartPeriod.ToOADate
                        Dim NewDataStart As Double = NewDate.ToOADate
                        Dim UtimaDataStart As Date
                        If SdelDataStart < NewDataStart Then
                            UtimaDataStart = StartPeriod
                        Else
                            UtimaDataStart = NewDate
                        End If
                        Dim SdelDataEnd As Double = StopPeriod.ToOADate
                        Dim NewDataEnd As Double = NewDate2.ToOADate
                        Dim UtimaDataEnd As Date
                        If SdelDataEnd > NewDataEnd Then
                            UtimaDataEnd = StopPeriod
                        Else
                            UtimaDataEnd = NewDate2
                        End If
                        SQLCmd = "DELETE FROM terminal_" & Terminal.Id & "_data " &
                                 "WHERE `date` >= '" & UtimaDataStart.ToString("yyyy-MM-dd HH:mm") & "' AND `date` <= '" & UtimaDataEnd.ToString("yyyy-MM-dd HH:mm") & "';"
                        sqlCMDMutaCursa &= SQLCmd & vbCrLf
                    Else
                        ' Without AdjustDate, only the source window itself is deleted from the
                        ' source terminal.
                        SQLCmd = "DELETE FROM terminal_" & Terminal.Id & "_data " &
                                                     "WHERE `date` >= '" & UTC_DataOra1.ToString("yyyy-MM-dd HH:mm") & "' AND `date` <= '" & UTC_DataOra2.ToString("yyyy-MM-dd HH:mm") & "';"
                        sqlCMDMutaCursa &= SQLCmd & vbCrLf
                    End If
                Else
                    ' aici doar copiem nu stergem nimic
                End If


                ' stergem datele la destinatie
                SQLCmd = "DELETE FROM terminal_" & TerminalToMC.Id & "_data " &
                                         "WHERE `date` >= '" & UTC_DataDest.ToString("yyyy-MM-dd HH:mm") & "' AND `date` <= '" & UTC_DataDest2.ToString("yyyy-MM-dd HH:mm") & "';"
                ' Existing rows in the destination window are removed first, so the insert does
                ' not mix old and moved rows there.
                sqlCMDMutaCursa &= SQLCmd & vbCrLf

                ' copiem datele la destinatie
                SQLCmd = "INSERT INTO terminal_" & TerminalToMC.Id & "_data SELECT * FROM " & TempTableName & ";"
                sqlCMDMutaCursa &= SQLCmd & vbCrLf

                ' inchidere temp
                SQLCmd = "DROP TABLE " & TempTableName & ";"
                sqlCMDMutaCursa &= SQLCmd & vbCrLf
                ' The batch is given to frmSQLCommnads through its text box and is also passed to
                ' ScrieMySQLCMD.
                Dim frmSQL As New frmSQLCommnads
                frmSQL.txtSQLCmd.Text = sqlCMDMutaCursa
                frmMain.ScrieMySQLCMD(sqlCMDMutaCursa)
                ' When ShowSQLCmd is set, the form stays open without blocking and the user runs
                ' the batch from it. No completion message is shown in that case.
                If frmMain.ShowSQLCmd Then
                    frmSQL.Show()
                    Exit Sub
                Else
                    ' Otherwise, the batch runs by calling the form's execute button handler
                    ' directly. The form is then disposed and the completion message is shown.
                    frmSQL.btnExecuta_Click(Nothing, Nothing)
                    frmSQL.Dispose()
                    frmSQL = Nothing
                    MutareCopiereStr = IIf(MutareCopiere, "mutata", "copiata")

                    MessageBox.Show("Cursa a fost " & MutareCopiereStr & "." & vbCrLf & "Verificati corectitudinea rapoartelor",
                 "Verificati Rapoartele", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            End Using
        Catch ex As Exception
            ' Any exception is shown to the user and also reported through frmMain.SendError under
            ' this handler's name.
            MessageBox.Show(ex.Message, "Mutare/Copiere Cursa ")
            frmMain.SendError("tsmiMutaCursa_Click", ex)
        End Try
    End Sub

End Class
