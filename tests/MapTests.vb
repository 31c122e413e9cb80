Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms

Public Class MapTests
    ''' <summary>The map as frmMain uses it, with the mouse calls a user makes.</summary>
    Private Class TestMap
        Inherits GMapControl
        Public Sub New()
            Size = New Size(800, 600)
            MaxZoom = 18
            Zoom = 15
            Position = New PointLatLng(45.75, 21.23)
            DragButton = MouseButtons.Left
        End Sub
        Public Sub Mouse(ByVal b As MouseButtons, ParamArray pts As Point())
            OnMouseMove(New MouseEventArgs(MouseButtons.None, 0, pts(0).X, pts(0).Y, 0))
            OnMouseDown(New MouseEventArgs(b, 1, pts(0).X, pts(0).Y, 0))
            For Each p As Point In pts
                OnMouseMove(New MouseEventArgs(b, 0, p.X, p.Y, 0))
            Next
            OnMouseUp(New MouseEventArgs(b, 1, pts.Last.X, pts.Last.Y, 0))
            OnMouseClick(New MouseEventArgs(b, 1, pts.Last.X, pts.Last.Y, 0))
        End Sub
    End Class

    <Fact>
    Public Sub Map_pixels_and_coordinates_are_inverse_and_events_fire_only_on_change()
        Using m As New TestMap
            Dim zooms As Integer = 0, moves As Integer = 0
            AddHandler m.OnMapZoomChanged, Sub() zooms += 1
            AddHandler m.OnPositionChanged, Sub(p) moves += 1
            m.Zoom = 15 : m.Position = New PointLatLng(45.75, 21.23)
            Assert.Equal(0, zooms + moves)
            m.Zoom = 30
            Assert.Equal(18.0, m.Zoom)
            Assert.Equal(1, zooms)
            Dim tl As PointLatLng = m.FromLocalToLatLng(0, 0), br As PointLatLng = m.FromLocalToLatLng(m.Width, m.Height)
            Assert.True(tl.Lat > m.Position.Lat AndAlso br.Lat < m.Position.Lat AndAlso tl.Lng < br.Lng)
            Assert.Equal(New Point(123, 456), m.FromLatLngToLocal(m.FromLocalToLatLng(123, 456)))
        End Using
    End Sub

    <Fact>
    Public Sub Mouse_pans_the_map_but_not_from_a_polygon_vertex_and_clicks_reach_markers()
        Using m As New TestMap
            Dim o As New GMapOverlay("POIPoly")
            m.Overlays.Add(o)
            Dim vertex As New GMapMarkerPOIPoly(m.FromLocalToLatLng(400, 300), 1, 1)
            o.Markers.Add(vertex)
            Assert.Same(o, vertex.Overlay)
            Dim clicked As GMapMarker = Nothing
            AddHandler m.OnMarkerClick, Sub(item, e) clicked = item
            Dim start As PointLatLng = m.Position
            m.Mouse(MouseButtons.Left, New Point(402, 301))
            Assert.Same(vertex, clicked)
            Assert.True(vertex.IsMouseOver)
            m.Mouse(MouseButtons.Left, New Point(402, 301), New Point(450, 350))
            Assert.Equal(start, m.Position)
            m.Mouse(MouseButtons.Left, New Point(100, 100), New Point(150, 120))
            Assert.True(m.IsDragging)
            Assert.NotEqual(start, m.Position)
        End Using
    End Sub

    <Fact>
    Public Sub POI_circle_radius_from_the_mouse_gives_IsInside_and_Area()
        Using m As New TestMap
            Dim centre As PointLatLng = m.FromLocalToLatLng(400, 300)
            Dim c As New GMapMarkerCircle(centre, Pens.Red, Brushes.Red, 1, "POI", Nothing, False)
            c.Radius = CUInt(m.MapProvider.Projection.GetDistance(centre, m.FromLocalToLatLng(450, 300)) * 1000)
            Assert.InRange(c.Radius, 160UI, 175UI)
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
        pts.Clear()
        Assert.Equal(4, CType(p, MapRoute).Points.Count)
        Assert.True(p.IsInside(New PointLatLng(0.005, 0.005)))
        Assert.False(p.IsInside(New PointLatLng(0.015, 0.005)))
        Assert.InRange(p.Area, 1230000.0, 1250000.0)
    End Sub

    <Fact>
    Public Sub Km_post_is_hit_within_a_ten_thousandth_of_a_degree()
        Dim k As New GMapMarkerKm(5, New PointLatLng(45.5, 25.5), "DN1", 12, "BV", "DN")
        Assert.True(k.IsInside(New PointLatLng(45.50009, 25.50009)))
        Assert.False(k.IsInside(New PointLatLng(45.5, 25.5002)))
    End Sub

    <Fact>
    Public Sub Route_distance_is_the_sum_of_great_circle_km_on_any_thread()
        Dim r As New MapRoute("CalcDistRoute")
        r.Points.AddRange({New PointLatLng(45, 25), New PointLatLng(46, 25), New PointLatLng(46, 26)})
        Dim leg As Double = Threading.Tasks.Task.Run(Function() GMapProviders.HereMap.Projection.GetDistance(r.Points(0), r.Points(1))).Result
        Assert.Equal(111.319, leg, 3)
        Assert.Equal(leg + GMapProviders.HereMap.Projection.GetDistance(r.Points(1), r.Points(2)), r.Distance, 9)
    End Sub

    <Fact>
    Public Sub Terminal_marker_gets_its_id_tooltip_and_overlay()
        Dim o As New GMapOverlay("Terminals")
        Dim t As New MarkerTerminal(New PointLatLng(0, 0), 31, "12")
        t.ToolTipText = "B 12 ABC"
        t.ToolTip.TextPadding = New Size(5, 4)
        o.Markers.Add(t)
        Assert.Equal(12UI, t.IdTerminal)
        Assert.Equal(Color.Red.ToArgb, t.FillBrushColor.ToArgb)
        Assert.True(Object.Equals(t.Overlay, o))
        o.Markers.Remove(t)
        Assert.Null(t.Overlay)
    End Sub
End Class
