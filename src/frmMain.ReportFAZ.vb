' Builds the daily fuel and distance report for one terminal as a grid on a new frmReports form.
' MakeFAZ reads the shared ReportsRecords array and splits it into calendar days. For each day it
' adds one row with distance, odometer index, refuels, returns, tank level, consumption, working
' time and the two consumption ratios. Each value comes from FMS/LLS helpers or from the normed
' consumption settings, depending on Args.UseFMSLLS and the terminal's consumption type. It closes
' with a bold total row and fills the form's title, export name and period fields.
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing
Imports BSE.Windows.Forms

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Expects ReportsRecords to hold at least one record, in time order, because a new day is
    ''' detected only when a record's date passes crtday. With an empty array the access to
    ''' ReportsRecords(0) throws, and the Catch returns Nothing.
    ''' </summary>
    Private Function MakeFAZ(ByVal Args As ArgsForReport, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Form
        Try
            Dim retvalue As New frmReports
            Dim sum As Single
            Dim FillsList() As FuelData = Nothing
            Dim LastLevel As Single
            Dim deltafill As Single
            Dim deltareturn As Single
            Dim curent As Single
            Dim traveltime As TimeSpan
            Dim totaltime As TimeSpan
            Dim totalfuel As Single
            Dim totalfill As Single
            Dim totalreturn As Single
            Dim totaltracks As Single
            Dim TotFuel As Single
            Dim totaldist As Integer
            Dim dopl As Single
            Dim totstart, totstop As Integer
            Dim extint As UInt16

            ' DVCons is the IO id read with GetIOValue and summed per day as raw distance. A
            ' terminal type other than FM or RT leaves it at 0.
            Dim DVCons As UInt16
            Select Case Args.Terminal.Tip
                Case TerminalsType.FM
                    DVCons = 199
                Case TerminalsType.RT
                    DVCons = 77
            End Select
            ' These four settings choose which sources fill the odometer, tank level, consumption
            ' and working time cells, both on the start row and on every day row.
            Dim odotype As TipOdometru = GetOdometerType(Args.Terminal)
            Dim fueltype As TipNivelCombustibil = GetFuelLevelType(Args.Terminal)
            Dim constype As TipConsum = GetConsumptionType(Args.Terminal)
            Dim wttype As TipTimpFunctionare = GetFunctionHourType(Args.Terminal)
            Dim i As Integer
            Dim lastindex As Integer = ReportsRecords.Length - 1
            Dim crtday As Date = ReportsRecords(0).DateTime.Date
            ' With AssumeLastPosition, days are counted from the requested start date rather than
            ' from the first record's date, and crtday then moves forward one day at a time.
            If AssumeLastPosition Then crtday = Args.DataFrom.Date

            Dim rindex As Integer = 0
            Dim lastengstate As Boolean = True
            Dim extrar As UInt16 = 146
            Dim extodo As UInt16 = 87
            ' Model 1 uses extodo and models 3, 7 and 8 use extrar, but only when that id is
            ' listed in ExtraSave. Any other model keeps extint at 0, and extint is then passed to
            ' every GetFMSOdometru call.
            Select Case Args.Terminal.IdModel
                Case 1
                    If Array.IndexOf(Args.Terminal.ExtraSave, extodo) >= 0 Then
                        extint = extodo
                    Else
                        extint = 0
                    End If
                Case 3, 7, 8
                    If Array.IndexOf(Args.Terminal.ExtraSave, extrar) >= 0 Then
                        extint = extrar
                    Else
                        extint = 0
                    End If
            End Select
            ' The odometer index is shown from the extra IO only when an extra id was found and
            ' the terminal's own Odometru setting is 0, and only when ShowOdoIndexFAZ is also set.
            Dim fcprintlastodo As Boolean = extint <> 0 And Args.Terminal.Odometru = 0


            ' The grid is rebuilt from scratch, so the later Cells("name") lookups rely on these
            ' exact column names. The Traseu column exists only when ShowButtonCells is set.
            retvalue.dgvRep.Columns.Clear()
            retvalue.dgvRep.Columns.Add("Data", "Data")
            retvalue.dgvRep.Columns.Add("Zi", "Zi")
            retvalue.dgvRep.Columns.Add("Km", "Km")
            retvalue.dgvRep.Columns.Add("IndexKm", "IndexKm")
            retvalue.dgvRep.Columns.Add("Alimentat", "Alimentat")
            retvalue.dgvRep.Columns.Add("Returnat", "Returnat")
            retvalue.dgvRep.Columns.Add("RestRez", "RestRez")
            retvalue.dgvRep.Columns.Add("Consum", "Consum")
            retvalue.dgvRep.Columns.Add("TFunc", "T.Func.")
            retvalue.dgvRep.Columns.Add("ConsumKM", "ConsumKM")
            retvalue.dgvRep.Columns.Add("ConsumOra", "ConsumOra")
            If ShowButtonCells Then retvalue.dgvRep.Columns.Add("Traseu", "Traseu")

            ' The cast assumes that every column added above is a text box column, which holds
            ' because Columns.Add(name, header) creates text box columns.
            For Each col As DataGridViewColumn In retvalue.dgvRep.Columns
                CType(col, DataGridViewTextBoxColumn).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            Dim fontb As New Font(retvalue.dgvRep.Font.FontFamily, retvalue.dgvRep.Font.Size, FontStyle.Bold)
            ' The header block puts labels and values into middle columns, such as Returnat and
            ' RestRez, so they sit roughly centred over the table. They are not column headers.
            i = retvalue.dgvRep.Rows.Add()
            retvalue.dgvRep.Rows.Item(i).DefaultCellStyle.Font = fontb
            retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Value = "Autovehicul:"
            retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Value = Args.Terminal.Name
            retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            i = retvalue.dgvRep.Rows.Add()
            retvalue.dgvRep.Rows.Item(i).DefaultCellStyle.Font = fontb
            retvalue.dgvRep.Rows.Item(i).Cells("Alimentat").Value = "Perioada:"
            retvalue.dgvRep.Rows.Item(i).Cells("Alimentat").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Value = Args.DataFrom.ToString("dd.MM.yyyy") & "-"
            retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Style.Alignment = DataGridViewContentAlignment.MiddleRight
            retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Value = Args.DataTo.ToString("dd.MM.yyyy")
            retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            If Not String.IsNullOrEmpty(Args.Terminal.DriverName) Then
                i = retvalue.dgvRep.Rows.Add()
                retvalue.dgvRep.Rows.Item(i).DefaultCellStyle.Font = fontb
                retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Value = "Sofer:"
                retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Value = Args.Terminal.DriverName
                retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If

            i = retvalue.dgvRep.Rows.Add()
            retvalue.dgvRep.Rows.Item(i).Cells("Data").Value = " "
            i = retvalue.dgvRep.Rows.Add()
            retvalue.dgvRep.Rows.Item(i).DefaultCellStyle.Font = fontb
            retvalue.dgvRep.Rows.Item(i).Cells("Data").Value = "Data"
            retvalue.dgvRep.Rows.Item(i).Cells("Zi").Value = "Zi"
            retvalue.dgvRep.Rows.Item(i).Cells("Km").Value = "Km parcursi"
            retvalue.dgvRep.Rows.Item(i).Cells("IndexKm").Value = "Index Km"
            retvalue.dgvRep.Rows.Item(i).Cells("Alimentat").Value = "Alimentari (L)"
            retvalue.dgvRep.Rows.Item(i).Cells("Returnat").Value = "Returnat (L)"
            retvalue.dgvRep.Rows.Item(i).Cells("RestRez").Value = "Rest Rezervor"
            retvalue.dgvRep.Rows.Item(i).Cells("Consum").Value = "Consum (L)"
            retvalue.dgvRep.Rows.Item(i).Cells("TFunc").Value = "Timp Func."
            retvalue.dgvRep.Rows.Item(i).Cells("ConsumKM").Value = "Consum (L/%)"
            retvalue.dgvRep.Rows.Item(i).Cells("ConsumOra").Value = "Consum (L/h)"
            ' Freezing this caption row keeps the Romanian column titles visible while the daily
            ' rows scroll.
            retvalue.dgvRep.Rows(i).Frozen = True

            ' The "Inceput" row holds the opening values: starting odometer, consumption source
            ' label and starting tank level. totstart and LastLevel set here are the baselines for
            ' the first day's differences.
            i = retvalue.dgvRep.Rows.Add()
            retvalue.dgvRep.Rows(i).Cells("Data").Value = "Inceput"
            If Args.UseFMSLLS Then
                totstart = GetFMSOdometru(ReportsRecords(0), Args.Terminal, extint)
                If odotype <> TipOdometru.Nimic OrElse (fcprintlastodo And ShowOdoIndexFAZ) Then
                    retvalue.dgvRep.Rows(i).Cells("IndexKm").Value = (totstart / 1000).ToString("F2")
                End If
                If constype <> TipConsum.Normat Then
                    Dim strtmp As String = Nothing
                    Select Case constype
                        Case TipConsum.FMS : strtmp = "Bord"
                        Case TipConsum.ANFL, TipConsum.DFL : strtmp = "Sonda"
                        Case TipConsum.FuelCounter : strtmp = "Debitmetru"
                    End Select
                    retvalue.dgvRep.Rows(i).Cells("Consum").Value = strtmp
                    retvalue.dgvRep.Rows(i).Cells("Consum").Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                ' The refuel list is loaded only when a level sensor exists and NormFuelLevelFlag
                ' is set. Otherwise FillsList stays Nothing and the day rows show no fills or
                ' returns.
                If fueltype <> TipNivelCombustibil.Nimic AndAlso NormFuelLevelFlag Then
                    LastLevel = GetFuelLevel(ReportsRecords(0), Args.Terminal)
                    retvalue.dgvRep.Rows(i).Cells("RestRez").Value = LastLevel.ToString("F2")
                    FillsList = GetRefuel(ReportsRecords, Args.Terminal)
                End If
            Else
                ' In normed mode without FMS/LLS, the starting tank level comes from an AlimList
                ' entry of type "S" on the first day. RecalcOnLoad asks the form to recompute the
                ' dependent cells after loading.
                If constype = TipConsum.Normat Then
                    retvalue.dgvRep.Rows(i).Cells("Consum").Value = constype.ToString()
                    retvalue.dgvRep.Rows(i).Cells("Consum").Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    FillsList = GetRefuel(ReportsRecords, Args.Terminal)
                    If AlimList IsNot Nothing Then
                        For Each val As NormAlim In AlimList
                            If val.Data.Date = crtday.Date AndAlso val.TipAlim = "S"c Then
                                retvalue.dgvRep.Rows(i).Cells("RestRez").Value = val.Valoare.ToString("F2")
                                retvalue.RecalcOnLoad = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            Dim wt() As TimpFunctionare
            ' wttype is converted to Boolean here, so any nonzero value selects the FMS working
            ' time source.
            If Args.UseFMSLLS AndAlso wttype Then
                wt = GetFMSWorkTime(Args.Terminal)
            Else
                wt = GetWorkTimeDetail(Args.Terminal, True)
            End If
            ' Each day ends at the first record with a later date, or at the last record. That
            ' closing record is the end point of this day and the start point (rindex) of the
            ' next. Example: records 0–2 on day 1 and 3–5 on day 2 give day 1 the span 0→3 and day
            ' 2 the span 3→5.
            For j As Integer = 0 To lastindex
                If crtday < ReportsRecords(j).DateTime.Date Or j = lastindex Then
                    ' lastengstate is the engine state seen at the previous record, so a record's
                    ' distance counts only if the engine was running before it. It starts True so
                    ' the first record always counts. A record closing a gap day again is not
                    ' counted twice.
                    If lastengstate AndAlso (j = 0 OrElse j <> rindex) Then sum += ReportsRecords(j).GetIOValue(DVCons)
                    i = retvalue.dgvRep.Rows.Add()
                    retvalue.dgvRep.Rows(i).Cells("Data").Value = crtday.Date.ToString("dd.MM.yyyy")
                    retvalue.dgvRep.Rows(i).Cells("Zi").Value = GetRomDayOfWeek(crtday.DayOfWeek).ToString
                    If Args.UseFMSLLS AndAlso odotype <> TipOdometru.Nimic Then
                        ' FMS distance is measured between the day's first record and its closing
                        ' record, in the same units as the odometer and divided by 1000. Otherwise
                        ' the summed IO values are used.
                        curent = GetFMSDistance(ReportsRecords(rindex), ReportsRecords(j), Args.Terminal) / 1000
                    Else
                        ' Applies the odometer correction percentage before converting. Example:
                        ' sum 12000 with IndCorOdo 5 gives 12000 × 105 / 100 / 1000 = 12.60.
                        curent = Math.Round((sum * ((100 + Args.Terminal.IndCorOdo) / 100)) / 1000, 2)
                    End If
                    retvalue.dgvRep.Rows(i).Cells("Km").Value = IIf(curent = 0, 0.ToString("F2"), curent.ToString("F2"))
                    ' totaldist adds the daily odometer differences, so it ends up as the last
                    ' odometer minus the starting one. Example: 100000 → 150000 → 220000 gives
                    ' 50000 + 70000 = 120000, shown as 120.00.
                    totstop = GetFMSOdometru(ReportsRecords(j), Args.Terminal, extint)
                    totaldist += (totstop - totstart)
                    totstart = totstop

                    If Args.UseFMSLLS Then
                        ' Day rows show the index only for the FMS odometer type, which is a
                        ' stricter test than the start and total rows use.
                        If odotype = TipOdometru.FMS OrElse (fcprintlastodo And ShowOdoIndexFAZ) Then
                            retvalue.dgvRep.Rows(i).Cells("IndexKm").Value = (totstop / 1000).ToString("F2")
                        End If
                    End If
                    deltafill = 0
                    deltareturn = 0
                    dopl = 0
                    If Args.UseFMSLLS Then
                        ' dopl is the tank level at the day's closing record. It serves as both
                        ' the displayed remaining level and the end level in the level-based
                        ' consumption balance.
                        dopl = GetFuelLevel(ReportsRecords(j), Args.Terminal)
                        If fueltype <> TipNivelCombustibil.Nimic AndAlso NormFuelLevelFlag Then
                            retvalue.dgvRep.Rows(i).Cells("RestRez").Value = dopl.ToString("F2")
                            If FillsList IsNot Nothing Then
                                ' The day's refuel events are split by sign: positive values add
                                ' to refuels and negative values add to returns, which stay
                                ' negative. A nonzero sum counts as True, so days with no events
                                ' leave the cells empty.
                                For Each val As FuelData In FillsList
                                    If val.Data.Date = crtday.Date Then
                                        If val.Value > 0 Then
                                            deltafill += val.Value
                                        Else
                                            deltareturn += val.Value
                                        End If
                                    End If
                                Next
                                If deltafill Then retvalue.dgvRep.Rows(i).Cells("Alimentat").Value = deltafill.ToString("F2")
                                If deltareturn Then retvalue.dgvRep.Rows(i).Cells("Returnat").Value = deltareturn.ToString("F2")
                                totalfill += deltafill
                                totalreturn += deltareturn
                            End If
                        End If
                    End If

                    ' traveltime is reset for each day. If several working time entries match the
                    ' day, the last one wins.
                    traveltime = New TimeSpan()
                    If wt IsNot Nothing Then
                        For Each wtt In wt
                            If wtt.Data = crtday.Date Then
                                traveltime = wtt.z
                            End If
                        Next
                    End If
                    retvalue.dgvRep.Rows(i).Cells("TFunc").Value = TSShort(traveltime)

                    ' The consumption source is chosen by constype. Normed consumption is computed
                    ' even without FMS/LLS, and any other type only with FMS/LLS.
                    If Args.UseFMSLLS Or constype = TipConsum.Normat Then
                        Select Case constype
                            Case TipConsum.FMS : totalfuel = GetFMSTotalFuelUsed(ReportsRecords(rindex), ReportsRecords(j), Args.Terminal)
                            Case TipConsum.ANFL, TipConsum.DFL
                                If NormFuelLevelFlag Then
                                    ' Level balance: 80 L at the start, +50 filled, −10 returned
                                    ' and 70 L at the end give 80 + 50 − 10 − 70 = 50 L. Without
                                    ' NormFuelLevelFlag, totalfuel stays 0.
                                    totalfuel = LastLevel + deltafill + deltareturn - dopl
                                End If
                            Case TipConsum.FuelCounter : totalfuel = GetFCTotalFuelUsed(rindex, j, Args.Terminal)
                            Case TipConsum.Normat
                                ' Per-km norm: 250 km at 30 L/100 km gives 250 × 30 / 100 = 75 L.
                                ' Per-hour norm: 7.5 h at 4 L/h gives 30 L.
                                If Args.Terminal.TipNorma = 1 Then 'pe km
                                    totalfuel = curent * Args.Terminal.ConsumMediuNorm / 100
                                ElseIf Args.Terminal.TipNorma = 2 Then 'pe ora
                                    totalfuel = traveltime.TotalHours * Args.Terminal.ConsumMediuNorm
                                End If
                                ' For normed mode, the manual entries for the day fill the refuel
                                ' ("A") and return ("R") cells. Each match sets RecalcOnLoad so
                                ' the form recomputes the balance.
                                If AlimList IsNot Nothing Then
                                    For Each val As NormAlim In AlimList
                                        If val.Data.Date = crtday.Date Then
                                            Select Case val.TipAlim
                                                Case "A"c : retvalue.dgvRep.Rows(i).Cells("Alimentat").Value = val.Valoare.ToString("F2")
                                                Case "R"c : retvalue.dgvRep.Rows(i).Cells("Returnat").Value = val.Valoare.ToString("F2")
                                            End Select
                                            retvalue.RecalcOnLoad = True
                                        End If
                                    Next
                                End If
                        End Select
                        retvalue.dgvRep.Rows(i).Cells("Consum").Value = totalfuel.ToString("F2")
                        ' The ratios are written only when consumption passes 0.1 L and the day
                        ' has more than 1 km or more than 5 minutes. This keeps tiny divisors from
                        ' giving huge values. Example: 50 L over 200 km gives 25.00 L/100 km.
                        If totalfuel > 0.1 And curent > 1 Then
                            retvalue.dgvRep.Rows(i).Cells("ConsumKM").Value = (totalfuel / curent * 100).ToString("F2")
                        Else
                            retvalue.dgvRep.Rows(i).Cells("ConsumKM").Value = 0.ToString("F2")
                        End If
                        If totalfuel > 0.1 And traveltime.TotalMinutes > 5 Then
                            retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = (totalfuel / traveltime.TotalHours).ToString("F2")
                        Else
                            retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = 0.ToString("F2")
                        End If
                        ' The day's closing level becomes the next day's opening level in the
                        ' level balance. In normed mode without FMS/LLS, dopl is 0.
                        LastLevel = dopl 'pentru a calcula corect nivelul
                    End If

                    ' A button cell replaces the plain cell in the Traseu column, so the form can
                    ' react to clicks on that day's row.
                    If ShowButtonCells Then
                        Dim btc As New DataGridViewButtonCell
                        btc.Value = "Traseu"
                        retvalue.dgvRep.Rows(i).Cells("Traseu") = btc
                    End If

                    ' The day's values are added to the period totals, and the per-day
                    ' accumulators are reset so the next day starts from zero.
                    totaltracks += curent
                    curent = 0
                    sum = 0
                    TotFuel += totalfuel
                    totalfuel = 0
                    totaltime += traveltime

                    ' rindex marks the closing record as the next day's start for the FMS
                    ' distance, FMS fuel and flow counter spans.
                    rindex = j
                    If AssumeLastPosition Then
                        crtday = crtday.AddDays(1)
                        ' When the next record is more than one day ahead, j steps back so that
                        ' Next lands on the same record again. The record then closes the
                        ' following day too, so every day in a gap gets its own row. rindex
                        ' stays on that record, so gap days get no distance or fuel.
                        If ReportsRecords(j).DateTime.Date > crtday Then j = IIf(j > 0, j - 1, 0) 'recount previous day
                    Else
                        ' Without AssumeLastPosition, crtday jumps straight to the closing
                        ' record's date, so days without records get no row.
                        crtday = ReportsRecords(j).DateTime.Date
                    End If
                Else
                    ' Inside a day, each record adds its distance only if the engine was running
                    ' at the previous record.
                    If lastengstate Then sum += ReportsRecords(j).GetIOValue(DVCons)
                End If
                ' The engine state is read after the record is used, so it applies to the next
                ' record.
                lastengstate = EngineRun(Args.Terminal, ReportsRecords(j))
            Next
            ' The total row reuses the bold font. Its ratios are computed from the period totals,
            ' not averaged from the daily ratios.
            i = retvalue.dgvRep.Rows.Add()
            retvalue.dgvRep.Rows(i).DefaultCellStyle.Font = fontb
            retvalue.dgvRep.Rows(i).Cells("Data").Value = "Total"
            retvalue.dgvRep.Rows(i).Cells("Km").Value = totaltracks.ToString("F2")
            If Args.UseFMSLLS Then
                If odotype <> TipOdometru.Nimic OrElse (fcprintlastodo And ShowOdoIndexFAZ) Then
                    retvalue.dgvRep.Rows(i).Cells("IndexKm").Value = (totaldist / 1000).ToString("F2")
                End If
                ' As on the day rows, a nonzero total counts as True, so empty refuel or return
                ' totals leave the cells blank.
                If totalfill Then retvalue.dgvRep.Rows(i).Cells("Alimentat").Value = totalfill.ToString("F2")
                If totalreturn Then retvalue.dgvRep.Rows(i).Cells("Returnat").Value = totalreturn.ToString("F2")
                If TotFuel > 0.1 Then
                    retvalue.dgvRep.Rows(i).Cells("Consum").Value = TotFuel.ToString("F2")
                    retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = (TotFuel / totaltime.TotalHours).ToString("F2")
                    If TotFuel > 0.1 And totaltracks > 1 Then
                        retvalue.dgvRep.Rows(i).Cells("ConsumKM").Value = (TotFuel / totaltracks * 100).ToString("F2")
                    Else
                        retvalue.dgvRep.Rows(i).Cells("ConsumKM").Value = 0.ToString("F2")
                    End If
                    If TotFuel > 0.1 And totaltime.TotalMinutes > 5 Then
                        retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = (TotFuel / totaltime.TotalHours).ToString("F2")
                    Else
                        retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = 0.ToString("F2")
                    End If
                End If
            End If
            ' In normed mode the total row shows the norm itself in the ratio that matches
            ' TipNorma. The other ratio is derived from the totals, with a guard against zero
            ' hours or zero km.
            If constype = TipConsum.Normat Then
                retvalue.dgvRep.Rows(i).Cells("Consum").Value = TotFuel.ToString("F2")
                If Args.Terminal.TipNorma = 1 Then 'pe km
                    retvalue.dgvRep.Rows(i).Cells("ConsumKm").Value = Args.Terminal.ConsumMediuNorm.ToString("F2")
                    retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = If(totaltime.TotalHours > 0, (TotFuel / totaltime.TotalHours).ToString("F2"), 0.ToString("F2"))
                ElseIf Args.Terminal.TipNorma = 2 Then 'pe ora
                    totalfuel = traveltime.TotalHours * Args.Terminal.ConsumMediuNorm
                    retvalue.dgvRep.Rows(i).Cells("ConsumOra").Value = Args.Terminal.ConsumMediuNorm.ToString("F2")
                    retvalue.dgvRep.Rows(i).Cells("ConsumKm").Value = If(totaltracks > 0, (TotFuel / totaltracks * 100).ToString("F2"), 0.ToString("F2"))
                End If
            End If
            ' The total working time is the sum of each day's matched working time.
            retvalue.dgvRep.Rows(i).Cells("TFunc").Value = TSShort(totaltime)

            ' The title and export name carry the full date and time range. The export name uses
            ' dots in the time, as in "HH.mm".
            retvalue.Text = "FAZ pt. " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            retvalue.TypeReport = ReportType.FAZ
            retvalue.ExportName = "FAZ " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            ' The terminal and period stored on the form let it re-query or recalculate the report
            ' after it is shown.
            retvalue.Terminal = Args.Terminal
            retvalue.DataFrom = Args.DataFrom
            retvalue.DataTo = Args.DataTo

            Return retvalue
        Catch ex As Exception
            ' Any exception is passed to SendError and the method returns Nothing, so callers must
            ' check the result before showing the form.
            SendError("MakeFAZ", ex)
        End Try
        Return Nothing
    End Function

End Class
