' Builds three report forms on a background worker from the shared ReportsRecords array: a trip
' sheet that pairs departure and arrival points, a raw-data grid with one column per IO element,
' and an alarm list. Each method creates a frmReports, defines its columns, writes caption rows
' into the grid as ordinary rows, then walks the records. During the walk it reports progress
' through BackWork and, when the worker asks to cancel, sets e.Cancel and returns Nothing.
' Exceptions go to SendError and also yield Nothing; on success the filled form is returned,
' carrying title, export name, ReportType, terminal and period.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports MySql.Data.MySqlClient
Imports BSE.Windows.Forms
Imports System.ComponentModel
Imports System.Math
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting
Imports GMap.NET.WindowsForms.Markers


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Rapoarte"
    ''' <summary>
    ''' Trip sheet built from FPP points: a point with Distance &gt; 0 opens a row with its
    ''' departure time, and the next point without distance fills the arrival half of that same row,
    ''' taking the leg distance stored on the previous point and the time between the two points.
    ''' </summary>
    Private Function MakeFPTip2FM(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        'FP in minute
        Dim TotalDurDep As New TimeSpan
        Dim TotalStandTime As New TimeSpan
        Dim ToReturn As Form = Nothing
        Try
            Dim frmToAdd As New frmReports
            Dim T As Double = 0
            Dim FPP() As FPPoint = Nothing
            Dim Key As Integer
            ' A nonzero odometer type selects the FMS variants of the point conversion below.
            Dim ApelFunc As Boolean = GetOdometerType(Args.Terminal) <> 0
            Dim IndPlec As Double
            Dim DifKm As Double
            Dim Dif As Single
            Dim GSM As Single = 0
            Dim TotalDif As Double
            Dim IndexLuxor As Short
            ' Ids searched in Terminal.ExtraSave; when found, the id itself becomes IndexLuxor and
            ' is passed to GetFMSOdometru, while 0 means none was found.
            Dim IdUzina As UShort = 146
            Dim IdDisplay As UShort = 87

            ' Models 3, 7 and 8 look for IdUzina and model 1 for IdDisplay; any other model keeps
            ' IndexLuxor at 0, which hides the IndexOdo and DifIndex columns.
            Select Case Args.Terminal.IdModel
                Case 3, 7, 8
                    Dim IsTerminalHasIdUzina As Integer = Array.IndexOf(Args.Terminal.ExtraSave, IdUzina)
                    IndexLuxor = If(IsTerminalHasIdUzina < 0, 0, IdUzina)

                Case 1
                    Dim IsTerminalHasIdDisplay As Integer = Array.IndexOf(Args.Terminal.ExtraSave, IdDisplay)
                    IndexLuxor = If(IsTerminalHasIdDisplay < 0, 0, IdDisplay)
            End Select

            ' FMSCondition holds only when an id was found and the terminal's Odometru is 0; it
            ' gates the DifIndex column, its caption and every value written to it.
            Dim FMSCondition As Boolean = IndexLuxor <> 0 And Args.Terminal.Odometru = 0

            ' The four branches cover every combination of ApelFunc and IgnoreSM, so exactly one
            ' conversion fills FPP.
            If ApelFunc And Args.IgnoreSM <> True Then
                FPP = DataToFP2FMS(ReportsRecords, Args.Terminal)
            ElseIf ApelFunc And Args.IgnoreSM Then
                FPP = DataToFP2FMSIgnoreSM(ReportsRecords, Args.Terminal)
            ElseIf ApelFunc = False And Args.IgnoreSM <> True Then
                FPP = DataToFP2(ReportsRecords, Args.Terminal)
            ElseIf ApelFunc = False And Args.IgnoreSM Then
                FPP = DataToFP2IgnoreSM(ReportsRecords, Args.Terminal)
            End If

            ' An empty FPP makes the later FPP(0) access throw; the Catch then reports the error
            ' and the method returns Nothing.
            Dim MaxFPP As Integer = FPP.Length - 1


            frmToAdd.dgvRep.Columns.Clear()
            frmToAdd.dgvRep.Columns.Add("Date1", "Data")
            frmToAdd.dgvRep.Columns.Add("Hour1", "Ora")
            frmToAdd.dgvRep.Columns.Add("From", "Plecare")
            frmToAdd.dgvRep.Columns.Add("Date2", "Data")
            frmToAdd.dgvRep.Columns.Add("Hour2", "Ora")
            frmToAdd.dgvRep.Columns.Add("To", "Destinatie")
            frmToAdd.dgvRep.Columns.Add("Distance", "Distanta")
            frmToAdd.dgvRep.Columns.Add("DurDep", "Dur Dep")
            frmToAdd.dgvRep.Columns.Add("AvgSpeed", "Viteza M")
            frmToAdd.dgvRep.Columns.Add("Stand", "Stat")
            frmToAdd.dgvRep.Columns.Add("Pos", "Pos")

            ' Pos is hidden and holds the arrival PointLatLng for each row.
            frmToAdd.dgvRep.Columns("Pos").Visible = False
            frmToAdd.dgvRep.Columns("Distance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmToAdd.dgvRep.Columns("DurDep").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmToAdd.dgvRep.Columns("AvgSpeed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmToAdd.dgvRep.Columns("Stand").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Later writes to DifIndex use these same conditions, because indexing a column by a
            ' name that was never added throws.
            If ShowDifOdoRFP AndAlso Args.UseFMSLLS Then
                If FMSCondition Then
                    frmToAdd.dgvRep.Columns.Add("DifIndex", "DifIndex")
                    frmToAdd.dgvRep.Columns("DifIndex").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            End If

            ' The same ShowOdoIndexFP and IndexLuxor test guards the IndexOdo caption and values,
            ' keeping them in step with this column.
            If ShowOdoIndexFP AndAlso IndexLuxor <> 0 Then
                frmToAdd.dgvRep.Columns.Add("IndexOdo", "IndexOdo")
                frmToAdd.dgvRep.Columns("IndexOdo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If ShowButtonCells Then
                frmToAdd.dgvRep.Columns.Add("Traseu", "Traseu")
                frmToAdd.dgvRep.Columns.Add("FAZ", "FAZ")

            End If
            Dim Font As New Font(frmToAdd.dgvRep.Font.FontFamily, frmToAdd.dgvRep.Font.Size, FontStyle.Bold)
            ' Title rows: the label goes in Date2, right aligned, and the value goes in To, all in
            ' bold.
            Key = frmToAdd.dgvRep.Rows.Add()
            frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font

            frmToAdd.dgvRep.Rows(Key).Cells("Date2").Value = "Vehicul:"
            frmToAdd.dgvRep.Rows(Key).Cells("Date2").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmToAdd.dgvRep.Rows(Key).Cells("To").Value = Args.Terminal.Name
            Key = frmToAdd.dgvRep.Rows.Add()
            frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font

            frmToAdd.dgvRep.Rows(Key).Cells("Date2").Value = "Perioada:"
            frmToAdd.dgvRep.Rows(Key).Cells("Date2").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frmToAdd.dgvRep.Rows(Key).Cells("To").Value = Args.DataFrom.ToString("dd.MM.yyyy HH:mm") + "-" + Args.DataTo.ToString("dd.MM.yyyy HH:mm")

            If String.IsNullOrEmpty(Args.Terminal.DriverName) = False Then
                Key = frmToAdd.dgvRep.Rows.Add()
                frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font

                frmToAdd.dgvRep.Rows(Key).Cells("Date2").Value = "Sofer:"
                frmToAdd.dgvRep.Rows(Key).Cells("Date2").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                frmToAdd.dgvRep.Rows(Key).Cells("To").Value = Args.Terminal.DriverName
            End If

            Key = frmToAdd.dgvRep.Rows.Add()
            frmToAdd.dgvRep.Rows(Key).Cells("Date1").Value = " "

            ' Starting odometer of the first point, divided by 1000 and shown with two decimals;
            ' for example, 123456789 is shown as 123456.79.
            If Args.UseFMSLLS = True AndAlso ShowOdoIndexFP AndAlso (ApelFunc = True Or FMSCondition) Then
                Key = frmToAdd.dgvRep.Rows.Add()
                frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font
                frmToAdd.dgvRep.Rows(Key).Cells("To").Value = "Index Km Bord"
                frmToAdd.dgvRep.Rows(Key).Cells("Distance").Value = (GetFMSOdometru(FPP(0).AVL, Args.Terminal, IndexLuxor) / 1000).ToString("F2")
            End If

            ' Column captions are repeated as a bold data row, so they sit directly above the trip
            ' rows.
            Key = frmToAdd.dgvRep.Rows.Add()

            frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font
            frmToAdd.dgvRep.Rows(Key).Cells("Date1").Value = "Data"
            frmToAdd.dgvRep.Rows(Key).Cells("Hour1").Value = "Ora"
            frmToAdd.dgvRep.Rows(Key).Cells("From").Value = "Plecare"
            frmToAdd.dgvRep.Rows(Key).Cells("Date2").Value = "Data"
            frmToAdd.dgvRep.Rows(Key).Cells("Hour2").Value = "Ora"
            frmToAdd.dgvRep.Rows(Key).Cells("To").Value = "Destinatie"
            frmToAdd.dgvRep.Rows(Key).Cells("Distance").Value = "Distanta"
            frmToAdd.dgvRep.Rows(Key).Cells("DurDep").Value = "T.Dep."
            frmToAdd.dgvRep.Rows(Key).Cells("AvgSpeed").Value = "Viteza Med."
            frmToAdd.dgvRep.Rows(Key).Cells("Stand").Value = "T.Stat."

            If ShowDifOdoRFP AndAlso Args.UseFMSLLS Then
                If FMSCondition Then
                    frmToAdd.dgvRep.Rows(Key).Cells("DifIndex").Value = "Dif. Index"
                End If
            End If

            If ShowOdoIndexFP AndAlso IndexLuxor <> 0 Then
                frmToAdd.dgvRep.Rows(Key).Cells("IndexOdo").Value = "Index Km"
            End If

            ' Initial departure index; each moving point resets it to the odometer of the point
            ' before it.
            IndPlec = GetFMSOdometru(FPP(0).AVL, Args.Terminal, IndexLuxor) / 1000

            For j As Integer = 0 To MaxFPP
                If FPP(j).Distance > 0 Then
                    Key = frmToAdd.dgvRep.Rows.Add()
                    frmToAdd.dgvRep.Rows(Key).Cells("Date1").Value = FPP(j).AVL.DateTime.ToString("dd.MM.yyyy")
                    frmToAdd.dgvRep.Rows(Key).Cells("Hour1").Value = FPP(j).AVL.DateTime.ToString("HH:mm")
                    ' The departure address is the previous point, where the leg began; only the
                    ' first point uses its own position.
                    If j = 0 Then
                        IndPlec = GetFMSOdometru(FPP(0).AVL, Args.Terminal, IndexLuxor) / 1000
                        frmToAdd.dgvRep.Rows(Key).Cells("From").Value = AdressForReport(New GMap.NET.PointLatLng(FPP(0).AVL.Lat, FPP(0).AVL.Lon), ShowPozKm)
                    Else
                        IndPlec = GetFMSOdometru(FPP(j - 1).AVL, Args.Terminal, IndexLuxor) / 1000

                        frmToAdd.dgvRep.Rows(Key).Cells("From").Value = AdressForReport(New GMap.NET.PointLatLng(FPP(j - 1).AVL.Lat, FPP(j - 1).AVL.Lon), ShowPozKm)
                    End If

                    If ShowButtonCells = True Then
                        Dim btnC As New DataGridViewButtonCell()
                        btnC.Value = "Traseu"
                        ' Replacing the cell object turns this row's Traseu and FAZ cells into
                        ' buttons; rows without a leg keep plain text cells.
                        frmToAdd.dgvRep.Rows(Key).Cells("Traseu") = btnC
                        Dim btnF As New DataGridViewButtonCell()
                        btnF.Value = "FAZ"
                        frmToAdd.dgvRep.Rows(Key).Cells("FAZ") = btnF

                    End If

                    ' Distance for a leg is added to GSM when its start time falls outside a
                    ' schedule entry for that weekday; each matching entry adds it again.
                    If ShowDistWorkHour Then
                        For Each Prog As ProgLucru In WorkHours
                            If FPP(j).AVL.DateTime.DayOfWeek = Prog.Zi Then
                                ' The comparisons are strict, so a start exactly at OraStart or
                                ' OraSfarsit counts as outside. For example, with an 08:00–16:00
                                ' window, a leg of 15300 starting at 07:30 adds 15.3, while one
                                ' starting at 10:00 adds nothing.
                                If FPP(j).AVL.DateTime - FPP(j).AVL.DateTime.Date > Prog.OraStart And FPP(j).AVL.DateTime - FPP(j).AVL.DateTime.Date < Prog.OraSfarsit Then

                                Else
                                    GSM += FPP(j).Distance / 1000
                                End If
                            End If
                        Next

                    End If
                Else
                    ' A point without distance at j = 0 has no departure row before it, so it gets
                    ' its own row. Otherwise Key still points at the row opened by the preceding
                    ' moving point, and the arrival fields are written there.
                    If j = 0 Then
                        Key = frmToAdd.dgvRep.Rows.Add()
                    End If

                    frmToAdd.dgvRep.Rows(Key).Cells("Date2").Value = FPP(j).AVL.DateTime.ToString("dd.MM.yyyy")
                    frmToAdd.dgvRep.Rows(Key).Cells("Hour2").Value = FPP(j).AVL.DateTime.ToString("HH:mm")
                    frmToAdd.dgvRep.Rows(Key).Cells("To").Value = AdressForReport(New GMap.NET.PointLatLng(FPP(j).AVL.Lat, FPP(j).AVL.Lon), ShowPozKm)
                    frmToAdd.dgvRep.Rows(Key).Cells("Pos").Value = New GMap.NET.PointLatLng(FPP(j).AVL.Lat, FPP(j).AVL.Lon)

                    If j = 0 Then
                        frmToAdd.dgvRep.Rows(Key).Cells("Distance").Value = "0 km"
                        frmToAdd.dgvRep.Rows(Key).Cells("DurDep").Value = "00:00"
                        frmToAdd.dgvRep.Rows(Key).Cells("AvgSpeed").Value = "0 km/h"
                    Else
                        ' The leg distance sits on the previous point; 12350 becomes 12.35 km, and
                        ' T sums these for the totals row.
                        Dif = FPP(j - 1).Distance / 1000
                        frmToAdd.dgvRep.Rows(Key).Cells("Distance").Value = Dif.ToString("F2") + " km"
                        T += Dif

                        ' Driving time runs from the departure point to this arrival point and
                        ' feeds both the row and TotalDurDep.
                        Dim TS As TimeSpan = FPP(j).AVL.DateTime - FPP(j - 1).AVL.DateTime

                        TotalDurDep = TotalDurDep + TS

                        frmToAdd.dgvRep.Rows(Key).Cells("DurDep").Value = TSShort(TS)
                        ' Average speed over the leg, e.g. 12.35 km in 20 minutes is 37.05 km/h.
                        ' Equal timestamps make TotalHours 0, and the speed is then shown as 0.
                        Dim Calc As Double = IIf(TS.TotalHours = 0, 0, Dif / TS.TotalHours)
                        frmToAdd.dgvRep.Rows(Key).Cells("AvgSpeed").Value = Calc.ToString("F2") + " km/h"
                    End If

                    ' Stand time is taken from the arrival point and summed for the totals row.
                    frmToAdd.dgvRep.Rows(Key).Cells("Stand").Value = TSShort(FPP(j).StandTime)
                    TotalStandTime += FPP(j).StandTime

                    'Diferenta de odometru FMS -gps se citeste si din ioelement = 87-ODO_INDEX_KM si trebuie bifa ShowDifOdoRFP
                    DifKm = ((GetFMSOdometru(FPP(j).AVL, Args.Terminal, IndexLuxor) / 1000) - IndPlec) - Dif
                    If Args.UseFMSLLS AndAlso (FMSCondition And ShowDifOdoRFP) Then
                        frmToAdd.dgvRep.Rows(Key).Cells("DifIndex").Value = DifKm.ToString("F2")
                    End If

                    TotalDif += DifKm

                    If ShowOdoIndexFP AndAlso IndexLuxor <> 0 Then
                        frmToAdd.dgvRep.Rows(Key).Cells("IndexOdo").Value = (GetFMSOdometru(FPP(j).AVL, Args.Terminal, IndexLuxor) / 1000).ToString("F2")
                    End If
                End If

                ' Progress as a percentage of points; j = 5 of MaxFPP 20 reports 25. The j = 0
                ' case is forced to 0 because IIf evaluates both branches.
                BackWork.ReportProgress(IIf(j = 0, 0, j / MaxFPP * 100))
                If worker.CancellationPending Then
                    e.Cancel = True
                    ' ToReturn is still Nothing at this point, so a cancelled run yields no form.
                    Return ToReturn
                End If
            Next

            ' Totals row: T is the sum of leg distances, and the average speed is T over the total
            ' driving hours. For example, 60 km over 1.5 h gives 40 km/h, and zero driving time
            ' gives 0.
            Key = frmToAdd.dgvRep.Rows.Add()
            frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font
            frmToAdd.dgvRep.Rows(Key).Cells("To").Value = "Total Perioada"
            frmToAdd.dgvRep.Rows(Key).Cells("Distance").Value = T.ToString("f2") + " km"
            frmToAdd.dgvRep.Rows(Key).Cells("DurDep").Value = TSShort(TotalDurDep)
            Dim MediaVit As Double = IIf(TotalDurDep.TotalHours = 0, 0, T / TotalDurDep.TotalHours)
            frmToAdd.dgvRep.Rows(Key).Cells("AvgSpeed").Value = MediaVit.ToString("f2") & " km/h"
            frmToAdd.dgvRep.Rows(Key).Cells("Stand").Value = TSShort(TotalStandTime)

            If Args.UseFMSLLS AndAlso ((FMSCondition) And ShowDifOdoRFP) Then
                frmToAdd.dgvRep.Rows(Key).Cells("DifIndex").Value = TotalDif.ToString("F2")
            End If


            ' Distance summed in GSM for legs outside the work schedule.
            If ShowDistWorkHour Then
                Key = frmToAdd.dgvRep.Rows.Add()
                frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font
                frmToAdd.dgvRep.Rows(Key).Cells("To").Value = "Distanta Totala parcursa in interses personal"
                frmToAdd.dgvRep.Rows(Key).Cells("Distance").Value = GSM.ToString("F2") + " Km"

            End If

            ' The title and export name embed the terminal name and period; the export name uses
            ' dots in the times.
            frmToAdd.Text = "Foaie de parcurs a " + Args.Terminal.Name + " pt perioada: " + Args.DataFrom.ToString("dd.MM.yyyy HH:mm") + "-" + Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frmToAdd.TypeReport = ReportType.FoaieDeParcursTip2
            frmToAdd.ExportName = "FP " + Args.Terminal.Name + " " + Args.DataFrom.ToString("dd.MM.yy HH.mm") + "-" + Args.DataTo.ToString("dd.MM.yy HH.mm")

            frmToAdd.Terminal = Args.Terminal
            frmToAdd.DataFrom = Args.DataFrom
            frmToAdd.DataTo = Args.DataTo

            ToReturn = frmToAdd
        Catch ex As Exception
            ' ToReturn is assigned only as the last step of the Try, so any exception leaves it
            ' Nothing.
            SendError("MakeFPTip2FM", ex)
        End Try
        Return ToReturn
    End Function

    ''' <summary>
    ''' Raw-data grid with one row per record. Columns for IO elements are created the first time
    ''' each id appears, and the first record of each later day is highlighted.
    ''' </summary>
    Private Function DateBrute(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        Dim ToReturn As Form = Nothing
        Dim FromDate As New DateTime
        Dim frmToAdd As New frmReports
        Try
            'Aduga coloanele
            frmToAdd.dgvRep.Columns.Clear()
            frmToAdd.dgvRep.Columns.Add("Date", "Data")
            frmToAdd.dgvRep.Columns.Add("Lat", "Latitudine")
            frmToAdd.dgvRep.Columns.Add("Lng", "Longitudine")
            frmToAdd.dgvRep.Columns.Add("Pos", "Pos")
            frmToAdd.dgvRep.Columns("Pos").Visible = False
            frmToAdd.dgvRep.Columns.Add("Speed", "Viteza")

            'Header Grid
            Dim Key As Integer
            Dim Font As New Font(frmToAdd.dgvRep.Font.FontFamily, frmToAdd.dgvRep.Font.Size, FontStyle.Bold)

            frmToAdd.dgvRep.Columns("Speed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Key = frmToAdd.dgvRep.Rows.Add
            frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font
            frmToAdd.dgvRep.Rows(Key).Cells("Date").Value = "Data"
            frmToAdd.dgvRep.Rows(Key).Cells("Lat").Value = "Latitudine"
            frmToAdd.dgvRep.Rows(Key).Cells("Lng").Value = "Longitudine"
            frmToAdd.dgvRep.Rows(Key).Cells("Speed").Value = "Viteza"

            ' The caption row stays visible while scrolling, and IO column captions are written
            ' into it later as new columns appear.
            frmToAdd.dgvRep.Rows(Key).Frozen = True

            'Aduga date
            Dim Max As Integer = ReportsRecords.Length - 1

            ' Day tracking starts at the first record's date, so that record is not highlighted;
            ' an empty ReportsRecords throws here and ends in the Catch.
            FromDate = ReportsRecords(0).DateTime.Date


            Dim UsrIO() As IOElement = Nothing
            Dim UsrIONo As Byte = 0

            ' When functions are applied, this collects the custom IO ids at or above 265 that
            ' belong to this terminal, growing UsrIO one slot per match.
            If Args.AplicaFunctii Then
                If CustomIOArray IsNot Nothing Then
                    For Each CustioI As CustomIOData In CustomIOArray
                        If CustioI.IdTerm = Args.Terminal.Id And CustioI.Id >= 265 Then
                            ReDim Preserve UsrIO(UsrIONo)
                            UsrIO(UsrIONo).Id = CustioI.Id
                            UsrIONo += 1
                        End If
                    Next
                End If
            End If

            For j As UInteger = 0 To Max

                Key = frmToAdd.dgvRep.Rows.Add()

                ' The first record whose date is later than the last seen date is colored light
                ' blue, and it advances FromDate to that day.
                If FromDate < ReportsRecords(j).DateTime.Date Then
                    FromDate = ReportsRecords(j).DateTime.Date
                    frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.BackColor = Color.LightBlue
                End If

                frmToAdd.dgvRep.Rows(Key).Cells("Date").Value = ReportsRecords(j).DateTime.ToString("dd.MM.yyyy HH:mm:ss")
                frmToAdd.dgvRep.Rows(Key).Cells("Lat").Value = ReportsRecords(j).Lat.ToString("F5")
                frmToAdd.dgvRep.Rows(Key).Cells("Lng").Value = ReportsRecords(j).Lon.ToString("F5")
                frmToAdd.dgvRep.Rows(Key).Cells("Pos").Value = New GMap.NET.PointLatLng(ReportsRecords(j).Lat, ReportsRecords(j).Lon)
                frmToAdd.dgvRep.Rows(Key).Cells("Speed").Value = ReportsRecords(j).Speed

                If Args.AplicaFunctii Then
                    If UsrIO IsNot Nothing Then
                        ' The record's own IoElem array in the shared ReportsRecords is enlarged
                        ' in place. For example, an upper bound of 4 with two custom ids becomes 7
                        ' elements, with the new ids at indexes 5 and 6.
                        Dim No As Byte = ReportsRecords(j).IoElem.GetUpperBound(0)
                        ReDim Preserve ReportsRecords(j).IoElem(No + UsrIO.Length)

                        For cnt As Byte = 1 To UsrIO.Length
                            ReportsRecords(j).IoElem(No + cnt).Id = UsrIO(cnt - 1).Id
                        Next
                    End If
                End If

                ' Each element is written to the column named by its id, so rows added before that
                ' column existed keep empty cells there.
                For Each _IO As IOElement In ReportsRecords(j).IoElem

                    Dim ValueStr As String
                    ' New column captions come from GetIOElemName when functions are applied,
                    ' otherwise from GetComIOElemName.
                    If ColumnExist(_IO.Id, frmToAdd.dgvRep) = False Then
                        Dim HeaderStr As String
                        If Args.AplicaFunctii Then
                            HeaderStr = GetIOElemName(_IO.Id, Args.Terminal)
                        Else
                            HeaderStr = GetComIOElemName(_IO.Id, Args.Terminal)
                        End If
                        frmToAdd.dgvRep.Columns.Add(CStr(_IO.Id), HeaderStr)
                        frmToAdd.dgvRep.Columns(CStr(_IO.Id)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frmToAdd.dgvRep.Rows(0).Cells(CStr(_IO.Id)).Value = HeaderStr
                    End If

                    ' Values are the computed value or description when functions are applied,
                    ' otherwise the raw value as text.
                    If Args.AplicaFunctii Then
                        ValueStr = GetValueOrDesc(_IO, Args.Terminal, ReportsRecords(j))
                    Else
                        ValueStr = _IO.Value.ToString()
                    End If
                    frmToAdd.dgvRep.Rows(Key).Cells(CStr(_IO.Id)).Value = ValueStr
                Next

                BackWork.ReportProgress(IIf(j = 0, 0, j / Max * 100))
                If worker.CancellationPending Then
                    e.Cancel = True
                    Return ToReturn
                End If
            Next

            frmToAdd.Text = "Date brute " + Args.Terminal.Name + " pt perioada: " + Args.DataFrom.ToString("dd.MM.yyyy HH:mm") + "-" + Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frmToAdd.ExportName = "DB " + Args.Terminal.Name + " " + Args.DataFrom.ToString("dd.MM.yy HH.mm") + "-" + Args.DataTo.ToString("dd.MM.yy HH.mm")
            frmToAdd.TypeReport = ReportType.DateBrute
            frmToAdd.Terminal = Args.Terminal
            frmToAdd.chkAllowModifyTrip.Visible = False
            frmToAdd.btnDelTrip.Visible = False

            ' Flag is set to 1 only when functions were not applied.
            If Args.AplicaFunctii = False Then frmToAdd.Flag = 1

            ' AutoSearch is handed to this form and then cleared, so it applies to one report
            ' only.
            If String.IsNullOrEmpty(AutoSearch) = False Then
                frmToAdd.AutoSearch = AutoSearch
                AutoSearch = Nothing
            End If

            frmToAdd.DataFrom = Args.DataFrom
            frmToAdd.DataTo = Args.DataTo

            ToReturn = frmToAdd


        Catch ex As Exception
            SendError("Date Brute", ex)
        End Try
        Return ToReturn
    End Function

    ''' <summary>
    ''' Alarm list with one row per IO element whose id is 255, giving date, address, hidden
    ''' position, speed and description. A record with no such element adds no row, and a record
    ''' with several adds several.
    ''' </summary>
    Private Function MakeAlarmReport(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        Dim ToReturn As Form = Nothing
        Dim frmToAdd As New frmReports
        Try
            'Aduga coloanele
            frmToAdd.dgvRep.Columns.Clear()
            frmToAdd.dgvRep.Columns.Add("Date", "Data")
            frmToAdd.dgvRep.Columns.Add("Address", "Adresa")
            frmToAdd.dgvRep.Columns.Add("Speed", "Viteza")
            frmToAdd.dgvRep.Columns.Add("Alarm", "Alarme")

            'Header Grid
            Dim Key As Integer
            Dim Font As New Font(frmToAdd.dgvRep.Font.FontFamily, frmToAdd.dgvRep.Font.Size, FontStyle.Bold)

            frmToAdd.dgvRep.Columns("Speed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Key = frmToAdd.dgvRep.Rows.Add
            frmToAdd.dgvRep.Rows(Key).DefaultCellStyle.Font = Font
            frmToAdd.dgvRep.Rows(Key).Cells("Date").Value = "Data"
            frmToAdd.dgvRep.Rows(Key).Cells("Address").Value = "Adresa"
            frmToAdd.dgvRep.Rows(Key).Cells("Alarm").Value = "Alarme"

            ' Pos is added after the caption row exists, so it is hidden and that row keeps it
            ' empty.
            frmToAdd.dgvRep.Columns.Add("Pos", "Pos")
            frmToAdd.dgvRep.Columns("Pos").Visible = False

            frmToAdd.dgvRep.Rows(Key).Cells("Speed").Value = "Viteza"

            frmToAdd.dgvRep.Rows(Key).Frozen = True

            'Aduga date
            Dim Max As Integer = ReportsRecords.Length - 1
            For j As Integer = 0 To Max
                For Each _IO As IOElement In ReportsRecords(j).IoElem
                    If _IO.Id = 255 Then
                        Dim tDes As String = GetValueOrDesc(_IO, Args.Terminal, ReportsRecords(j))
                        ' When GetValueOrDesc returns Nothing, the raw value is shown instead.
                        If tDes Is Nothing Then tDes = _IO.Value
                        Key = frmToAdd.dgvRep.Rows.Add()
                        frmToAdd.dgvRep.Rows(Key).Cells("Date").Value = ReportsRecords(j).DateTime.ToString("dd.MM.yyyy HH:mm:ss")
                        frmToAdd.dgvRep.Rows(Key).Cells("Address").Value = AdressForReport(New GMap.NET.PointLatLng(ReportsRecords(j).Lat, ReportsRecords(j).Lon), ShowPozKm)
                        frmToAdd.dgvRep.Rows(Key).Cells("Pos").Value = New GMap.NET.PointLatLng(ReportsRecords(j).Lat, ReportsRecords(j).Lon)
                        frmToAdd.dgvRep.Rows(Key).Cells("Speed").Value = ReportsRecords(j).Speed
                        frmToAdd.dgvRep.Rows(Key).Cells("Alarm").Value = tDes
                    End If
                Next
                ' Progress is computed per record, not per alarm row, so records without alarms
                ' still advance it.
                BackWork.ReportProgress(IIf(j = 0, 0, j / Max * 100))
                If worker.CancellationPending Then
                    e.Cancel = True
                    Return ToReturn
                End If
            Next

            frmToAdd.Text = "Raport Alarme al " + Args.Terminal.Name + " pt perioada: " + Args.DataFrom.ToString("dd.MM.yyyy HH:mm") + "-" + Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frmToAdd.ExportName = "AR " + Args.Terminal.Name + " " + Args.DataFrom.ToString("dd.MM.yy HH.mm") + "-" + Args.DataTo.ToString("dd.MM.yy HH.mm")
            frmToAdd.TypeReport = ReportType.RaportAlarme


            frmToAdd.btnDelTrip.Visible = False
            frmToAdd.Terminal = Args.Terminal
            frmToAdd.chkAllowModifyTrip.Visible = False
            frmToAdd.DataFrom = Args.DataFrom
            frmToAdd.DataTo = Args.DataTo

            ToReturn = frmToAdd

        Catch ex As Exception
            SendError("MakeAlarmReport", ex)
        End Try
        Return ToReturn
    End Function
#End Region
End Class
