' Colour and interval settings on the advanced-options form are presented through owner-drawn
' combo boxes, trackbar labels and interval combos. Each DrawItem handler paints a single item as
' a colour swatch followed by the item's text, using the text itself as the colour name. The
' trackbar Scroll handlers and the Load handler write the same label strings, so the labels match
' the trackbars before and after any scrolling. Load also turns stored interval strings such as
' "7D" or "2M" into the matching combo entries.
Imports System.Drawing.Drawing2D
Partial Public Class frmAdvOpt
    Inherits System.Windows.Forms.Form

#Region "Variabile"
#End Region
#Region "Culori"
    ''' <summary>
    ''' Every colour combo uses identical drawing, so a change to the swatch size or text offset
    ''' must be repeated in each handler to keep the lists consistent.
    ''' </summary>
    Private Sub cmbOATextColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOATextColorPC.DrawItem
        Dim G As Graphics = e.Graphics
        Dim oBounds As Rectangle = e.Bounds
        ' DrawItem can arrive with Index -1 when there is no item to paint, and indexing Items
        ' with -1 would throw, so nothing is drawn in that case.
        If e.Index >= 0 Then
            Dim tmpStr As String = CType(sender, ComboBox).Items.Item(e.Index).ToString
            Dim thefont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ' The item text doubles as the colour name, so items must be known colour names such
            ' as "Red"; an unrecognised name still gives a Color, but with zero alpha, so the
            ' swatch shows nothing.
            Dim thebrush As Brush = New SolidBrush(Color.FromName(tmpStr))
            ' Text starts 35 pixels in: the swatch spans X+2 to X+32, leaving a 3-pixel gap before
            ' the label.
            G.DrawString(tmpStr, thefont, Brushes.Black, oBounds.X + 35, oBounds.Top)
            ' The swatch is inset 2 pixels from the top and is Height-3 tall, so for a 16-pixel
            ' item it covers rows Y+2 to Y+14 and stays clear of both edges.
            G.FillRectangle(thebrush, oBounds.X + 2, oBounds.Y + 2, 30, oBounds.Height - 3)
            ' The font and brush are created on every paint and released right away, because they
            ' are not cached between calls.
            thefont.Dispose()
            thebrush.Dispose()
        End If
    End Sub
    Private Sub cmbOTLineColorCalcDist_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOTLineColorCalcDist.DrawItem
        Dim G As Graphics = e.Graphics
        Dim oBounds As Rectangle = e.Bounds
        If e.Index >= 0 Then
            Dim tmpStr As String = CType(sender, ComboBox).Items.Item(e.Index).ToString
            Dim thefont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Dim thebrush As Brush = New SolidBrush(Color.FromName(tmpStr))
            G.DrawString(tmpStr, thefont, Brushes.Black, oBounds.X + 35, oBounds.Top)
            G.FillRectangle(thebrush, oBounds.X + 2, oBounds.Y + 2, 30, oBounds.Height - 3)
            thefont.Dispose()
            thebrush.Dispose()
        End If
    End Sub
    Private Sub cmbOTLineColorCreateRoute_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOTLineColorCreateRoute.DrawItem
        Dim G As Graphics = e.Graphics
        Dim oBounds As Rectangle = e.Bounds
        If e.Index >= 0 Then
            Dim tmpStr As String = CType(sender, ComboBox).Items.Item(e.Index).ToString
            Dim thefont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Dim thebrush As Brush = New SolidBrush(Color.FromName(tmpStr))
            G.DrawString(tmpStr, thefont, Brushes.Black, oBounds.X + 35, oBounds.Top)
            G.FillRectangle(thebrush, oBounds.X + 2, oBounds.Y + 2, 30, oBounds.Height - 3)
            thefont.Dispose()
            thebrush.Dispose()
        End If
    End Sub
    Private Sub cmbOPPOILineColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOPPOILineColor.DrawItem
        Dim G As Graphics = e.Graphics
        Dim oBounds As Rectangle = e.Bounds
        If e.Index >= 0 Then
            Dim tmpStr As String = CType(sender, ComboBox).Items.Item(e.Index).ToString
            Dim thefont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Dim thebrush As Brush = New SolidBrush(Color.FromName(tmpStr))
            G.DrawString(tmpStr, thefont, Brushes.Black, oBounds.X + 35, oBounds.Top)
            G.FillRectangle(thebrush, oBounds.X + 2, oBounds.Y + 2, 30, oBounds.Height - 3)
            thefont.Dispose()
            thebrush.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' The Handles clause ties this handler to cmbOPPOIEditLineColor, whatever the method name
    ''' suggests, so it paints that combo's colour items.
    ''' </summary>
    Private Sub cmbOPPOIEditLineSize_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOPPOIEditLineColor.DrawItem
        Dim G As Graphics = e.Graphics
        Dim oBounds As Rectangle = e.Bounds
        If e.Index >= 0 Then
            Dim tmpStr As String = CType(sender, ComboBox).Items.Item(e.Index).ToString
            Dim thefont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Dim thebrush As Brush = New SolidBrush(Color.FromName(tmpStr))
            G.DrawString(tmpStr, thefont, Brushes.Black, oBounds.X + 35, oBounds.Top)
            G.FillRectangle(thebrush, oBounds.X + 2, oBounds.Y + 2, 30, oBounds.Height - 3)
            thefont.Dispose()
            thebrush.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' The body matches the other colour handlers, but there is no Handles clause, so this method
    ''' is called only if it is attached to a control's DrawItem event by other code.
    ''' </summary>
    Private Sub cmbODTextColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim G As Graphics = e.Graphics
        Dim oBounds As Rectangle = e.Bounds
        If e.Index >= 0 Then
            Dim tmpStr As String = CType(sender, ComboBox).Items.Item(e.Index).ToString
            Dim thefont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Dim thebrush As Brush = New SolidBrush(Color.FromName(tmpStr))
            G.DrawString(tmpStr, thefont, Brushes.Black, oBounds.X + 35, oBounds.Top)
            G.FillRectangle(thebrush, oBounds.X + 2, oBounds.Y + 2, 30, oBounds.Height - 3)
            thefont.Dispose()
            thebrush.Dispose()
        End If
    End Sub
