' Exports the report grid dgvRep either as delimited text or as a PDF table, and either format can
' be appended to an existing file. Both exporters walk the grid rows and cells with the same
' filter: visible cells only, skipping the columns named FAZ and Traseu. This keeps the exported
' columns in line with the count used to size the PDF table. The PDF layout (page orientation,
' total width and per-column widths) is picked from TypeReport, Flag, the visible column count and
' the rounded grid font size. Appending to a PDF moves the existing file aside, renders the new
' table to a temp file, and calls MergeFiles to join the old pages and then the new ones under the
' original name.
Imports System.IO
Imports GPS_Fleet_Monitor.Helper
Imports System.Globalization
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Threading
Imports System.Text
Imports System.Math
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes one text line per grid row, with the cell values joined by the culture's list
    ''' separator, and either creates the file or appends to it. Values are not quoted; each one
    ''' goes through ReplaceChar first. Every error, including a failed write, ends in the outer
    ''' Catch.
    ''' </summary>
    Private Sub ExportToCSV(Filename As String, Optional AppendToFile As Boolean = False)
        Try

            ' The separator follows the application culture, so the same row gives "a,b" under a
            ' culture whose list separator is a comma and "a;b" under one that uses a semicolon.
            Dim ListSeparator As String = My.Application.Culture.TextInfo.ListSeparator
            Dim sb As New StringBuilder("")
            ' In append mode three line breaks come first, so the existing content ends its last
            ' line and blank lines separate it from the new block.
            If AppendToFile Then
                sb.AppendLine()
                sb.AppendLine()
                sb.AppendLine()
            End If
            For Each r As DataGridViewRow In dgvRep.Rows
                For Each c As DataGridViewCell In r.Cells
                    ' This is the same column filter that ExportToPDF uses, so both formats export
                    ' the same columns in the same order.
                    If c.Visible AndAlso Not (c.OwningColumn.Name = "FAZ" Or c.OwningColumn.Name = "Traseu") Then

                        ' A cell with no value still gets its separator, which keeps every later
                        ' value in its own column.
                        If c.Value IsNot Nothing Then
                            sb.Append(ReplaceChar(c.Value.ToString))
                        End If
                        sb.Append(ListSeparator)
                    End If
                Next
                ' remove last separator and add a new line
                sb.Remove(sb.Length - 1, 1)
                sb.Append(vbCrLf)
            Next
            Dim w As StreamWriter
            ' The second argument chooses append (True) or overwrite (False). With ASCII encoding,
            ' any character outside the 0–127 range is written as '?'.
            w = New StreamWriter(Filename, AppendToFile, Encoding.ASCII)
            w.Write(sb.ToString)
            w.Close()
            ' This prompt is reached only after the file has been written and closed.
            If MessageBox.Show("Raportul a fost exportat cu succes in fisierul: " & vbCrLf & Filename & "." & vbCrLf & "Doriti sa-l vizualizati?", "Export Raport", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim p As New Process
                Dim psi As New ProcessStartInfo
                ' With shell execute, the file opens in whatever program the operating system
                ' associates with its extension. A failure to launch shows its own message and is
                ' not passed to SendError.
                psi.UseShellExecute = True
                psi.FileName = Filename
                p.StartInfo = psi
                Try
                    p.Start()
                Catch ex As Exception
                    MessageBox.Show("A aparut o eroare la deschiderea raportului.", "Vizualizare Raport", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show("A aparut o eroare la exportul raportului.", "Export Raport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The method name is passed along with the exception so the logged error can be traced
            ' to this export.
            frmMain.SendError("frmReports.ExportToCSV", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a PdfPTable from the visible grid cells and writes it to Filename, or appends it
    ''' after the file's existing pages. The widths given to SetWidths are relative: iTextSharp
    ''' scales them so they add up to TotalWidth, and LockedWidth later fixes TotalWidth as the
    ''' table's absolute width.
    ''' </summary>
    Private Sub ExportToPDF(Filename As String, Optional AppendToFile As Boolean = False)
        Try
            Dim par As New Paragraph
            Dim doc As New Document 'ratio 1/1.41
            ' Both fonts use the grid's font size, so the PDF text has the same point size as the
            ' screen. fLineBold is used for rows whose own style font is bold.
            Dim fLine As Font = New Font(iTextSharp.text.Font.TIMES_ROMAN, dgvRep.Font.Size, iTextSharp.text.Font.NORMAL, BaseColor.BLACK)
            Dim fLineBold As Font = New Font(iTextSharp.text.Font.TIMES_ROMAN, dgvRep.Font.Size, iTextSharp.text.Font.BOLD, BaseColor.BLACK)
            Dim NoOfColumns As Integer = 0
            For Each col As DataGridViewColumn In dgvRep.Columns
                ' This count sets the table's column count. It must match the number of cells the
                ' row loop below adds per row.
                If col.Visible And Not (col.Name = "FAZ" Or col.Name = "Traseu") Then NoOfColumns += 1
            Next
            Dim pdfTable As New PdfPTable(NoOfColumns)
            ' Each SetWidths array must have exactly NoOfColumns entries, otherwise iTextSharp
            ' throws and the outer Catch reports the failure. Where no branch calls SetWidths, as
            ' for RaportAlarme or DateBrute, the columns keep equal widths; for example, 300
            ' points over five columns gives 60 each.
            Select Case TypeReport
                Case ReportType.FAZ
                    doc.SetPageSize(PageSize.A4.Rotate())
                    pdfTable.TotalWidth = 500
                    ' CInt rounds the font size, so 8.25 becomes 8 and takes the first branch,
                    ' while 9.75 becomes 10.
                    Select Case CInt(dgvRep.Font.Size)
                        Case Is <= 8
                            ' These eleven widths add up to exactly 500, the TotalWidth, so each
                            ' one is used unscaled.
                            pdfTable.SetWidths(New Single() {45, 15, 50, 50, 55, 50, 50, 50, 50, 45, 40})

                        Case 9
                            pdfTable.SetWidths(New Single() {50, 17, 50, 55, 55, 50, 50, 50, 40, 45, 40})

                        Case 10
                            pdfTable.SetWidths(New Single() {55, 20, 50, 60, 60, 55, 55, 55, 40, 50, 45})

                        ' These widths add up to 595 and are scaled by 500/595, so the first
                        ' column of 70 becomes about 58.8 points.
                        Case Is >= 11
                            pdfTable.SetWidths(New Single() {70, 25, 55, 65, 65, 55, 60, 55, 40, 55, 50})

                    End Select

                Case ReportType.FoaieDeParcursTip1
                    doc.SetPageSize(PageSize.A4.Rotate())
                    pdfTable.TotalWidth = 750
                    ' With nine columns the widths depend on font size. The ten- and eleven-column
                    ' layouts use one array for every size, and any other count keeps equal widths
                    ' across 750 points.
                    Select Case NoOfColumns
                        Case 9
                            Select Case CInt(dgvRep.Font.Size)
                                Case Is <= 8
                                    ' These widths add up to exactly 750, so no scaling takes
                                    ' place.
                                    pdfTable.SetWidths(New Single() {45, 25, 245, 25, 245, 45, 35, 50, 35})

                                Case 9
                                    pdfTable.SetWidths(New Single() {50, 30, 235, 30, 235, 45, 35, 55, 35})

                                Case 10
                                    pdfTable.SetWidths(New Single() {55, 30, 230, 30, 230, 50, 35, 55, 35})

                                Case Is >= 11
                                    pdfTable.SetWidths(New Single() {60, 35, 210, 35, 210, 55, 40, 65, 40})

                            End Select

                        Case 10

                            pdfTable.SetWidths(New Single() {45, 25, 220, 25, 220, 45, 35, 50, 35, 50})

                        Case 11

                            pdfTable.SetWidths(New Single() {45, 25, 200, 25, 200, 45, 35, 50, 35, 45, 45})

                    End Select
                Case ReportType.FoaieDeParcursTip2
                    pdfTable.TotalWidth = 750
                    doc.SetPageSize(PageSize.A4.Rotate())
                    ' Same scheme as FoaieDeParcursTip1, with ten, eleven or twelve columns. Only
                    ' the ten-column layout varies with font size.
                    Select Case NoOfColumns
                        Case 10
                            Select Case CInt(dgvRep.Font.Size)
                                Case Is <= 8
                                    pdfTable.SetWidths(New Single() {45, 25, 220, 45, 25, 220, 45, 35, 50, 35})
                                Case 9
                                    pdfTable.SetWidths(New Single() {50, 30, 210, 50, 30, 210, 45, 35, 55, 35})
                                Case 10
                                    pdfTable.SetWidths(New Single() {55, 30, 200, 55, 30, 200, 50, 35, 55, 35})
                                Case Is >= 11
                                    pdfTable.SetWidths(New Single() {60, 35, 180, 60, 35, 180, 55, 40, 65, 40})

                            End Select

                        Case 11

                            pdfTable.SetWidths(New Single() {45, 25, 200, 45, 25, 200, 45, 35, 50, 30, 50})

                        Case 12

                            pdfTable.SetWidths(New Single() {45, 25, 180, 45, 25, 180, 45, 35, 50, 30, 45, 45})

                    End Select
                Case ReportType.RaportAlarme
                    doc.SetPageSize(PageSize.A4)
                    pdfTable.TotalWidth = 300
                ' Here TotalWidth grows with the font, from 450 at size 8 or less up to 550 at 11
                ' or more. At size 8 the widths add up to 480, so the 200 column is scaled to
                ' 187.5 points.
                Case ReportType.RaportAlimentari
                    doc.SetPageSize(PageSize.A4)
                    Select Case CInt(dgvRep.Font.Size)
                        Case Is <= 8
                            pdfTable.TotalWidth = 450
                            pdfTable.SetWidths(New Single() {75, 20, 200, 55, 65, 65})
                        Case 9
                            pdfTable.TotalWidth = 480
                            pdfTable.SetWidths(New Single() {75, 25, 220, 60, 70, 70})

                        Case 10
                            pdfTable.TotalWidth = 520
                            pdfTable.SetWidths(New Single() {80, 25, 250, 65, 75, 75})

                        Case Is >= 11
                            pdfTable.TotalWidth = 550
                            pdfTable.SetWidths(New Single() {85, 30, 250, 70, 80, 80})

                    End Select
                Case ReportType.RaportVizitePDI
                    doc.SetPageSize(PageSize.A4)
                    Select Case CInt(dgvRep.Font.Size)
                        Case Is <= 8
                            pdfTable.TotalWidth = 380
                            pdfTable.SetWidths(New Single() {45, 25, 245, 65})
                        Case 9
                            pdfTable.TotalWidth = 400
                            pdfTable.SetWidths(New Single() {50, 30, 250, 70})
                        Case 10
                            pdfTable.TotalWidth = 420
                            pdfTable.SetWidths(New Single() {55, 30, 260, 75})
                        Case Is >= 11
                            pdfTable.TotalWidth = 455
                            pdfTable.SetWidths(New Single() {60, 35, 280, 80})
                    End Select
                Case ReportType.RaportLucrari 'Eraport centralizator
                    ' Flag picks between two seven-column layouts that differ in where the wide
                    ' column sits. No page size is set here, so the document keeps the one it was
                    ' constructed with. The width is 500 at every font size; only the split
                    ' between columns changes.
                    If Flag = 0 Then
                        Select Case CInt(dgvRep.Font.Size)
                            Case Is <= 8
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {45, 200, 50, 50, 50, 50, 55})
                            Case 9
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {50, 170, 55, 55, 55, 55, 60})

                            Case 10
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {55, 140, 60, 60, 60, 60, 65})
                            Case Is >= 11
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {60, 100, 70, 70, 65, 65, 75})
                        End Select
                    Else 'Detaliat
                        Select Case CInt(dgvRep.Font.Size)
                            Case Is <= 8
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {200, 45, 50, 50, 50, 50, 55})
                            Case 9
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {170, 50, 55, 55, 55, 55, 60})
                            Case 10
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {140, 55, 60, 60, 60, 60, 65})

                            Case Is >= 11
                                pdfTable.TotalWidth = 500
                                pdfTable.SetWidths(New Single() {100, 60, 70, 70, 65, 65, 75})
                        End Select
                    End If


                Case ReportType.CondicaPrezenta
                    doc.SetPageSize(PageSize.A4)
                    ' Sizes 8 and 9 share one layout; the table widens only from size 10 upward.
                    Select Case CInt(dgvRep.Font.Size)
                        Case Is <= 8
                            pdfTable.TotalWidth = 240
                            pdfTable.SetWidths(New Single() {50, 90, 50, 50})
                        Case 9
                            pdfTable.TotalWidth = 240
                            pdfTable.SetWidths(New Single() {50, 90, 50, 50})
                        Case 10
                            pdfTable.TotalWidth = 280
                            pdfTable.SetWidths(New Single() {60, 100, 60, 60})
                        Case Is >= 11
                            pdfTable.TotalWidth = 320
                            pdfTable.SetWidths(New Single() {70, 110, 70, 70})
                    End Select
                Case ReportType.RaportDrumuri
                    doc.SetPageSize(PageSize.A4.Rotate())
                    pdfTable.TotalWidth = 700
                    ' Only eight- or nine-column grids get explicit widths. Other counts share the
                    ' 700 points equally.
                    Select Case NoOfColumns
                        Case 8
                            Select Case CInt(dgvRep.Font.Size)
                                Case Is <= 8
                                    pdfTable.SetWidths(New Single() {50, 25, 260, 25, 260, 50, 45, 40})
                                Case 9
                                    pdfTable.SetWidths(New Single() {50, 30, 250, 30, 250, 50, 45, 45})
                                Case 10
                                    pdfTable.SetWidths(New Single() {55, 30, 245, 30, 245, 55, 45, 45})
                                Case Is >= 11
                                    pdfTable.SetWidths(New Single() {60, 35, 230, 35, 230, 60, 50, 50})

                            End Select

                        Case 9

                            Select Case CInt(dgvRep.Font.Size)
                                Case Is <= 8
                                    pdfTable.SetWidths(New Single() {50, 25, 245, 25, 245, 45, 35, 35, 50})
                                Case 9
                                    pdfTable.SetWidths(New Single() {50, 30, 235, 30, 235, 45, 35, 35, 55})
                                Case 10
                                    pdfTable.SetWidths(New Single() {55, 30, 225, 30, 225, 50, 35, 35, 60})
                                Case Is >= 11
                                    pdfTable.SetWidths(New Single() {60, 35, 205, 35, 205, 60, 40, 40, 70})

                            End Select

                    End Select
                Case ReportType.RaportLEA
                    doc.SetPageSize(PageSize.A4.Rotate())
                    pdfTable.TotalWidth = 700
                    ' These use the same arrays as the eight-column RaportDrumuri layout, whatever
                    ' the actual column count.
                    Select Case CInt(dgvRep.Font.Size)
                        Case Is <= 8
                            pdfTable.SetWidths(New Single() {50, 25, 260, 25, 260, 50, 45, 40})
                        Case 9
                            pdfTable.SetWidths(New Single() {50, 30, 250, 30, 250, 50, 45, 45})
                        Case 10
                            pdfTable.SetWidths(New Single() {55, 30, 245, 30, 245, 55, 45, 45})
                        Case Is >= 11
                            pdfTable.SetWidths(New Single() {60, 35, 230, 35, 230, 60, 50, 50})

                    End Select


                Case ReportType.RaportTimpFunctionare, ReportType.RaportFunctionareDN

                    doc.SetPageSize(PageSize.A4)
                    ' A nonzero Flag gives the five-column layout and zero gives the six-column
                    ' one. Both are 450 points wide.
                    If Flag <> 0 Then 'detalii doua coloane
                        Select Case CInt(dgvRep.Font.Size)
                            Case Is <= 8
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {40, 20, 55, 55, 200})
                            Case 9
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {45, 20, 55, 60, 210})
                            Case 10
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {50, 20, 55, 65, 220})
                            Case Is >= 11
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {55, 20, 65, 65, 220})
                        End Select
                    Else
                        Select Case CInt(dgvRep.Font.Size)
                            Case Is <= 8
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {40, 40, 40, 55, 60, 200})
                            Case 9
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {45, 40, 40, 55, 65, 210})
                            Case 10
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {50, 50, 45, 60, 65, 220})
                            Case Is >= 11
                                pdfTable.TotalWidth = 450
                                pdfTable.SetWidths(New Single() {55, 50, 50, 60, 65, 210})
                        End Select
                    End If
                Case ReportType.CentralizatorDN
                    doc.SetPageSize(PageSize.A4)
                    ' Four equal columns: 75 points each up to size 10, and 90 each at 11 or more.
                    Select Case CInt(dgvRep.Font.Size)
                        Case Is <= 8
                            pdfTable.TotalWidth = 300
                            pdfTable.SetWidths(New Single() {75, 75, 75, 75})
                        Case 9
                            pdfTable.TotalWidth = 300
                            pdfTable.SetWidths(New Single() {75, 75, 75, 75})
                        Case 10
                            pdfTable.TotalWidth = 300
                            pdfTable.SetWidths(New Single() {75, 75, 75, 75})
                        Case Is >= 11
                            pdfTable.TotalWidth = 360
                            pdfTable.SetWidths(New Single() {90, 90, 90, 90})
                    End Select




                Case ReportType.DateBrute
                    doc.SetPageSize(PageSize.A4.Rotate())
                    pdfTable.TotalWidth = 770
            End Select

            ' Without LockedWidth, TotalWidth would not be used as the table's fixed width.
            pdfTable.LockedWidth = True
            pdfTable.HorizontalAlignment = Element.ALIGN_CENTER
            pdfTable.SpacingBefore = 2
            Dim c As PdfPCell = Nothing
            Dim F As Font = fLine

            ' EvenRow starts True and is flipped at the top of each row, so the first row is
            ' unshaded and the second, fourth and later even rows get the light grey background.
            Dim EvenRow As Boolean = True
            Dim PdfImg As Boolean = True
            Dim SperatingRowColor As Byte = IIf(String.IsNullOrEmpty(Terminal.DriverName), 2, 3)
            Dim InMeters As Boolean = TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.RaportFunctionareDN
            ' PdfPTable fills cells left to right and starts a new row after every NoOfColumns
            ' cells. Each exported grid row must therefore add exactly that many cells.
            For Each r As DataGridViewRow In dgvRep.Rows
                If r.HasDefaultCellStyle AndAlso r.DefaultCellStyle.Font IsNot Nothing Then
                    ' A row is bold in the PDF only when its own default style carries a bold
                    ' font. Every other row uses the normal font.
                    F = IIf(r.DefaultCellStyle.Font.Bold, fLineBold, fLine)
                Else
                    F = fLine
                End If
                EvenRow = Not EvenRow

                For Each cell As DataGridViewCell In r.Cells
                    If cell.Visible AndAlso Not (cell.OwningColumn.Name = "FAZ" Or cell.OwningColumn.Name = "Traseu") Then
                        ' A cell is added even when the value is empty, so the row keeps its full
                        ' column count and later cells stay under their headings.
                        c = New PdfPCell(New Phrase(Nothing, F))
                        If Not String.IsNullOrEmpty(cell.Value) Then c = New PdfPCell(New Phrase(ReplaceChar(cell.Value.ToString), F))
                        c.VerticalAlignment = PdfPCell.ALIGN_MIDDLE
                        If EvenRow Then c.BackgroundColor = New BaseColor(240, 240, 240, 200)
                        ' Only columns whose default style is exactly MiddleRight are
                        ' right-aligned. Every other alignment, including other right-side ones,
                        ' becomes left-aligned.
                        If dgvRep.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                            c.HorizontalAlignment = Element.ALIGN_RIGHT
                        Else
                            c.HorizontalAlignment = Element.ALIGN_LEFT
                        End If
                        pdfTable.AddCell(c)
                    End If
                Next
            Next

            If Not AppendToFile Then
                ' FileMode.Create creates the file or truncates an existing one. Closing the
                ' document finishes the PDF.
                PdfWriter.GetInstance(doc, New FileStream(Filename, FileMode.Create))
                doc.Open()
                doc.Add(pdfTable)
                doc.Close()
            Else
                ' TmpFiles(0) receives the existing file and TmpFiles(1) the new table. MergeFiles
                ' joins them in that order into Filename, so the old pages come before the new
                ' ones.
                Dim TmpFiles(1) As String

                ' Because + binds tighter than &, the number is Floor(1000 * Rnd) + 9000, which
                ' lies in 9000..9999. For example, Rnd = 0.345 gives "Tmp19345.tmp" in the temp
                ' folder. The Tmp1 and Tmp2 prefixes keep the two names distinct even when the
                ' numbers match.
                TmpFiles(0) = System.IO.Path.GetTempPath & "Tmp1" & CInt(Math.Floor(1000 * Rnd())) + 9000 & ".tmp"
                ' File.Move throws when its destination exists, so a leftover file with the same
                ' name is removed first.
                If IO.File.Exists(TmpFiles(0)) Then IO.File.Delete(TmpFiles(0))
                TmpFiles(1) = System.IO.Path.GetTempPath & "Tmp2" & CInt(Math.Floor(1000 * Rnd())) + 9000 & ".tmp"
                If IO.File.Exists(TmpFiles(1)) Then IO.File.Delete(TmpFiles(1))
                ' This throws if Filename does not exist, so appending needs an existing PDF. The
                ' exception reaches the outer Catch before any other file has changed.
                File.Move(Filename, TmpFiles(0))
                Thread.Sleep(250)
                ' The new table is rendered on its own into TmpFiles(1), using the page size
                ' chosen above.
                Dim PdfW As PdfWriter = PdfWriter.GetInstance(doc, New FileStream(TmpFiles(1), FileMode.Create))
                doc.Open()
                doc.Add(pdfTable)
                doc.Close()
                ' The writer's stream has to be closed so that MergeFiles can open TmpFiles(1) for
                ' reading.
                PdfW.CloseStream = True
                Thread.Sleep(250)
                PdfW.Close()
                Thread.Sleep(250)
                ' The array order sets the page order of the merged file.
                Dim MegeSuccess As Boolean = MergeFiles(Filename, TmpFiles)
                Thread.Sleep(250)
                ' By now MergeFiles has deleted Filename, so after a failed merge the previous
                ' content is moved back from TmpFiles(0).
                If Not MegeSuccess Then
                    If IO.File.Exists(Filename) Then IO.File.Delete(Filename)
                    File.Move(TmpFiles(0), Filename)
                    If IO.File.Exists(TmpFiles(1)) Then IO.File.Delete(TmpFiles(1))
                    ' The thrown exception sends control to the outer Catch, so the user sees the
                    ' error message with its text instead of the success prompt.
                    Throw New Exception("Eroare")
                End If
                ' Once the merge has succeeded, neither temp file is needed.
                If IO.File.Exists(TmpFiles(0)) Then IO.File.Delete(TmpFiles(0))
                If IO.File.Exists(TmpFiles(1)) Then IO.File.Delete(TmpFiles(1))

            End If
            If MessageBox.Show("Raportul a fost exportat cu succes in fisierul: " & vbCrLf & Filename & "." & vbCrLf & "Doriti sa-l vizualizati?", "Export Raport", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim p As New Process
                Dim psi As New ProcessStartInfo
                psi.UseShellExecute = True
                psi.FileName = Filename
                p.StartInfo = psi
                Try
                    p.Start()
                Catch ex As Exception
                    MessageBox.Show("A aparut o eroare la deschiderea raportului.", "Vizualizare Raport", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

        Catch ex As Exception
            ' Unlike the text export, this message includes the exception text.
            MessageBox.Show("A aparut o eroare la exportul raportului." & vbCrLf & ex.Message, "Export Raport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            frmMain.SendError("frmReports.ExportToPDF", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the pages of the given PDF files, in array order, into destinationFile. It returns
    ''' False instead of throwing when reading or writing fails inside the Try. Each page is
    ''' imported as a template and drawn on a fresh page of a new document.
    ''' </summary>
    Function MergeFiles(ByVal destinationFile As String, ByVal sourceFiles() As String) As Boolean
        Dim Success As Boolean = True
        If IO.File.Exists(destinationFile) Then IO.File.Delete(destinationFile)
        ' Both working arrays hold two entries, matching the pair of paths that ExportToPDF
        ' passes.
        Dim arrSsourceFiles(1) As String
        Dim arrInputPDFFiles(1) As String
        For i As Integer = 0 To sourceFiles.Length - 1
            ' Null or blank paths are not copied into the input list.
            If Not sourceFiles(i) Is Nothing AndAlso Not String.IsNullOrEmpty(sourceFiles(i).Trim) Then arrInputPDFFiles(i) = sourceFiles(i).ToString()
        Next

        If Not arrInputPDFFiles Is Nothing Then
            ReDim arrSsourceFiles(1)
            For i As Integer = 0 To arrInputPDFFiles.Length - 1
                arrSsourceFiles(i) = arrInputPDFFiles(i).ToString()
            Next
        End If

        Dim reader As PdfReader = Nothing
        Dim sourceDocument As Document = Nothing
        Dim PDFWriter As PdfWriter = Nothing
        Dim directContent As PdfContentByte = Nothing

        Dim pdfPage As PdfImportedPage
        Dim intpageNumber As Integer = 0
        Dim intSourceFile As Integer = 0
        Try
            intSourceFile = 0
            ' The first reader opens before the writer, so an unreadable first file fails before
            ' the destination stream is created.
            reader = New PdfReader(arrSsourceFiles(intSourceFile))
            Dim intNumberOfPages As Integer = reader.NumberOfPages

            ' Each output page takes the size and orientation of its source page.
            sourceDocument = New Document(PageSize.A4)
            ' FileMode.Create creates destinationFile or truncates it.
            PDFWriter = PdfWriter.GetInstance(sourceDocument, New FileStream(destinationFile, FileMode.Create))
            sourceDocument.Open()
            directContent = PDFWriter.DirectContent
            ' intSourceFile indexes the current file, and reader always holds that file's
            ' PdfReader.
            Do While (intSourceFile < arrSsourceFiles.Length)
                intpageNumber = 0
                ' PdfReader page numbers start at 1. The counter is incremented before use, so
                ' pages 1 through intNumberOfPages are copied.
                Do While (intpageNumber < intNumberOfPages)
                    intpageNumber = (intpageNumber + 1)
                    ' The size is set before NewPage so that it applies to the page being started.
                    sourceDocument.SetPageSize(reader.GetPageSizeWithRotation(intpageNumber))
                    sourceDocument.NewPage()
                    pdfPage = PDFWriter.GetImportedPage(reader, intpageNumber)
                    ' Rotated pages are drawn turned to fit the new page. Other pages are drawn
                    ' at their own size, anchored at the lower-left corner of the new page.
                    If reader.GetPageRotation(intpageNumber) = 90 Or reader.GetPageRotation(intpageNumber) = 270 Then
                        ' For a 595x842 page with rotation 90, GetPageSizeWithRotation gives
                        ' 842x595. The matrix maps (x, y) to (y, 595 - x), so corner (595, 0)
                        ' lands at (0, 0) and (0, 842) at (842, 595), filling the landscape page.
                        ' Rotation 180 takes the Else branch.
                        directContent.AddTemplate(pdfPage, 0, -1, 1, 0, 0, reader.GetPageSizeWithRotation(intpageNumber).Height)
                    Else
                        ' The identity matrix places the imported page unchanged.
                        directContent.AddTemplate(pdfPage, 1, 0, 0, 1, 0, 0)
                    End If
                Loop

                intSourceFile = (intSourceFile + 1)
                ' The next reader opens only when another file remains, which leaves the last
                ' reader to the Finally block.
                If intSourceFile < arrSsourceFiles.Length Then
                    reader.Close()
                    reader = Nothing
                    reader = New PdfReader(arrSsourceFiles(intSourceFile))
                    intNumberOfPages = reader.NumberOfPages
                End If
            Loop
        Catch ex As Exception
            ' Any failure stops the merge. Pages written so far may remain in destinationFile,
            ' which ExportToPDF then deletes before restoring the old file.
            Success = False
        Finally
            ' Closing the document first completes the output PDF, then the reader and writer are
            ' released.
            If sourceDocument IsNot Nothing Then sourceDocument.Close()
            If reader IsNot Nothing Then reader.Close()
            If PDFWriter IsNot Nothing Then PDFWriter.Close()
        End Try
        Return Success
    End Function

End Class
