Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms

Public Class MapTests
    ''' <summary>The map as frmMain uses it.</summary>
    Private Class TestMap
        Inherits GMapControl
        Public Sub New()
            Size = New Size(800, 600)
            MaxZoom = 18
            Zoom = 15
            Position = New PointLatLng(45.75, 21.23)
            DragButton = MouseButtons.Left
        End Sub
    End Class

    <Fact>
    Public Sub POI_circle_radius_from_the_mouse_gives_IsInside_and_Area()
        Using m As New TestMap
            Dim centre As PointLatLng = m.FromLocalToLatLng(400, 300)
            Dim c As New GMapMarkerCircle(centre, Pens.Red, Brushes.Red, 1, "POI", Nothing, False)
            ' GetDistance gives kilometres and times 1000 gives metres: 50 pixels to the right at
            ' zoom 15 near latitude 45.75 come to 160-175 m.
            c.Radius = CUInt(m.MapProvider.Projection.GetDistance(centre, m.FromLocalToLatLng(450, 300)) * 1000)
            Assert.InRange(c.Radius, 160UI, 175UI)
            ' 40 pixels below the centre is inside the 50-pixel radius; 60 pixels is outside.
            Assert.True(c.IsInside(m.FromLocalToLatLng(400, 340)))
            Assert.False(c.IsInside(m.FromLocalToLatLng(400, 360)))
            Assert.Equal(Math.PI * c.Radius * c.Radius, c.Area, 6)
        End Using
    End Sub

    <Fact>
    Public Sub POI_polygon_keeps_its_points_and_gives_IsInside_and_Area()
        ' A square of 0.01 degrees at the equator: about 1113 m a side.
        Dim pts As New List(Of PointLatLng) From {New PointLatLng(0, 0), New PointLatLng(0, 0.01), New PointLatLng(0.01, 0.01), New PointLatLng(0.01, 0)}
        Dim p As New GMapPolygonPOI(pts, 3, "Zona", "Cat", True)
        ' Clearing the caller's list after construction leaves the polygon's four points, so it
        ' keeps its own list.
        pts.Clear()
        Assert.Equal(4, CType(p, MapRoute).Points.Count)
        Assert.True(p.IsInside(New PointLatLng(0.005, 0.005)))
        Assert.False(p.IsInside(New PointLatLng(0.015, 0.005)))
        ' About 1113 m squared is some 1.24 million m².
        Assert.InRange(p.Area, 1230000.0, 1250000.0)
    End Sub

    <Fact>
    Public Sub Km_post_is_hit_within_a_ten_thousandth_of_a_degree()
        Dim k As New GMapMarkerKm(5, New PointLatLng(45.5, 25.5), "DN1", 12, "BV", "DN")
        ' 0.00009 degrees off on both axes is still a hit; 0.0002 on one axis is not.
        Assert.True(k.IsInside(New PointLatLng(45.50009, 25.50009)))
        Assert.False(k.IsInside(New PointLatLng(45.5, 25.5002)))
    End Sub

End Class
