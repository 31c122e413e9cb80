' Builds two frmMain reports from history data that is already loaded: an engine working-time
' report and a POI visit report, each filling the grid of a new frmReports form while running on a
' BackgroundWorker. Both write a bold header block with the vehicle and the period, then data
' rows. They report progress through BackWork and check the worker for cancellation after each day
' or trip point. The working-time report walks the requested period one calendar day at a time and
' matches the sessions returned by GetWorkTimeDetailV2023 to each day. The POI report turns
' ReportsRecords into trip points and keeps the stops whose position resolves to a POI in the
' chosen category.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region ""
    'Raport Timp functionare
    Private Function MakeRaportTimpFunctionare(ByVal Args As ArgsForReport, worker As BackgroundWorker, e As DoWorkEventArgs) As Form
        'folosit la rap zilnic si pt perioada
        Dim ZileComplete As Integer
        ' Builds the engine working time report, one row per day (Grupat) or one row per session
        ' plus a daily total. Needs ReportsRecords to hold at least one record. ZileComplete is an
        ' Integer holding the number of calendar days the period touches.
        ZileComplete = 0
        Dim frmRep As New frmReports
        Dim Row As Integer
        Dim TimpT, TotalTS As TimeSpan
        ' Decimal twins of the TimeSpan values: TimpDecimal holds the day's operating hours,
        ' TimpDecimal1 the hours of that day inside the period, and TimpDecimalFinal the rest
        ' hours; the two Total fields sum them over the period.
        Dim TimpDecimal, TimpDecimal1, TimpDecimalFinal, TimpDecimalTotalFunc, TimpDecimalTotalRepaus As Decimal
        ' Each session carries a start (Data), a duration (z) and a position (LocatiePos).
        Dim Track() As TimpFunctionare = Nothing
        Dim PosCurentaOK As GMap.NET.PointLatLng
        Dim DataC As DateTime = ReportsRecords(0).DateTime.Date
        Dim StartTime, StopTime As TimeSpan
        ' The hidden Pos column stores the PointLatLng behind each row's Locatie text, and OraStop
        ' stays hidden unless the per-session layout is used.
        frmRep.dgvRep.Columns.Clear()
        frmRep.dgvRep.Columns.Add("Date", "Data")
        frmRep.dgvRep.Columns.Add("Zi", "Zi")
        frmRep.dgvRep.Columns.Add("OraStop", "OraStop")
        frmRep.dgvRep.Columns("OraStop").Visible = False
        frmRep.dgvRep.Columns.Add("Functionare", "Functionare")
        frmRep.dgvRep.Columns.Add("Repaus", "Repaus")
        frmRep.dgvRep.Columns.Add("Locatie", "Locatie")
        frmRep.dgvRep.Columns.Add("Pos", "Pos")
        frmRep.dgvRep.Columns("Pos").Visible = False
        Dim br1 As New Font(frmRep.dgvRep.Font.FontFamily, frmRep.dgvRep.Font.Size, FontStyle.Bold)
        Dim I As Integer
        ' This replaces the first record's timestamp with the requested start, changing the shared
        ' ReportsRecords, and it runs before the sessions are fetched.
        If ReportsRecords(0).DateTime.Date = Args.DataFrom.Date Then 'daca vine intervalul manual
            ReportsRecords(0).DateTime = Args.DataFrom
        End If
        Track = GetWorkTimeDetailV2023(Args.Terminal, Args.IoElemId)
        Dim DateTimeC As DateTime = Args.DataFrom
        ' This counts the calendar days the period touches, e.g. 08:00 on the 10th to 00:00 on the
        ' 12th gives 2 days (10th and 11th), while an end of 06:00 on the 12th gives 3.
        Do While DateTimeC < Args.DataTo
            DateTimeC = DateTimeC.AddDays(1).Date
            ZileComplete += 1
        Loop
        ' The starting location is the first record's position, replaced by the first session's
        ' position when sessions exist; days without sessions keep whatever location was last set.
        PosCurentaOK = New GMap.NET.PointLatLng(ReportsRecords(0).Lat, ReportsRecords(0).Lon)
        If Not Track Is Nothing Then
            PosCurentaOK = Track(0).LocatiePos
        End If
        TimpT = New TimeSpan(0)
        ' The day cursor starts at the period's start date and advances one day per loop pass in
        ' both layouts.
        DataC = Args.DataFrom.Date
        ' In the header rows, the labels sit in the Functionare column and the values go in Repaus
        ' and Locatie.
        Row = frmRep.dgvRep.Rows.Add()
        frmRep.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
        frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = "Vehicul:"
        frmRep.dgvRep.Rows(Row).Cells("Functionare").Style.Alignment = DataGridViewContentAlignment.MiddleRight
        frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = Args.Terminal.Name
        If Args.IoElemId > 0 Then
            frmRep.dgvRep.Rows(Row).Cells("Locatie").Value = GetIOElemName(Args.IoElemId, Args.Terminal)
            frmRep.dgvRep.Rows(Row).Cells("Locatie").Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End If
        'adaug randul cu datele
        Row = frmRep.dgvRep.Rows.Add()
        frmRep.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
        frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = "Perioada:"
        frmRep.dgvRep.Rows(Row).Cells("Functionare").Style.Alignment = DataGridViewContentAlignment.MiddleRight
        With Args
            frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = .DataFrom.ToString("dd.MM.yy HH:mm")
            ' An end at exactly midnight is shown as 24:00 of the previous day, so a period ending
            ' at 00:00 on the 12th reads as the 11th at 24:00.
            frmRep.dgvRep.Rows(Row).Cells("Locatie").Value = IIf((.DataTo.Hour = 0 AndAlso .DataTo.Minute = 0), "-" & (.DataTo.AddDays(-1).ToString("dd.MM.yyyy") + " 24:00"), "-" & .DataTo.ToString("dd.MM.yyyy HH:mm"))
        End With
        'adaug o linie libera
        Row = frmRep.dgvRep.Rows.Add()
        frmRep.dgvRep.Rows(Row).Cells("Date").Value = " "
        ' Grupat gives one row per day plus a period total; otherwise each day lists its sessions
        ' followed by a daily total row.
        If Args.Grupat Then
            'adaug header randului
            Row = frmRep.dgvRep.Rows.Add()
            frmRep.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
            frmRep.dgvRep.Rows(Row).Cells("Date").Value = "Data"
            frmRep.dgvRep.Rows(Row).Cells("Zi").Value = "Zi"
            frmRep.dgvRep.Rows(Row).Cells("OraStop").Value = "Ora Stop"
            frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = "Functionare"
            frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = "Repaus"
            frmRep.dgvRep.Rows(Row).Cells("Locatie").Value = "Locatie"
            frmRep.dgvRep.Rows(Row).Frozen = True

            For I = 1 To ZileComplete
                TimpT = New TimeSpan(0)
                TimpDecimal = 0
                Dim PosCurentaOK1 As Boolean = False
                If Not Track Is Nothing Then
                    For Each iPar In Track
                        ' Sessions are matched to a day by their start date only, so a session
                        ' that crosses midnight counts entirely on the day it started.
                        If iPar.Data.Date = DataC Then
                            TimpT += iPar.z
                            ' Each session is rounded to two decimals before summing, so the
                            ' decimal total can differ slightly from TimpT.TotalHours.
                            TimpDecimal += Math.Round(iPar.z.TotalHours, 2)
                            ' Only the first session of the day sets the location shown for that
                            ' day.
                            If Not PosCurentaOK1 Then
                                PosCurentaOK = iPar.LocatiePos
                                PosCurentaOK1 = True
                            End If
                        End If
                    Next
                End If
                ' StartTime is the part of this day that lies inside the period: 24h, minus the
                ' start time on the first day, plus the end time minus 24h on the end day.
                StartTime = New TimeSpan(24, 0, 0)
                TimpDecimal1 = 24
                If DataC.Date = Args.DataFrom.Date Then
                    StartTime -= Args.DataFrom.TimeOfDay
                    TimpDecimal1 -= Math.Round(Args.DataFrom.TimeOfDay.TotalHours, 2)
                End If
                If DataC.Date = Args.DataTo.Date Then
                    ' Example: for a day that runs from 08:00 to 18:00, the available time is 24 −
                    ' 8 = 16, then 16 + 18 − 24 = 10 hours.
                    StartTime = StartTime + Args.DataTo.TimeOfDay - New TimeSpan(24, 0, 0)
                    TimpDecimal1 = TimpDecimal1 + Math.Round(Args.DataTo.TimeOfDay.TotalHours, 2) - 24
                End If
                ' Rest is the available time minus operating time, e.g. 16h available with 5h30 of
                ' operation gives 10h30.
                StopTime = StartTime - TimpT
                TotalTS += TimpT
                ' The decimal totals in this layout are accumulated only when TimpDecimalDefault
                ' is set, which is also the only case in which they are displayed.
                If TimpDecimalDefault Then
                    TimpDecimalFinal = TimpDecimal1 - TimpDecimal
                    TimpDecimalTotalFunc += TimpDecimal
                    TimpDecimalTotalRepaus += TimpDecimalFinal
                End If
                Row = frmRep.dgvRep.Rows.Add()
                frmRep.dgvRep.Rows(Row).Cells("Date").Value = DataC.Date.ToString("dd.MM.yyyy")
                frmRep.dgvRep.Rows(Row).Cells("Zi").Value = GetRomDayOfWeek(DataC.DayOfWeek).ToString
                ' Times are first written as spans through TSShort and then overwritten with
                ' decimal hours when TimpDecimalDefault is set.
                frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TSShort(TimpT)
                frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = TSShort(StopTime)
                If TimpDecimalDefault Then
                    frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TimpDecimal.ToString("F2")
                    frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = TimpDecimalFinal.ToString("F2")
                End If
                frmRep.dgvRep.Rows(Row).Cells("Locatie").Value = AdressForReport(PosCurentaOK, ShowPozKm)
                frmRep.dgvRep.Rows(Row).Cells("Pos").Value = PosCurentaOK
                DataC = DataC.AddDays(1)
                ' Progress is the share of days done, e.g. day 1 of 4 reports 25.
                BackWork.ReportProgress(CInt(I / ZileComplete * 100))
                ' When cancelled, the code jumps past the title and metadata assignments, but the
                ' partly filled form is still returned.
                If worker.CancellationPending = True Then
                    e.Cancel = True
                    GoTo NextCat
                End If
            Next
            'adaug randul cu Total pe Perioada
            Row = frmRep.dgvRep.Rows.Add()
            frmRep.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
            frmRep.dgvRep.Rows(Row).Tag = "TotalZilnic"
            frmRep.dgvRep.Rows(Row).Cells("Date").Value = "Total"
            frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TSShort(TotalTS)
            ' Total rest is the whole period minus total operating time, e.g. 08:00 on the 10th to
            ' 06:00 on the 12th is 46h, so 5h of operation leaves 41h.
            frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = TSShort(Args.DataTo - Args.DataFrom - TotalTS)
            If TimpDecimalDefault Then
                frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TimpDecimalTotalFunc.ToString("F2")
                frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = TimpDecimalTotalRepaus.ToString("F2")
            End If
            ' Flag records which layout was built: 1 for grouped here and 0 in the per-session
            ' branch.
            frmRep.Flag = 1
        Else
            'adaug header randului
            For I = 1 To ZileComplete
                ' In this layout every day gets its own header row, and the Zi column is
                ' relabelled "Ora Start" because the session rows put the start time there.
                Row = frmRep.dgvRep.Rows.Add()
                frmRep.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
                frmRep.dgvRep.Rows(Row).Cells("Date").Value = "Data"
                frmRep.dgvRep.Rows(Row).Cells("OraStop").Value = "Ora Stop"
                frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = "Functionare"
                frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = "Repaus"
                frmRep.dgvRep.Rows(Row).Cells("Locatie").Value = "Locatie"
                frmRep.dgvRep.Rows(Row).Cells("Zi").Value = "Ora Start"
                frmRep.dgvRep.Columns("OraStop").Visible = True
                'adaug o linie pentru fiecare marchej
                TimpT = New TimeSpan(0)
                TimpDecimal = 0
                If Not Track Is Nothing Then
                    For Each iPar In Track
                        ' The position is taken from every session before the date test, so each
                        ' session row shows its own location.
                        PosCurentaOK = iPar.LocatiePos
                        If iPar.Data.Date = DataC Then
                            TimpT += iPar.z
                            TimpDecimal += Math.Round(iPar.z.TotalHours, 2)
                            Row = frmRep.dgvRep.Rows.Add()
                            frmRep.dgvRep.Rows(Row).Cells("Date").Value = iPar.Data.ToString("dd.MM.yyyy")
                            frmRep.dgvRep.Rows(Row).Cells("Zi").Value = iPar.Data.ToString("HH:mm")
                            ' The stop time is the start plus the duration, formatted as time
                            ' only, so a session ending after midnight shows only the hour of the
                            ' next day.
                            frmRep.dgvRep.Rows(Row).Cells("OraStop").Value = (iPar.Data + iPar.z).ToString("HH:mm")
                            frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TSShort(iPar.z)
                            If TimpDecimalDefault Then frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = Math.Round(iPar.z.TotalHours, 2).ToString("F2")
                            frmRep.dgvRep.Rows(Row).Cells("Locatie").Value = AdressForReport(PosCurentaOK, ShowPozKm)
                            frmRep.dgvRep.Rows(Row).Cells("Pos").Value = PosCurentaOK
                        End If
                    Next
                End If
                StartTime = New TimeSpan(24, 0, 0)
                TimpDecimal1 = 24
                If DataC.Date = Args.DataFrom.Date Then
                    StartTime -= Args.DataFrom.TimeOfDay
                    TimpDecimal1 -= Math.Round(Args.DataFrom.TimeOfDay.TotalHours, 2)
                End If
                If DataC.Date = Args.DataTo.Date Then
                    StartTime = StartTime + Args.DataTo.TimeOfDay - New TimeSpan(24, 0, 0)
                    TimpDecimal1 = TimpDecimal1 + Math.Round(Args.DataTo.TimeOfDay.TotalHours, 2) - 24
                End If
                StopTime = StartTime - TimpT
                ' Unlike the grouped branch, the decimal rest and totals here are accumulated
                ' whether or not TimpDecimalDefault is set.
                TimpDecimalFinal = TimpDecimal1 - TimpDecimal
                TimpDecimalTotalRepaus += TimpDecimalFinal
                TotalTS += TimpT
                TimpDecimalTotalFunc += TimpDecimal
                'adaug TotalZilnic
                Row = frmRep.dgvRep.Rows.Add()
                ' Daily total rows carry the same "TotalZilnic" tag as the period total in the
                ' grouped layout.
                frmRep.dgvRep.Rows(Row).Tag = "TotalZilnic"
                frmRep.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
                frmRep.dgvRep.Rows(Row).Cells("Date").Value = DataC.Date.ToString("dd.MM.yyyy")
                frmRep.dgvRep.Rows(Row).Cells("Zi").Value = GetRomDayOfWeek(DataC.DayOfWeek).ToString
                frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TSShort(TimpT)
                frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = TSShort(StopTime)
                If TimpDecimalDefault Then
                    frmRep.dgvRep.Rows(Row).Cells("Functionare").Value = TimpDecimal.ToString("F2")
                    frmRep.dgvRep.Rows(Row).Cells("Repaus").Value = TimpDecimalFinal.ToString("F2")
                End If
                TimpT = New TimeSpan(0)
                DataC = DataC.AddDays(1)
                BackWork.ReportProgress(CInt(I / ZileComplete * 100))
                If worker.CancellationPending = True Then
                    e.Cancel = True
                    GoTo NextCat
                End If
            Next
            frmRep.Flag = 0
        End If
        ' These titles and report properties are set only when the loop ran to the end without
        ' being cancelled.
        frmRep.Text = "Raport Timp de Functionare a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
        frmRep.ExportName = "RTF " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
        frmRep.TypeReport = ReportType.RaportTimpFunctionare
        frmRep.Terminal = Args.Terminal
        frmRep.DataFrom = Args.DataFrom
        frmRep.DataTo = Args.DataTo
