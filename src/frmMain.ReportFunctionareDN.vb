' Builds the operating-time report for one terminal over a date range as rows in a grid on a new
' report form, and also holds the sidebar panel handlers and the parsing and lookup of IO element
' strings and names. The report comes from GetWorkTimeDetailV2023, which returns the work
' intervals. The code walks the calendar days from DataFrom and adds up the intervals that start
' on each day. Rest time is the day's in-range length minus that work. Rows are written either as
' one summary line per day or as one line per interval under daily subtotals, and the form-level
' flags HeaderDN, TextConfirm, TimpDecimalDefault and Print1Day1Page control headers, footers,
' number format and paging. Progress and cancellation go through the background worker.
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.Projections
Imports GMap.NET
Imports System.Net.Mail
Imports System.Math
Imports TrackingTools
Imports System.Security.Cryptography
Imports FunctionEvaluation.FunctionEvaluator
Imports DGVPrinterHelper
Imports System.Drawing.Printing
Imports BSE.Windows.Forms
Imports iTextSharp
Imports iTextSharp.text.pdf
Imports SimpleTimeline

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Reports Timp Functionare DN"
    ''' <summary>
    ''' Runs on the background worker and returns the filled frmReports. The function result is set
    ''' to the form at once, so an early Return on cancel still hands back the rows built so far. On
    ''' that path Flag, the title and the report metadata stay unset. ReportsRecords must hold at
    ''' least one record before this is called.
    ''' </summary>
    Private Function MakeRaportFunctionareDN(ByVal Args As ArgsForReport, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Form
        Dim Rep As New frmReports
        MakeRaportFunctionareDN = Rep
        Dim TermTimp As TimpFunctionare() = Nothing
        Dim CrtDay As Date = ReportsRecords(0).DateTime.Date
        ' Pos stays hidden and keeps the raw coordinates beside the address text in Locatie.
        ' OraStop is hidden here and is shown only by the per-interval layout.
        Rep.dgvRep.Columns.Clear()
        Rep.dgvRep.Columns.Add("Date", "Data")
        Rep.dgvRep.Columns.Add("Zi", "Zi")
        Rep.dgvRep.Columns.Add("OraStop", "OraStop")
        Rep.dgvRep.Columns("OraStop").Visible = False
        Rep.dgvRep.Columns.Add("Functionare", "Functionare")
        Rep.dgvRep.Columns.Add("Repaus", "Repaus")
        Rep.dgvRep.Columns.Add("Locatie", "Locatie")
        Rep.dgvRep.Columns.Add("Pos", "Pos")
        Rep.dgvRep.Columns("Pos").Visible = False

        Dim TermCrtPoz As PointLatLng
        Dim IndexRow As Integer
        Dim FontBold As New Font(Rep.dgvRep.Font.FontFamily, Rep.dgvRep.Font.Size, FontStyle.Bold)
        ' When the first loaded record falls on the start date, its timestamp is moved to the
        ' exact start time of the range.
        If ReportsRecords(0).DateTime.Date = Args.DataFrom.Date Then ReportsRecords(0).DateTime = Args.DataFrom
        ' The intervals returned here may be Nothing. In that case no work is counted, and every
        ' day shows its full available time as rest.
        TermTimp = GetWorkTimeDetailV2023(Args.Terminal, 0)
        ' NrZile counts the calendar days the period touches, including a partial last day. From
        ' 10.03 08:00 to 12.03 00:00 gives 2 days (10th and 11th); to 12.03 06:00 gives 3. If
        ' DataFrom is not before DataTo it stays 0 and neither day loop runs.
        Dim NrZile As Integer = 0
        Dim StartDate As Date = Args.DataFrom
        Do While StartDate < Args.DataTo
            StartDate = StartDate.AddDays(1).Date
            NrZile += 1
        Loop 'numar de colone tabel
        ' Default location comes from the first loaded record and is replaced by the first
        ' interval's position when intervals exist. Days with no interval keep the last position
        ' set.
        TermCrtPoz = New PointLatLng(ReportsRecords(0).Lat, ReportsRecords(0).Lon)
        If TermTimp IsNot Nothing Then TermCrtPoz = TermTimp(0).LocatiePos 'prima pozitie pt prima oprire

        ' Time is tracked twice, as TimeSpan for the hh:mm display and as decimal hours for
        ' TimpDecimalDefault. Each interval is rounded to two decimals before it is summed, so the
        ' decimal totals match the per-row figures; 1 h 20 min adds 1.33, not 1.3333.
        Dim tsTotal As New TimeSpan(0)
        CrtDay = Args.DataFrom.Date
        Dim tsUsed, tsNotWork, tsWorkTodayFromFile As TimeSpan
        Dim decWorkTodayFromFile, decNotWorkTodayFromFile, decNotWorkToday, decSTotalFromFile, decSNotWorkTotalFromFile As Decimal
        ' When the terminal has a non-empty relocation code, the relocation record replaces the
        ' firm name and firm chief in the header and signature block.
        Dim InfoDN As InfoAntetDN = GetDNAntetInfo(Args.Terminal)
        Dim sCodDislocare As String = VerificaDislocare(Args.Terminal.Id)
        If Not String.IsNullOrEmpty(sCodDislocare) Then
            Dim DislocDN As InfoDislocDN = GetDNDislocInfo(sCodDislocare)
            InfoDN.Firma = DislocDN.Firma
            InfoDN.SefFirma = DislocDN.SefFirma
        End If

        'grupat pe saptamana
        If Args.Grupat Then
            If HeaderDN Then
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Prestator :"
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = InfoDN.Firma
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Beneficiar:"
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' IIf evaluates both arguments, so both county formatters run; a section type of
                ' "CJ" selects the ReplaceAntetJud text.
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = ReplaceAntetSectie(InfoDN.TipSectie) & " " & IIf(InfoDN.TipSectie <> "CJ", ReplaceAntetResJud(InfoDN.Judet), ReplaceAntetJud(InfoDN.Judet))
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Baza:"
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = ReplaceAntetBaza(InfoDN.TipBaza) & " " & InfoDN.NumeBaza
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " " 'linie goala
            End If
            IndexRow = Rep.dgvRep.Rows.Add
            Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Vehicul:"
            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = Args.Terminal.Name
            IndexRow = Rep.dgvRep.Rows.Add
            Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Perioada:"
            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Style.Alignment = DataGridViewContentAlignment.MiddleRight

            Dim DataTo As Date = Args.DataTo
            Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = Args.DataFrom.ToString("dd.MM.yy HH:mm")
            ' An end time at midnight is shown as 24:00 of the previous day, so 12.03 00:00 prints
            ' as "-11.03 24:00". The start uses a two-digit year and the end a four-digit year.
            Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = IIf(DataTo.Hour = 0 AndAlso DataTo.Minute = 0, "-" & DataTo.AddDays(-1).ToString("dd.MM.yyyy") & " 24:00", "-" & DataTo.ToString("dd.MM.yyyy HH:mm"))
            IndexRow = Rep.dgvRep.Rows.Add
            Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " "
            IndexRow = Rep.dgvRep.Rows.Add
            Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
            Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = "Data"
            Rep.dgvRep.Rows(IndexRow).Cells("Zi").Value = "Zi"
            Rep.dgvRep.Rows(IndexRow).Cells("OraStop").Value = "Ora Stop"
            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Functionare"
            Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Repaus"
            Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Locatie"
            ' The column header row is frozen so it stays visible while the day rows scroll.
            Rep.dgvRep.Rows(IndexRow).Frozen = True
            For i As Integer = 1 To NrZile
                tsUsed = New TimeSpan(0)
                ' Setting a Decimal to Nothing gives 0, which resets the day's decimal work sum.
                decWorkTodayFromFile = Nothing
                Dim _GasitPoz1 As Boolean = False
                If TermTimp IsNot Nothing Then
                    ' Each interval counts in full on the day its start falls on, even if it runs
                    ' past midnight. The day's location is that of its first interval.
                    For Each timp As TimpFunctionare In TermTimp
                        If timp.Data.Date = CrtDay Then
                            tsUsed += timp.z
                            decWorkTodayFromFile += Math.Round(timp.z.TotalHours, 2)
                            If Not _GasitPoz1 Then
                                TermCrtPoz = timp.LocatiePos
                                _GasitPoz1 = True
                            End If
                        End If
                    Next
                End If
                ' Available time is 24 h, minus the start time on the first day and minus (24 h −
                ' end time) on the last day. From 08:00 to 17:30 on one day this gives 24 − 8 =
                ' 16, then 16 + 17.5 − 24 = 9.5 h. A midnight end never matches a looped day, so
                ' every day before it keeps its full 24 h.
                tsWorkTodayFromFile = New TimeSpan(24, 0, 0)
                decNotWorkToday = 24
                If CrtDay.Date = Args.DataFrom.Date Then
                    tsWorkTodayFromFile -= Args.DataFrom.TimeOfDay
                    decNotWorkToday -= Round(Args.DataFrom.TimeOfDay.TotalHours, 2)
                End If
                If CrtDay.Date = Args.DataTo.Date Then
                    tsWorkTodayFromFile = tsWorkTodayFromFile + Args.DataTo.TimeOfDay - New TimeSpan(24, 0, 0)
                    decNotWorkToday = decNotWorkToday + Round(Args.DataTo.TimeOfDay.TotalHours, 2) - 24
                End If
                ' Rest is not clamped. It goes negative when the work counted for the day is
                ' longer than the available time.
                tsNotWork = tsWorkTodayFromFile - tsUsed

                tsTotal += tsUsed
                ' In this layout the decimal rest and totals are built only when
                ' TimpDecimalDefault is on, because only then are they displayed.
                If TimpDecimalDefault Then
                    decNotWorkTodayFromFile = decNotWorkToday - decWorkTodayFromFile
                    decSTotalFromFile += decWorkTodayFromFile
                    decSNotWorkTotalFromFile += decNotWorkTodayFromFile
                End If
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = CrtDay.Date.ToString("dd.MM.yyyy")
                Rep.dgvRep.Rows(IndexRow).Cells("Zi").Value = GetRomDayOfWeek(CrtDay.DayOfWeek).ToString
                Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = TSShort(tsUsed)
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = TSShort(tsNotWork)
                If TimpDecimalDefault Then
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = decWorkTodayFromFile.ToString("F2")
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = decNotWorkTodayFromFile.ToString("F2")
                End If
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = AdressForReport(TermCrtPoz, ShowPozKm)
                Rep.dgvRep.Rows(IndexRow).Cells("Pos").Value = TermCrtPoz


                CrtDay = CrtDay.AddDays(1)
                ' "/" is floating division, and the result is converted to Integer for the
                ' progress value: day 1 of 3 gives 33. Progress goes through the form's BackWork,
                ' while cancellation is checked on the worker passed in.
                BackWork.ReportProgress(i / NrZile * 100)
                If worker.CancellationPending Then
                    e.Cancel = True
                    Return Rep
                End If
            Next
            ' Total rest here is the whole range length minus total work, not the sum of the daily
            ' rests. The decimal total instead adds up the rounded daily values, so the two can
            ' differ by rounding.
            IndexRow = Rep.dgvRep.Rows.Add
            Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
            Rep.dgvRep.Rows(IndexRow).Tag = "TotalZilnic"
            Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = "Total"
            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = TSShort(tsTotal)
            Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = TSShort((Args.DataTo - Args.DataFrom) - tsTotal)
            If TimpDecimalDefault Then
                Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = decSTotalFromFile.ToString("F2")
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = decSNotWorkTotalFromFile.ToString("F2")
            End If
            ' Footer: optional confirmation lines when TextConfirm is set, then the signature
            ' block with the firm chief under "Prestator" and the base chief under "Sef Baza".
            If HeaderDN Then
                If TextConfirm Then
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " "
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Se confirma:"
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Ore Actiune:"
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Ore Asteptare:"
                End If
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " " 'linie goala
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Prestator:"
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Sef Baza:"
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = InfoDN.SefFirma
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = InfoDN.SefBaza

            End If
            ' Flag records which layout was built: 1 for per-day rows, 0 for per-interval rows.
            Rep.Flag = 1
        Else 'grupat pe zi
            ' Per-interval layout: each day gets its own column header, interval rows and a bold
            ' daily subtotal.
            For i As Integer = 1 To NrZile
                ' The header block is written before the first day and, when Print1Day1Page is
                ' set, before every day. The first day's label has a space before the colon, and
                ' later ones do not.
                If HeaderDN And (i = 1 Or (HeaderDN And Print1Day1Page)) Then
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Prestator:"
                    If i = 1 Then Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Prestator :"
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = InfoDN.Firma
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Beneficiar:"
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = ReplaceAntetSectie(InfoDN.TipSectie) & " " & IIf(InfoDN.TipSectie <> "CJ", ReplaceAntetResJud(InfoDN.Judet), ReplaceAntetJud(InfoDN.Judet))
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Baza:"
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = ReplaceAntetBaza(InfoDN.TipBaza) & " " & InfoDN.NumeBaza
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " " 'linie goala

                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Vehicul:"
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = Args.Terminal.Name
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Perioada:"
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Dim DataTo As Date
                    DataTo = Args.DataTo
                    ' With one day per page, each header's period ends at the next midnight or at
                    ' DataTo, whichever comes first. From day 2 on, the start shown is that day's
                    ' midnight.
                    If Print1Day1Page Then DataTo = MinDate(CrtDay.AddDays(1), Args.DataTo)
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = IIf(i = 1, Args.DataFrom.ToString("dd.MM.yy HH:mm"), CrtDay.ToString("dd.MM.yy HH:mm"))
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = IIf(DataTo.Hour = 0 AndAlso DataTo.Minute = 0, "-" & DataTo.AddDays(-1).ToString("dd.MM.yyyy") & " 24:00", "-" & DataTo.ToString("dd.MM.yyyy HH:mm"))
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " "
                End If
                ' In this layout the Zi column holds the start time, so its heading reads "Ora
                ' Start", and OraStop is made visible for the end time.
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = "Data"
                Rep.dgvRep.Rows(IndexRow).Cells("OraStop").Value = "Ora Stop"
                Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Functionare"
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = "Repaus"
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Locatie"
                Rep.dgvRep.Rows(IndexRow).Cells("Zi").Value = "Ora Start"
                Rep.dgvRep.Columns("OraStop").Visible = True

                tsUsed = New TimeSpan(0)
                decWorkTodayFromFile = Nothing
                If TermTimp IsNot Nothing Then
                    ' The position is reset to the first interval overall and then moved to each
                    ' matching interval in turn. The subtotal therefore shows the day's last
                    ' interval location, or the first interval overall on a day without work.
                    TermCrtPoz = TermTimp(0).LocatiePos
                    For j As Integer = 0 To TermTimp.Length - 1
                        Dim timp As TimpFunctionare = TermTimp(j)
                        If timp.Data.Date = CrtDay Then
                            TermCrtPoz = timp.LocatiePos
                            tsUsed += timp.z
                            decWorkTodayFromFile += Math.Round(timp.z.TotalHours, 2)
                            IndexRow = Rep.dgvRep.Rows.Add
                            Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = timp.Data.ToString("dd.MM.yyyy")
                            Rep.dgvRep.Rows(IndexRow).Cells("Zi").Value = timp.Data.ToString("HH:mm")
                            ' End time is start plus duration, shown as time only, so a 2 h
                            ' interval from 23:00 prints 01:00 with no date change.
                            Rep.dgvRep.Rows(IndexRow).Cells("OraStop").Value = (timp.Data + timp.z).ToString("HH:mm")
                            Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = TSShort(timp.z)
                            If TimpDecimalDefault Then Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = Round(timp.z.TotalHours, 2).ToString("F2")
                            Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = AdressForReport(TermCrtPoz, ShowPozKm)
                            Rep.dgvRep.Rows(IndexRow).Cells("Pos").Value = TermCrtPoz
                        End If
                    Next
                End If
                tsWorkTodayFromFile = New TimeSpan(24, 0, 0)
                decNotWorkToday = 24
                If CrtDay.Date = Args.DataFrom.Date Then
                    tsWorkTodayFromFile -= Args.DataFrom.TimeOfDay
                    decNotWorkToday -= Round(Args.DataFrom.TimeOfDay.TotalHours, 2)
                End If
                If CrtDay.Date = Args.DataTo.Date Then
                    tsWorkTodayFromFile = tsWorkTodayFromFile + Args.DataTo.TimeOfDay - New TimeSpan(24, 0, 0)
                    decNotWorkToday = decNotWorkToday + Round(Args.DataTo.TimeOfDay.TotalHours, 2) - 24
                End If

                tsNotWork = tsWorkTodayFromFile - tsUsed
                ' Unlike the grouped layout, the decimal rest and totals are always accumulated
                ' here.
                decNotWorkTodayFromFile = decNotWorkToday - decWorkTodayFromFile
                decSNotWorkTotalFromFile += decNotWorkTodayFromFile

                tsTotal += tsUsed
                decSTotalFromFile += decWorkTodayFromFile

                ' The daily subtotal row is bold and tagged TotalZilnic so it can be told apart
                ' from the interval rows.
                IndexRow = Rep.dgvRep.Rows.Add
                Rep.dgvRep.Rows(IndexRow).Tag = "TotalZilnic"
                Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = CrtDay.Date.ToString("dd.MM.yyyy")
                Rep.dgvRep.Rows(IndexRow).Cells("Zi").Value = GetRomDayOfWeek(CrtDay.DayOfWeek).ToString
                Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = TSShort(tsUsed)
                Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = TSShort(tsNotWork)
                If TimpDecimalDefault Then
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = decWorkTodayFromFile.ToString("F2")
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = decNotWorkTodayFromFile.ToString("F2")
                End If
                Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = AdressForReport(TermCrtPoz, ShowPozKm)
                Rep.dgvRep.Rows(IndexRow).Cells("Pos").Value = TermCrtPoz
                tsUsed = New TimeSpan(0)
                ' The period total, tagged TotalPerioada, is added only after the last day and
                ' only when days are not split into pages.
                If i = NrZile And Not Print1Day1Page Then 'si total perioada grupat pe zi
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Tag = "TotalPerioada"
                    Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = "Total"
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = TSShort(tsTotal)
                    Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = TSShort((Args.DataTo - Args.DataFrom) - tsTotal)
                    If TimpDecimalDefault Then
                        Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = decSTotalFromFile.ToString("F2")
                        Rep.dgvRep.Rows(IndexRow).Cells("Repaus").Value = decSNotWorkTotalFromFile.ToString("F2")
                    End If
                End If
                ' The footer follows every day when Print1Day1Page is set, otherwise only the last
                ' day. It ends with a blank line that separates the next day's block.
                If HeaderDN And (i = NrZile Or Print1Day1Page) Then
                    If TextConfirm Then
                        IndexRow = Rep.dgvRep.Rows.Add
                        Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " "
                        IndexRow = Rep.dgvRep.Rows.Add
                        Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                        Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Se confirma:"
                        IndexRow = Rep.dgvRep.Rows.Add
                        Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                        Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Ore Actiune:"
                        IndexRow = Rep.dgvRep.Rows.Add
                        Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                        Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Ore Asteptare:"
                    End If
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " " 'linie goala
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = "Prestator:"
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = "Sef Baza:"
                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).DefaultCellStyle.Font = FontBold
                    Rep.dgvRep.Rows(IndexRow).Cells("Functionare").Value = InfoDN.SefFirma
                    Rep.dgvRep.Rows(IndexRow).Cells("Locatie").Value = InfoDN.SefBaza

                    IndexRow = Rep.dgvRep.Rows.Add
                    Rep.dgvRep.Rows(IndexRow).Cells("Date").Value = " " 'linie goala
                End If

                CrtDay = CrtDay.AddDays(1)
                BackWork.ReportProgress(i / NrZile * 100)
                If worker.CancellationPending Then
                    e.Cancel = True
                    Return Rep
                End If
            Next
            Rep.Flag = 0
        End If


        ' The title shows a midnight end as 00:00, unlike the 24:00 form used in the grid header.
        ' The export name uses dots in times because colons are not allowed in Windows file names.
        Rep.Text = "Raport Timp de Functionare DN a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" _
            & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
        Rep.ExportName = "RTF DN " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
        ' Type, terminal and range are stored on the form so it can later identify what it shows.
        Rep.TypeReport = ReportType.RaportFunctionareDN
        Rep.Terminal = Args.Terminal
        Rep.DataFrom = Args.DataFrom
        Rep.DataTo = Args.DataTo

    End Function
