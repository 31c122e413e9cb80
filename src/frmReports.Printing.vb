' Handles the report window's closing, first display, export and printing. Closing can move the
' main form's date range forward one day and rebuild that report. Any edits queued in
' sbSQLCommands are offered for execution before the form goes away. On first display the grid and
' its context menu are repaired, the window is sized to the visible columns, and a pending search
' or recalculation runs. Export picks a writer from the chosen file name and stores the type and
' name on the main form, while print and preview share one DGVPrinter setup that fixes some column
' widths and splits the rest of the page.
Imports System.IO
Imports System.Text
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports DGVPrinterHelper
Imports DGVPrinterHelper.DGVPrinter

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Try
            ' This runs only with AutoIncDay on and only for the two day-based report types. From
            ' moves to midnight of the next day, so a range starting on day D at any hour becomes
            ' D+1 00:00.
            If frmMain.AutoIncDay = True AndAlso (TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.RaportFunctionareDN) Then
                frmMain.dtpRDateFrom.Value = frmMain.dtpRDateFrom.Value.Date.AddDays(1)
                ' To is taken from the From value just updated, so the new range always spans
                ' exactly one day (D+1 to D+2).
                frmMain.dtpRDateTo.Value = frmMain.dtpRDateFrom.Value.Date.AddDays(1)
                ' Any failure while rebuilding the next day's report is logged and caught so that
                ' the form still closes.
                frmMain.btnRMakeReport_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            frmMain.SendError("frmReports.btnClose_Click", ex)
        End Try

        ' Close runs whether or not the rebuild failed, and it raises FormClosing, where queued
        ' SQL is handled.
        Me.Close()
    End Sub

    Private Sub frmReports_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' sbSQLCommands holds SQL text gathered while the report was edited; an empty builder
            ' skips the prompt. The default button is No, so pressing Enter leaves the commands
            ' unexecuted here.
            If ((sbSQLCommands.Length > 0) AndAlso (MessageBox.Show("Au fost facute modificari ale datelor?" & vbCrLf & "Doriti sa le aplicati?", "Modificare Date", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes)) Then
                Dim SQLCmds As New frmSQLCommnads
                SQLCmds.txtSQLCmd.Text = sbSQLCommands.ToString

                ' With ShowSQLCmd the user sees the SQL window and runs it from there. Otherwise
                ' the execute handler runs the text directly, and the window is disposed without
                ' ever being shown.
                If frmMain.ShowSQLCmd Then
                    SQLCmds.Show()
                Else
                    SQLCmds.btnExecuta_Click(Nothing, Nothing)
                    SQLCmds.Dispose()
                    SQLCmds = Nothing
                End If
            End If
        Catch ex As Exception
            frmMain.SendError("frmReports.frmReports_FormClosing", ex)
        End Try
    End Sub

    Private Sub frmReports_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Mono inserts a cell that a report maker sets (Cells(name) = button cell) instead of
            ' replacing it; the replaced cell is pushed past the last column and is dropped here.
            For Each r As DataGridViewRow In dgvRep.Rows
                While r.Cells.Count > dgvRep.Columns.Count
                    r.Cells.RemoveAt(r.Cells.Count - 1)
                End While
            Next
            ' Columns are fitted only after the surplus cells are gone, and FormWidth below sums
            ' these fitted widths.
            Me.dgvRep.AutoResizeColumns()
            ' Mono makes a menu's window as soon as the menu is built, here on the report maker's
            ' thread, whose windows are never painted; the menu and its sub-menus are built again on
            ' this thread. Mono leaves a moved item in its old menu too, so the old sub-menu is emptied.
            ContextMenuReports = New ContextMenuStrip(components) : ContextMenuReports.Items.AddRange(dgvRep.ContextMenuStrip.Items.Cast(Of ToolStripItem).ToArray)
            ' The grid is pointed at the menu built on this thread.
            dgvRep.ContextMenuStrip = ContextMenuReports
            ' ToArray takes a snapshot of the items that have sub-items before the loop replaces
            ' their drop-downs. Items without children are left as they are.
            For Each mi As ToolStripMenuItem In ContextMenuReports.Items.OfType(Of ToolStripMenuItem).Where(Function(m) m.HasDropDownItems).ToArray
                ' Each item's children are copied out, the old drop-down is emptied, and a fresh
                ' drop-down made on this thread receives them again.
                Dim its As ToolStripItem() = mi.DropDownItems.Cast(Of ToolStripItem).ToArray : mi.DropDownItems.Clear() : mi.DropDown = New ToolStripDropDownMenu : mi.DropDownItems.AddRange(its)
            Next

            ' Trip deletion and its modify checkbox stay visible only for the two trip-sheet
            ' reports and RaportDrumuri.
            If Not (TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.FoaieDeParcursTip2 Or TypeReport = ReportType.RaportDrumuri) Then
                btnDelTrip.Visible = False
                chkAllowModifyTrip.Visible = False
            End If

            FormWidth()

            ' This clears the first cell's default selection. If the grid has no rows, Rows(0)
            ' throws and the catch skips the search and recalculation below.
            dgvRep.Rows(0).Cells(0).Selected = False

            ' A search text set before display fills the search box and runs the search once.
            If Not String.IsNullOrEmpty(AutoSearch) Then
                txtCauta.Text = AutoSearch
                btnStartCauta_Click(Nothing, Nothing)
            End If

            If RecalcOnLoad Then RecalcFAZ()
        Catch ex As Exception
            frmMain.SendError("frmReports.frmReports_Shown", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The loop casts each entry of Application.OpenForms to frmMain, sets AutoSearch on the first
    ''' one only, then exits.
    ''' </summary>
    Private Sub SetAutoSearch(ByVal SearchText As String)
        For Each frm As frmMain In Application.OpenForms
            frm.AutoSearch = SearchText
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Sizes the window to the visible columns plus 40 pixels, capped at the primary screen width.
    ''' For example, columns totalling 900 on a 1920 screen give a width of 940. For columns
    ''' totalling 1900, 1950 exceeds 1920, so W becomes 1880 and the width 1920.
    ''' </summary>
    Private Sub FormWidth()
        Try
            ' W is unsigned and starts at 0, so a grid with no visible columns gives a
            ' 40-pixel-wide form.
            Dim W As UInteger
            For Each col As DataGridViewColumn In dgvRep.Columns
                If col.Visible Then W += col.Width
            Next

            If W + 50 > Screen.PrimaryScreen.Bounds.Width Then W = Screen.PrimaryScreen.Bounds.Width - 40
            ' If the right edge would pass the screen, the form moves to the left edge and keeps
            ' its vertical position.
            If Location.X + W + 50 > Screen.PrimaryScreen.Bounds.Width Then Location = New Point(0, Location.Y)
            Me.Width = W + 40
            Me.Refresh()
        Catch ex As Exception
            frmMain.SendError("frmReports.FormWidth", ex)
        End Try
    End Sub

    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click
        Try
            Dim sfd As New SaveFileDialog
            With sfd
                ' FilterIndex is 1-based, so LastDocType values 1 to 3 select the csv, pdf and
                ' html entries in the order the Filter string lists them.
                .FilterIndex = frmMain.LastDocType
                Select Case frmMain.LastDocType
                    Case 1 : .DefaultExt = "csv"
                    Case 2 : .DefaultExt = "pdf"
                    Case 3 : .DefaultExt = "html"
                End Select

                .FileName = ExportName
                ' In AutoIncDay mode the last file name is offered again, so successive days go to
                ' the same file.
                If frmMain.AutoIncDay Then
                    .FileName = frmMain.LastDocName
                End If
                .Filter = "Comma Separated Values (*.csv)|*.csv|Portable Document Format (*.pdf)|*.pdf|Web page (*.html)|*.html|All files (*.*)|*.*"
                ' The overwrite prompt is off because an existing file is handled below by
                ' choosing whether to append.
                .OverwritePrompt = False
                .Title = "Export"
                .AddExtension = True
            End With

            Dim bAppend As Boolean

            If sfd.ShowDialog = DialogResult.OK Then
                If File.Exists(sfd.FileName) Then
                    ' AutoIncDay appends without asking. Otherwise only a Yes answer sets bAppend,
                    ' and No leaves it False.
                    If frmMain.AutoIncDay Then
                        bAppend = True
                    Else
                        If MessageBox.Show("Fisierul exista. Doriti sa adaugati datele in el?", "Export Document", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            bAppend = True
                        End If
                    End If
                End If

                ' The name is stored even when it matches none of the three types below.
                frmMain.LastDocName = sfd.FileName

                ' The three checks are independent and match the text anywhere in the path.
                ' LastDocType ends at the last type that matched, and a name matching none, such
                ' as one picked under All files, exports nothing.
                If sfd.FileName.Contains(".csv") Then ExportToCSV(sfd.FileName, bAppend) : frmMain.LastDocType = 1
                If sfd.FileName.Contains(".pdf") Then ExportToPDF(sfd.FileName, bAppend) : frmMain.LastDocType = 2
                If sfd.FileName.Contains(".html") Then ExportToHTML(sfd.FileName, bAppend) : frmMain.LastDocType = 3
            End If
        Catch ex As Exception
            frmMain.SendError("frmReports.btnExport_Click", ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim P As New DGVPrinterHelper.DGVPrinter

            If frmMain.PrintReportTitle Then
                ' The caption is split at " pt perioada: " into title and period, so "X pt
                ' perioada: Y" gives "X" and "Y". A caption without that text yields one element,
                ' and reading reportTitle(1) then raises into the catch, ending the print.
                Dim reportTitle() As String = Me.Text.Replace(" pt perioada: ", "|").Split("|"c)
                P.Title = reportTitle(0)
                ' The title uses the grid's default cell font size plus 2 points, and the subtitle
                ' plus 1.
                P.TitleFont = New System.Drawing.Font(P.TitleFont.Name, CInt(dgvRep.DefaultCellStyle.Font.Size + 2))
                ' With one day per page the period subtitle is left out.
                If Not frmMain.Print1Day1Page Then
                    P.SubTitle = reportTitle(1)
                    P.SubTitleFont = New System.Drawing.Font(P.TitleFont.Name, CInt(dgvRep.DefaultCellStyle.Font.Size + 1))
                    P.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
                End If
            End If

            P.PrintDialogSettings.AllowPrintToFile = False
            P.PrintDialogSettings.AllowCurrentPage = False
            P.PrintDialogSettings.AllowSelection = False
            P.PrintDialogSettings.AllowSomePages = False
            P.PrintDialogSettings.ShowHelp = False
            P.PageSettings.Margins.Top = 60
            P.PageSettings.Margins.Bottom = 40
            P.PageSettings.Margins.Right = 40
            P.PageSettings.Margins.Left = 60
            P.TableAlignment = DGVPrinter.Alignment.Center
            P.ShowTotalPageNumber = True
            P.PageSeparator = "/"
            P.PageText = Terminal.Name & " Pag. "
            P.PartText = "-Partea "
            P.Footer = "GPS Fleet Monitor"
            P.FooterAlignment = StringAlignment.Near
            P.PrintColumnHeaders = False
            P.PrintRowHeaders = False
            P.KeepRowsTogether = True

            ' Landscape is preset for the wide report types before the dialog is shown.
            If TypeReport = ReportType.FAZ Or TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.FoaieDeParcursTip2 Or TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.DateBrute Or TypeReport = ReportType.RaportLEA Then
                P.PageSettings.Landscape = True
            End If

            ' Widths are worked out only after the dialog returns OK, from PageSettings.Bounds as
            ' it then stands.
            If Windows.Forms.DialogResult.OK = P.DisplayPrintDialog() Then
                If TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.FoaieDeParcursTip2 Or TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.RaportLEA Then
                    ' ExtraW starts at both margins plus 2 and collects every fixed-width column,
                    ' so the rest of the page is left for the two free columns.
                    Dim ExtraW As Integer = P.PageSettings.Margins.Right + P.PageSettings.Margins.Left + 2
                    P.ColumnWidths.Add(dgvRep.Columns(0).Name, dgvRep.Columns(0).Width + 1) : ExtraW += dgvRep.Columns(0).Width + 1
                    P.ColumnWidths.Add(dgvRep.Columns(1).Name, dgvRep.Columns(1).Width) : ExtraW += dgvRep.Columns(1).Width
                    P.ColumnWidths.Add(dgvRep.Columns(3).Name, dgvRep.Columns(3).Width + 1) : ExtraW += dgvRep.Columns(3).Width + 1
                    P.ColumnWidths.Add(dgvRep.Columns(6).Name, dgvRep.Columns(6).Width) : ExtraW += dgvRep.Columns(6).Width
                    P.ColumnWidths.Add(dgvRep.Columns(7).Name, dgvRep.Columns(7).Width) : ExtraW += dgvRep.Columns(7).Width
                    If TypeReport = ReportType.FoaieDeParcursTip1 Then
                        P.ColumnWidths.Add(dgvRep.Columns(5).Name, dgvRep.Columns(5).Width) : ExtraW += dgvRep.Columns(5).Width
                        P.ColumnWidths.Add(dgvRep.Columns(8).Name, dgvRep.Columns(8).Width) : ExtraW += dgvRep.Columns(8).Width
                        ' Column 4 and column 2 (set after this block) each get half of what is
                        ' left. For example, a 1100-wide page with 100 of margins plus 2 and 500
                        ' of fixed columns gives ExtraW 602, and each free column gets 249.
                        P.ColumnWidths.Add(dgvRep.Columns(4).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                    End If
                    If TypeReport = ReportType.FoaieDeParcursTip2 Then
                        P.ColumnWidths.Add(dgvRep.Columns(4).Name, dgvRep.Columns(4).Width) : ExtraW += dgvRep.Columns(4).Width
                        P.ColumnWidths.Add(dgvRep.Columns(8).Name, dgvRep.Columns(8).Width) : ExtraW += dgvRep.Columns(8).Width
                        P.ColumnWidths.Add(dgvRep.Columns(9).Name, dgvRep.Columns(9).Width) : ExtraW += dgvRep.Columns(9).Width
                        ' Tip2 fixes column 4 and gives the free share to column 5 instead.
                        P.ColumnWidths.Add(dgvRep.Columns(5).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                    End If
                    If TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.RaportLEA Then
                        P.ColumnWidths.Add(dgvRep.Columns(5).Name, dgvRep.Columns(5).Width) : ExtraW += dgvRep.Columns(5).Width
                        ' RaportDrumuri and RaportLEA fix column 5 and leave column 4 free.
                        P.ColumnWidths.Add(dgvRep.Columns(4).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                    End If
                    P.ColumnWidths.Add(dgvRep.Columns(2).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                Else
                    ' Other report types size each printed column to its cell contents.
                    P.ColumnWidth = ColumnWidthSetting.CellWidth
                End If

                ' The Traseu and FAZ columns never appear on paper.
                P.HideColumns.Add("Traseu")
                P.HideColumns.Add("FAZ")

                ' With one day per page, page breaks are keyed on the Date1 column and the value
                ' "Prestator:".
                If TypeReport = ReportType.RaportDrumuri AndAlso frmMain.Print1Day1Page = True Then
                    P.BreakOnValueColumn = "Date1"
                    P.BreakOnValue = "Prestator:"
                End If

                If TypeReport = ReportType.RaportFunctionareDN AndAlso frmMain.Print1Day1Page = True Then
                    ' RaportFunctionareDN keys its breaks on the Repaus column instead.
                    P.BreakOnValueColumn = "Repaus"
                    P.BreakOnValue = "Prestator:"
                End If

                ' Printing uses the settings already confirmed, without showing the print dialog a
                ' second time.
                P.PrintNoDisplay(dgvRep)
            End If
        Catch ex As Exception
            frmMain.SendError("frmReports.btnPrint_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same setup as btnPrint_Click, so any change to widths or settings must be made in
    ''' both.
    ''' </summary>
    Private Sub btnPrintPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPrintPreview.Click
        Try
            Dim P As New DGVPrinterHelper.DGVPrinter

            If frmMain.PrintReportTitle Then
                Dim reportTitle() As String = Me.Text.Replace(" pt perioada: ", "|").Split("|"c)
                P.Title = reportTitle(0)
                P.TitleFont = New System.Drawing.Font(P.TitleFont.Name, CInt(dgvRep.DefaultCellStyle.Font.Size + 2))
                If Not frmMain.Print1Day1Page Then
                    P.SubTitle = reportTitle(1)
                    P.SubTitleFont = New System.Drawing.Font(P.TitleFont.Name, CInt(dgvRep.DefaultCellStyle.Font.Size + 1))
                    P.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
                End If
            End If

            P.PrintDialogSettings.AllowPrintToFile = False
            P.PrintDialogSettings.AllowCurrentPage = False
            P.PrintDialogSettings.AllowSelection = False
            P.PrintDialogSettings.AllowSomePages = False
            P.PrintDialogSettings.ShowHelp = False
            P.PageSettings.Margins.Top = 60
            P.PageSettings.Margins.Bottom = 40
            P.PageSettings.Margins.Right = 40
            P.PageSettings.Margins.Left = 60
            P.TableAlignment = DGVPrinter.Alignment.Center
            P.ShowTotalPageNumber = True
            P.PageSeparator = "/"
            P.PageText = Terminal.Name & " Pag. "
            P.PartText = "-Partea "
            P.Footer = "GPS Fleet Monitor"
            P.FooterAlignment = StringAlignment.Near
            P.PrintColumnHeaders = False
            P.PrintRowHeaders = False
            P.KeepRowsTogether = True

            If TypeReport = ReportType.FAZ Or TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.FoaieDeParcursTip2 Or TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.DateBrute Or TypeReport = ReportType.RaportLEA Then
                P.PageSettings.Landscape = True
            End If

            ' The print dialog is shown here too, and widths are computed from its outcome before
            ' the preview opens.
            If Windows.Forms.DialogResult.OK = P.DisplayPrintDialog() Then
                If TypeReport = ReportType.FoaieDeParcursTip1 Or TypeReport = ReportType.FoaieDeParcursTip2 Or TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.RaportLEA Then
                    Dim ExtraW As Integer = P.PageSettings.Margins.Right + P.PageSettings.Margins.Left + 2
                    P.ColumnWidths.Add(dgvRep.Columns(0).Name, dgvRep.Columns(0).Width + 1) : ExtraW += dgvRep.Columns(0).Width + 1
                    P.ColumnWidths.Add(dgvRep.Columns(1).Name, dgvRep.Columns(1).Width) : ExtraW += dgvRep.Columns(1).Width
                    P.ColumnWidths.Add(dgvRep.Columns(3).Name, dgvRep.Columns(3).Width + 1) : ExtraW += dgvRep.Columns(3).Width + 1
                    P.ColumnWidths.Add(dgvRep.Columns(6).Name, dgvRep.Columns(6).Width) : ExtraW += dgvRep.Columns(6).Width
                    P.ColumnWidths.Add(dgvRep.Columns(7).Name, dgvRep.Columns(7).Width) : ExtraW += dgvRep.Columns(7).Width
                    If TypeReport = ReportType.FoaieDeParcursTip1 Then
                        P.ColumnWidths.Add(dgvRep.Columns(5).Name, dgvRep.Columns(5).Width) : ExtraW += dgvRep.Columns(5).Width
                        P.ColumnWidths.Add(dgvRep.Columns(8).Name, dgvRep.Columns(8).Width) : ExtraW += dgvRep.Columns(8).Width
                        P.ColumnWidths.Add(dgvRep.Columns(4).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                    End If
                    If TypeReport = ReportType.FoaieDeParcursTip2 Then
                        P.ColumnWidths.Add(dgvRep.Columns(4).Name, dgvRep.Columns(4).Width) : ExtraW += dgvRep.Columns(4).Width
                        P.ColumnWidths.Add(dgvRep.Columns(8).Name, dgvRep.Columns(8).Width) : ExtraW += dgvRep.Columns(8).Width
                        P.ColumnWidths.Add(dgvRep.Columns(9).Name, dgvRep.Columns(9).Width) : ExtraW += dgvRep.Columns(9).Width
                        P.ColumnWidths.Add(dgvRep.Columns(5).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                    End If
                    If TypeReport = ReportType.RaportDrumuri Or TypeReport = ReportType.RaportLEA Then
                        P.ColumnWidths.Add(dgvRep.Columns(5).Name, dgvRep.Columns(5).Width) : ExtraW += dgvRep.Columns(5).Width
                        P.ColumnWidths.Add(dgvRep.Columns(4).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                    End If
                    P.ColumnWidths.Add(dgvRep.Columns(2).Name, (P.PageSettings.Bounds.Width - ExtraW) / 2)
                Else
                    P.ColumnWidth = ColumnWidthSetting.CellWidth
                End If

                ' The preview shows one page at a time, zoomed to fit the window.
                P.PreviewDialog = New PrintPreviewDialog
                P.PreviewDialog.PrintPreviewControl.AutoZoom = True
                P.PreviewDialog.PrintPreviewControl.Rows = 1
                P.PreviewDialog.PrintPreviewControl.Columns = 1
                P.HideColumns.Add("Traseu")
                P.HideColumns.Add("FAZ")

                If TypeReport = ReportType.RaportDrumuri AndAlso frmMain.Print1Day1Page = True Then
                    P.BreakOnValueColumn = "Date1"
                    P.BreakOnValue = "Prestator:"
                End If

                If TypeReport = ReportType.RaportFunctionareDN AndAlso frmMain.Print1Day1Page = True Then
                    P.BreakOnValueColumn = "Repaus"
                    P.BreakOnValue = "Prestator:"
                End If

                ' Only the preview is opened here; any printing from it happens in the preview
                ' dialog.
                P.PrintPreviewNoDisplay(dgvRep)
            End If
        Catch ex As Exception
            frmMain.SendError("frmReports.btnPrintPreview_Click", ex)
        End Try
    End Sub

End Class
