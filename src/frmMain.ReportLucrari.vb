' Builds two grid reports on frmReports from the records in the shared ReportsRecords array while
' running under a BackgroundWorker. One is an attendance log of each employee's first and last
' time per day; the other lists one terminal's stays inside points of interest, with engine time
' and fuel used. Each Make function first turns the records into rows with its DataTo function and
' returns Nothing, after a message, when there are none. It then adds columns whose order follows
' Args.RAgrOrderByDate, a bold header block, a frozen title row and the data rows grouped by date
' or by employee or point. Progress goes through BackWork on each row; a pending cancel sets
' e.Cancel and returns Nothing, and so does any exception, which goes to SendError.
Imports System.ComponentModel
Imports GMap.NET

Partial Public Class frmMain
    Inherits Form

#Region "Reports"

    ''' <summary>
    ''' Returns the filled frmReports without showing it, or Nothing when there are no rows, the
    ''' worker was cancelled or an exception was caught.
    ''' </summary>
    Private Function MakeRaportCondicaPrezenta(Args As ArgsForReport, worker As BackgroundWorker, e As DoWorkEventArgs) As Form
        Dim frm As Form = Nothing
        Try
            Dim DT() As DataRaportCondica = DataToRapCP(ReportsRecords)
            ' Exit Function leaves frm unassigned, so after the message the caller gets Nothing.
            ' ReportsRecords(0) below is read only after this test, so at least one record exists
            ' by then.
            If DT Is Nothing Then
                MessageBox.Show("Raportul nu poate fi generat. Alegeti o alta perioada.", "Eroare generare raport", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Function
            End If
            Dim x As Integer
            Dim frmRaport As New frmReports
            ' The progress calls below divide the DT index by this upper bound of ReportsRecords:
            ' with an upper bound of 200 and x = 50, the value sent is 25.
            Dim IndexProgress As UInteger = ReportsRecords.GetUpperBound(0)
            Dim CurrentDate As Date = ReportsRecords(0).DateTime.Date
            frmRaport.dgvRep.Columns.Clear()
            ' Flag records which order was chosen: 0 when the Data column leads and 1 when the
            ' Angajat column leads.
            If Args.RAgrOrderByDate Then
                frmRaport.dgvRep.Columns.Add("Data", "Data")
                frmRaport.dgvRep.Columns.Add("Angajat", "Angajat")
                frmRaport.Flag = 0
            Else
                frmRaport.dgvRep.Columns.Add("Angajat", "Angajat")
                frmRaport.dgvRep.Columns.Add("Data", "Data")
                frmRaport.Flag = 1
            End If
            frmRaport.dgvRep.Columns.Add("OraInt", "Ora Intrare")
            frmRaport.dgvRep.Columns.Add("OraIes", "Ora Ies")

            frmRaport.dgvRep.Columns("OraInt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Columns("OraIes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Dim BigFont As New Font(frmRaport.dgvRep.Font.FontFamily, frmRaport.dgvRep.Font.Size, FontStyle.Bold)
            ' The header labels go into column index 1, which is Angajat or Data depending on the
            ' order chosen above, and the values go into the time columns.
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item(1).Value = "Grup:"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = MyGroup
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item(1).Value = "Perioada:"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = Args.DataFrom.ToString("dd.MM.yyyy") & "-"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Value = Args.DataTo.ToString("dd.MM.yyyy")
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Data").Value = " "

            ' Titles are set by column name, so each one sits above its own data whatever the
            ' column order. Freezing this row also freezes every row above it, so the header block
            ' stays on screen while scrolling.
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Data").Value = "Data"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Angajat").Value = "Angajat"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = "Ora Inceput"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Value = "Ora Sfarsit"
            frmRaport.dgvRep.Rows(x).Frozen = True

            Dim TimpFunc As New TimeSpan(0)
            If Args.RAgrOrderByDate Then
                ' Distinct days are collected and sorted ascending, and each day then scans the
                ' whole of DT. Within a day, rows keep DT order, which is the order in which each
                ' employee first appeared that day.
                Dim ListaZile As New List(Of Date)
                For Each dr As DataRaportCondica In DT
                    If Not ListaZile.Contains(dr.Data) Then
                        ListaZile.Add(dr.Data)
                    End If
                Next
                ListaZile.Sort()
                Dim FirstDay As Boolean = True
                For Each d As Date In ListaZile
                    For x = 0 To DT.Length - 1
                        If d = DT(x).Data.Date Then
                            Dim nx As Integer = frmRaport.dgvRep.Rows.Add
                            ' The date is written only on the first row of each day; FirstDay is
                            ' set back to True after that day's rows.
                            If FirstDay Then
                                frmRaport.dgvRep.Rows(nx).Cells("Data").Value = d.Date.ToString("dd:MM:yyyy")
                                FirstDay = False
                            End If
                            Dim DrvName As String = GetDriveName(DT(x).IdAngajat)
                            ' When GetDriveName gives no name, the numeric employee id is shown
                            ' instead.
                            If String.IsNullOrEmpty(DrvName) Then
                                frmRaport.dgvRep.Rows(nx).Cells("Angajat").Value = DT(x).IdAngajat
                            Else
                                frmRaport.dgvRep.Rows(nx).Cells("Angajat").Value = DrvName
                            End If
                            frmRaport.dgvRep.Rows(nx).Cells("OraInt").Value = TSShort(DT(x).OraIntrare)
                            frmRaport.dgvRep.Rows(nx).Cells("OraIes").Value = TSShort(DT(x).OraIesire)
                            BackWork.ReportProgress(IIf(x = 0, 0, x / IndexProgress * 100))

                            ' On cancel the partly built form is dropped and Nothing is returned.
                            If worker.CancellationPending Then
                                e.Cancel = True
                                Exit Function
                            End If
                        End If
                    Next
                    FirstDay = True
                    ' A row holding one space follows every day group as a separator.
                    x = frmRaport.dgvRep.Rows.Add
                    frmRaport.dgvRep.Rows.Item(x).Cells.Item("Data").Value = " "
                Next
            Else
                ' Distinct employee ids are sorted numerically ascending, so groups come out in id
                ' order rather than name order.
                Dim ListaAutov As New List(Of ULong)
                For Each dr As DataRaportCondica In DT
                    If Not ListaAutov.Contains(dr.IdAngajat) Then
                        ListaAutov.Add(dr.IdAngajat)
                    End If
                Next
                ListaAutov.Sort()
                Dim FirstZi As Boolean = True
                For Each aut As ULong In ListaAutov
                    For x = 0 To DT.Length - 1
                        If aut = DT(x).IdAngajat Then
                            Dim nx As Integer = frmRaport.dgvRep.Rows.Add
                            ' The employee is named only on the first row of the group, while
                            ' every row carries its own date.
                            If FirstZi Then
                                Dim DrvName As String = GetDriveName(aut)
                                If String.IsNullOrEmpty(DrvName) Then
                                    frmRaport.dgvRep.Rows(nx).Cells("Angajat").Value = aut
                                Else
                                    frmRaport.dgvRep.Rows(nx).Cells("Angajat").Value = DrvName
                                End If
                                FirstZi = False
                            End If
                            frmRaport.dgvRep.Rows(nx).Cells("Data").Value = DT(x).Data.ToString("dd:MM:yyyy")
                            frmRaport.dgvRep.Rows(nx).Cells("OraInt").Value = TSShort(DT(x).OraIntrare)
                            frmRaport.dgvRep.Rows(nx).Cells("OraIes").Value = TSShort(DT(x).OraIesire)
                            BackWork.ReportProgress(IIf(x = 0, 0, x / IndexProgress * 100))

                            If worker.CancellationPending Then
                                e.Cancel = True
                                Exit Function
                            End If
                        End If
                    Next
                    FirstZi = True
                    x = frmRaport.dgvRep.Rows.Add
                    frmRaport.dgvRep.Rows.Item(x).Cells.Item("Data").Value = " "

                Next
            End If
            ' The window title and the export name both carry the chosen period; the export name
            ' writes the times with dots instead of colons.
            frmRaport.Text = "Raport Condica de Prezenta pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frmRaport.TypeReport = ReportType.CondicaPrezenta
            frmRaport.ExportName = "CP " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            frmRaport.btnDelTrip.Visible = False
            frmRaport.chkAllowModifyTrip.Visible = False
            frmRaport.chkAllowEditCell.Visible = False
            frmRaport.DataFrom = Args.DataFrom
            frmRaport.DataTo = Args.DataTo
            ' frm is assigned only after every step has succeeded, so any exception caught above
            ' makes the function return Nothing.
            frm = frmRaport
        Catch ex As Exception
            SendError("MakeRaportCondicaPrezenta", ex)
        End Try
        Return frm
    End Function

    ''' <summary>
    ''' Returns the filled frmReports, or Nothing on no stays, on cancel or on a caught exception.
    ''' </summary>
    Private Function MakeReportLucrari(Args As ArgsForReport, worker As BackgroundWorker, e As DoWorkEventArgs) As Form
        Dim frm As Form = Nothing
        Try
            ' This moves the first record's time in the shared array back to the period start when
            ' it lies less than one hour after it. For example, with DataFrom at 08:00 and the
            ' first record at 08:40, the record becomes 08:00; a record at 09:30 is left alone. A
            ' stay that starts on that record then shows the period start as its entry.
            If ReportsRecords(0).DateTime - Args.DataFrom < New TimeSpan(1, 0, 0) Then
                ReportsRecords(0).DateTime = Args.DataFrom
            End If
            ' In the same way, a last record less than one hour before DataTo is moved to DataTo.
            ' With an empty ReportsRecords these reads throw, and the catch returns Nothing.
            If Args.DataTo - ReportsRecords(ReportsRecords.Length - 1).DateTime < New TimeSpan(1, 0, 0) Then
                ReportsRecords(ReportsRecords.Length - 1).DateTime = Args.DataTo
            End If
            ' The stays come back in time order, since DataToRapLucrari appends them while walking
            ' the records.
            Dim DT() As DataRaportLucrari = DataToRapLucrari(ReportsRecords, Args.Terminal, Args.POICat)
            If DT Is Nothing Then
                MessageBox.Show("Raportul nu poate fi generat. Alegeti o alta perioada.", "Eroare generare raport", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Function
            End If
            Dim x As Integer
            Dim frmRaport As New frmReports
            Dim CarburantOK As Boolean = (Args.Terminal.FuelLevel <> 0)
            Dim TotalFuelOK As Boolean = (Args.Terminal.TotalFuel <> 0)
            Dim IndexProgress As UInteger = ReportsRecords.GetUpperBound(0)
            Dim CurrentDate As Date = ReportsRecords(0).DateTime.Date
            ' ConsumOra is never changed, so rows without consumption or without running time show
            ' 0.00 in the L/h column.
            Dim ConsumOra As Single = 0
            Dim ConsumTotal As Single = 0
            Dim firstDay As Boolean = True
            frmRaport.dgvRep.Columns.Clear()
            ' The hidden Pos column keeps each stay's entry position with its row.
            If Args.RAgrOrderByDate Then
                frmRaport.dgvRep.Columns.Add("Data", "Data")
                frmRaport.dgvRep.Columns.Add("PDI", "PDI")
                frmRaport.dgvRep.Columns.Add("Pos", "Pos")
                frmRaport.dgvRep.Columns("Pos").Visible = False
                frmRaport.Flag = 0
            Else
                frmRaport.dgvRep.Columns.Add("PDI", "PDI")
                frmRaport.dgvRep.Columns.Add("Data", "Data")
                frmRaport.dgvRep.Columns.Add("Pos", "Pos")
                frmRaport.dgvRep.Columns("Pos").Visible = False
                frmRaport.Flag = 1
            End If
            frmRaport.dgvRep.Columns.Add("OraInt", "Ora Intrare")
            frmRaport.dgvRep.Columns.Add("OraIes", "Ora Ies")
            frmRaport.dgvRep.Columns.Add("TFunc", "T.Func.")
            frmRaport.dgvRep.Columns.Add("Consum", "Consum")
            frmRaport.dgvRep.Columns.Add("ConsumOra", "ConsumOra")
            frmRaport.dgvRep.Columns("OraInt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Columns("OraIes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Columns("TFunc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Columns("Consum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Columns("ConsumOra").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Dim BigFont As New Font(frmRaport.dgvRep.Font.FontFamily, frmRaport.dgvRep.Font.Size, FontStyle.Bold)
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = "Autovehicul:"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Value = Args.Terminal.Name
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = "Perioada:"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Value = Args.DataFrom.ToString("dd.MM.yyyy") & "-"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("TFunc").Value = Args.DataTo.ToString("dd.MM.yyyy")
            ' The driver row is added only when the terminal has a driver name, so the header
            ' block has three or four rows.
            If Not String.IsNullOrEmpty(Args.Terminal.DriverName) Then
                x = frmRaport.dgvRep.Rows.Add
                frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
                frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = "Sofer:"
                frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Value = Args.Terminal.DriverName
            End If
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Data").Value = " "

            ' As in the attendance report, freezing the title row keeps it and the header rows
            ' above it in view.
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Data").Value = "Data"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("PDI").Value = "PDI"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraInt").Value = "Ora Intrarii"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("OraIes").Value = "Ora Iesirii"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("TFunc").Value = "Timp Func."
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Consum").Value = "Consum (L)"
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("ConsumOra").Value = "Consum (L/h)"
            frmRaport.dgvRep.Rows(x).Frozen = True
            Dim TimpFunc As New TimeSpan(0)
            If Args.RAgrOrderByDate Then
                ' LastDate starts at the default Date, so the first row always shows its date.
                ' Because DT is in time order, later rows show a date only when the day changes.
                Dim LastDate As Date
                For x = 0 To DT.Length - 1
                    Dim nx As Integer = frmRaport.dgvRep.Rows.Add
                    If DT(x).Data.Date > LastDate Then
                        frmRaport.dgvRep.Rows.Item(nx).Cells.Item("Data").Value = DT(x).Data.ToString("dd:MM:yyyy")
                        LastDate = DT(x).Data.Date
                    End If
                    frmRaport.dgvRep.Rows(nx).Cells("PDI").Value = DT(x).PDI
                    frmRaport.dgvRep.Rows(nx).Cells("Pos").Value = DT(x).Pos
                    frmRaport.dgvRep.Rows(nx).Cells("OraInt").Value = TSShort(DT(x).OraIntrare)
                    frmRaport.dgvRep.Rows(nx).Cells("OraIes").Value = TSShort(DT(x).OraIesire)
                    frmRaport.dgvRep.Rows(nx).Cells("TFunc").Value = TSShort(DT(x).TimpFunctionare)
                    TimpFunc += DT(x).TimpFunctionare
                    frmRaport.dgvRep.Rows(nx).Cells("Consum").Value = DT(x).Consum.ToString("F2")
                    If DT(x).Consum > 0 AndAlso DT(x).TimpFunctionare.TotalHours > 0 Then
                        ' Litres per hour is consumption over running hours, so 3.5 L over 1 h 30
                        ' min gives 3.5 / 1.5 = 2.33. The test skips the division when nothing was
                        ' used or the engine did not run.
                        frmRaport.dgvRep.Rows(nx).Cells("ConsumOra").Value = (DT(x).Consum / DT(x).TimpFunctionare.TotalHours).ToString("F2")
                    Else
                        frmRaport.dgvRep.Rows(nx).Cells("ConsumOra").Value = ConsumOra.ToString("F2")
                    End If
                    ' Totals include every row, also those with zero consumption or zero running
                    ' time.
                    ConsumTotal += DT(x).Consum
                    BackWork.ReportProgress(IIf(x = 0, 0, x / IndexProgress * 100))
                    If worker.CancellationPending Then
                        e.Cancel = True
                        Exit Function
                    End If
                Next
            Else
                ' Point groups keep the order in which each point first appears and are not
                ' sorted; each group scans the whole of DT. The point name goes only on a group's
                ' first row.
                Dim ListaArie As New List(Of String)
                For Each dr As DataRaportLucrari In DT
                    If Not ListaArie.Contains(dr.PDI) Then
                        ListaArie.Add(dr.PDI)
                    End If
                Next
                For Each arie As String In ListaArie
                    firstDay = True
                    For x = 0 To DT.Length - 1
                        If arie = DT(x).PDI Then
                            Dim nx As Integer = frmRaport.dgvRep.Rows.Add
                            If firstDay Then
                                frmRaport.dgvRep.Rows(nx).Cells("PDI").Value = DT(x).PDI
                                firstDay = False
                            End If
                            frmRaport.dgvRep.Rows(nx).Cells("Pos").Value = DT(x).Pos
                            frmRaport.dgvRep.Rows(nx).Cells("Data").Value = DT(x).Data.ToString("dd:MM:yyyy")
                            frmRaport.dgvRep.Rows(nx).Cells("OraInt").Value = TSShort(DT(x).OraIntrare)
                            frmRaport.dgvRep.Rows(nx).Cells("OraIes").Value = TSShort(DT(x).OraIesire)
                            frmRaport.dgvRep.Rows(nx).Cells("TFunc").Value = TSShort(DT(x).TimpFunctionare)
                            TimpFunc += DT(x).TimpFunctionare
                            frmRaport.dgvRep.Rows(nx).Cells("Consum").Value = DT(x).Consum.ToString("F2")
                            If DT(x).Consum > 0 AndAlso DT(x).TimpFunctionare.TotalHours > 0 Then
                                frmRaport.dgvRep.Rows(nx).Cells("ConsumOra").Value = (DT(x).Consum / DT(x).TimpFunctionare.TotalHours).ToString("F2")
                            Else
                                frmRaport.dgvRep.Rows(nx).Cells("ConsumOra").Value = ConsumOra.ToString("F2")
                            End If
                            ConsumTotal += DT(x).Consum
                            BackWork.ReportProgress(IIf(x = 0, 0, x / IndexProgress * 100))
                            If worker.CancellationPending Then
                                e.Cancel = True
                                Exit Function
                            End If
                        End If
                    Next
                Next
            End If
            ' The totals row divides total litres by total running hours, not the mean of the row
            ' values: 3 L in 2 h plus 1 L in 0 h gives 4 / 2 = 2.00.
            x = frmRaport.dgvRep.Rows.Add
            frmRaport.dgvRep.Rows(x).DefaultCellStyle.Font = BigFont
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("TFunc").Value = TSShort(TimpFunc)
            frmRaport.dgvRep.Rows.Item(x).Cells.Item("Consum").Value = ConsumTotal.ToString("F2")
            If ConsumTotal > 0 AndAlso TimpFunc.TotalHours > 0 Then
                frmRaport.dgvRep.Rows.Item(x).Cells.Item("ConsumOra").Value = (ConsumTotal / TimpFunc.TotalHours).ToString("F2")
            Else
                frmRaport.dgvRep.Rows.Item(x).Cells.Item("ConsumOra").Value = ConsumOra.ToString("F2")
            End If

            ' The terminal name appears in both the window title and the export name, along with
            ' the period.
            frmRaport.Text = "Raport Lucrari a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frmRaport.TypeReport = ReportType.RaportLucrari
            frmRaport.ExportName = "RL " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            frmRaport.btnDelTrip.Visible = False
            frmRaport.chkAllowModifyTrip.Visible = False
            frmRaport.chkAllowEditCell.Visible = False
            frmRaport.DataFrom = Args.DataFrom
            frmRaport.DataTo = Args.DataTo
            ' As in the attendance report, frm is set last, so a caught exception returns Nothing.
            frm = frmRaport
        Catch ex As Exception
            SendError("MakeReportLucrari", ex)
        End Try
        Return frm
    End Function

    ''' <summary>
    ''' One attendance row per employee and day: the first and the last record of that employee
    ''' on that day. A GCP record carries the employee id as the value of its first IO element,
    ''' and the records come in time order. Returns Nothing when no record carries an id.
    ''' </summary>
    Friend Function DataToRapCP(ByVal Records() As AVLRecord) As DataRaportCondica()
        ' Lista holds one row per employee and day, at the position where that pair first
        ' appeared.
        Dim Lista As New List(Of DataRaportCondica)
        Try
            For Each Rec As AVLRecord In Records
                ' Records without IO elements carry no employee id and are skipped.
                If Rec.IoElem Is Nothing OrElse Rec.IoElem.Length = 0 Then Continue For
                Dim Rand As New DataRaportCondica With {.IdAngajat = Rec.IoElem(0).Value, .Data = Rec.DateTime.Date, .OraIntrare = Rec.DateTime.TimeOfDay}
                Dim k As Integer = Lista.FindIndex(Function(d) d.IdAngajat = Rand.IdAngajat AndAlso d.Data = Rand.Data)
                ' For an existing pair, the stored entry time is kept and the row is removed, then
                ' reinserted at the same index with the new exit, so the order never changes. A
                ' new pair is appended. For example, employee 7 seen at 08:02, 12:30 and 16:45 on
                ' one day gives a single row from 08:02 to 16:45; a single record gives equal
                ' entry and exit.
                If k >= 0 Then Rand.OraIntrare = Lista(k).OraIntrare : Lista.RemoveAt(k) Else k = Lista.Count
                Rand.OraIesire = Rec.DateTime.TimeOfDay
                Lista.Insert(k, Rand)
            Next
        Catch ex As Exception
            ' After an exception, the rows built so far are still returned below.
            SendError("DataToRapCP", ex)
        End Try
        If Lista.Count = 0 Then Return Nothing
        Return Lista.ToArray
    End Function

    ''' <summary>
    ''' One row per stay inside a point of interest of category POICat ("<Toate>" takes every
    ''' category, "<Nedefinit>" the points without one): entry and exit time, engine time inside
    ''' and the fuel used there by the terminal's consumption source. Returns Nothing when there
    ''' is no stay.
    ''' </summary>
    Friend Function DataToRapLucrari(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL, ByVal POICat As String) As DataRaportLucrari()
        Dim Lista As New List(Of DataRaportLucrari)
        Try
            Dim Viz As New DataRaportLucrari
            Dim Start As Integer = -1
            ' The loop runs one pass past the last record. On that pass Nume stays Nothing, so a
            ' stay still open at the end is closed.
            For i As Integer = 0 To Records.Length
                Dim Nume As String = Nothing
                If i < Records.Length Then
                    Dim iPOIInfo As POIInfo = GetPOIInfo(New PointLatLng(Records(i).Lat, Records(i).Lon))
                    ' Nume stays Nothing when the position is in no point of interest or the
                    ' point's category does not pass the POICat filter.
                    If iPOIInfo IsNot Nothing AndAlso (POICat = "<Toate>" OrElse POICat = iPOIInfo.Category OrElse (POICat = "<Nedefinit>" And String.IsNullOrEmpty(iPOIInfo.Category))) Then Nume = iPOIInfo.Name
                End If
                ' The stay ends at the last record inside the point.
                If Start >= 0 AndAlso Nume <> Viz.PDI Then
                    ' This runs when the open stay's point differs from the current one: on
                    ' leaving all points, on entering another point, or on the extra final pass.
                    ' VB compares a Nothing string as empty, so Nothing <> name is True.
                    Viz.OraIesire = Records(i - 1).DateTime.TimeOfDay
                    ' Each gap between two records inside the stay counts as engine time when the
                    ' engine ran at the earlier record. For example, records at 10:00 (running),
                    ' 10:05 (stopped) and 10:20 add 5 minutes. A stay with one record gets zero.
                    For j As Integer = Start + 1 To i - 1
                        If EngineRun(Terminal, Records(j - 1)) Then Viz.TimpFunctionare += Records(j).DateTime - Records(j - 1).DateTime
                    Next
                    ' The fuel source follows the terminal. FMS reads the first and last records
                    ' of the stay, and the fuel counter gets their indexes instead.
                    Select Case GetConsumptionType(Terminal)
                        Case TipConsum.FMS : Viz.Consum = GetFMSTotalFuelUsed(Records(Start), Records(i - 1), Terminal)
                        Case TipConsum.FuelCounter : Viz.Consum = GetFCTotalFuelUsed(Start, i - 1, Terminal)
                        ' The level drop from entry to exit is floored at zero, so refuelling
                        ' inside a point gives 0 rather than a negative figure.
                        Case TipConsum.ANFL, TipConsum.DFL : Viz.Consum = Math.Max(0, GetFuelLevel(Records(Start), Terminal) - GetFuelLevel(Records(i - 1), Terminal))
                        ' A norm works only when TipNorma is 2, as running hours times
                        ' ConsumMediuNorm: 1.5 h at 4 gives 6. Other norm types leave Consum at
                        ' the value the new row started with.
                        Case TipConsum.Normat : If Terminal.TipNorma = 2 Then Viz.Consum = Viz.TimpFunctionare.TotalHours * Terminal.ConsumMediuNorm
                    End Select
                    Lista.Add(Viz)
                    ' After the stay is closed, the same record can open the next one below.
                    ' Moving straight from one point to another therefore closes the first stay
                    ' and opens the second on one record.
                    Start = -1
                End If
                If Start < 0 AndAlso Nume IsNot Nothing Then
                    Start = i
                    ' Data keeps the full entry date and time. Entry and exit keep only the time
                    ' of day, so a stay that crosses midnight shows an exit earlier than its
                    ' entry.
                    Viz = New DataRaportLucrari With {.Data = Records(i).DateTime, .PDI = Nume, .Pos = New PointLatLng(Records(i).Lat, Records(i).Lon), .OraIntrare = Records(i).DateTime.TimeOfDay}
                End If
            Next
        Catch ex As Exception
            SendError("DataToRapLucrari", ex)
        End Try
        ' Nothing tells the caller that no stay matched, and it then shows the error message.
        If Lista.Count = 0 Then Return Nothing
        Return Lista.ToArray
    End Function

#End Region


End Class
