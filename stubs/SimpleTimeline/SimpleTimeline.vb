' This project's replacement for the SimpleTimeline control of frmTimeline: a date header over one row
' of coloured bars per text, with the bar's tooltip under the mouse.

Namespace SimpleTimeline

    Public Class SimpleTimeline
        Inherits UserControl

        Private Class Bar
            Public Start, [End] As Date
            Public Name, ToolTip As String
            Public Color As Color
        End Class

        Private ReadOnly Bars As New List(Of Bar)
        Private ReadOnly Names As New List(Of String)
        Private ReadOnly Tip As New ToolTip
        Private TipBar As Bar
        Private Const RowH As Integer = 24

        Public Property DateHeaderHeight As UInteger = 20

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Sub AddBar(start As Date, [end] As Date, name As String, color As Color, tooltip As String)
            name = If(name, "")
            If Not Names.Contains(name) Then Names.Add(name)
            Bars.Add(New Bar With {.Start = start, .End = [end], .Name = name, .Color = color, .ToolTip = tooltip})
        End Sub

        Public Sub Redraw()
            Invalidate()
        End Sub

        ' Width of the name column, the first and last time drawn and the pixels per second.
        Private Function GetScale(g As Graphics, ByRef left As Integer, ByRef t0 As Date, ByRef pps As Double) As Boolean
            If Bars.Count = 0 Then Return False
            left = CInt(Names.Max(Function(n) g.MeasureString(n, Font).Width)) + 10
            t0 = Bars.Min(Function(b) b.Start)
            Dim secs As Double = Math.Max(1, (Bars.Max(Function(b) b.End) - t0).TotalSeconds)
            pps = Math.Max(1, ClientSize.Width - left - 10) / secs
            Return True
        End Function

        Private Function BarRect(b As Bar, left As Integer, t0 As Date, pps As Double) As Rectangle
            Dim x As Integer = left + CInt((b.Start - t0).TotalSeconds * pps)
            Return New Rectangle(x, CInt(DateHeaderHeight) + Names.IndexOf(b.Name) * RowH + 4, Math.Max(1, left + CInt((b.End - t0).TotalSeconds * pps) - x), RowH - 8)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim left As Integer, t0 As Date, pps As Double
            If Not GetScale(g, left, t0, pps) Then Exit Sub
            ' Ticks at the first step that leaves at least 90 pixels between labels.
            Dim stepSec As Integer = {60, 300, 900, 1800, 3600, 7200, 10800, 21600, 43200, 86400, 172800, 604800}.FirstOrDefault(Function(s) s * pps >= 90)
            If stepSec = 0 Then stepSec = 2592000
            Dim fmt As String = If(stepSec < 86400, "dd.MM HH:mm", "dd.MM.yyyy")
            Dim h As Integer = CInt(DateHeaderHeight)
            Dim bottom As Integer = h + Names.Count * RowH
            Dim t As Date = t0.Date.AddSeconds(Math.Ceiling((t0 - t0.Date).TotalSeconds / stepSec) * stepSec)
            While (t - t0).TotalSeconds * pps <= ClientSize.Width - left
                Dim x As Integer = left + CInt((t - t0).TotalSeconds * pps)
                g.DrawLine(Pens.LightGray, x, h - 4, x, bottom)
                g.DrawString(t.ToString(fmt), Font, Brushes.Black, x + 2, 2)
                t = t.AddSeconds(stepSec)
            End While
            g.DrawLine(Pens.Gray, 0, h - 1, ClientSize.Width, h - 1)
            For i As Integer = 0 To Names.Count - 1
                g.DrawString(Names(i), Font, Brushes.Black, 4, h + i * RowH + (RowH - Font.Height) / 2)
                g.DrawLine(Pens.LightGray, 0, h + (i + 1) * RowH, ClientSize.Width, h + (i + 1) * RowH)
            Next
            For Each b As Bar In Bars
                Using br As New SolidBrush(b.Color)
                    g.FillRectangle(br, BarRect(b, left, t0, pps))
                End Using
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim left As Integer, t0 As Date, pps As Double, hit As Bar = Nothing
            Using g As Graphics = CreateGraphics()
                If GetScale(g, left, t0, pps) Then hit = Bars.LastOrDefault(Function(b) BarRect(b, left, t0, pps).Contains(e.Location))
            End Using
            If hit Is TipBar Then Exit Sub
            TipBar = hit
            If hit Is Nothing Then Tip.Hide(Me) Else Tip.Show(hit.ToolTip, Me, e.X + 12, e.Y + 12)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub
    End Class

End Namespace
