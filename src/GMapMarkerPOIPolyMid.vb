Imports GMap.NET
Imports GMap.NET.WindowsForms
''' <summary>
''' Invisible marker at the middle of a polygonal POI that only carries the polygon's name tooltip.
''' </summary>
Public Class GMapMarkerPOIPolyMid
    Inherits GMapMarker

    Public Sub New(ByVal p As PointLatLng)
        MyBase.New(p)
    End Sub
End Class
