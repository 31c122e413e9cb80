Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
''' <summary>
''' Circular point of interest: a circle of Radius metres around its position, drawn with its pen and,
''' when Fill is set, filled with its brush.
''' </summary>
Public Class GMapMarkerCircle
    Inherits GMapMarker
    Private _Pen As Pen
    Private _Brush As Brush
    Public Id As UInt32
    Public Name As String
    Public Category As String
    Public Lock As Boolean
    Public Fill As Boolean
    ''' <summary>
    ''' Radius in metres.
    ''' </summary>
    Public Radius As UInt32

    Public Sub New(ByVal p As PointLatLng, ByVal pen As Pen, ByVal brush As Brush, ByVal id As UInt32, ByVal name As String, ByVal category As String, ByVal lock As Boolean)
        MyBase.New(p)
        _Pen = pen
        _Brush = brush
        Me.Id = id
        Me.Name = name
        Me.Category = category
        Me.Lock = lock
    End Sub

    ''' <summary>
    ''' Area in m²: a 100 m radius gives 31416 m².
    ''' </summary>
    Public ReadOnly Property Area As Double
        Get
            Return Math.PI * Radius * Radius
        End Get
    End Property

    Public Overrides Sub OnRender(ByVal g As Graphics)
        ' The radius in pixels is the distance to the point Radius metres north of the centre, on the
        ' projection's sphere of 6378.137 km. The marker's area is the circle's square, so the mouse
        ' over the circle shows its tooltip.
        Dim North As New PointLatLng(Position.Lat + Radius / 6378137.0 * 180 / Math.PI, Position.Lng)
        Dim R As Integer = ToolTipPosition.Y - Overlay.Control.FromLatLngToLocal(North).Y
        Size = New Size(2 * R, 2 * R)
        Offset = New Point(-R, -R)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        If Fill Then g.FillEllipse(_Brush, New Rectangle(LocalPosition, Size))
        g.DrawEllipse(_Pen, New Rectangle(LocalPosition, Size))
    End Sub

    ''' <summary>
    ''' True when the point is at most Radius metres from the centre.
    ''' </summary>
    Public Function IsInside(ByVal Point As PointLatLng) As Boolean
        Return GMapProviders.OpenStreetMap.Projection.GetDistance(Position, Point) * 1000 <= Radius
    End Function
End Class
