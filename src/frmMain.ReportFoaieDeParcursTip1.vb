' Builds a trip-sheet report for one terminal. The stored report records are first turned into an
' array of FPPoint entries by one of four converters, chosen by the FMS and stationary-engine
' options. A single pass over that array then fills the grid of a new frmReports with info rows,
' one row per leg from departure to arrival, a total block at each change of date, and a final
' period total. The method reads form-level state: ReportsRecords, WorkHours, the display flags,
' the night-program bounds and ShowPozKm. Progress goes through BackWork, cancellation is read
' from worker after every point, and any exception is passed to SendError while Nothing is
' returned.
Imports GMap.NET
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports IWshRuntimeLibrary
Imports System.Math
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports System.Drawing.Drawing2D

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variabile"
#End Region
    ''' <summary>
    ''' Runs on a background worker and returns the filled frmReports. Nothing is returned when an
    ''' exception is caught, and also on cancellation, because result is only assigned after the
    ''' grid is complete.
    ''' </summary>
    Private Function MakeFPTip1FM(ByVal Args As ArgsForReport, worker As BackgroundWorker, e As DoWorkEventArgs) As Form
        Dim result As Form = Nothing
        Try
            Dim frm As frmReports = New frmReports
            ' Names without Acum hold the totals of the current day. The Acum names hold the
            ' totals for the whole period. The daily values are folded into them and reset at each
            ' date change and again after the loop.
            Dim SumDist1, SumDist1Acum As Double
            Dim SumTimeDep1, SumTimeStat1, SumTimeDep1Acum, SumTimeStat1Acum, SumTimeProgNight, SumTimeProgNightAcum As New TimeSpan
            Dim sumDistWorkHour, SumDistWorkHourAcum As Single
            Dim hasSensorOdo As Boolean
            ' hasSensorOdo, together with Args.UseFMSLLS, selects the FMS-based converters. It
            ' also decides whether the "Index Km Bord" odometer rows are written.
            hasSensorOdo = GetOdometerType(Args.Terminal)
            If Args.Terminal.Tip = TerminalsType.FM Then
            Else

            End If
            ' indexFMS is the code passed to GetFMSOdometru for this terminal; zero means no code
            ' was found in ExtraSave.
            Dim indexFMS As Int16
            Dim difIndexFMS As Boolean
            Dim sumDifIndexFMSAcum As Double

            ' The code depends on the model: &H57 for model 1, and &H92 for models 3, 7 and 8. It
            ' is used only when it occurs in Terminal.ExtraSave. Any other model leaves indexFMS
            ' at zero.
            Select Case Args.Terminal.IdModel
                Case 1
                    If Array.IndexOf(Args.Terminal.ExtraSave, &H57US) < 0 Then indexFMS = 0 Else indexFMS = &H57US
                Case 3
                    If Array.IndexOf(Args.Terminal.ExtraSave, &H92US) < 0 Then indexFMS = 0 Else indexFMS = &H92US
                Case 7, 8
                    If Array.IndexOf(Args.Terminal.ExtraSave, &H92US) < 0 Then indexFMS = 0 Else indexFMS = &H92US
            End Select

            ' True only when an odometer code was found and the terminal's own Odometru is zero.
            ' Together with ShowDifOdoRFP and UseFMSLLS it decides whether the DifIndex column
            ' exists.
            difIndexFMS = indexFMS <> 0 And Args.Terminal.Odometru = 0

            Dim ignoreStatMot As Boolean = Args.IgnoreSM
            Dim arrFP1() As FPPoint = Nothing
            ' The FMS converters need both the FMS option and an odometer sensor; otherwise the
            ' plain converters are used. IgnoreSM picks the variant within each pair.
            If Args.UseFMSLLS And hasSensorOdo Then
                If ignoreStatMot Then
                    arrFP1 = DataToFP1FMSIgnoreSM(ReportsRecords, Args.Terminal)
                Else
                    arrFP1 = DataToFP1FMS(ReportsRecords, Args.Terminal)
                End If
            Else
                If ignoreStatMot Then
                    arrFP1 = DataToFP1IgnoreSM(ReportsRecords, Args.Terminal)
                Else
                    arrFP1 = DataToFP1(ReportsRecords, Args.Terminal)
                End If
            End If

            'construire tabel
            'coloane
            frm.dgvRep.Columns.Clear()
            ' The column names are the keys used by every later Cells(...) access, so renaming one
            ' here means renaming it everywhere below.
            frm.dgvRep.Columns.Add("Date1", "Data")
            frm.dgvRep.Columns.Add("Hour1", "Ora")
            frm.dgvRep.Columns.Add("From", "Plecare")
            frm.dgvRep.Columns.Add("Hour2", "Ora")
            frm.dgvRep.Columns.Add("To", "Destinatie")
            frm.dgvRep.Columns.Add("Distance", "Distanta")
            frm.dgvRep.Columns.Add("DurDep", "Dur Dep")
            frm.dgvRep.Columns.Add("AvgSpeed", "Viteza M")
            frm.dgvRep.Columns.Add("Stand", "Stat")
            frm.dgvRep.Columns.Add("Pos", "Pos")
            ' Pos stores the destination PointLatLng of each arrival row without showing it.
            frm.dgvRep.Columns("Pos").Visible = False

            frm.dgvRep.Columns("Distance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frm.dgvRep.Columns("DurDep").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frm.dgvRep.Columns("AvgSpeed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frm.dgvRep.Columns("Stand").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The DifIndex column is added only when all three conditions hold. Each later write
            ' to it repeats the same triple check, because Cells("DifIndex") throws when the
            ' column doesn't exist.
            If ShowDifOdoRFP Then
                If Args.UseFMSLLS Then
                    If difIndexFMS Then
                        frm.dgvRep.Columns.Add("DifIndex", "DifIndex")
                        frm.dgvRep.Columns("DifIndex").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                End If
            End If
            ' IndexOdo exists only when ShowOdoIndexFP is on and an odometer code was found. Every
            ' write to it is guarded by the same pair of conditions.
            If ShowOdoIndexFP Then
                If indexFMS <> 0 Then
                    frm.dgvRep.Columns.Add("IndexOdo", "IndexOdo")
                    frm.dgvRep.Columns("IndexOdo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            End If
            ' These are added as ordinary text columns. Row code swaps in DataGridViewButtonCell
            ' objects only on leg and total rows, so other rows show no button.
            If ShowButtonCells Then
                frm.dgvRep.Columns.Add("Traseu", "Traseu")
                frm.dgvRep.Columns.Add("FAZ", "FAZ")
            End If
            ' One bold font is shared by all info, header and total rows.
            Dim fontBold As Font = New Font(frm.dgvRep.Font.FontFamily, frm.dgvRep.Font.Size, FontStyle.Bold)
            Dim row As Integer
            ' The info block holds the vehicle name and the period. A driver row is added only
            ' when DriverName is not empty, and a spacer row ends the block.
            row = frm.dgvRep.Rows.Add()
            frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
            frm.dgvRep.Rows(row).Cells("From").Value = "Autovehicul:"
            frm.dgvRep.Rows(row).Cells("From").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frm.dgvRep.Rows(row).Cells("To").Value = Args.Terminal.Name
            row = frm.dgvRep.Rows.Add()
            frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
            frm.dgvRep.Rows(row).Cells("From").Value = "Perioada:"
            frm.dgvRep.Rows(row).Cells("From").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            frm.dgvRep.Rows(row).Cells("To").Value = Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            If Not String.IsNullOrEmpty(Args.Terminal.DriverName) Then
                row = frm.dgvRep.Rows.Add()
                frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                frm.dgvRep.Rows(row).Cells("From").Value = "Sofer:"
                frm.dgvRep.Rows(row).Cells("From").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                frm.dgvRep.Rows(row).Cells("To").Value = Args.Terminal.DriverName
            End If
            row = frm.dgvRep.Rows.Add()
            ' A single space rather than an empty value makes the spacer row visible as a blank
            ' line.
            frm.dgvRep.Rows(row).Cells("Date1").Value = " "
            'continut
            If Args.UseFMSLLS And ShowOdoIndexFP Then
                ' Opening odometer reading, taken from the first point. Metres are divided by 1000
                ' and shown with two decimals, so 123456789 becomes "123456.79". Like the startDay
                ' line below, this relies on arrFP1 holding at least one point.
                If hasSensorOdo Or difIndexFMS Then
                    row = frm.dgvRep.Rows.Add()
                    frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                    frm.dgvRep.Rows(row).Cells("To").Value = "Index Km Bord"
                    frm.dgvRep.Rows(row).Cells("Distance").Value = (GetFMSOdometru(arrFP1(0).AVL, Args.Terminal, indexFMS) / 1000).ToString("F2")
                End If
            End If
            ' Column captions are repeated as a grid row because each day block gets its own
            ' header row; the day-change code writes the same captions again.
            row = frm.dgvRep.Rows.Add()
            frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
            frm.dgvRep.Rows(row).Cells("Date1").Value = "Data"
            frm.dgvRep.Rows(row).Cells("Hour1").Value = "Ora"
            frm.dgvRep.Rows(row).Cells("From").Value = "Plecare"
            frm.dgvRep.Rows(row).Cells("Hour2").Value = "Ora"
            frm.dgvRep.Rows(row).Cells("To").Value = "Destinatie"
            frm.dgvRep.Rows(row).Cells("Distance").Value = "Distanta"
            frm.dgvRep.Rows(row).Cells("DurDep").Value = "T.Dep."
            frm.dgvRep.Rows(row).Cells("AvgSpeed").Value = "Viteza Med."
            frm.dgvRep.Rows(row).Cells("Stand").Value = "T.Stat."
            If ShowDifOdoRFP Then
                If Args.UseFMSLLS Then
                    If difIndexFMS Then
                        frm.dgvRep.Rows(row).Cells("DifIndex").Value = "Dif. Index"
                    End If
                End If
            End If
            If ShowOdoIndexFP Then
                If indexFMS <> 0 Then
                    frm.dgvRep.Rows(row).Cells("IndexOdo").Value = "Index Km"
                End If
            End If
            ' The current block's date starts at the first point. A new block begins only when a
            ' point's date is strictly later.
            Dim startDay As Date = arrFP1(0).AVL.DateTime.Date
            Dim newDay As Boolean
            Dim distOr As Double
            Dim avgspeed As Double

            Dim diffIndexFMS, sumDiffIndexFMS As Double
            Dim dist As Double
            For i As Integer = 0 To arrFP1.Length - 1
                ' newDay can never be true at i = 0, because the first point's date equals
                ' startDay. That is why the day-close code below may read arrFP1(i - 1).
                If arrFP1(i).AVL.DateTime.Date > startDay Then
                    newDay = True
                    startDay = arrFP1(i).AVL.DateTime.Date
                Else
                    newDay = False
                End If
                ' The previous day is closed before the current point is handled. Its totals are
                ' written, folded into the period sums and reset, then a spacer and a fresh header
                ' are added.
                If newDay Then
                    'total de afisat
                    row = frm.dgvRep.Rows.Add()
                    frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                    frm.dgvRep.Rows(row).Cells("To").Value = "Total"
                    frm.dgvRep.Rows(row).Cells("Distance").Value = (SumDist1).ToString("F2") & " km"
                    frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(SumTimeDep1)
                    ' The average is distance over driving hours, with zero hours giving 0 instead
                    ' of a division by zero. For example, 120 km in 2.5 h shows "48.00 km/h".
                    avgspeed = IIf(SumTimeDep1.TotalHours = 0, 0, SumDist1 / SumTimeDep1.TotalHours)
                    frm.dgvRep.Rows(row).Cells("AvgSpeed").Value = avgspeed.ToString("F2") & " km/h"
                    frm.dgvRep.Rows(row).Cells("Stand").Value = TSShort(SumTimeStat1)
                    If ShowDifOdoRFP Then
                        If Args.UseFMSLLS Then
                            If difIndexFMS Then
                                frm.dgvRep.Rows(row).Cells("DifIndex").Value = sumDiffIndexFMS.ToString("F2")
                            End If
                        End If
                        ' The day's odometer difference goes into the period total whenever
                        ' ShowDifOdoRFP is on, even when the DifIndex column is not shown.
                        sumDifIndexFMSAcum += sumDiffIndexFMS
                        sumDiffIndexFMS = 0
                    End If
                    If ShowButtonCells Then
                        Dim btnTraseu As New DataGridViewButtonCell
                        btnTraseu.Value = "Traseu"
                        frm.dgvRep.Rows(row).Cells("Traseu") = btnTraseu
                        Dim btnFAZ As New DataGridViewButtonCell
                        btnFAZ.Value = "FAZ"
                        frm.dgvRep.Rows(row).Cells("FAZ") = btnFAZ
                    End If
                    ' The night-program time for the day is shown, then moved into the period sum
                    ' and cleared for the next day.
                    If CalcNightProg Then
                        row = frm.dgvRep.Rows.Add()
                        frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                        frm.dgvRep.Rows(row).Cells("To").Value = "Ore Lucrate Program de noapte"
                        frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(SumTimeProgNight)
                        SumTimeProgNightAcum += SumTimeProgNight
                        SumTimeProgNight = New TimeSpan
                    End If
                    ' Distance outside the configured work hours is shown on its own row, then
                    ' accumulated for the period.
                    If ShowDistWorkHour Then
                        row = frm.dgvRep.Rows.Add()
                        frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                        frm.dgvRep.Rows(row).Cells("To").Value = "Distanta parcursa in interses personal"
                        frm.dgvRep.Rows(row).Cells("Distance").Value = sumDistWorkHour.ToString("F2") & " Km"
                        SumDistWorkHourAcum += sumDistWorkHour
                        sumDistWorkHour = 0
                    End If
                    SumDist1Acum += SumDist1
                    SumDist1 = 0
                    SumTimeDep1Acum += SumTimeDep1
                    SumTimeDep1 = New TimeSpan
                    SumTimeStat1Acum += SumTimeStat1
                    SumTimeStat1 = New TimeSpan
                    If Args.UseFMSLLS And ShowOdoIndexFP Then
                        If hasSensorOdo Or difIndexFMS Then
                            row = frm.dgvRep.Rows.Add()
                            frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                            frm.dgvRep.Rows(row).Cells("To").Value = "Index Km Bord"
                            ' The closing odometer for the finished day comes from arrFP1(i - 1),
                            ' the last point dated before the boundary.
                            frm.dgvRep.Rows(row).Cells("Distance").Value = (GetFMSOdometru(arrFP1(i - 1).AVL, Args.Terminal, indexFMS) / 1000).ToString("F2")
                        End If
                    End If
                    'end de zi (spatiu)
                    row = frm.dgvRep.Rows.Add()
                    frm.dgvRep.Rows(row).Cells("Date1").Value = " "
                    'header pentru noua zi
                    row = frm.dgvRep.Rows.Add()
                    frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                    frm.dgvRep.Rows(row).Cells("Date1").Value = "Data"
                    frm.dgvRep.Rows(row).Cells("Hour1").Value = "Ora"
                    frm.dgvRep.Rows(row).Cells("From").Value = "Plecare"
                    frm.dgvRep.Rows(row).Cells("Hour2").Value = "Ora"
                    frm.dgvRep.Rows(row).Cells("To").Value = "Destinatie"
                    frm.dgvRep.Rows(row).Cells("Distance").Value = "Distanta"
                    frm.dgvRep.Rows(row).Cells("DurDep").Value = "T.Dep."
                    frm.dgvRep.Rows(row).Cells("AvgSpeed").Value = "Viteza Med."
                    frm.dgvRep.Rows(row).Cells("Stand").Value = "T.Stat."
                    If ShowDifOdoRFP Then
                        If Args.UseFMSLLS Then
                            If difIndexFMS Then
                                frm.dgvRep.Rows(row).Cells("DifIndex").Value = "Dif. Index"
                            End If
                        End If
                    End If
                    If ShowOdoIndexFP Then
                        If indexFMS <> 0 Then
                            frm.dgvRep.Rows(row).Cells("IndexOdo").Value = "Index Km"
                        End If
                    End If
                End If
                ' In this loop, a point with a positive Distance starts a leg: a new row is opened
                ' with the departure time. That Distance, in metres, is used as the leg's length
                ' when the next point with zero Distance closes the row.
                If arrFP1(i).Distance > 0 Then
                    row = frm.dgvRep.Rows.Add()
                    ' The date appears only on the first row of each day block.
                    If newDay Or i = 0 Then
                        frm.dgvRep.Rows(row).Cells("Date1").Value = arrFP1(i).AVL.DateTime.ToString("dd.MM.yyyy")
                    End If
                    frm.dgvRep.Rows(row).Cells("Hour1").Value = arrFP1(i).AVL.DateTime.ToString("HH:mm")
                    If i = 0 Then
                        ' The departure address is that of the previous point, or of the first
                        ' point when i = 0. distOr records the odometer in km at the start of the
                        ' leg, for the difference computed when the leg closes.
                        frm.dgvRep.Rows(row).Cells("From").Value = AdressForReport(New PointLatLng(arrFP1(0).AVL.Lat, arrFP1(0).AVL.Lon), ShowPozKm)
                        distOr = GetFMSOdometru(arrFP1(0).AVL, Args.Terminal, indexFMS) / 1000
                    Else
                        frm.dgvRep.Rows(row).Cells("From").Value = AdressForReport(New PointLatLng(arrFP1(i - 1).AVL.Lat, arrFP1(i - 1).AVL.Lon), ShowPozKm)
                        distOr = GetFMSOdometru(arrFP1(i - 1).AVL, Args.Terminal, indexFMS) / 1000
                    End If
                    If ShowButtonCells Then
                        Dim btnTraseu As New DataGridViewButtonCell
                        btnTraseu.Value = "Traseu"
                        frm.dgvRep.Rows(row).Cells("Traseu") = btnTraseu
                        Dim btnFAZ As New DataGridViewButtonCell
                        btnFAZ.Value = "FAZ"
                        frm.dgvRep.Rows(row).Cells("FAZ") = btnFAZ
                    End If
                    ' Each WorkHours entry for the departure's weekday is checked. Distance is
                    ' counted as personal when the departure time of day is not strictly between
                    ' OraStart and OraSfarsit. For example, with Monday 08:00–17:00, a leg of 5400
                    ' m leaving Monday at 18:30 adds 5.40. A departure at exactly 08:00 also
                    ' counts, because the comparisons are strict.
                    If ShowDistWorkHour Then
                        For Each item In WorkHours
                            If arrFP1(i).AVL.DateTime.DayOfWeek = item.Zi Then
                                If Not (arrFP1(i).AVL.DateTime - arrFP1(i).AVL.DateTime.Date > item.OraStart And arrFP1(i).AVL.DateTime - arrFP1(i).AVL.DateTime.Date < item.OraSfarsit) Then
                                    sumDistWorkHour += arrFP1(i).Distance / 1000
                                End If
                            End If
                        Next
                    End If
                Else
                    ' A day that begins with an arrival, with no departure row open, gets a new
                    ' row with the date. In that case distOr is taken from this point. Otherwise
                    ' the row opened by the preceding departure is completed.
                    If i = 0 Or newDay Then
                        row = frm.dgvRep.Rows.Add()
                        frm.dgvRep.Rows(row).Cells("Date1").Value = arrFP1(i).AVL.DateTime.ToString("dd.MM.yyyy")
                        distOr = GetFMSOdometru(arrFP1(i).AVL, Args.Terminal, indexFMS) / 1000
                    End If
                    ' Arrival time, destination address and position are written to whichever row
                    ' is current.
                    frm.dgvRep.Rows(row).Cells("Hour2").Value = arrFP1(i).AVL.DateTime.ToString("HH:mm")
                    frm.dgvRep.Rows(row).Cells("To").Value = AdressForReport(New PointLatLng(arrFP1(i).AVL.Lat, arrFP1(i).AVL.Lon), ShowPozKm)
                    frm.dgvRep.Rows(row).Cells("Pos").Value = New PointLatLng(arrFP1(i).AVL.Lat, arrFP1(i).AVL.Lon)
                    Dim durCalc As New TimeSpan
                    If i > 0 Then
                        ' The leg length comes from the previous point's Distance, converted to
                        ' km. At i = 0 there is no previous point, and dist remains 0 there.
                        dist = arrFP1(i - 1).Distance / 1000
                        ' Driving time is measured only when the previous point is on the same day
                        ' and was a departure. A leg crossing the date boundary keeps durCalc at
                        ' zero, so it adds distance but no driving time.
                        If Not newDay Then
                            If arrFP1(i - 1).Distance > 0 Then
                                durCalc = arrFP1(i).AVL.DateTime - arrFP1(i - 1).AVL.DateTime
                                ' The part of the leg that falls inside the night program is added
                                ' to the day's night time. The times of day of departure and
                                ' arrival are compared with the program bounds.
                                If CalcNightProg Then
                                    Dim oraIni, oraSfarsit As TimeSpan
                                    oraIni = arrFP1(i - 1).AVL.DateTime.TimeOfDay
                                    oraSfarsit = arrFP1(i).AVL.DateTime.TimeOfDay
                                    ' Both bounds are on the same day. For example, with a
                                    ' 01:00–05:00 window, a leg from 00:30 to 02:00 starts outside
                                    ' and ends inside, so the third case adds 02:00 − 01:00 = 1 h.
                                    If OraStartNightProg <= OraEndNightProg Then
                                        'program care incepe si se termina in aceeasi zi
                                        If oraIni >= OraStartNightProg And oraIni <= OraEndNightProg Then
                                            'start in timpul programului de noapte
                                            If oraIni + durCalc <= OraStartNightProg + DurataNightProg Then
                                                SumTimeProgNight += durCalc
                                            Else
                                                SumTimeProgNight += OraStartNightProg + DurataNightProg - oraIni
                                            End If
                                        ElseIf oraSfarsit >= OraStartNightProg And oraSfarsit <= OraEndNightProg Then
                                            'sfarsit in timpul programului de noapte
                                            SumTimeProgNight += oraSfarsit - OraStartNightProg
                                        ElseIf oraIni < OraStartNightProg And oraSfarsit > OraEndNightProg Then
                                            'acopera tot programul de noapte
                                            SumTimeProgNight += OraEndNightProg - OraStartNightProg
                                        End If
                                    Else
                                        'program care se termina a doua zi
                                        If oraIni <= OraEndNightProg Then
                                            'oraIni dupa miezul noptii
                                            If oraIni + durCalc <= OraEndNightProg Then
                                                SumTimeProgNight += durCalc
                                            Else
                                                SumTimeProgNight += OraEndNightProg - oraIni
                                            End If
                                        ElseIf oraIni >= OraStartNightProg Then
                                            'oraIni inainte de miezul noptii
                                            If oraIni + durCalc <= OraStartNightProg + DurataNightProg Then
                                                SumTimeProgNight += durCalc
                                            Else
                                                SumTimeProgNight += OraEndNightProg - oraIni
                                            End If
                                        ElseIf oraSfarsit >= OraStartNightProg Or oraSfarsit <= OraEndNightProg Then
                                            'sfarsit in timpul programului de noapte
                                            SumTimeProgNight += oraSfarsit - OraStartNightProg
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The leg values go to the row and into the day sums. The average is again
                    ' distance over hours, with 0 for zero time; 12.5 km in 15 min shows "50.00
                    ' km/h".
                    frm.dgvRep.Rows(row).Cells("Distance").Value = dist.ToString("F2") & " km"
                    SumDist1 += dist
                    SumTimeDep1 += durCalc
                    frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(durCalc)
                    avgspeed = IIf(durCalc.TotalHours = 0, 0, dist / durCalc.TotalHours)
                    frm.dgvRep.Rows(row).Cells("AvgSpeed").Value = avgspeed.ToString("F2") & " km/h"
                    ' The stationary time belongs to the arrival point and is added to the day's
                    ' stationary total.
                    frm.dgvRep.Rows(row).Cells("Stand").Value = TSShort(arrFP1(i).StandTime)
                    SumTimeStat1 += arrFP1(i).StandTime
                    If ShowDifOdoRFP Then
                        ' The odometer change over the leg minus the leg length from the point
                        ' data. For example, distOr 1000.00, reading 1012.80 and dist 12.50 give
                        ' 0.30. It accumulates whenever ShowDifOdoRFP is on, even if the column is
                        ' not shown.
                        diffIndexFMS = (GetFMSOdometru(arrFP1(i).AVL, Args.Terminal, indexFMS) / 1000 - distOr) - dist
                        sumDiffIndexFMS += diffIndexFMS
                        If Args.UseFMSLLS Then
                            If difIndexFMS Then
                                frm.dgvRep.Rows(row).Cells("DifIndex").Value = diffIndexFMS.ToString("F2")
                            End If
                        End If
                    End If
                    If ShowOdoIndexFP Then
                        If indexFMS <> 0 Then
                            ' Odometer reading at the arrival point, in km.
                            frm.dgvRep.Rows(row).Cells("IndexOdo").Value = (GetFMSOdometru(arrFP1(i).AVL, Args.Terminal, indexFMS) / 1000).ToString("F2")
                        End If
                    End If
                End If
                ' The percentage is i / (Length − 1) × 100; point 50 of 201 gives 25. At i = 0 it
                ' is 0 directly, which also covers a single-point array.
                BackWork.ReportProgress(IIf(i = 0, 0, i / (arrFP1.Length - 1) * 100))
                ' Cancellation is checked after every point. It stops the report at once and
                ' leaves result as Nothing.
                If worker.CancellationPending Then
                    e.Cancel = True
                    Exit Function
                End If
            Next
            ' After the loop the last day is closed the same way a date change does. The closing
            ' odometer comes from the last point in the array.
            row = frm.dgvRep.Rows.Add()
            frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
            frm.dgvRep.Rows(row).Cells("To").Value = "Total"
            frm.dgvRep.Rows(row).Cells("Distance").Value = (SumDist1).ToString("F2") & " km"
            frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(SumTimeDep1)
            avgspeed = IIf(SumTimeDep1.TotalHours = 0, 0, SumDist1 / SumTimeDep1.TotalHours)
            frm.dgvRep.Rows(row).Cells("AvgSpeed").Value = avgspeed.ToString("F2") & " km/h"
            frm.dgvRep.Rows(row).Cells("Stand").Value = TSShort(SumTimeStat1)
            If ShowDifOdoRFP Then
                sumDifIndexFMSAcum += sumDiffIndexFMS
                If Args.UseFMSLLS Then
                    If difIndexFMS Then
                        frm.dgvRep.Rows(row).Cells("DifIndex").Value = sumDiffIndexFMS.ToString("F2")
                    End If
                End If
            End If
            If ShowButtonCells Then
                Dim btnTraseu As New DataGridViewButtonCell
                btnTraseu.Value = "Traseu"
                frm.dgvRep.Rows(row).Cells("Traseu") = btnTraseu
                Dim btnFAZ As New DataGridViewButtonCell
                btnFAZ.Value = "FAZ"
                frm.dgvRep.Rows(row).Cells("FAZ") = btnFAZ
            End If
            If CalcNightProg Then
                row = frm.dgvRep.Rows.Add()
                frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                frm.dgvRep.Rows(row).Cells("To").Value = "Ore Lucrate Program de noapte"
                frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(SumTimeProgNight)
                SumTimeProgNightAcum += SumTimeProgNight
                SumTimeProgNight = New TimeSpan
            End If
            If ShowDistWorkHour Then
                row = frm.dgvRep.Rows.Add()
                frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                frm.dgvRep.Rows(row).Cells("To").Value = "Distanta parcursa in interses personal"
                frm.dgvRep.Rows(row).Cells("Distance").Value = sumDistWorkHour.ToString("F2") & " Km"
                SumDistWorkHourAcum += sumDistWorkHour
                sumDistWorkHour = 0
            End If
            SumDist1Acum += SumDist1
            SumDist1 = 0
            SumTimeDep1Acum += SumTimeDep1
            SumTimeDep1 = New TimeSpan
            SumTimeStat1Acum += SumTimeStat1
            SumTimeStat1 = New TimeSpan
            If Args.UseFMSLLS And ShowOdoIndexFP Then
                If hasSensorOdo Or difIndexFMS Then
                    row = frm.dgvRep.Rows.Add()
                    frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                    frm.dgvRep.Rows(row).Cells("To").Value = "Index Km Bord"
                    frm.dgvRep.Rows(row).Cells("Distance").Value = (GetFMSOdometru(arrFP1(arrFP1.Length - 1).AVL, Args.Terminal, indexFMS) / 1000).ToString("F2")
                End If
            End If
            row = frm.dgvRep.Rows.Add()
            frm.dgvRep.Rows(row).Cells("Date1").Value = " "

            ' The period totals use the Acum sums, which by now include the last day. The average
            ' speed is guarded against zero hours, as for the daily rows.
            row = frm.dgvRep.Rows.Add()
            frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
            frm.dgvRep.Rows(row).Cells("To").Value = "Total Perioada"
            frm.dgvRep.Rows(row).Cells("Distance").Value = (SumDist1Acum).ToString("F2") & " km"
            frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(SumTimeDep1Acum)
            Dim avgspeed1 As Double = IIf(SumTimeDep1Acum.TotalHours = 0, 0, SumDist1Acum / SumTimeDep1Acum.TotalHours)
            frm.dgvRep.Rows(row).Cells("AvgSpeed").Value = avgspeed1.ToString("F2") & " km/h"
            frm.dgvRep.Rows(row).Cells("Stand").Value = TSShort(SumTimeStat1Acum)
            If ShowDifOdoRFP Then
                If Args.UseFMSLLS Then
                    If difIndexFMS Then
                        frm.dgvRep.Rows(row).Cells("DifIndex").Value = sumDifIndexFMSAcum.ToString("F2")
                    End If
                End If
            End If
            ' Night-program and personal-distance period totals are shown only when their options
            ' are on, using the same flags as the daily rows.
            If CalcNightProg Then
                row = frm.dgvRep.Rows.Add()
                frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                frm.dgvRep.Rows(row).Cells("To").Value = "Total Ore Lucrate Program de noapte"
                frm.dgvRep.Rows(row).Cells("DurDep").Value = TSShort(SumTimeProgNightAcum)
            End If
            If ShowDistWorkHour Then
                row = frm.dgvRep.Rows.Add()
                frm.dgvRep.Rows(row).DefaultCellStyle.Font = fontBold
                frm.dgvRep.Rows(row).Cells("To").Value = "Distanta Totala parcursa in interses personal"
                frm.dgvRep.Rows(row).Cells("Distance").Value = SumDistWorkHourAcum.ToString("F2") & " Km"
            End If
            ' The caption uses colons in times. The export name uses dots instead, since colons
            ' are not allowed in Windows file names.
            frm.Text = "Foaie de parcurs a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frm.TypeReport = ReportType.FoaieDeParcursTip1
            frm.ExportName = "FP " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            ' The terminal and period are kept on the form along with the report type.
            frm.Terminal = Args.Terminal
            frm.DataFrom = Args.DataFrom
            frm.DataTo = Args.DataTo
            result = frm
        Catch ex As Exception
            SendError("MakeFPTip1FM", ex)
        End Try
        Return result
    End Function
End Class
