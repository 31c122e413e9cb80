Imports GMap.NET
Imports GMap.NET.WindowsForms
''' <summary>
''' Handle on a vertex of a polygonal POI, shown while the polygon is edited: a 10 by 10 square
''' centred on the vertex, which the mouse can grab.
''' </summary>
Public Class GMapMarkerPOIPoly
    Inherits GMapMarker
    Public IdPolygon As UInt32
    ''' <summary>
    ''' Number of the vertex in its polygon.
    ''' </summary>
    Public Id As UInt32

    Public Sub New(ByVal p As PointLatLng, ByVal idPolygon As UInt32, ByVal id As UInt32)
        MyBase.New(p)
        Me.IdPolygon = idPolygon
        Me.Id = id
        Size = New Size(10, 10)
        Offset = New Point(-5, -5)
    End Sub

    Public Overrides Sub OnRender(ByVal g As Graphics)
        g.FillRectangle(If(IsMouseOver, Brushes.Yellow, Brushes.White), New Rectangle(LocalPosition, Size))
        g.DrawRectangle(Pens.Black, New Rectangle(LocalPosition, Size))
    End Sub
End Class