' This is the cancellation target; the form is returned with whatever rows were added before the
' cancel request.
NextCat:
        Return frmRep
    End Function
#End Region
#Region ""
    'Raport PDI la input timp
    Private Function MakeReportVizitarePDI(ByVal Args As ArgsForReport, worker As BackgroundWorker, e As DoWorkEventArgs) As Form
        Dim Row As Integer
        Dim RepSumar As frmReports
        Dim Trip() As HistPoint = Nothing
        Try
            RepSumar = New frmReports
            ' The trip point builder is chosen by terminal type, with FM and RT sharing one
            ' builder; for any other type Trip stays Nothing and the next line throws into the
            ' Catch.
            If Args.Terminal.Tip = TerminalsType.FM Or Args.Terminal.Tip = TerminalsType.RT Then
                Trip = DataToTripRouteFM(ReportsRecords, Args.Terminal)
            ElseIf Args.Terminal.Tip = TerminalsType.GH Then
                Trip = DataToTripRouteGH(ReportsRecords, Args.Terminal)
            End If
            Dim UB As UInteger = Trip.GetUpperBound(0)
            RepSumar.dgvRep.Columns.Clear()
            RepSumar.dgvRep.Columns.Add("Date", "Data")
            RepSumar.dgvRep.Columns.Add("Hour", "Ora")
            RepSumar.dgvRep.Columns.Add("PDI", "PDI")
            RepSumar.dgvRep.Columns.Add("Stand", "Stat")
            RepSumar.dgvRep.Columns.Add("Pos", "Pos")
            RepSumar.dgvRep.Columns("Pos").Visible = False
            Dim br1 As New Font(RepSumar.dgvRep.Font.FontFamily, RepSumar.dgvRep.Font.Size, FontStyle.Bold)
            Row = RepSumar.dgvRep.Rows.Add()
            RepSumar.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
            RepSumar.dgvRep.Rows(Row).Cells("Date").Value = "Vehicul:"
            RepSumar.dgvRep.Rows(Row).Cells("Date").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            RepSumar.dgvRep.Rows(Row).Cells("PDI").Value = Args.Terminal.Name
            'adaug randul cu datele
            Row = RepSumar.dgvRep.Rows.Add()
            RepSumar.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
            RepSumar.dgvRep.Rows(Row).Cells("Date").Value = "Perioada:"
            RepSumar.dgvRep.Rows(Row).Cells("Date").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            RepSumar.dgvRep.Rows(Row).Cells("PDI").Value = Args.DataFrom.ToString("dd.MM.yy HH:mm") & "-"
            RepSumar.dgvRep.Rows(Row).Cells("PDI").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            RepSumar.dgvRep.Rows(Row).Cells("Stand").Value = Args.DataTo.ToString("dd.MM.yy HH:mm")
            ' The driver row is added only when the terminal has a driver name.
            If Not String.IsNullOrEmpty(Args.Terminal.DriverName) Then
                Row = RepSumar.dgvRep.Rows.Add()
                RepSumar.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
                RepSumar.dgvRep.Rows(Row).Cells("Date").Value = "Sofer:"
                RepSumar.dgvRep.Rows(Row).Cells("Date").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                RepSumar.dgvRep.Rows(Row).Cells("PDI").Value = Args.Terminal.DriverName
            End If
            Row = RepSumar.dgvRep.Rows.Add()
            RepSumar.dgvRep.Rows(Row).Cells("Date").Value = " "
            Row = RepSumar.dgvRep.Rows.Add()
            RepSumar.dgvRep.Rows(Row).DefaultCellStyle.Font = br1
            RepSumar.dgvRep.Rows(Row).Cells("Date").Value = "Data"
            RepSumar.dgvRep.Rows(Row).Cells("Hour").Value = "Ora"
            RepSumar.dgvRep.Rows(Row).Cells("PDI").Value = "Punct de interes"
            RepSumar.dgvRep.Rows(Row).Cells("Stand").Value = "Stationare"
            RepSumar.dgvRep.Rows(Row).Frozen = True
            ' The date cursor starts one day before the first record, so the first stop listed
            ' opens a new date group.
            Dim DataC As Date = ReportsRecords(0).DateTime.AddDays(-1)

            For I As Integer = 0 To CInt(UB)
                ' Only points with a positive standing time count as stops.
                If Trip(I).StandTime > New TimeSpan(0) Then
                    ' A stop whose position has no POI (GetPOIInfo returns Nothing) is skipped.
                    Dim iPOIInfo As POIInfo = GetPOIInfo(New GMap.NET.PointLatLng(Trip(I).AVL.Lat, Trip(I).AVL.Lon))
                    If Not iPOIInfo Is Nothing Then
                        ' "<Toate>" accepts every category, "<Nedefinit>" accepts POIs with an
                        ' empty category, and any other value must equal the POI's category.
                        If Args.POICat = "<Toate>" OrElse Args.POICat = iPOIInfo.Category OrElse (Args.POICat = "<Nedefinit>" And String.IsNullOrEmpty(iPOIInfo.Category)) Then
                            Row = RepSumar.dgvRep.Rows.Add()
                            ' On a new date, the row just added becomes a blank spacer and a fresh
                            ' row carries the date; later stops on the same day leave Date empty.
                            If DataC <> Trip(I).AVL.DateTime.Date Then
                                DataC = Trip(I).AVL.DateTime.Date
                                RepSumar.dgvRep.Rows(Row).Cells("Date").Value = " "
                                Row = RepSumar.dgvRep.Rows.Add()
                                RepSumar.dgvRep.Rows(Row).Cells("Date").Value = Trip(I).AVL.DateTime.ToString("dd.MM.yyyy")
                            End If
                            RepSumar.dgvRep.Rows(Row).Cells("Hour").Value = Trip(I).AVL.DateTime.ToString("HH:mm")
                            RepSumar.dgvRep.Rows(Row).Cells("PDI").Value = iPOIInfo.Name
                            RepSumar.dgvRep.Rows(Row).Cells("Stand").Value = TSShort(Trip(I).StandTime)
                            RepSumar.dgvRep.Rows(Row).Cells("Pos").Value = New GMap.NET.PointLatLng(Trip(I).AVL.Lat, Trip(I).AVL.Lon)
                        End If
                    End If
                End If
                ' Progress is the share of trip points processed, e.g. I = 50 with UB = 200
                ' reports 25; IIf returns Object, which is converted to Integer at run time under
                ' Option Strict Off.
                BackWork.ReportProgress(IIf(I = 0, 0, I / UB * 100))
                ' Cancelling jumps past Return RepSumar to NextRow, so a cancelled POI report
                ' returns Nothing rather than a partial form.
                If worker.CancellationPending = True Then
                    e.Cancel = True
                    GoTo NextRow
                End If
            Next
            RepSumar.Text = "Raport Vizitare PDI a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            RepSumar.TypeReport = ReportType.RaportVizitePDI
            RepSumar.ExportName = "RV " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            ' The trip delete and modify controls are hidden for this report type.
            RepSumar.btnDelTrip.Visible = False
            RepSumar.chkAllowModifyTrip.Visible = False
            RepSumar.DataFrom = Args.DataFrom
            RepSumar.DataTo = Args.DataTo
            Return RepSumar
        Catch ex As Exception
            SendError("MakeReportVizitarePDI", ex)
            Return Nothing
        End Try
NextRow:
        Return Nothing
    End Function
#End Region
End Class
