' This project's replacement for DGVPrinterHelper.DGVPrinter: prints or previews a DataGridView with title,
' subtitle, footer and page numbers through System.Drawing.Printing (frmReports' Print / Print Preview).
Imports System.Drawing.Printing

Namespace DGVPrinterHelper

    Public Class DGVPrinter

        Public Enum Alignment
            NotSet
            Center
        End Enum

        ' Proportional shrinks a too wide table to the page; CellWidth keeps the widths and prints
        ' the columns that do not fit on further parts.
        Public Enum ColumnWidthSetting
            Proportional
            CellWidth
        End Enum

        Public Class PrintDialogSettingsClass
            Public AllowSelection As Boolean
            Public AllowSomePages As Boolean
            Public AllowCurrentPage As Boolean
            Public AllowPrintToFile As Boolean
            Public ShowHelp As Boolean
        End Class

        Private WithEvents printDoc As New PrintDocument
        Private Grid As DataGridView
        Private Cols As List(Of DataGridViewColumn)
        Private Widths As List(Of Single)
        Private Rows As List(Of DataGridViewRow)
        Private Parts As List(Of List(Of Integer))
        Private Pages As List(Of Integer()) ' part, first row, row after the last
        Private PageNo As Integer
        Private HeadH, FootH As Single

        Public ReadOnly Property ColumnWidths As New Dictionary(Of String, Single)
        Public ReadOnly Property HideColumns As New List(Of String)
        Public ReadOnly Property PrintDialogSettings As New PrintDialogSettingsClass
        Public Property PreviewDialog As New PrintPreviewDialog
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Tahoma", 18, FontStyle.Bold)
        Public Property SubTitle As String = ""
        Public Property SubTitleFont As New Font("Tahoma", 12, FontStyle.Bold)
        Public Property SubTitleFormatFlags As StringFormatFlags
        Public Property TableAlignment As Alignment
        Public Property ShowTotalPageNumber As Boolean
        Public Property PageSeparator As String = "/"
        Public Property PageText As String = ""
        Public Property PartText As String = "-"
        Public Property Footer As String = ""
        Public Property FooterAlignment As StringAlignment
        ' Header cells are not printed (the project turns both off) and rows are never split.
        Public Property PrintColumnHeaders As Boolean?
        Public Property PrintRowHeaders As Boolean?
        Public Property KeepRowsTogether As Boolean
        Public Property ColumnWidth As ColumnWidthSetting
        ' A page starts at each row whose BreakOnValueColumn cell holds BreakOnValue.
        Public Property BreakOnValueColumn As String
        Public Property BreakOnValue As String

        Public ReadOnly Property PageSettings As PageSettings
            Get
                Return printDoc.DefaultPageSettings
            End Get
        End Property

        Public Function DisplayPrintDialog() As DialogResult
            Using pd As New PrintDialog With {.Document = printDoc, .UseEXDialog = True, .AllowSelection = PrintDialogSettings.AllowSelection,
                .AllowSomePages = PrintDialogSettings.AllowSomePages, .AllowCurrentPage = PrintDialogSettings.AllowCurrentPage,
                .AllowPrintToFile = PrintDialogSettings.AllowPrintToFile, .ShowHelp = PrintDialogSettings.ShowHelp}
                Return pd.ShowDialog()
            End Using
        End Function

        Public Sub PrintNoDisplay(dgv As DataGridView)
            Grid = dgv
            printDoc.Print()
        End Sub

        Public Sub PrintPreviewNoDisplay(dgv As DataGridView)
            Grid = dgv
            PreviewDialog.Document = printDoc
            PreviewDialog.ShowDialog()
        End Sub

        ' Lays out the pages: columns into parts that fit the width, rows into pages that fit the height.
        Private Sub LayOut(m As Rectangle)
            Dim w As Single = m.Width
            HeadH = If(Title = "", 0, TitleFont.GetHeight(100)) + If(SubTitle = "", 0, SubTitleFont.GetHeight(100)) + 10
            FootH = Grid.Font.GetHeight(100) + 5
            Dim bodyH As Single = m.Height - HeadH - FootH
            Cols = Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible AndAlso Not HideColumns.Contains(c.Name)).OrderBy(Function(c) c.DisplayIndex).ToList()
            Widths = Cols.Select(Function(c) If(ColumnWidths.ContainsKey(c.Name), ColumnWidths(c.Name), CSng(c.Width))).ToList()
            Dim total As Single = Widths.Sum()
            If ColumnWidth = ColumnWidthSetting.Proportional AndAlso total > w Then Widths = Widths.Select(Function(x) x * w / total).ToList()
            Parts = New List(Of List(Of Integer)) From {New List(Of Integer)}
            Dim x0 As Single = 0
            For i As Integer = 0 To Cols.Count - 1
                If x0 + Widths(i) > w + 1 AndAlso Parts.Last.Count > 0 Then Parts.Add(New List(Of Integer)) : x0 = 0
                Parts.Last.Add(i)
                x0 += Widths(i)
            Next
            ' All visible rows are taken whatever print range the dialog returns, so a selection
            ' or a page range still prints everything, whereas DGVPrinter limits its output to
            ' them.
            Rows = Grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).ToList()
            Dim starts As New List(Of Integer) From {0}
            Dim y As Single = 0
            For i As Integer = 0 To Rows.Count - 1
                If i > starts.Last AndAlso (y + Rows(i).Height > bodyH OrElse (Not String.IsNullOrEmpty(BreakOnValueColumn) AndAlso Convert.ToString(Rows(i).Cells(BreakOnValueColumn).Value) = BreakOnValue)) Then
                    starts.Add(i) : y = 0
                End If
                y += Rows(i).Height
            Next
            Pages = New List(Of Integer())
            For k As Integer = 0 To starts.Count - 1
                For p As Integer = 0 To Parts.Count - 1
                    Pages.Add({p, starts(k), If(k + 1 < starts.Count, starts(k + 1), Rows.Count)})
                Next
            Next
        End Sub

        Private Sub printDoc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles printDoc.PrintPage
            Dim g As Graphics = e.Graphics
            Dim m As Rectangle = e.MarginBounds
            If PageNo = 0 Then LayOut(m)
            Dim pg() As Integer = Pages(PageNo)
            Dim y As Single = m.Top
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                If Title <> "" Then g.DrawString(Title, TitleFont, Brushes.Black, New RectangleF(m.Left, y, m.Width, TitleFont.GetHeight(100)), sf) : y += TitleFont.GetHeight(100)
                sf.FormatFlags = SubTitleFormatFlags
                If SubTitle <> "" Then g.DrawString(SubTitle, SubTitleFont, Brushes.Black, New RectangleF(m.Left, y, m.Width, SubTitleFont.GetHeight(100)), sf)
            End Using
            y = m.Top + HeadH
            Dim part As List(Of Integer) = Parts(pg(0))
            Dim x0 As Single = m.Left
            If TableAlignment = Alignment.Center Then x0 += (m.Width - part.Sum(Function(i) Widths(i))) / 2
            For r As Integer = pg(1) To pg(2) - 1
                Dim x As Single = x0
                Dim h As Integer = Rows(r).Height
                For Each i As Integer In part
                    Dim st As DataGridViewCellStyle = Rows(r).Cells(Cols(i).Index).InheritedStyle
                    Dim a As String = st.Alignment.ToString()
                    Dim rc As New RectangleF(x, y, Widths(i), h)
                    Using back As New SolidBrush(st.BackColor), fore As New SolidBrush(st.ForeColor),
                        csf As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter,
                        .Alignment = If(a.EndsWith("Right"), StringAlignment.Far, If(a.EndsWith("Center"), StringAlignment.Center, StringAlignment.Near))}
                        g.FillRectangle(back, rc)
                        g.DrawString(Convert.ToString(Rows(r).Cells(Cols(i).Index).FormattedValue), st.Font, fore, rc, csf)
                    End Using
                    g.DrawRectangle(Pens.Black, x, y, Widths(i), h)
                    x += Widths(i)
                Next
                y += h
            Next
            Dim pageStr As String = PageText & (PageNo + 1) & If(ShowTotalPageNumber, PageSeparator & Pages.Count, "") & If(Parts.Count > 1, PartText & (pg(0) + 1), "")
            Dim foot As New RectangleF(m.Left, m.Bottom - FootH + 5, m.Width, FootH)
            Using sf As New StringFormat With {.Alignment = FooterAlignment}
                g.DrawString(Footer, Grid.Font, Brushes.Black, foot, sf)
                sf.Alignment = StringAlignment.Far
                g.DrawString(pageStr, Grid.Font, Brushes.Black, foot, sf)
            End Using
            PageNo += 1
            e.HasMorePages = PageNo < Pages.Count
            If Not e.HasMorePages Then PageNo = 0
        End Sub
    End Class

End Namespace
