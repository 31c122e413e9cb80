' This project's replacement for the Chart control of System.Windows.Forms.DataVisualization.Charting (Mono ships
' only an empty shell of it): draws column, line and polar series with System.Drawing, saves, copies and prints them.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As New ChartNamedElementCollection(Of Title)
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public ReadOnly Property Printing As PrintingManager
        Public Property BorderlineColor As Color

        ' Where the last drawing put each legend item, for HitTest.
        Private ReadOnly ZoneLegenda As New List(Of KeyValuePair(Of RectangleF, LegendItem))
        ''' <summary>
        ''' Each series takes its colour from this fixed list by its position in Series, wrapping
        ''' after twelve, whereas the library's Chart picks from its Palette (BrightPastel by
        ''' default) or from a series' own Color.
        ''' </summary>
        Private Shared ReadOnly Culori As Color() = {Color.RoyalBlue, Color.Orange, Color.Firebrick, Color.SeaGreen,
            Color.MediumPurple, Color.Goldenrod, Color.DeepSkyBlue, Color.Sienna, Color.Gray, Color.Olive, Color.HotPink, Color.Navy}

        Public Sub New()
            Printing = New PrintingManager(Me)
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Only the legend rows placed by the last drawing are found, and the last matching one
        ''' wins; the library's HitTest also reports data points, axes, titles and the plot area.
        ''' </summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            Dim r As New HitTestResult
            For Each z In ZoneLegenda.Where(Function(k) k.Key.Contains(x, y))
                r.ChartElementType = ChartElementType.LegendItem
                r.Object = z.Value
            Next
            Return r
        End Function

        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Using s As New FileStream(imageFileName, FileMode.Create)
                SaveImage(s, {ImageFormat.Jpeg, ImageFormat.Png, ImageFormat.Bmp, ImageFormat.Tiff, ImageFormat.Gif, ImageFormat.Emf}(format))
            End Using
        End Sub

        Public Sub SaveImage(imageStream As Stream, format As ImageFormat)
            Using bmp As New Bitmap(Width, Height)
                Using g = Graphics.FromImage(bmp)
                    Deseneaza(g, New Rectangle(0, 0, Width, Height))
                End Using
                ' Mono has no EMF encoder: like Image.Save on .NET without an encoder, that one is written as PNG.
                bmp.Save(imageStream, If(format.Equals(ImageFormat.Emf), ImageFormat.Png, format))
            End Using
        End Sub

        ' The MouseMove handlers may change the series' widths (the legend highlight): then draw again.
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim w = Series.Select(Function(s) s.BorderWidth).ToList
            MyBase.OnMouseMove(e)
            If Not w.SequenceEqual(Series.Select(Function(s) s.BorderWidth)) Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Deseneaza(e.Graphics, ClientRectangle)
            MyBase.OnPaint(e)
        End Sub

        ' Frame, titles of the whole chart on top, legends on the right, the areas one under another.
        Friend Sub Deseneaza(g As Graphics, r As RectangleF)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillRectangle(Brushes.White, r)
            ' Every border skin style other than None gets the same plain 4-pixel frame, whereas
            ' the library draws distinct embossed, raised, sunken and framed skins.
            If BorderSkin.SkinStyle <> BorderSkinStyle.None Then
                Using p As New Pen(BorderSkin.BackColor, 4)
                    g.DrawRectangle(p, r.X + 2, r.Y + 2, r.Width - 4, r.Height - 4)
                End Using
                r.Inflate(-8, -8)
            End If
            For Each t In Titles.Where(Function(k) ChartAreas.All(Function(a) a.Name <> k.DockedToChartArea))
                r = DeseneazaTitlu(g, t, r)
            Next
            ZoneLegenda.Clear()
            For Each l In Legends
                r = DeseneazaLegenda(g, l, r)
            Next
            Dim h = r.Height / Math.Max(ChartAreas.Count, 1)
            For i = 0 To ChartAreas.Count - 1
                DeseneazaZona(g, ChartAreas(i), New RectangleF(r.X, r.Y + i * h, r.Width, h))
            Next
        End Sub

        ' An element named nume, or the first one when none has that name.
        Private Shared Function Al(Of T As {ChartNamedElement, New})(nume As String, el As T, col As ChartNamedElementCollection(Of T)) As Boolean
            Return el.Name = nume OrElse (el Is col(0) AndAlso col.All(Function(k) k.Name <> nume))
        End Function

        Private Function Culoare(s As Series) As Color
            Return Culori(Series.IndexOf(s) Mod Culori.Length)
        End Function

        Private Shared Function Creion(c As Color, w As Single, d As ChartDashStyle) As Pen
            Return New Pen(c, w) With {.DashStyle = If(d = ChartDashStyle.Dash, DashStyle.Dash, DashStyle.Solid)}
        End Function

        ' The shadow shifted by d, then r filled with each colour in turn.
        Private Shared Sub Umbra(g As Graphics, r As RectangleF, d As Integer, ParamArray culori As Color())
            Using b As New SolidBrush(Color.FromArgb(64, Color.Black))
                g.FillRectangle(b, r.X + d, r.Y + d, r.Width, r.Height)
            End Using
            For Each c In culori
                Using b As New SolidBrush(c)
                    g.FillRectangle(b, r)
                End Using
            Next
        End Sub

        Private Function DeseneazaTitlu(g As Graphics, t As Title, r As RectangleF) As RectangleF
            Dim sz = g.MeasureString(t.Text, t.Font)
            Dim x = r.X + (r.Width - sz.Width) / 2
            If (t.Alignment And (ContentAlignment.TopLeft Or ContentAlignment.MiddleLeft Or ContentAlignment.BottomLeft)) <> 0 Then x = r.X + 4
            If (t.Alignment And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0 Then x = r.Right - sz.Width - 4
            If t.TextStyle = TextStyle.Shadow Then g.DrawString(t.Text, t.Font, Brushes.LightGray, x + 2, r.Y + 2)
            Using b As New SolidBrush(t.ForeColor)
                g.DrawString(t.Text, t.Font, b, x, r.Y)
            End Using
            Return New RectangleF(r.X, r.Y + sz.Height + 4, r.Width, r.Height - sz.Height - 4)
        End Function

        ' A table: a row per series, a column per CellColumn (symbol and name when there are none), headers on top.
        Private Function DeseneazaLegenda(g As Graphics, l As Legend, r As RectangleF) As RectangleF
            Dim serii = Series.Where(Function(s) Al(s.Legend, l, Legends)).ToList
            If serii.Count = 0 Then Return r
            Dim col = If(l.CellColumns.Count > 0, l.CellColumns.ToList, New List(Of LegendCellColumn) From {
                New LegendCellColumn With {.ColumnType = LegendCellColumnType.SeriesSymbol}, New LegendCellColumn})
            Dim rh As Single = Font.Height + 4
            Dim antet = col.Any(Function(c) c.HeaderText <> "")
            Dim lat = col.Select(Function(c) If(c.ColumnType = LegendCellColumnType.SeriesSymbol, 30,
                serii.Select(Function(s) g.MeasureString(Celula(c.Text, s), Font).Width).Concat({g.MeasureString(c.HeaderText, Font).Width}).Max + 8)).ToList
            Dim lr As New RectangleF(r.Right - lat.Sum - 4, r.Y + 4, lat.Sum, rh * (serii.Count + If(antet, 1, 0)))
            Umbra(g, lr, l.ShadowOffset, Color.White, l.BackColor)
            Dim x = lr.X, y = lr.Y
            If antet Then
                For j = 0 To col.Count - 1
                    g.DrawString(col(j).HeaderText, Font, Brushes.Black, x + 4, y + 2)
                    x += lat(j)
                Next
                y += rh
                Using p As New Pen(l.HeaderSeparatorColor, If(l.HeaderSeparator = LegendSeparatorStyle.ThickLine, 2, 1))
                    If l.HeaderSeparator <> LegendSeparatorStyle.None Then g.DrawLine(p, lr.X, y, lr.Right, y)
                End Using
            End If
            For Each s In serii
                x = lr.X
                For j = 0 To col.Count - 1
                    If col(j).ColumnType = LegendCellColumnType.Text Then
                        g.DrawString(Celula(col(j).Text, s), Font, Brushes.Black, x + 4, y + 2)
                    ElseIf s.ChartType = SeriesChartType.Column Then
                        Using b As New SolidBrush(Culoare(s))
                            g.FillRectangle(b, x + 6, y + 3, lat(j) - 12, rh - 6)
                        End Using
                    Else
                        Using p As New Pen(Culoare(s), s.BorderWidth)
                            g.DrawLine(p, x + 4, y + rh / 2, x + lat(j) - 4, y + rh / 2)
                        End Using
                    End If
                    x += lat(j)
                Next
                ZoneLegenda.Add(New KeyValuePair(Of RectangleF, LegendItem)(New RectangleF(lr.X, y, lr.Width, rh), New LegendItem With {.Name = s.Name}))
                y += rh
            Next
            Using p As New Pen(Color.Gray) With {.DashStyle = DashStyle.Dot}
                x = lr.X
                For j = 0 To col.Count - 2
                    x += lat(j)
                    If l.ItemColumnSeparator <> LegendSeparatorStyle.None Then g.DrawLine(p, x, lr.Y, x, lr.Bottom)
                Next
            End Using
            g.DrawRectangle(Pens.Gray, lr.X, lr.Y, lr.Width, lr.Height)
            Return New RectangleF(r.X, r.Y, r.Width - lr.Width - 12, r.Height)
        End Function

        ''' <summary>
        ''' Only #SERIESNAME, #TOTAL, #AVG, #MAX and #MIN, each with an optional {format}, are
        ''' replaced, computed over the first Y value of each point (0 for a series with no points).
        ''' Other keywords the library expands, such as #VALX, #VAL, #PERCENT or #LEGENDTEXT, stay
        ''' as literal text.
        ''' </summary>
        Private Shared Function Celula(text As String, s As Series) As String
            Dim y = s.Points.Select(Function(p) p.YValues(0)).DefaultIfEmpty(0)
            Return Regex.Replace(text, "#(SERIESNAME|TOTAL|AVG|MAX|MIN)(?:\{(\w+)\})?",
                Function(m)
                    Select Case m.Groups(1).Value
                        Case "SERIESNAME" : Return s.Name
                        Case "TOTAL" : Return y.Sum.ToString(m.Groups(2).Value)
                        Case "AVG" : Return y.Average.ToString(m.Groups(2).Value)
                        Case "MAX" : Return y.Max.ToString(m.Groups(2).Value)
                        Case Else : Return y.Min.ToString(m.Groups(2).Value)
                    End Select
                End Function)
        End Function

        ' The axis' fixed Minimum/Maximum, or the data's range widened to whole intervals.
        Private Shared Function Scala(ax As Axis, dmin As Double, dmax As Double, timp As Boolean, rotunjit As Boolean) As Double()
            If dmax <= dmin Then dmax = dmin + 1
            Dim pas = If(ax.LabelStyle.Interval > 0, ax.LabelStyle.Interval, ax.MajorGrid.Interval * {1, 1 / 24, 1 / 86400}(ax.MajorGrid.IntervalType))
            If pas <= 0 Then
                Dim brut = (dmax - dmin) / 8
                Dim m = 10 ^ Math.Floor(Math.Log10(brut))
                Dim c = {1, 2, 5, 10}.Select(Function(k) k * m)
                If timp AndAlso brut < 1 Then c = {1, 2, 5, 10, 15, 30, 60, 120, 180, 360, 720, 1440}.Select(Function(k) k / 1440)
                pas = c.First(Function(k) k >= brut)
            End If
            If rotunjit Then dmin = Math.Floor(dmin / pas) * pas : dmax = Math.Ceiling(dmax / pas) * pas
            Return {If(Double.IsNaN(ax.Minimum), dmin, ax.Minimum), If(Double.IsNaN(ax.Maximum), dmax, ax.Maximum), pas}
        End Function

        Private Shared Function Eticheta(ax As Axis, v As Double, timp As Boolean) As String
            If timp Then Return Date.FromOADate(v).ToString(If(ax.LabelStyle.Format = "", "HH:mm", ax.LabelStyle.Format))
            Return v.ToString(ax.LabelStyle.Format)
        End Function

        Private Sub DeseneazaZona(g As Graphics, a As ChartArea, r As RectangleF)
            For Each t In Titles.Where(Function(k) k.DockedToChartArea = a.Name)
                r = DeseneazaTitlu(g, t, r)
            Next
            Dim serii = Series.Where(Function(s) Al(s.ChartArea, a, ChartAreas)).ToList
            Dim pct = serii.SelectMany(Function(s) s.Points).ToList
            Dim timp = serii.Any(Function(s) s.XValueType <> ChartValueType.Auto)
            Dim coloane = serii.Where(Function(s) s.ChartType = SeriesChartType.Column).ToList
            Dim xs = pct.Select(Function(p) p.XValue).DefaultIfEmpty(0)
            Dim ys = pct.Select(Function(p) p.YValues(0)).DefaultIfEmpty(0)
            Dim sx = Scala(a.AxisX, xs.Min - If(coloane.Count > 0, 0.5, 0), xs.Max + If(coloane.Count > 0, 0.5, 0), timp, coloane.Count = 0)
            Dim sy = Scala(a.AxisY, If(a.AxisY.IsStartedFromZero, Math.Min(0, ys.Min), ys.Min), If(a.AxisY.IsStartedFromZero, Math.Max(0, ys.Max), ys.Max), False, True)
            Dim ety As New List(Of Double)
            For v = sy(0) To sy(1) + sy(2) / 1000 Step sy(2)
                ety.Add(v)
            Next
            Dim etx As New List(Of KeyValuePair(Of Double, String))
            If pct.Any(Function(p) p.AxisLabel <> "") Then
                etx.AddRange(pct.Select(Function(p) New KeyValuePair(Of Double, String)(p.XValue, p.AxisLabel)))
            Else
                For v = Math.Ceiling(sx(0) / sx(2)) * sx(2) To sx(1) + sx(2) / 1000 Step sx(2)
                    etx.Add(New KeyValuePair(Of Double, String)(v, Eticheta(a.AxisX, v, timp)))
                Next
            End If
            Dim grilaX = Creion(a.AxisX.MajorGrid.LineColor, 1, a.AxisX.MajorGrid.LineDashStyle)
            Dim grilaY = Creion(a.AxisY.MajorGrid.LineColor, 1, a.AxisY.MajorGrid.LineDashStyle)
            ' When any series of the area is Polar, the whole area is drawn as a polar chart, and
            ' its Column series become lines too; the library draws each series by its own chart
            ' type.
            If serii.Any(Function(s) s.ChartType = SeriesChartType.Polar) Then
                DeseneazaPolar(g, a, serii, r, sx, sy, ety, grilaX, grilaY, timp)
                Return
            End If
            Dim fh = Font.Height
            Dim lw = ety.Select(Function(v) g.MeasureString(Eticheta(a.AxisY, v, False), Font).Width).Max
            Dim xw = etx.Select(Function(k) g.MeasureString(k.Value, Font).Width).DefaultIfEmpty(0).Max
            Dim vertical = xw > (r.Width - lw) / Math.Max(etx.Count, 1)
            Dim pr As New RectangleF(r.X + lw + 10, r.Y + fh, r.Width - lw - 20, r.Height - fh - 12 - If(vertical, xw, fh))
            Dim X = Function(v As Double) CSng(pr.X + (v - sx(0)) / (sx(1) - sx(0)) * pr.Width)
            Dim Y = Function(v As Double) CSng(pr.Bottom - (v - sy(0)) / (sy(1) - sy(0)) * pr.Height)
            Umbra(g, pr, a.ShadowOffset, Color.White, a.BackColor)
            For Each k In etx
                If a.AxisX.MajorGrid.Enabled Then g.DrawLine(grilaX, X(k.Key), pr.Y, X(k.Key), pr.Bottom)
                Dim sz = g.MeasureString(k.Value, Font)
                If vertical Then
                    g.DrawString(k.Value, Font, Brushes.Black, X(k.Key) - fh / 2, pr.Bottom + 6, New StringFormat(StringFormatFlags.DirectionVertical))
                Else
                    g.DrawString(k.Value, Font, Brushes.Black, X(k.Key) - sz.Width / 2, pr.Bottom + 6)
                End If
            Next
            For Each v In ety
                If a.AxisY.MajorGrid.Enabled Then g.DrawLine(grilaY, pr.X, Y(v), pr.Right, Y(v))
                Dim s = Eticheta(a.AxisY, v, False)
                g.DrawString(s, Font, Brushes.Black, pr.X - g.MeasureString(s, Font).Width - 6, Y(v) - fh / 2)
            Next
            Dim lb = (X(1) - X(0)) * 0.8F / Math.Max(coloane.Count, 1)
            ' Only Column series get bars here. Every other non-polar chart type is drawn as a
            ' plain line through its points, and only when it has at least two, unlike the
            ' library's many distinct chart types.
            For Each s In serii
                If s.ChartType = SeriesChartType.Column Then
                    For Each p In s.Points
                        Dim bx = X(p.XValue) - lb * coloane.Count / 2 + lb * coloane.IndexOf(s)
                        Dim y0 = Y(Math.Max(sy(0), 0)), y1 = Y(p.YValues(0))
                        Dim bar As New RectangleF(bx, Math.Min(y0, y1), lb, Math.Abs(y1 - y0))
                        Umbra(g, bar, s.ShadowOffset, Culoare(s))
                        g.DrawString(p.Label, Font, Brushes.Black, bx + (lb - g.MeasureString(p.Label, Font).Width) / 2, bar.Y - fh)
                    Next
                ElseIf s.Points.Count > 1 Then
                    g.SetClip(pr)
                    Using p As New Pen(Culoare(s), s.BorderWidth)
                        g.DrawLines(p, s.Points.Select(Function(k) New PointF(X(k.XValue), Y(k.YValues(0)))).ToArray)
                    End Using
                    g.ResetClip()
                End If
            Next
            Using p = Creion(a.AxisX.LineColor, 1, ChartDashStyle.Solid)
                If Not a.AxisX.LineColor.IsEmpty Then g.DrawLine(p, pr.X, pr.Bottom, pr.Right, pr.Bottom)
            End Using
            Using p = Creion(a.AxisY.LineColor, 1, ChartDashStyle.Solid)
                If Not a.AxisY.LineColor.IsEmpty Then g.DrawLine(p, pr.X, pr.Y, pr.X, pr.Bottom)
            End Using
            Dim tx = a.AxisX.MajorTickMark, ty = a.AxisY.MajorTickMark
            Using p As New Pen(tx.LineColor)
                If tx.Enabled Then etx.ForEach(Sub(k) g.DrawLine(p, X(k.Key), pr.Bottom + If(tx.TickMarkStyle = TickMarkStyle.InsideArea, 0, 4), X(k.Key), pr.Bottom - If(tx.TickMarkStyle = TickMarkStyle.OutsideArea, 0, 4)))
            End Using
            Using p As New Pen(ty.LineColor)
                If ty.Enabled Then ety.ForEach(Sub(v) g.DrawLine(p, pr.X - If(ty.TickMarkStyle = TickMarkStyle.InsideArea, 0, 4), Y(v), pr.X + If(ty.TickMarkStyle = TickMarkStyle.OutsideArea, 0, 4), Y(v)))
            End Using
            Using p = Creion(a.BorderColor, a.BorderWidth, a.BorderDashStyle)
                If a.BorderDashStyle <> ChartDashStyle.NotSet Then g.DrawRectangle(p, pr.X, pr.Y, pr.Width, pr.Height)
            End Using
        End Sub

        ' X runs clockwise round the circle from the top, Y out from the centre.
        Private Sub DeseneazaPolar(g As Graphics, a As ChartArea, serii As List(Of Series), r As RectangleF, sx As Double(), sy As Double(),
                                   ety As List(Of Double), grilaX As Pen, grilaY As Pen, timp As Boolean)
            Dim raza = Math.Min(r.Width, r.Height) / 2 - Font.Height * 2
            Dim cx = r.X + r.Width / 2, cy = r.Y + r.Height / 2
            Dim Pt = Function(x As Double, y As Double)
                        Dim u = (x - sx(0)) / (sx(1) - sx(0)) * 2 * Math.PI, d = (y - sy(0)) / (sy(1) - sy(0)) * raza
                        Return New PointF(cx + d * Math.Sin(u), cy - d * Math.Cos(u))
                    End Function
            Using b As New SolidBrush(a.BackColor)
                g.FillEllipse(b, cx - raza, cy - raza, 2 * raza, 2 * raza)
            End Using
            For Each v In ety
                Dim d = CSng((v - sy(0)) / (sy(1) - sy(0)) * raza)
                If a.AxisY.MajorGrid.Enabled Then g.DrawEllipse(grilaY, cx - d, cy - d, 2 * d, 2 * d)
                g.DrawString(Eticheta(a.AxisY, v, False), Font, Brushes.Black, cx + 2, cy - d)
            Next
            For v = sx(0) To sx(1) - sx(2) / 2 Step sx(2)
                If a.AxisX.MajorGrid.Enabled Then g.DrawLine(grilaX, New PointF(cx, cy), Pt(v, sy(1)))
                Dim s = Eticheta(a.AxisX, v, timp), sz = g.MeasureString(s, Font)
                Dim q = Pt(v, sy(1) + (sy(1) - sy(0)) * Font.Height * 1.5 / raza)
                g.DrawString(s, Font, Brushes.Black, q.X - sz.Width / 2, q.Y - sz.Height / 2)
            Next
            For Each s In serii.Where(Function(k) k.Points.Count > 1)
                Using p As New Pen(Culoare(s), s.BorderWidth)
                    g.DrawLines(p, s.Points.Select(Function(k) Pt(k.XValue, k.YValues(0))).ToArray)
                End Using
            Next
            Using p = Creion(a.BorderColor, a.BorderWidth, a.BorderDashStyle)
                If a.BorderDashStyle <> ChartDashStyle.NotSet Then g.DrawEllipse(p, cx - raza, cy - raza, 2 * raza, 2 * raza)
            End Using
        End Sub
    End Class

    ' Prints the chart on the margins of the page unless the caller gives its own PrintDocument.
    Public Class PrintingManager
        Private ReadOnly Grafic As Chart
        Private Document As PrintDocument

        Public Sub New(chart As Chart)
            Grafic = chart
        End Sub

        Public Property PrintDocument As PrintDocument
            Get
                If Document Is Nothing Then
                    Document = New PrintDocument
                    AddHandler Document.PrintPage, Sub(s, e) Grafic.Deseneaza(e.Graphics, New RectangleF(e.MarginBounds.X, e.MarginBounds.Y,
                        e.MarginBounds.Width, e.MarginBounds.Width * Grafic.Height / Grafic.Width))
                End If
                Return Document
            End Get
            Set(value As PrintDocument)
                Document = value
            End Set
        End Property

        Public Sub Print(showPrintDialog As Boolean)
            If showPrintDialog Then
                Using d As New PrintDialog With {.Document = PrintDocument}
                    If d.ShowDialog() <> DialogResult.OK Then Return
                End Using
            End If
            PrintDocument.Print()
        End Sub

        Public Sub PrintPreview()
            Using d As New PrintPreviewDialog With {.Document = PrintDocument}
                d.ShowDialog()
            End Using
        End Sub
    End Class

End Namespace