#End Region

    ''' <summary>
    ''' Opening the terminals panel also makes the terminals overlay visible again and clears the
    ''' hide-terminals checkbox to match.
    ''' </summary>
    Private Sub pnlTerminals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTerminals.Click
        Me.XPanderPanelList1.Expand(Me.pnlTerminals)
        If Not Me.TerminalsOverlay.IsVisibile Then
            Me.TerminalsOverlay.IsVisibile = True
            Me.chkTHideTerminals.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' While the login button still reads "Conectare", Enter triggers it; otherwise the form has no
    ''' default button.
    ''' </summary>
    Private Sub pnlTerminals_PanelExpanding(ByVal sender As Object, ByVal e As BSE.Windows.Forms.XPanderStateChangeEventArgs) Handles pnlTerminals.PanelExpanding
        Try
            If Me.btnTHLogin.Text = "Conectare" Then
                Me.AcceptButton = DirectCast(Me.btnTHLogin, System.Windows.Forms.IButtonControl)
            Else
                Me.AcceptButton = Nothing
            End If
        Catch ex As Exception
            SendError("pnlTerminals_PanelExpanding", ex)
        End Try
    End Sub

    Private Sub pnlOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlOptions.Click
        Me.XPanderPanelList1.Expand(Me.pnlOptions)
    End Sub

    Private Sub pnlOptions_PanelExpanding(ByVal sender As Object, ByVal e As BSE.Windows.Forms.XPanderStateChangeEventArgs) Handles pnlOptions.PanelExpanding
        Me.AcceptButton = Nothing
    End Sub

    Private Sub pnlRoute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlRoute.Click
        Me.XPanderPanelList1.Expand(Me.pnlRoute)
    End Sub

    ''' <summary>
    ''' Skipped when loading is disabled. Otherwise the date picker's close-up handler runs to
    ''' refresh the dependent state, loading is disabled if no terminal is selected, and Enter is
    ''' bound to loading.
    ''' </summary>
    Private Sub pnlRoute_PanelExpanding(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlRoute.PanelExpanding
        Try
            If Not Me.btnTLoadData.Enabled Then Exit Sub
            Me.dtpTDateFrom_CloseUp(Nothing, Nothing)
            If Me.cmbTTerminals.SelectedIndex < 0 Then Me.btnTLoadData.Enabled = False
            Me.AcceptButton = Me.btnTLoadData
        Catch ex As Exception
            SendError("pnlRoute_PanelExpanding", ex)
        End Try
    End Sub

    Private Sub pnlReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlReports.Click
        Me.XPanderPanelList1.Expand(Me.pnlReports)
    End Sub

    ''' <summary>
    ''' While a report runs, the button reads "Intrerupe" and the panel's state is left alone so
    ''' Enter cannot restart it.
    ''' </summary>
    Private Sub pnlReports_PanelExpanding(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlReports.PanelExpanding
        Try
            If Me.btnRMakeReport.Text = "Intrerupe" Then Exit Sub
            Me.dtpRDateFrom_CloseUp(Nothing, Nothing)
            If Me.cmbRTerminals.SelectedIndex < 0 Then Me.btnRMakeReport.Enabled = False
            Me.AcceptButton = Me.btnRMakeReport
        Catch ex As Exception
            SendError("pnlReports_PanelExpanding", ex)
        End Try
    End Sub

    Private Sub pnlAdmin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pnlAdmin.Click
        Me.XPanderPanelList1.Expand(Me.pnlAdmin)
    End Sub

    Private Sub pnlAdmin_PanelExpanding(ByVal sender As Object, ByVal e As BSE.Windows.Forms.XPanderStateChangeEventArgs) Handles pnlAdmin.PanelExpanding
        Me.AcceptButton = Me.btnAGAdvSet
    End Sub

    ''' <summary>
    ''' Parses "id:value;id:value" into an array, for example "1:5;2:7" into two elements. A value
    ''' that is not a number leaves 0. Any item without ':' throws, and so do an empty input and a
    ''' trailing ';'. The exception is passed to SendError and the result is Nothing.
    ''' </summary>
    Public Function StrToIOElems(ByVal strInput As String) As IOElement()
        StrToIOElems = Nothing
        Try
            Dim IOElems() As IOElement = Nothing
            Dim pasi() As String = strInput.Split(";")
            Dim i As UInteger
            For Each pas As String In pasi
                Dim elems() As String = pas.Split(":")
                ' The array grows by one element per item, copying earlier entries each time.
                ReDim Preserve IOElems(i)
                IOElems(i).Id = elems(0)
                UInteger.TryParse(elems(1), IOElems(i).Value)
                i += 1
            Next
            Return IOElems
        Catch ex As Exception
            SendError("StrToIOElems", ex)
        End Try
    End Function


    ''' <summary>
    ''' A terminal-specific custom name takes precedence; the common name is used only when no
    ''' custom entry exists.
    ''' </summary>
    Public Function GetIOElemName(ByVal IdIOElem As UInt16, ByVal Terminal As TerminalInfoCL) As String
        GetIOElemName = GetCustIOElemName(IdIOElem, Terminal.Id)
        If String.IsNullOrEmpty(GetIOElemName) Then
            GetIOElemName = GetComIOElemName(IdIOElem, Terminal)
        End If
    End Function
    ''' <summary>
    ''' Linear scan of CustomIOArray that returns the first entry matching both terminal and element
    ''' id. An empty string means the array is Nothing, no entry matched, or an error was reported.
    ''' </summary>
    Private Function GetCustIOElemName(ByVal IdIOElem As UInt16, ByVal IdTerm As UInt32) As String
        GetCustIOElemName = String.Empty
        Try
            If Me.CustomIOArray Is Nothing Then Exit Function
            For Each ElemData As CustomIOData In Me.CustomIOArray
                If ElemData.IdTerm <> IdTerm Then Continue For
                If ElemData.Id = IdIOElem Then
                    Return ElemData.Name
                End If
            Next

        Catch ex As Exception
            SendError("GetCustIOElemName", ex)
        End Try
    End Function

End Class
