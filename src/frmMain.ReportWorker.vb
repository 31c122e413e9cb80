' Builds reports in the background: a BackgroundWorker normalizes the shared ReportsRecords array
' when the requested report needs it, then hands the request to the builder for that report type.
' The progress handler mirrors the worker's progress on pgbRReports. The completion handler shows
' the resulting form or an error or cancel message, then restores the report UI. NormDataFlag and
' NormFuelLevelFlag are read before each normalization step, and ReportsRecords is replaced only
' when a step returns a non-Nothing array.
Imports BSE.Windows.Forms
Imports System.Math
Imports System.Drawing.Printing
Imports DGVPrinterHelper
Imports System.Web.HttpUtility
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports SimpleTimeline

Partial Public Class frmMain
    Inherits Form

#Region "RepieEvents"

#End Region

#Region "ReportProgress"

    ''' <summary>
    ''' Runs on the worker thread with an ArgsForReport as e.Argument. Normalization happens before
    ''' dispatch, so a builder reads the ReportsRecords array as it stands after these steps.
    ''' </summary>
    Private Sub BackWork_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackWork.DoWork
        Try
            Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

            Dim MyArgs As ArgsForReport = CType(e.Argument, ArgsForReport)
            Dim TempRes As AVLRecord()
            TempRes = Nothing

            ' Applies to raw data or the IO chart when Normalizare is set, and to the IO chart
            ' without GraficBrut when the terminal uses FMS, ANFL or LLS.
            If ((MyArgs.RepType = ReportType.DateBrute AndAlso MyArgs.Normalizare) Or (MyArgs.RepType = ReportType.GraficElementeIO AndAlso MyArgs.Normalizare) Or (MyArgs.RepType = ReportType.GraficElementeIO AndAlso Not MyArgs.GraficBrut AndAlso (IsUsingFMS(MyArgs.Terminal) OrElse IsUsingANFL(MyArgs.Terminal) OrElse IsUsingLLS(MyArgs.Terminal)))) Then
                ' Skipped when NormDataFlag is already set. If NormalizeData returns Nothing, the
                ' previous records stay in place.
                If Not NormDataFlag Then

                    TempRes = NormalizeData(ReportsRecords, MyArgs.Terminal)
                    If Not TempRes Is Nothing Then
                        ReportsRecords = TempRes
                    End If
                End If

                ' NormDataFlag is read again after the step above, so fuel normalization runs only
                ' if the flag is set by this point and fuel data has not yet been normalized.
                If Not NormFuelLevelFlag And NormDataFlag Then
                    TempRes = NormalizeFuelData(ReportsRecords, MyArgs.Terminal)
                    If Not TempRes Is Nothing Then
                        ReportsRecords = TempRes
                    Else
                        MessageBox.Show("Datele nivelului de combustibil sunt incomplete sau eronate." & vbCrLf & "Graficul nivelului de combustibilului va fi generat cu datele brute.", "Date Eronate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            ElseIf ((MyArgs.UseFMSLLS AndAlso Not IsUsingFuelCounter(MyArgs.Terminal)) AndAlso ((Not MyArgs.RepType = ReportType.DateBrute) And (Not MyArgs.RepType = ReportType.GraficElementeIO) And (Not MyArgs.RepType = ReportType.GraficViteza) And (Not MyArgs.RepType = ReportType.RaportAlarme) And (Not MyArgs.RepType = ReportType.RaportVizitePDI))) Then
                ' Reached only when the first branch did not match, UseFMSLLS is set, the terminal
                ' has no fuel counter, and the report is none of raw data, IO chart, speed chart,
                ' alarms or PDI visits.
                If Not NormDataFlag Then

                    TempRes = NormalizeData(ReportsRecords, MyArgs.Terminal)
                    If Not TempRes Is Nothing Then
                        ReportsRecords = TempRes
                    End If
                End If

                ' RepType is compared by its numeric value, so members 1 through 4 qualify along
                ' with RaportLucrari. The terminal must also report FuelLevel above zero.
                If ((MyArgs.RepType >= 1 And MyArgs.RepType <= 4) Or MyArgs.RepType = ReportType.RaportLucrari) AndAlso MyArgs.Terminal.FuelLevel > 0 AndAlso Not NormFuelLevelFlag Then

                    TempRes = NormalizeFuelData(ReportsRecords, MyArgs.Terminal)
                    If TempRes Is Nothing Then
                        MessageBox.Show("Datele nivelului de combustibil sunt incomplete sau eronate." & vbCrLf & "Nivelul combustibilului si/sau consumul nu vor fi incluse in raport.", "Date Eronate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ReportsRecords = TempRes
                    End If
                End If
            End If

            ' A report type with no case leaves e.Result as Nothing, so the completion handler
            ' shows no form.
            Select Case MyArgs.RepType
                Case ReportType.FoaieDeParcursTip1
                    ' Each builder receives the arguments, the worker and the event args. Its
                    ' return value becomes e.Result, which the completion handler casts to Form.
                    e.Result = MakeFPTip1FM(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.FoaieDeParcursTip2
                    e.Result = MakeFPTip2FM(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.FAZ
                    e.Result = MakeFAZ(MyArgs, worker, e)
                Case ReportType.RaportAlarme
                    e.Result = MakeAlarmReport(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportTimpFunctionare
                    e.Result = MakeRaportTimpFunctionare(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportVizitePDI
                    e.Result = MakeReportVizitarePDI(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.GraficViteza
                    e.Result = MakeSpeedReport(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.GraficElementeIO
                    e.Result = MakeIOElemReport(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportAlimentari
                    e.Result = MakeFuelReport(MyArgs, worker, e)
                Case ReportType.DateBrute
                    e.Result = DateBrute(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportDrumuri
                    e.Result = MakeFP1DND(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportLucrari
                    e.Result = MakeReportLucrari(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.GraficStilCondus
                    e.Result = MakeDStyleReport(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportLEA
                    e.Result = MakeLEA(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.CentralizatorDN
                    e.Result = MakeCentralizator(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.RaportFunctionareDN
                    e.Result = MakeRaportFunctionareDN(CType(e.Argument, ArgsForReport), worker, e)
                Case ReportType.CondicaPrezenta
                    e.Result = MakeRaportCondicaPrezenta(CType(e.Argument, ArgsForReport), worker, e)
            End Select
        Catch ex As Exception
            ' Because the exception is caught here, the worker does not see it: e.Error stays
            ' Nothing and e.Result stays unset, so completion only re-enables the UI.
            SendError("BackWork_DoWork", ex)
        End Try
    End Sub

    Private Sub BackWork_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackWork.ProgressChanged
        ' The BackgroundWorker raises this handler through its synchronization context. The
        ' reported percentage must lie within the bar's Minimum and Maximum, or the setter throws.
        pgbRReports.Value = e.ProgressPercentage
    End Sub

    ' This event handler deals with the results of the 
    ' background operation. 
    Private Sub BackWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackWork.RunWorkerCompleted
        Try
            ' Error is tested before Cancelled, and both before Result, because reading Result
            ' throws when either of them is set.
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
                pgbRReports.Value = 0
            ElseIf e.Cancelled Then
                MessageBox.Show("Crearea raportului a fost intrerupta.", "Rapoarte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' A result that is not a Form throws InvalidCastException, which the Catch below
                ' passes to SendError.
                Dim MyForm As Form = CType(e.Result, Form)
                If Not MyForm Is Nothing Then MyForm.Show()
            End If
            ' Runs after each of the three outcomes, so the report controls come back even on
            ' error or cancellation.
            ReportUI(True)
            pgbRReports.Value = 0
        Catch ex As Exception
            SendError("BackWork_RunWorkerCompleted", ex)
        End Try
    End Sub

#End Region

End Class
