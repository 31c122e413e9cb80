' Merges two consecutive trips in the report grid `dgvRep`, and holds small parsing, font and
' refresh helpers. A cell click goes to SelFPTip1 or SelFPTip2, one per column layout. Each
' selects the arrival half of one row and the departure half of the next, stores the upper row in
' SelRow and enables btnDelTrip. btnDelTrip_Click relies on that SelRow. It can first build SQL
' that deletes terminal records between the two trips and inserts one parking record per minute.
' It then folds row SelRow+1 into SelRow, updates the totals rows and removes the second row.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports MySql.Data.MySqlClient
Imports System.Globalization

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Layout with column 0 excluded, columns 1–2 as the departure half and 3–4 as the arrival
    ''' half. Clicking row 7, column 2 selects row 7 columns 1–2 and row 6 columns 3–4, and sets
    ''' SelRow to 6. Clicking row 7, column 4 selects row 8 columns 1–2 and row 7 columns 3–4, and
    ''' sets SelRow to 7.
    ''' </summary>
    Private Sub SelFPTip1(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            ' The button stays disabled on every early exit and is re-enabled only after a
            ' complete pair is selected.
            btnDelTrip.Enabled = False
            '//Generale >> fara coloana index 0 si primele 5 randuri si ultimul rand
            If e.ColumnIndex = 0 Or e.RowIndex < 5 Or e.RowIndex > dgvRep.RowCount - 2 Then
                ' Because the first five rows and the last row are rejected, row e.RowIndex-1 is
                ' at least 4 and row e.RowIndex+1 always exists.
                dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                Exit Sub
            End If

            Select Case e.ColumnIndex
                Case 1, 2
                    '//Coloana stanga
                    '//Salvam randul deoarece se poate sa nu se poata completa
                    If dgvRep.Rows(e.RowIndex).Cells(1).Value Is Nothing Or dgvRep.Rows(e.RowIndex - 1).Cells(3).Value Is Nothing Then
                        ' Without a departure in this row and an arrival in the previous row there
                        ' is no pair to merge, so the click is undone.
                        dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                        Exit Sub
                    End If
                    dgvRep.Rows(e.RowIndex).Cells(1).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(2).Selected = True
                    dgvRep.Rows(e.RowIndex - 1).Cells(3).Selected = True
                    dgvRep.Rows(e.RowIndex - 1).Cells(4).Selected = True
                    ' SelRow always holds the upper row of the pair; btnDelTrip_Click merges
                    ' SelRow+1 into it.
                    SelRow = e.RowIndex - 1
                Case 3, 4
                    '//Coloana dreapta
                    '//Salvam randul deoarece se poate sa nu se poata completa
                    If dgvRep.Rows(e.RowIndex).Cells(3).Value Is Nothing Or dgvRep.Rows(e.RowIndex + 1).Cells(1).Value Is Nothing Then
                        dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                        Exit Sub
                    End If
                    dgvRep.Rows(e.RowIndex + 1).Cells(1).Selected = True
                    dgvRep.Rows(e.RowIndex + 1).Cells(2).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(3).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(4).Selected = True
                    SelRow = e.RowIndex
            End Select

            btnDelTrip.Enabled = True
        Catch ex As Exception
            frmMain.SendError("frmReports.SelFPTip1", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pairing as SelFPTip1 for a six-column layout: column 0 may be clicked, columns 0–2 are
    ''' the departure half and 3–5 the arrival half. The emptiness checks use column 4 of the upper
    ''' row and column 1 of the lower row.
    ''' </summary>
    Private Sub SelFPTip2(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            btnDelTrip.Enabled = False

            '//Generale >> fara primele 5 randuri si ultimul rand
            If e.RowIndex < 5 Or e.RowIndex > dgvRep.RowCount - 2 Then
                dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                Exit Sub
            End If

            Select Case e.ColumnIndex
                Case 0, 1, 2
                    '//Coloana stanga
                    '//Salvam randul deoarece se poate sa nu se poata completa
                    If dgvRep.Rows(e.RowIndex).Cells(1).Value Is Nothing Or dgvRep.Rows(e.RowIndex - 1).Cells(4).Value Is Nothing Then
                        dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                        Exit Sub
                    End If
                    dgvRep.Rows(e.RowIndex).Cells(0).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(1).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(2).Selected = True
                    dgvRep.Rows(e.RowIndex - 1).Cells(3).Selected = True
                    dgvRep.Rows(e.RowIndex - 1).Cells(4).Selected = True
                    dgvRep.Rows(e.RowIndex - 1).Cells(5).Selected = True
                    SelRow = e.RowIndex - 1
                Case 3, 4, 5
                    '//Coloana dreapta
                    '//Salvam randul deoarece se poate sa nu se poata completa
                    If dgvRep.Rows(e.RowIndex).Cells(4).Value Is Nothing Or dgvRep.Rows(e.RowIndex + 1).Cells(1).Value Is Nothing Then
                        dgvRep.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                        Exit Sub
                    End If
                    dgvRep.Rows(e.RowIndex + 1).Cells(0).Selected = True
                    dgvRep.Rows(e.RowIndex + 1).Cells(1).Selected = True
                    dgvRep.Rows(e.RowIndex + 1).Cells(2).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(3).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(4).Selected = True
                    dgvRep.Rows(e.RowIndex).Cells(5).Selected = True
                    SelRow = e.RowIndex
            End Select

            btnDelTrip.Enabled = True
        Catch ex As Exception
            frmMain.SendError("frmReports.SelFPTip2", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Requires SelRow from a prior SelFPTip1/SelFPTip2 call. The standing time between the two
    ''' trips becomes driving time: it is added to the merged duration and subtracted from the Stand
    ''' of the totals rows.
    ''' </summary>
    Private Sub btnDelTrip_Click(sender As System.Object, e As System.EventArgs) Handles btnDelTrip.Click
        Try
            '//Preluam stationaea totala din randul selectat
            Dim StndSelRow As TimeSpan
            ' If parsing fails, StndSelRow stays TimeSpan.Zero, because TryParseTS assigns only on
            ' success.
            TryParseTS(dgvRep.Rows(SelRow).Cells("Stand").Value.ToString, StndSelRow)

            '//Combinam cursele in baza de date (daca este cazul)
            If frmMain.CombineTripsinDB Then
                ' Pdv1 is the upper row's arrival hour and Pdp1 the lower row's departure hour,
                ' both as offsets from midnight.
                Dim Pdv1 As TimeSpan
                TryParseTS(dgvRep.Rows(SelRow).Cells("Hour2").Value.ToString, Pdv1)
                Dim Pdp1 As TimeSpan
                TryParseTS(dgvRep.Rows(SelRow + 1).Cells("Hour1").Value.ToString, Pdp1)

                '//Preluam pozitia ultimei plecari (apreciata de la pozitia curenta)
                Dim LastPos As PointLatLng
                ' With no Pos value, LastPos keeps its default coordinates for the inserted
                ' records.
                If dgvRep.Rows(SelRow).Cells("Pos").Value Is Nothing = False Then LastPos = DirectCast(dgvRep.Rows(SelRow).Cells("Pos").Value, PointLatLng)
                Dim ActualDate As Date
                ' Walks upward from SelRow to the nearest row whose Date1 parses; TryParseDT
                ' yields that day at midnight.
                For i As Integer = SelRow To 0 Step -1
                    If dgvRep.Rows(i).Cells("Date1").Value Is Nothing = False AndAlso TryParseDT(dgvRep.Rows(i).Cells("Date1").Value.ToString, ActualDate) = True Then
                        Exit For
                    End If
                Next

                '//Setam comenzile pentru baza de date
                Dim SQL As New frmSQLCommnads
                ' For example, Hour2 "10:15" and Hour1 "10:40" give EndDate = day + 10:15 and
                ' StartDate = day + 10:40.
                Dim EndDate As Date = ActualDate + Pdv1
                Dim StartDate As Date = ActualDate + Pdp1
                If TypeReport = ReportType.FoaieDeParcursTip2 Then
                    ' Tip2 rows carry their own dates: the arrival in Date2, the next departure in Date1.
                    Dim D As Date
                    ' If a parse fails, the date built from ActualDate above is kept.
                    If TryParseDT(dgvRep.Rows(SelRow).Cells("Date2").Value, D) Then EndDate = D + Pdv1
                    If TryParseDT(dgvRep.Rows(SelRow + 1).Cells("Date1").Value, D) Then StartDate = D + Pdp1
                End If
                ' The DELETE below uses strict bounds, so equal times would match nothing; the
                ' extra minute deletes the records strictly inside that minute.
                If EndDate = StartDate Then StartDate = StartDate.AddMinutes(1)
                '//Stergem raportul (Speed 0 si trecem de la Date1 la Date 2)
                If Terminal.Tip = TerminalsType.RT Then
                    ' Bounds are converted to UTC. The io pattern matched depends on the terminal
                    ' type.
                    SQL.txtSQLCmd.Text += "DELETE FROM terminal_" & Terminal.Id & "_data WHERE `date` > '" & EndDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` < '" & StartDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND io LIKE '%;77:0;%';" & Environment.NewLine
                Else
                    SQL.txtSQLCmd.Text += "DELETE FROM terminal_" & Terminal.Id & "_data WHERE `date` > '" & EndDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` < '" & StartDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND io LIKE '%;199:0;%';" & Environment.NewLine
                End If
                '//Adaugam o parcare
                EndDate = EndDate.AddSeconds(59)
                ' Runs at least once. Inserts start 59 seconds after arrival and step by one
                ' minute while before StartDate. End 10:15:00 and Start 10:18:00 insert at
                ' 10:15:59, 10:16:59 and 10:17:59. Coordinates are written longitude first, in
                ' invariant culture, so the decimal separator is always a dot.
                Do
                    If Terminal.Tip = TerminalsType.RT Then
                        SQL.txtSQLCmd.Text += "INSERT INTO terminal_" & Terminal.Id & "_data VALUES ('" & EndDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "', " & LastPos.Lng.ToString("F6", CultureInfo.InvariantCulture) & ", " & LastPos.Lat.ToString("F6", CultureInfo.InvariantCulture) & ", 9, '5:1;29:28000;77:3;173:1;258:0;259:9');" & Environment.NewLine
                    Else
                        SQL.txtSQLCmd.Text += "INSERT INTO terminal_" & Terminal.Id & "_data VALUES ('" & EndDate.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "', " & LastPos.Lng.ToString("F6", CultureInfo.InvariantCulture) & ", " & LastPos.Lat.ToString("F6", CultureInfo.InvariantCulture) & ", 9, '1:1;66:28000;199:3;240:1;258:0;259:9');" & Environment.NewLine
                    End If
                    EndDate = EndDate.AddMinutes(1)
                Loop While EndDate < StartDate
                '//Memoram comanda si o afisam
                frmMain.ScrieMySQLCMD(SQL.txtSQLCmd.Text)
                ' Either the SQL form is shown so the script can be run from there, or it is
                ' executed at once through btnExecuta_Click and the form is disposed.
                If frmMain.ShowSQLCmd Then
                    SQL.Show()
                Else
                    '//Executam SQL in mod silentios
                    SQL.btnExecuta_Click(Nothing, Nothing)
                    SQL.Dispose()
                    SQL = Nothing
                    MessageBox.Show("Cursa a fost combinata in baza de date" & Environment.NewLine & "Verificati corectitudinea rapoartelor", "Combinare Curse", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            '//Facem modificarile (in foaia de parcurs si rapoarte)
            dgvRep.Rows(SelRow).Cells("Hour2").Value = dgvRep.Rows(SelRow + 1).Cells("Hour2").Value '//Facem ora sosirii - de la randul urmator
            ' The grid merge runs whether or not the database was changed. The merged row keeps
            ' its own departure fields and takes the arrival fields of the next row.
            dgvRep.Rows(SelRow).Cells("To").Value = dgvRep.Rows(SelRow + 1).Cells("To").Value '//Rafacem caseta la - de la randul urmator
            dgvRep.Rows(SelRow).Cells("Pos").Value = dgvRep.Rows(SelRow + 1).Cells("Pos").Value '//Rafacem pozitia - de la randul urmator
            If TypeReport = ReportType.FoaieDeParcursTip2 Then dgvRep.Rows(SelRow).Cells("Date2").Value = dgvRep.Rows(SelRow + 1).Cells("Date2").Value '//Rafacem data sosirii - de la randul urmator
            '//Adunam distanta si setam noul total
            Dim TotalDist As Double = Double.Parse(dgvRep.Rows(SelRow).Cells("Distance").Value.ToString.Replace(" km", "")) + Double.Parse(dgvRep.Rows(SelRow + 1).Cells("Distance").Value.ToString.Replace(" km", ""))
            ' The " km" suffix is stripped before parsing and put back after formatting. For
            ' example, "12.50 km" and "3.25 km" give "15.75 km" (with a dot decimal separator).
            dgvRep.Rows(SelRow).Cells("Distance").Value = TotalDist.ToString("F2") & " km"
            '//Preluam Durata si o setam noua
            Dim Dur1 As TimeSpan
            ' DurDep may hold decimal hours or H:mm, depending on chkTimpDecimal; TryParseTS
            ' accepts both.
            TryParseTS(dgvRep.Rows(SelRow).Cells("DurDep").Value.ToString, Dur1)
            Dim Dur2 As TimeSpan
            TryParseTS(dgvRep.Rows(SelRow + 1).Cells("DurDep").Value.ToString, Dur2)
            '//Adunam
            Dim TotalTime As TimeSpan = Dur1 + Dur2 + StndSelRow
            ' The merged duration is both trips plus the stop between them, e.g. 0:40 + 0:25 +
            ' 0:15 = 1:20, shown as "1.33" in decimal mode.
            If chkTimpDecimal.Checked = True Then
                dgvRep.Rows(SelRow).Cells("DurDep").Value = TotalTime.TotalHours.ToString("F2")
            Else
                dgvRep.Rows(SelRow).Cells("DurDep").Value = frmMain.TSShort(TotalTime)
            End If
            '//Recalculam viteza medie
            Dim AvgSpeed As Double = TotalDist / TotalTime.TotalHours
            ' Continuing the example, 15.75 km / 1.333 h gives "11.81 km/h". The column is written
            ' only if the grid has it.
            If dgvRep.Columns.Contains("AvgSpeed") Then
                dgvRep.Rows(SelRow).Cells("AvgSpeed").Value = AvgSpeed.ToString("F2") & " km/h"
            End If
            '//Procesam ce sta si blocul urmator
            dgvRep.Rows(SelRow).Cells("Stand").Value = dgvRep.Rows(SelRow + 1).Cells("Stand").Value '//Ne luam timpul de stationare de la randul urmator
            ' The merged row now carries the stop that followed the second trip. FoundIndx stays 0
            ' if no row below qualifies.
            Dim FoundIndx As Integer
            If TypeReport = ReportType.FoaieDeParcursTip1 Or ReportType.FoaieDeParcursTip2 Then
                '//Recalculam si randul urmator (deoarece am adaugat timp aici)
                For i As Integer = SelRow To dgvRep.Rows.Count - 1
                    ' Picks the first row from SelRow down whose Hour2 is empty. Its DurDep gains
                    ' StndSelRow and its Stand loses it, e.g. 3:00 and 1:00 with a 0:15 stop
                    ' become 3:15 and 0:45.
                    If dgvRep.Rows(i).Cells("Hour2").Value Is Nothing Then
                        FoundIndx = i
                        Exit For
                    End If
                Next
                TryParseTS(dgvRep.Rows(FoundIndx).Cells("DurDep").Value.ToString, Dur1)
                Dim DurataF As TimeSpan = Dur1 + StndSelRow
                TryParseTS(dgvRep.Rows(FoundIndx).Cells("Stand").Value.ToString, Dur1)
                Dim StandF As TimeSpan = Dur1 - StndSelRow
                If chkTimpDecimal.Checked = True Then
                    dgvRep.Rows(FoundIndx).Cells("DurDep").Value = DurataF.TotalHours.ToString("F2")
                    dgvRep.Rows(FoundIndx).Cells("Stand").Value = StandF.TotalHours.ToString("F2")
                Else
                    dgvRep.Rows(FoundIndx).Cells("DurDep").Value = frmMain.TSShort(DurataF)
                    dgvRep.Rows(FoundIndx).Cells("Stand").Value = frmMain.TSShort(StandF)
                End If
                ' The distance is unchanged; only the duration grew, so the speed is recomputed
                ' from the new duration.
                Dim AvgSpeedRND As Double = Double.Parse(dgvRep.Rows(FoundIndx).Cells("Distance").Value.ToString.Replace(" km", "")) / DurataF.TotalHours
                If dgvRep.Columns.Contains("AvgSpeed") Then
                    dgvRep.Rows(FoundIndx).Cells("AvgSpeed").Value = AvgSpeedRND.ToString("F2") & " km/h"
                End If
            End If
            '//Recalculam si randul final (deoarece am adaugat timp aici)
            Dim FoundIndxF As Integer = FoundIndx
            ' Searches from the bottom for the last row with a Stand value and applies the same
            ' shift of StndSelRow to it. If none is found, it falls back to FoundIndx.
            For i As Integer = dgvRep.Rows.Count - 1 To 0 Step -1
                If dgvRep.Rows(i).Cells("Stand").Value Is Nothing = False Then
                    FoundIndxF = i
                    Exit For
                End If
            Next
            '//Setam noul timp parcurs
            Dim DurataFf As TimeSpan
            TryParseTS(dgvRep.Rows(FoundIndxF).Cells("DurDep").Value.ToString, Dur1)
            DurataFf = Dur1 + StndSelRow
            '//Setam noul timp standul final
            Dim StandFf As TimeSpan
            TryParseTS(dgvRep.Rows(FoundIndxF).Cells("Stand").Value.ToString, Dur1)
            StandFf = Dur1 - StndSelRow
            If chkTimpDecimal.Checked = True Then
                dgvRep.Rows(FoundIndxF).Cells("DurDep").Value = DurataFf.TotalHours.ToString("F2")
                dgvRep.Rows(FoundIndxF).Cells("Stand").Value = StandFf.TotalHours.ToString("F2")
            Else
                dgvRep.Rows(FoundIndxF).Cells("DurDep").Value = frmMain.TSShort(DurataFf)
                dgvRep.Rows(FoundIndxF).Cells("Stand").Value = frmMain.TSShort(StandFf)
            End If
            '//Recalculam viteza medie
            Dim AvgSpeedF As Double = Double.Parse(dgvRep.Rows(FoundIndxF).Cells("Distance").Value.ToString.Replace(" km", "")) / DurataFf.TotalHours
            If dgvRep.Columns.Contains("AvgSpeed") Then
                dgvRep.Rows(FoundIndxF).Cells("AvgSpeed").Value = AvgSpeedF.ToString("F2") & " km/h"
            End If

            '//Final
            dgvRep.Rows.RemoveAt(SelRow + 1)
            ' Switching MultiSelect off and back on drops the pair selection, and the disabled
            ' button forces a fresh selection before the next merge.
            dgvRep.MultiSelect = False
            dgvRep.MultiSelect = True
            btnDelTrip.Enabled = False
        Catch ex As Exception
            frmMain.SendError("frmReports.btnDelTrip_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts decimal hours first, e.g. "1.5" gives 1:30 under the current culture, then "H:mm"
    ''' text. Any other input or any exception returns False and leaves Time unchanged.
    ''' </summary>
    Friend Function TryParseTS(ByVal Value As String, ByRef Time As TimeSpan) As Boolean
        Try
            Dim X As Single
            If Single.TryParse(Value, X) = True Then
                '//Decimal
                Time = TimeSpan.FromHours(Value)
                Return True
            ElseIf Value.Contains(":") = True Then
                '//HH:mm
                Dim Tmp() As String = Value.Split(":")
                ' Hours of 24 or more are split into days so the TimeSpan constructor gets
                ' in-range parts, e.g. "26:30" gives 1 day, 2 hours and 30 minutes. Parts after
                ' the second colon are ignored.
                Dim HH As Integer = Tmp(0)
                Dim mm As Integer = Tmp(1)
                Dim dd As Integer = HH \ 24
                HH = HH Mod 24
                Time = New TimeSpan(dd, HH, mm, 0)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads day, month and year from fixed positions 1–2, 4–5 and 7–10 without checking
    ''' separators, and drops any time part, so the result is midnight. A short string or an invalid
    ''' day or month throws and returns False.
    ''' </summary>
    Private Function TryParseDT(ByVal Value As String, ByRef Data As Date) As Boolean
        Try
            'dd-MM-yyyy
            Dim dd As Integer = Mid(Value, 1, 2)
            Dim MM As Integer = Mid(Value, 4, 2)
            Dim yyyy As Integer = Mid(Value, 7, 4)
            Data = New Date(yyyy, MM, dd)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        Try
            Dim dlgFont As New FontDialog
            dlgFont.FontMustExist = True
            dlgFont.MaxSize = 24
            dlgFont.MinSize = 6
            dlgFont.ShowEffects = False
            dlgFont.ScriptsOnly = True
            dlgFont.AllowVectorFonts = False
            dlgFont.Font = dgvRep.Font
            ' The dialog limits sizes to 6–24 points. Regular and bold copies of the chosen family
            ' are built so rows can keep their weight.
            If dlgFont.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim NewFont As New Font(dlgFont.Font.FontFamily, dlgFont.Font.Size, FontStyle.Regular)
                Dim NewFontBold As New Font(dlgFont.Font.FontFamily, dlgFont.Font.Size, FontStyle.Bold)
                dgvRep.Font = NewFont
                dgvRep.DefaultCellStyle.Font = NewFont
                ' At 14 points and above, cell text wraps instead of being clipped.
                If NewFont.Size >= 14 Then
                    dgvRep.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                Else
                    dgvRep.DefaultCellStyle.WrapMode = DataGridViewTriState.False
                End If
                '//Copiem pentru fiecare rand
                If TypeReport = ReportType.DateBrute Then
                    ' In DateBrute reports only the first row is bold; the other rows use the
                    ' grid's default cell font set above.
                    dgvRep.Rows(0).DefaultCellStyle.Font = NewFontBold
                Else
                    '//celstyle
                    For Each dgvRow As DataGridViewRow In dgvRep.Rows
                        ' Rows without their own font already inherit the new default; rows with
                        ' one keep their bold or regular weight.
                        If dgvRow.DefaultCellStyle.Font Is Nothing = False Then
                            If dgvRow.DefaultCellStyle.Font.Bold = True Then
                                dgvRow.DefaultCellStyle.Font = NewFontBold
                            Else
                                dgvRow.DefaultCellStyle.Font = NewFont
                            End If
                        End If
                    Next
                End If
                FormWidth()
            End If
        Catch ex As Exception
            frmMain.SendError("btnFont_Click", ex)
        End Try
    End Sub

    Friend Function ReplaceChar(ByVal Text As String) As String
        ' Both comma-below and cedilla forms of ș and ț are mapped, so "mașină" and "maşină" both
        ' become "masina".
        Text = Text.Replace("ă", "a")
        Text = Text.Replace("â", "a")
        Text = Text.Replace("ș", "s")
        Text = Text.Replace("ț", "t")
        Text = Text.Replace("Ţ", "T")
        Text = Text.Replace("Ș", "S")
        Text = Text.Replace("Ț", "T")
        Text = Text.Replace("Î", "I")
        Text = Text.Replace("î", "i")
        Text = Text.Replace("ş", "s")
        Text = Text.Replace("ţ", "t")
        Text = Text.Replace("Ş", "S")
        Return Text
    End Function

    Private Function ReplaceDecSep(ByVal Val As String) As String
        Dim NS = My.Application.Culture.NumberFormat.NumberDecimalSeparator
        ' Both dot and comma become the application culture's separator, e.g. "12.5" becomes
        ' "12,5" where the separator is a comma.
        Return Replace(Replace(Val, ".", NS), ",", NS)
    End Function

    '//Refresh correctly while scrolling
    Private Sub dgvRep_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvRep.Scroll
        ' A scroll only arms the timer; the redraw happens on its next tick.
        tmrRefresh.Enabled = True
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        ' Disabling first makes the timer one-shot, so several scrolls before a tick cause one
        ' refresh.
        tmrRefresh.Enabled = False
        dgvRep.Refresh()
    End Sub

End Class
