Imports GMap.NET
Imports GMap.NET.WindowsForms
''' <summary>
''' Postcode label drawn centred on its position. The map shows it only at zooms from MinZoom to
''' MaxZoom.
''' </summary>
Public Class GMapMarkerPC
    Inherits GMapMarker
    Public ReadOnly Text As String
    Public ReadOnly TextSize As SByte
    Public ReadOnly MinZoom As Byte
    Public ReadOnly MaxZoom As Byte

    Public Sub New(ByVal p As PointLatLng, ByVal text As String, ByVal textSize As SByte, ByVal minZoom As Byte, ByVal maxZoom As Byte)
        MyBase.New(p)
        Me.Text = text
        Me.TextSize = textSize
        Me.MinZoom = minZoom
        Me.MaxZoom = maxZoom
    End Sub

    ''' <summary>
    ''' The font size is the label's own size plus frmMain.GeneralPCTextSize, which may be negative;
    ''' colour and alpha are frmMain's PCTextColor and PCTextAlfa, read on every render.
    ''' </summary>
    Public Overrides Sub OnRender(ByVal g As Graphics)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using TextFont As New Font("Arial", TextSize + frmMain.GeneralPCTextSize, FontStyle.Bold), TextBrush As New SolidBrush(Color.FromArgb(frmMain.PCTextAlfa, frmMain.PCTextColor))
            Dim rectSize As SizeF = g.MeasureString(Text, TextFont)
            g.DrawString(Text, TextFont, TextBrush, LocalPosition.X - rectSize.Width / 2, LocalPosition.Y - rectSize.Height / 2)
        End Using
    End Sub
End Class