#End Region
#Region "Altele"
    Private Sub btnOCUpdateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOCUpdateNow.Click
        ' The update check runs through the frmMain default instance, so it acts on the main
        ' form's state rather than on this dialog.
        frmMain.CheckUpdate(True)
    End Sub
    ''' <summary>
    ''' The label shows the raw trackbar value appended to the caption, for example "Opacitate
    ''' Text:128", with no space or unit.
    ''' </summary>
    Private Sub trbOATextAlphaPC_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbOATextAlphaPC.Scroll
        lblOATextAlphaPC.Text = "Opacitate Text:" & trbOATextAlphaPC.Value
    End Sub
    Private Sub trbOPPOILineAlpha_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbOPPOIAlpha.Scroll
        lblOPPOIAlpha.Text = "Opacitate PDI:" & trbOPPOIAlpha.Value
    End Sub
    Private Sub trbODTextAlpha_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbODTextAlpha.Scroll
        lblODTextAlpha.Text = "Opacitate Text:" & trbODTextAlpha.Value
    End Sub
#End Region
    Private Sub frmAdvOpt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' These lines repeat the Scroll handlers' formatting, so the labels are correct on first
        ' display; any change to a caption must be made in both places.
        lblOATextAlphaPC.Text = "Opacitate Text:" & trbOATextAlphaPC.Value
        lblOPPOIAlpha.Text = "Opacitate PDI:" & trbOPPOIAlpha.Value
        lblODTextAlpha.Text = "Opacitate Text:" & trbODTextAlpha.Value

        ' The parsed count comes back as a Byte and is widened into this UInteger, so values above
        ' 255 never reach it.
        Dim tmpByte As UInteger
        ' Contains is case-sensitive, so "3d" matches neither branch, and a string holding both
        ' letters is read as days because "D" is tested first; with no match the combo keeps its
        ' current selection.
        If tmpMaxRouteInterval.Contains("D") Then
            ' Replace removes every "D", so "7D" becomes "7"; CByte then throws on text that is
            ' not a number or on a value outside 0–255.
            tmpByte = CByte(tmpMaxRouteInterval.Replace("D", ""))
            ' The count picks the singular or plural caption: 1 gives "1 Zi", while 7 gives "7
            ' Zile", which must exist exactly in the combo's items to be selected.
            If tmpByte = 1 Then cmbOTMaxInt.SelectedItem = "1 Zi" Else cmbOTMaxInt.SelectedItem = tmpByte & " Zile"
        ElseIf tmpMaxRouteInterval.Contains("M") Then
            tmpByte = CByte(tmpMaxRouteInterval.Replace("M", ""))
            ' For months the same pattern applies: "1M" gives "1 Luna" and "3M" gives "3 Luni".
            If tmpByte = 1 Then cmbOTMaxInt.SelectedItem = "1 Luna" Else cmbOTMaxInt.SelectedItem = tmpByte & " Luni"
        End If

        ' The default history interval follows the same "nD" or "nM" parsing and feeds
        ' cmbOTDefInt.
        If tmpDefHistoryInterval.Contains("D") Then
            tmpByte = CByte(tmpDefHistoryInterval.Replace("D", ""))
            If tmpByte = 1 Then cmbOTDefInt.SelectedItem = "1 Zi" Else cmbOTDefInt.SelectedItem = tmpByte & " Zile"
        ElseIf tmpDefHistoryInterval.Contains("M") Then
            tmpByte = CByte(tmpDefHistoryInterval.Replace("M", ""))
            If tmpByte = 1 Then cmbOTDefInt.SelectedItem = "1 Luna" Else cmbOTDefInt.SelectedItem = tmpByte & " Luni"
        End If

        ' The maximum report interval is parsed the same way and fills cmbORMaxInt.
        If tmpMaxReportInterval.Contains("D") Then
            tmpByte = CByte(tmpMaxReportInterval.Replace("D", ""))
            If tmpByte = 1 Then cmbORMaxInt.SelectedItem = "1 Zi" Else cmbORMaxInt.SelectedItem = tmpByte & " Zile"
        ElseIf tmpMaxReportInterval.Contains("M") Then
            tmpByte = CByte(tmpMaxReportInterval.Replace("M", ""))
            If tmpByte = 1 Then cmbORMaxInt.SelectedItem = "1 Luna" Else cmbORMaxInt.SelectedItem = tmpByte & " Luni"
        End If

        ' The default report interval is handled last in the same way; tmpByte is reused, and each
        ' branch overwrites it before any read.
        If tmpDefReportInterval.Contains("D") Then
            tmpByte = CByte(tmpDefReportInterval.Replace("D", ""))
            If tmpByte = 1 Then cmbORDefInt.SelectedItem = "1 Zi" Else cmbORDefInt.SelectedItem = tmpByte & " Zile"
        ElseIf tmpDefReportInterval.Contains("M") Then
            tmpByte = CByte(tmpDefReportInterval.Replace("M", ""))
            If tmpByte = 1 Then cmbORDefInt.SelectedItem = "1 Luna" Else cmbORDefInt.SelectedItem = tmpByte & " Luni"
        End If
    End Sub
End Class
