' Displays a chart in a form where the user can highlight a series from its legend, save the chart
' as an image file, copy it to the clipboard, preview it or print it. Each button handler calls
' one public helper that takes the chart as a parameter. Saving, copying and printing all render
' the chart through SaveImage: saving writes to a file, and the other two write to an in-memory
' bitmap. Printing has two steps: PrintGraph attaches PrintPage to a new PrintDocument, and the
' print system then calls PrintPage to draw the page.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Public Class frmChart
    ''' <summary>
    ''' Holds the chart last passed to PrintGraph.
    ''' </summary>
    Dim CurrentGraph As Charting.Chart
    ''' <summary>
    ''' Suggested file name shown in the save dialog.
    ''' </summary>
    Public ExportName As String
    Public DataFrom As DateTime
    Public DataTo As DateTime
    ' ----------------------------------------------------------------
    ' Redimensionare grafic cand fereastra este schimbata
    ' ----------------------------------------------------------------
    Private Sub frmChart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.Shown
        ' This handler runs on Shown as well as Resize, so the layout is set before the first user
        ' resize, and any exception is silently ignored.
        Try
            ' The chart keeps the form's height minus 70 pixels, which leaves a strip at the
            ' bottom for the buttons.
            Chart.Height = Me.Height - 70
            ' The buttons are right-aligned 106 pixels apart: Close is 121 pixels from the right
            ' edge, then Print at 227, Preview at 333, Save at 439 and Clipboard at 545, all 66
            ' pixels above the bottom edge.
            btnClose.Location = New Point(Me.Width - 121, Me.Height - 66)
            btnPrint.Location = New Point(Me.Width - 227, Me.Height - 66)
            btnPrintPreview.Location = New Point(Me.Width - 333, Me.Height - 66)
            btnSave.Location = New Point(Me.Width - 439, Me.Height - 66)
            btnClipboard.Location = New Point(Me.Width - 545, Me.Height - 66)
        Catch ex As Exception
        End Try
    End Sub
    ' ----------------------------------------------------------------
    ' Evidentiere grafic la trecerea cu mausul
    ' ----------------------------------------------------------------
    Private Sub Chart_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart.MouseMove
        ' Errors here are ignored, so a failed lookup never interrupts mouse movement.
        Try
            ' ia stanga si jos
            Dim hitTest As HitTestResult = Chart.HitTest(e.X, e.Y)
            ' reset toate seriile
            For i As Integer = 0 To Chart.Series.Count - 1
                ' Every series is reset first, so only the item under the pointer stays thick, and
                ' moving off the legend clears the highlight.
                Chart.Series(i).BorderWidth = 1
            Next
            ' Daca se intampla sa trecem cu mausul pe Legenda
            If hitTest.ChartElementType = ChartElementType.LegendItem Then
                Dim t As LegendItem = CType(hitTest.Object, LegendItem)
                ' The series is found by the legend item's name; if no series has that name, the
                ' indexer throws and the empty Catch leaves every series at width 1.
                Chart.Series(t.Name).BorderWidth = 3
            End If
        Catch ex As Exception
        End Try
    End Sub
    ' ----------------------------------------------------------------
    ' Salvarea Imaginii
    ' ----------------------------------------------------------------
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' A cancelled dialog returns False, so no message is shown.
            If SaveGraph(Chart) = True Then MessageBox.Show("Graficul a fost salvat cu succes.", "Salvare Grafic", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is System.Runtime.InteropServices.ExternalException
            ' Only file-access errors and GDI+ errors (ExternalException) get this message; any
            ' other exception still propagates out of the handler.
            MessageBox.Show("Eroare la salvarea graficului. Va rog reincercati." & vbCrLf & _
                "Daca problema persista va rog contactati administratorul.", "Eroare Salvare Grafic", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' ----------------------------------------------------------------
    ' Copierea la Clipboard
    ' ----------------------------------------------------------------
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipboard.Click
        Call CopyToClipboard(Chart)
    End Sub
    ' ----------------------------------------------------------------
    ' Afisarea in Previzualizare si Tiparirea Imaginii
    ' ----------------------------------------------------------------
    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Call PreviewGraph(Chart)
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            ' A missing or invalid printer surfaces as InvalidPrinterException, which is reported
            ' below; other errors are not caught.
            Call PrintGraph(Chart)
        Catch ex As InvalidPrinterException
            MessageBox.Show("Eroare la tiparirea graficului. Va rog reincercati." & vbCrLf & _
                "Daca problema persista va rog contactati administratorul.", "Eroare Tiparire Grafic", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' ----------------------------------------------------------------
    ' Salvarea Imaginii
    ' ----------------------------------------------------------------
    Public Function SaveGraph(ByVal CurrentChart As Charting.Chart) As Boolean
        ' Returns True after writing the file and False when the user cancels; write errors
        ' propagate to the caller.
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.Title = "Salvare Grafic"
        SaveFileDialog.FileName = ExportName
        SaveFileDialog.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|EMF (*.emf)|*.emf|PNG (*.png)|*.png|GIF (*.gif)|*.gif|TIFF (*.tif)|*.tif"
        ' FilterIndex is 1-based, so the JPEG entry is preselected.
        SaveFileDialog.FilterIndex = 2
        SaveFileDialog.RestoreDirectory = True
        If (SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim ImageType As Charting.ChartImageFormat = Charting.ChartImageFormat.Bmp
            ' The format comes only from how the name ends, ignoring case; any ending
            ' not matched below stays Bmp.
            If SaveFileDialog.FileName.EndsWith("jpg", StringComparison.OrdinalIgnoreCase) Then
                ImageType = Charting.ChartImageFormat.Jpeg
            ElseIf SaveFileDialog.FileName.EndsWith("emf", StringComparison.OrdinalIgnoreCase) Then
                ImageType = Charting.ChartImageFormat.Emf
            ElseIf SaveFileDialog.FileName.EndsWith("gif", StringComparison.OrdinalIgnoreCase) Then
                ImageType = Charting.ChartImageFormat.Gif
            ElseIf SaveFileDialog.FileName.EndsWith("png", StringComparison.OrdinalIgnoreCase) Then
                ImageType = Charting.ChartImageFormat.Png
            ElseIf SaveFileDialog.FileName.EndsWith("tif", StringComparison.OrdinalIgnoreCase) Then
                ImageType = Charting.ChartImageFormat.Tiff
            End If
            ' Example: "report.PNG" ends with "png" when case is ignored, so it is saved as PNG
            ' whichever filter was selected.
            CurrentChart.SaveImage(SaveFileDialog.FileName, ImageType)
            Return True
        Else
            Return False
        End If
    End Function
    ' ----------------------------------------------------------------
    ' Copierea la Clipboard
    ' ----------------------------------------------------------------
    Public Sub CopyToClipboard(ByVal CurrentChart As Charting.Chart)
        ' The chart is rendered as a BMP in memory and wrapped in a Bitmap, so the clipboard
        ' receives an image and not a file.
        Dim ms As Stream = New MemoryStream()
        CurrentChart.SaveImage(ms, System.Drawing.Imaging.ImageFormat.Bmp)
        Clipboard.SetDataObject(New Bitmap(ms))
    End Sub
    ' ----------------------------------------------------------------
    ' Tiparirea Imaginii
    ' ----------------------------------------------------------------
    Public Sub PrintGraph(ByVal CurrentChart As Charting.Chart)
        CurrentGraph = CurrentChart
        ' A fresh PrintDocument on each call means PrintPage is attached only once per document,
        ' so printing again does not draw the page twice.
        CurrentChart.Printing.PrintDocument = New PrintDocument
        AddHandler CurrentChart.Printing.PrintDocument.PrintPage, AddressOf PrintPage
        ' Passing True shows the print dialog before printing.
        CurrentChart.Printing.Print(True)
    End Sub
    ' ----------------------------------------------------------------
    ' Previzualizarea pentru tiparirea Imaginii
    ' ----------------------------------------------------------------
    Public Sub PreviewGraph(ByVal CurrentChart As Charting.Chart)
        ' Opens the preview dialog of the chart's own printing manager.
        CurrentChart.Printing.PrintPreview()
    End Sub
    ' ----------------------------------------------------------------
    ' Operatiunile Efective de Tiparire
    ' ----------------------------------------------------------------
    Private Sub PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim Margin As Rectangle
        Margin = New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height)
        Dim ms As Stream = New MemoryStream()
        ' Draws the form's Chart control, not the chart passed to PrintGraph.
        Chart.SaveImage(ms, System.Drawing.Imaging.ImageFormat.Bmp)
        Dim img As New Bitmap(ms)
        ' The width fills the margin area and the height keeps the aspect ratio: an 800x600 image
        ' with a 650-pixel margin width gets 600*650/800 = 487.5, which CInt rounds to 488.
        Dim destRect As New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, CInt(img.Height * ev.MarginBounds.Width / img.Width))
        ev.Graphics.DrawImage(img, destRect)
        ' Both the bitmap and the stream are released once drawn, because a new pair is created on
        ' every call.
        img.Dispose()
        ms.Dispose()
    End Sub
    ''' <summary>
    ''' Handles the Close button and only closes the form.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
