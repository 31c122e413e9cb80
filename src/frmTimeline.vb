Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Imaging

Public Class frmTimeline

    Public ExportName As String

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipboard.Click
        ' Without the copy flag the image leaves the clipboard when the application exits.
        Clipboard.SetDataObject(GetBitmap)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' A cancelled dialog returns False and shows nothing; file and GDI+ save errors are caught here.
            Using bmp As Bitmap = GetBitmap()
                If SaveGraph(bmp) Then
                    MessageBox.Show("Graficul a fost salvat cu succes.", "Salvare Grafic", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End Using

        Catch ex As Exception When TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is System.Runtime.InteropServices.ExternalException
            MessageBox.Show("Eroare la salvarea graficului. Va rog reincercati." & Chr(13) + Chr(10) & "Daca problema persista va rog contactati administratorul.", "Eroare Salvare Grafic", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Function SaveGraph(ByVal cBitmap As Bitmap) As Boolean
        ' define the file dialog settings and display it.
        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.Title = "Salvare Grafic"
        SaveFileDialog1.FileName = ExportName
        SaveFileDialog1.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|GIF (*.gif)|*.gif|TIFF (*.tif)|*.tif"
        ' The index is 1-based, so 3 preselects PNG.
        SaveFileDialog1.FilterIndex = 3
        SaveFileDialog1.RestoreDirectory = True

        ' if the user clicked OK then convert the image into the chosen format and save it.
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' get the image format like jpg, gif, png.
            Dim format As ImageFormat = ImageFormat.Bmp
            ' Matching ignores case: a known ending in any case picks a format, and every other
            ' name keeps the BMP default.
            If SaveFileDialog1.FileName.EndsWith("jpg", System.StringComparison.OrdinalIgnoreCase) Then
                format = ImageFormat.Jpeg
            ElseIf SaveFileDialog1.FileName.EndsWith("gif", System.StringComparison.OrdinalIgnoreCase) Then
                format = ImageFormat.Gif
            ElseIf SaveFileDialog1.FileName.EndsWith("png", System.StringComparison.OrdinalIgnoreCase) Then
                format = ImageFormat.Png
            ElseIf SaveFileDialog1.FileName.EndsWith("tif", System.StringComparison.OrdinalIgnoreCase) Then
                format = ImageFormat.Tiff
            End If

            ' save the screenshot.
            Using fs As New System.IO.FileStream(SaveFileDialog1.FileName, System.IO.FileMode.Create)
                cBitmap.Save(fs, format)
            End Using
            Return True
        Else
            Return False
        End If

    End Function

    Private Function GetBitmap() As Bitmap
        ' get the location of the control.
        Dim rect As Rectangle = SimpleTimeline1.Bounds

        ' get the location of the control on the screen.
        Dim pt As Point = SimpleTimeline1.PointToScreen(rect.Location)

        ' create the bitmap image.
        Dim cBitmap As New Bitmap(rect.Width, rect.Height)

        ' take a screenshot.
        Using g As Graphics = Graphics.FromImage(cBitmap)
            ' PointToScreen adds the control's screen origin to rect.Location, so subtracting
            ' Location leaves that origin. For example, at Location (10,5) over screen (300,200),
            ' pt is (310,205) and the capture starts at (300,200).
            g.CopyFromScreen(New Point(pt.X - SimpleTimeline1.Location.X, pt.Y - SimpleTimeline1.Location.Y), Point.Empty, rect.Size)
        End Using

        Return cBitmap
    End Function

    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Dim PrintPreview As New PrintPreviewDialog
        PrintPreview.Document = GetPrintDocument()
        PrintPreview.ShowDialog()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim PrintDlg As New PrintDialog
            PrintDlg.Document = GetPrintDocument()
            If PrintDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then PrintDlg.Document.Print()
        Catch ex As Printing.InvalidPrinterException
            MessageBox.Show("Eroare la tiparirea graficului. Va rog reincercati." & vbCrLf & _
                "Daca problema persista va rog contactati administratorul.", "Eroare Tiparire Grafic", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' The timeline image scaled to the margin width, as frmChart prints its chart.
    Private Function GetPrintDocument() As Printing.PrintDocument
        Dim img As Bitmap = GetBitmap()
        Dim doc As New Printing.PrintDocument
        AddHandler doc.PrintPage, Sub(s, ev) ev.Graphics.DrawImage(img, New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, CInt(img.Height * ev.MarginBounds.Width / img.Width)))
        Return doc
    End Function

End Class
