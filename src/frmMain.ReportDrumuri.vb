Imports System.ComponentModel
Imports GMap.NET

Partial Public Class frmMain
    Inherits Form

#Region "Reports DN"

    ''' <summary>
    ''' The trip and stop points for the DN reports: a point with Distance > 0 opens a trip, the
    ''' next point with Distance = 0 closes it and holds the stop. AlgorithmVer chooses
    ''' DataToFP1DN/2DN/3DN; GH terminals use DataToFP1GH (version 1) or DataToFP2GH, whose
    ''' anchors are turned into the same trip and stop points.
    ''' </summary>
    Private Function DNPoints(ByVal Terminal As TerminalInfoCL) As FPPoint()
        If Terminal.Tip = TerminalsType.GH Then
            Dim Anchors() As HistElem = If(AlgorithmVer = 1, DataToFP1GH(ReportsRecords, Terminal), DataToFP2GH(ReportsRecords, Terminal))
            Dim Pts As New List(Of FPPoint)
            For k As Integer = 0 To Anchors.Length - 1
                If k > 0 AndAlso Anchors(k).Distance > 0 Then
                    ' The trip leaves the previous anchor when its stand time is over.
                    Dim PT As New FPPoint With {.AVL = Anchors(k - 1).AVL, .Distance = Anchors(k).Distance}
                    ' The trip departs once the previous anchor's stand time is over, so an anchor
                    ' at 08:00 with 0:30 of stand time gives a departure at 08:30; MakeFP1DND
                    ' measures driving time from this shifted time.
                    PT.AVL.DateTime += Anchors(k - 1).StandTime
                    Pts.Add(PT)
                End If
                ' Each anchor becomes a stop point with Distance left at 0. For example, anchors A
                ' (Distance 0) and B (Distance 5000) give the points A stop, trip from A, B stop.
                Pts.Add(New FPPoint With {.AVL = Anchors(k).AVL, .StandTime = Anchors(k).StandTime})
            Next
            Return Pts.ToArray
        End If
        ' Any AlgorithmVer other than 1 or 3 falls through to DataToFP2DN.
        Select Case AlgorithmVer
            Case 1 : Return DataToFP1DN(ReportsRecords, Terminal)
            Case 3 : Return DataToFP3DN(ReportsRecords, Terminal)
        End Select
        Return DataToFP2DN(ReportsRecords, Terminal)
    End Function

    ' Prestator, Beneficiar and Baza from HeaderDN.ini, the firm taken from the dislocation when
    ' the terminal has one (as in MakeRaportFunctionareDN).
    Private Function DNAntet(ByVal Terminal As TerminalInfoCL) As InfoAntetDN
        Dim InfoDN As InfoAntetDN = GetDNAntetInfo(Terminal)
        ' An empty dislocation code keeps the firm and firm chief from the header info.
        Dim sCodDislocare As String = VerificaDislocare(Terminal.Id)
        If Not String.IsNullOrEmpty(sCodDislocare) Then
            Dim DislocDN As InfoDislocDN = GetDNDislocInfo(sCodDislocare)
            InfoDN.Firma = DislocDN.Firma
            InfoDN.SefFirma = DislocDN.SefFirma
        End If
        ' The county text is prefixed by the section type and goes through ReplaceAntetResJud, or
        ' through ReplaceAntetJud when TipSectie is "CJ".
        InfoDN.Judet = ReplaceAntetSectie(InfoDN.TipSectie) & " " & IIf(InfoDN.TipSectie <> "CJ", ReplaceAntetResJud(InfoDN.Judet), ReplaceAntetJud(InfoDN.Judet))
        InfoDN.NumeBaza = ReplaceAntetBaza(InfoDN.TipBaza) & " " & InfoDN.NumeBaza
        Return InfoDN
    End Function

    ''' <summary>
    ''' The road trip sheet (RaportDrumuri) laid out like FoaieDeParcursTip1: one row per trip with
    ''' departure, arrival, distance, driving and stop time, a total per day and for the period.
    ''' With HeaderDN the Prestator/Beneficiar/Baza rows lead (before every day when Print1Day1Page,
    ''' where the printout breaks on "Prestator:" in Date1) and the signatures close. RDAvgSpeed adds
    ''' the average speed column. MakeLEA builds the same sheet without the DN parts.
    ''' </summary>
    Private Function MakeFP1DND(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        Try
            Dim frm As New frmReports
            Dim DN As Boolean = Args.RepType = ReportType.RaportDrumuri
            Dim FP() As FPPoint = DNPoints(Args.Terminal)
            Dim Names() As String = {"Date1", "Hour1", "From", "Hour2", "To", "Distance", "DurDep", "Stand", "Pos", "AvgSpeed"}
            Dim Titles() As String = {"Data", "Ora", "Plecare", "Ora", "Destinatie", "Distanta", "T.Dep.", "T.Stat.", Nothing, "Viteza Med."}
            ' ReDim Preserve keeps indexes 0 to 8, so the AvgSpeed title is dropped. Only
            ' Titles.Length columns are then added, and SetSums checks for the column before
            ' writing to it.
            If Not (DN And RDAvgSpeed) Then ReDim Preserve Titles(8)
            frm.dgvRep.Columns.Clear()
            For c As Integer = 0 To Titles.Length - 1
                frm.dgvRep.Columns.Add(Names(c), Titles(c))
                ' Columns from Distance (index 5) onward hold numbers, so they are right aligned.
                If c >= 5 Then frm.dgvRep.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' Pos holds the PointLatLng of each stop row and is not shown.
            frm.dgvRep.Columns("Pos").Visible = False
            Dim FontBold As New Font(frm.dgvRep.Font.FontFamily, frm.dgvRep.Font.Size, FontStyle.Bold)
            Dim Antet As Boolean = DN And HeaderDN
            Dim InfoDN As InfoAntetDN
            ' InfoDN is set only when Antet is True, and Footer and the header rows are used only
            ' under Antet.
            If Antet Then InfoDN = DNAntet(Args.Terminal)
            Dim AddRow = Function(Bold As Boolean, Values() As Object) As Integer
                             Dim r As Integer = frm.dgvRep.Rows.Add(Values)
                             If Bold Then frm.dgvRep.Rows(r).DefaultCellStyle.Font = FontBold
                             Return r
                         End Function
            ' Writes the distance, driving time, stop time and average speed cells of a row.
            Dim SetSums = Sub(r As Integer, Dist As Double, Dep As TimeSpan, Stat As TimeSpan)
                              frm.dgvRep.Rows(r).Cells("Distance").Value = Dist.ToString("F2") & " km"
                              frm.dgvRep.Rows(r).Cells("DurDep").Value = TSShort(Dep)
                              frm.dgvRep.Rows(r).Cells("Stand").Value = TSShort(Stat)
                              ' The average speed is distance over driving hours, so 45 km over
                              ' 0:45 gives 60.00 km/h. Zero driving time shows 0 to avoid dividing
                              ' by zero.
                              If frm.dgvRep.Columns.Contains("AvgSpeed") Then frm.dgvRep.Rows(r).Cells("AvgSpeed").Value = If(Dep.TotalHours = 0, 0, Dist / Dep.TotalHours).ToString("F2") & " km/h"
                          End Sub
            Dim Footer = Sub()
                             ' In a single-line If, both AddRow calls after Then depend on
                             ' TextConfirm.
                             If TextConfirm Then AddRow(False, {" "}) : AddRow(True, {Nothing, Nothing, Nothing, Nothing, "Se confirma:"})
                             AddRow(False, {" "})
                             AddRow(True, {Nothing, Nothing, "Prestator:", Nothing, "Sef Baza:"})
                             AddRow(True, {Nothing, Nothing, InfoDN.SefFirma, Nothing, InfoDN.SefBaza})
                             AddRow(False, {" "})
                         End Sub

            ' Date.MinValue means no day has been opened yet, so no total is written before the
            ' first day.
            Dim Zi As Date = Date.MinValue
            ' RowTrip is the row whose departure is filled and whose arrival is still pending, or
            ' -1 when no trip is open.
            Dim RowTrip As Integer = -1
            Dim FirstOfDay As Boolean
            Dim ZDist, PDist As Double
            Dim ZDep, PDep, ZStat, PStat As TimeSpan
            ' The loop runs one step past the last point so that the last day's total and footer
            ' are still written.
            For i As Integer = 0 To FP.Length
                ' A point with a later date closes the current day. If a trip is still open, its
                ' arrival fills the open row, but its distance and times go into the new day's
                ' sums.
                If i = FP.Length OrElse FP(i).AVL.DateTime.Date > Zi Then
                    If Zi <> Date.MinValue Then
                        SetSums(AddRow(True, {Nothing, Nothing, Nothing, Nothing, "Total"}), ZDist, ZDep, ZStat)
                        ' The day's sums go into the period sums before they are reset.
                        PDist += ZDist : PDep += ZDep : PStat += ZStat
                        ZDist = 0 : ZDep = New TimeSpan(0) : ZStat = New TimeSpan(0)
                        If Antet And Print1Day1Page Then Footer()
                    End If
                    If i = FP.Length Then Exit For
                    ' The vehicle block is written once at the start, or before every day when
                    ' each day gets its own page.
                    If Zi = Date.MinValue Or (Antet And Print1Day1Page) Then
                        If Antet Then
                            AddRow(True, {"Prestator:", Nothing, InfoDN.Firma})
                            AddRow(True, {"Beneficiar:", Nothing, InfoDN.Judet})
                            AddRow(True, {"Baza:", Nothing, InfoDN.NumeBaza})
                        End If
                        AddRow(True, {"Autovehicul:", Nothing, Args.Terminal.Name})
                        AddRow(True, {"Perioada:", Nothing, Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")})
                        If Not String.IsNullOrEmpty(Args.Terminal.DriverName) Then AddRow(True, {"Sofer:", Nothing, Args.Terminal.DriverName})
                    End If
                    AddRow(False, {" "})
                    ' The column titles are repeated at the start of each day.
                    AddRow(True, Titles)
                    Zi = FP(i).AVL.DateTime.Date
                    FirstOfDay = True
                End If
                Dim Loc As New PointLatLng(FP(i).AVL.Lat, FP(i).AVL.Lon)
                Dim r As Integer = RowTrip
                ' A new row is added only when no trip is open, and only the first row of a day
                ' shows the date.
                If r < 0 Then r = AddRow(False, {IIf(FirstOfDay, Zi.ToString("dd.MM.yyyy"), Nothing)})
                FirstOfDay = False
                If FP(i).Distance > 0 Then
                    ' A trip row: departure here, arrival at the next point.
                    frm.dgvRep.Rows(r).Cells("Hour1").Value = FP(i).AVL.DateTime.ToString("HH:mm")
                    frm.dgvRep.Rows(r).Cells("From").Value = AdressForReport(Loc, ShowPozKm)
                    RowTrip = r
                Else
                    Dim Dist As Double = 0
                    Dim Dep As New TimeSpan(0)
                    ' A stop with no open trip before it, such as a first point or a second stop
                    ' in a row, gets zero distance and driving time.
                    If RowTrip >= 0 Then
                        ' Distance is kept in meters, so 12500 becomes 12.5 km. Driving time runs
                        ' from the departure point to this arrival point.
                        Dist = FP(i - 1).Distance / 1000
                        Dep = FP(i).AVL.DateTime - FP(i - 1).AVL.DateTime
                    End If
                    frm.dgvRep.Rows(r).Cells("Hour2").Value = FP(i).AVL.DateTime.ToString("HH:mm")
                    frm.dgvRep.Rows(r).Cells("To").Value = AdressForReport(Loc, ShowPozKm)
                    frm.dgvRep.Rows(r).Cells("Pos").Value = Loc
                    ' The stop time of the arrival point goes on the same row as the trip that
                    ' reached it.
                    SetSums(r, Dist, Dep, FP(i).StandTime)
                    ZDist += Dist : ZDep += Dep : ZStat += FP(i).StandTime
                    RowTrip = -1
                End If
                ' Progress is the share of points done, so point 50 of 200 reports 25.
                BackWork.ReportProgress(IIf(i = 0, 0, i / FP.Length * 100))
                ' Cancellation is checked after each point. The method then sets e.Cancel and
                ' returns Nothing without building the form.
                If worker.CancellationPending Then
                    e.Cancel = True
                    Return Nothing
                End If
            Next
            ' With one page per day, each day already ends with its own total and signatures, so
            ' no period total is added.
            If Not (Antet And Print1Day1Page) Then
                SetSums(AddRow(True, {Nothing, Nothing, Nothing, Nothing, "Total Perioada"}), PDist, PDep, PStat)
                If Antet Then Footer()
            End If

            ' The title and export name depend on RepType, because MakeLEA reaches this code with
            ' the same arguments.
            frm.Text = IIf(DN, "Raport Drumuri a ", "Raport LEA a ") & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frm.ExportName = IIf(DN, "RD ", "LEA ") & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            frm.TypeReport = Args.RepType
            frm.Terminal = Args.Terminal
            frm.DataFrom = Args.DataFrom
            frm.DataTo = Args.DataTo
            Return frm
        Catch ex As Exception
            ' Any exception is reported and the method returns Nothing.
            SendError("MakeFP1DND", ex)
        End Try
        Return Nothing
    End Function

    Private Function MakeLEA(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        ' When RepType is not RaportDrumuri, DN is False, so the header, signatures and average
        ' speed are left out.
        Return MakeFP1DND(Args, worker, e)
    End Function

    ''' <summary>
    ''' The DN summary: per day the distance, driving time and stop time of the RaportDrumuri
    ''' points, with the period total.
    ''' </summary>
    Private Function MakeCentralizator(ByVal Args As ArgsForReport, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Form
        Try
            Dim frm As New frmReports
            Dim FP() As FPPoint = DNPoints(Args.Terminal)
            ' These strings serve both as the column names and as the values of the bold title
            ' row.
            Dim Titles() As String = {"Data", "Distanta", "T.Dep.", "T.Stat."}
            frm.dgvRep.Columns.Clear()
            For Each Col As String In Titles
                frm.dgvRep.Columns.Add(Col, Col)
            Next
            Dim FontBold As New Font(frm.dgvRep.Font.FontFamily, frm.dgvRep.Font.Size, FontStyle.Bold)
            If HeaderDN Then
                Dim InfoDN As InfoAntetDN = DNAntet(Args.Terminal)
                frm.dgvRep.Rows(frm.dgvRep.Rows.Add("Prestator:", InfoDN.Firma)).DefaultCellStyle.Font = FontBold
                frm.dgvRep.Rows(frm.dgvRep.Rows.Add("Beneficiar:", InfoDN.Judet)).DefaultCellStyle.Font = FontBold
                frm.dgvRep.Rows(frm.dgvRep.Rows.Add("Baza:", InfoDN.NumeBaza)).DefaultCellStyle.Font = FontBold
            End If
            frm.dgvRep.Rows(frm.dgvRep.Rows.Add("Autovehicul:", Args.Terminal.Name)).DefaultCellStyle.Font = FontBold
            ' The period is split over two cells, with the start date ending in "-".
            frm.dgvRep.Rows(frm.dgvRep.Rows.Add("Perioada:", Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-", Args.DataTo.ToString("dd.MM.yyyy HH:mm"))).DefaultCellStyle.Font = FontBold
            frm.dgvRep.Rows.Add(" ")
            frm.dgvRep.Rows(frm.dgvRep.Rows.Add(Titles)).DefaultCellStyle.Font = FontBold

            ' The first day comes from the first point, so an empty point list throws here and
            ' ends in SendError.
            Dim Zi As Date = FP(0).AVL.DateTime.Date
            Dim ZDist, PDist As Double
            Dim ZDep, PDep, ZStat, PStat As TimeSpan
            For i As Integer = 0 To FP.Length
                ' A day row is written whenever the date changes and once more after the last
                ' point, so every day that has points gets one row.
                If i = FP.Length OrElse FP(i).AVL.DateTime.Date > Zi Then
                    frm.dgvRep.Rows.Add(Zi.ToString("dd.MM.yyyy"), ZDist.ToString("F2") & " km", TSShort(ZDep), TSShort(ZStat))
                    PDist += ZDist : PDep += ZDep : PStat += ZStat
                    ZDist = 0 : ZDep = New TimeSpan(0) : ZStat = New TimeSpan(0)
                    If i = FP.Length Then Exit For
                    Zi = FP(i).AVL.DateTime.Date
                End If
                ' A trip point counts its distance on its departure day. Its driving time runs
                ' until the next point, which is the arrival.
                If FP(i).Distance > 0 Then
                    ZDist += FP(i).Distance / 1000
                    ' A trip point at the end of the list has no arrival, so it adds distance but
                    ' no driving time.
                    If i < FP.Length - 1 Then ZDep += FP(i + 1).AVL.DateTime - FP(i).AVL.DateTime
                Else
                    ' Points with Distance 0 are stops, and only their stand time is added.
                    ZStat += FP(i).StandTime
                End If
            Next
            ' The bold total row shows the sums collected from every day row.
            frm.dgvRep.Rows(frm.dgvRep.Rows.Add("Total", PDist.ToString("F2") & " km", TSShort(PDep), TSShort(PStat))).DefaultCellStyle.Font = FontBold

            frm.Text = "Centralizator DN a " & Args.Terminal.Name & " pt perioada: " & Args.DataFrom.ToString("dd.MM.yyyy HH:mm") & "-" & Args.DataTo.ToString("dd.MM.yyyy HH:mm")
            frm.ExportName = "CDN " & Args.Terminal.Name & " " & Args.DataFrom.ToString("dd.MM.yy HH.mm") & "-" & Args.DataTo.ToString("dd.MM.yy HH.mm")
            frm.TypeReport = ReportType.CentralizatorDN
            frm.Terminal = Args.Terminal
            frm.DataFrom = Args.DataFrom
            frm.DataTo = Args.DataTo
            Return frm
        Catch ex As Exception
            SendError("MakeCentralizator", ex)
        End Try
        Return Nothing
    End Function

#End Region

End Class
