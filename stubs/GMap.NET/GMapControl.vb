' This project's replacement for GMap.NET (GMap.NET.WindowsForms.GMapControl): a Web Mercator view on a plain
' background (no tiles: they need the network) with overlays drawn on it, panning, wheel zoom and mouse hit-testing.
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl
        Private _position As New PointLatLng(0, 0)
        Private _zoom As Double = 2
        Private _provider As GMapProvider = GMapProviders.GoogleMap
        Private dragStart As Point, dragCenter As PointLatLng, dragReady As Boolean, _dragging As Boolean
        Public ReadOnly Overlays As ObjectModel.ObservableCollectionThreadSafe(Of GMapOverlay)
        ''' <summary>While True, changes of Position, Zoom and MapProvider do not repaint; Refresh clears it. Markers, routes
        ''' and polygons repaint as they change, so moving vehicles show without a Refresh.</summary>
        Public HoldInvalidation As Boolean
        Public MinZoom As Integer = 2
        Public MaxZoom As Integer = 17
        ''' <summary>
        ''' Bearing is stored but never used when drawing or converting coordinates, so the view
        ''' never rotates. The library turns the map by Bearing degrees.
        ''' </summary>
        Public Bearing As Single
        Public DragButton As MouseButtons = MouseButtons.Left
        ''' <summary>
        ''' MarkersEnabled is never read here: Draw and HitTest show and hit-test markers whatever
        ''' its value. In the library, setting it to False hides the markers.
        ''' </summary>
        Public MarkersEnabled As Boolean = True
        ''' <summary>
        ''' Neither flag is read anywhere in this stub. In the library, the control takes the focus
        ''' when the mouse enters it unless DisableFocusOnMouseEnter is True.
        ''' </summary>
        Public IgnoreMarkerOnMouseWheel, DisableFocusOnMouseEnter As Boolean

        Public Event OnPositionChanged(ByVal point As PointLatLng)
        Public Event OnMapZoomChanged()
        Public Event OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs)
        Public Event OnMarkerDoubleClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs)
        Public Event OnMarkerEnter(ByVal item As GMapMarker)
        Public Event OnMarkerLeave(ByVal item As GMapMarker)
        Public Event OnPolygonEnter(ByVal item As GMapPolygon)
        Public Event OnPolygonLeave(ByVal item As GMapPolygon)

        Public Sub New()
            Overlays = New ObjectModel.ObservableCollectionThreadSafe(Of GMapOverlay)(Me)
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.FromArgb(236, 234, 228)
        End Sub

#Region "View"
        ''' <summary>The map centre; a real change repaints and raises OnPositionChanged at once.</summary>
        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(ByVal value As PointLatLng)
                If value = _position Then Return
                _position = value
                Inval()
                RaiseEvent OnPositionChanged(value)
            End Set
        End Property
        ''' <summary>Kept within MinZoom..MaxZoom; a real change repaints and raises OnMapZoomChanged at once.</summary>
        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(ByVal value As Double)
                value = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                If value = _zoom Then Return
                _zoom = value
                Inval()
                RaiseEvent OnMapZoomChanged()
            End Set
        End Property
        Public Property MapProvider As GMapProvider
            Get
                Return _provider
            End Get
            Set(ByVal value As GMapProvider)
                _provider = value
                Inval()
            End Set
        End Property
        Public ReadOnly Property GeocodingProvider As GeocodingProvider
            Get
                Return _provider
            End Get
        End Property
        Public ReadOnly Property Manager As GMaps
            Get
                Return GMaps.Instance
            End Get
        End Property
        Public ReadOnly Property IsDragging As Boolean
            Get
                Return _dragging
            End Get
        End Property

        Public Overrides Sub Refresh()
            HoldInvalidation = False
            MyBase.Refresh()
        End Sub
        Private Sub Inval()
            If Not HoldInvalidation Then Invalidate()
        End Sub

        ' Web Mercator: a world of 256 * 2^Zoom pixels; MercY runs 0 (north) to 1 (south), latitudes clipped to its limit.
        Private Shared Function MercY(ByVal lat As Double) As Double
            Dim s As Double = Math.Sin(Math.Max(-85.05112878, Math.Min(85.05112878, lat)) * Math.PI / 180)
            Return 0.5 - Math.Log((1 + s) / (1 - s)) / (4 * Math.PI)
        End Function
        Private Function Shift(ByVal c As PointLatLng, ByVal dx As Double, ByVal dy As Double) As PointLatLng
            Dim w As Double = 256 * 2 ^ _zoom
            Return New PointLatLng(90 - 360 * Math.Atan(Math.Exp((MercY(c.Lat) + dy / w - 0.5) * 2 * Math.PI)) / Math.PI, c.Lng + dx / w * 360)
        End Function
        Public Function FromLocalToLatLng(ByVal x As Integer, ByVal y As Integer) As PointLatLng
            Return Shift(_position, x - Width / 2, y - Height / 2)
        End Function
        Public Function FromLatLngToLocal(ByVal p As PointLatLng) As Point
            Dim w As Double = 256 * 2 ^ _zoom
            Return New Point(CInt((p.Lng - _position.Lng) / 360 * w + Width / 2), CInt((MercY(p.Lat) - MercY(_position.Lat)) * w + Height / 2))
        End Function

        Friend Sub UpdateAnchor(ByVal m As GMapMarker)
            m.Anchor = FromLatLngToLocal(m.Position)
        End Sub
        Public Sub UpdateMarkerLocalPosition(ByVal marker As GMapMarker)
            UpdateAnchor(marker)
            Invalidate()
        End Sub
        Public Sub UpdateRouteLocalPosition(ByVal route As GMapRoute)
            Invalidate()
        End Sub
        Public Sub UpdatePolygonLocalPosition(ByVal polygon As GMapPolygon)
            Invalidate()
        End Sub

        ''' <summary>Centres on the points and takes the largest zoom that shows them all.</summary>
        Private Function ZoomAndCenter(ByVal pts As IEnumerable(Of PointLatLng)) As Boolean
            If Not pts.Any Then Return False
            Dim n As Double = pts.Max(Function(p) p.Lat), s As Double = pts.Min(Function(p) p.Lat)
            Dim e As Double = pts.Max(Function(p) p.Lng), w As Double = pts.Min(Function(p) p.Lng)
            Dim z As Integer = MaxZoom
            While z > MinZoom AndAlso ((e - w) / 360 * 256 * 2 ^ z > Width OrElse (MercY(s) - MercY(n)) * 256 * 2 ^ z > Height)
                z -= 1
            End While
            Zoom = z
            Position = New PointLatLng((n + s) / 2, (e + w) / 2)
            Return True
        End Function
        Public Function ZoomAndCenterRoute(ByVal route As MapRoute) As Boolean
            Return ZoomAndCenter(route.Points)
        End Function
        Public Function ZoomAndCenterMarkers(ByVal overlayId As String) As Boolean
            Return ZoomAndCenter(From o In Overlays Where o.Id = overlayId From m In o.Markers Where m.IsVisible Select m.Position)
        End Function

        ''' <summary>Address search needs the network: answers at once without a place.</summary>
        Public Function GetPositionByKeywords(ByVal keys As String, ByRef point As PointLatLng) As GeoCoderStatusCode
            Return GeoCoderStatusCode.UNKNOWN_ERROR
        End Function
        Public Function SetPositionByKeywords(ByVal keys As String) As GeoCoderStatusCode
            ' SetPositionByKeywords likewise returns UNKNOWN_ERROR and leaves Position unchanged.
            ' The library geocodes keys and, when the result is OK, moves the map there.
            Return GeoCoderStatusCode.UNKNOWN_ERROR
        End Function

        Public Function ToImage() As Image
            Dim b As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(BackColor)
                Draw(g)
            End Using
            Return b
        End Function

        ''' <summary>Drawn through a bitmap: marker shapes that transform the Graphics are clipped wrongly under Mono on screen.</summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using b As Image = ToImage()
                e.Graphics.DrawImageUnscaled(b, 0, 0)
            End Using
        End Sub
        Private Sub Draw(ByVal g As Graphics)
            For Each o As GMapOverlay In Overlays
                If o.IsVisibile Then o.Render(g)
            Next
        End Sub
#End Region

#Region "Mouse"
        ''' <summary>Updates IsMouseOver of markers and polygons under the pointer, raises the enter/leave events and repaints.</summary>
        Private Sub HitTest(ByVal pt As Point)
            Dim ll As PointLatLng = FromLocalToLatLng(pt.X, pt.Y)
            For Each o As GMapOverlay In Overlays.ToArray
                For Each m As GMapMarker In o.Markers.ToArray
                    If (o.IsVisibile AndAlso Hit(m, pt)) <> m.Over Then
                        m.Over = Not m.Over
                        Invalidate()
                        If m.Over Then RaiseEvent OnMarkerEnter(m) Else RaiseEvent OnMarkerLeave(m)
                    End If
                Next
                For Each p As GMapPolygon In o.Polygons.ToArray
                    If (o.IsVisibile AndAlso p.IsVisible AndAlso p.IsHitTestVisible AndAlso p.IsInside(ll)) <> p.Over Then
                        p.Over = Not p.Over
                        Invalidate()
                        If p.Over Then RaiseEvent OnPolygonEnter(p) Else RaiseEvent OnPolygonLeave(p)
                    End If
                Next
            Next
        End Sub
        Private Function Hit(ByVal m As GMapMarker, ByVal pt As Point) As Boolean
            UpdateAnchor(m)
            Return m.IsVisible AndAlso m.IsHitTestVisible AndAlso New Rectangle(m.LocalPosition, m.Size).Contains(pt)
        End Function
        ''' <summary>The marker hit at pt in each visible overlay, last overlay first.</summary>
        Private Function MarkersAt(ByVal pt As Point) As List(Of GMapMarker)
            Dim hits As New List(Of GMapMarker)
            For Each o As GMapOverlay In Overlays.Reverse
                If o.IsVisibile Then
                    Dim m As GMapMarker = o.Markers.LastOrDefault(Function(x) Hit(x, pt))
                    If m IsNot Nothing Then hits.Add(m)
                End If
            Next
            Return hits
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            HitTest(e.Location)
            _dragging = False
            ' A press on a marker does not start panning, so markers can be dragged.
            dragReady = e.Button = DragButton AndAlso MarkersAt(e.Location).Count = 0
            dragStart = e.Location : dragCenter = _position
            MyBase.OnMouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If dragReady AndAlso (e.Button And DragButton) <> 0 AndAlso (_dragging OrElse Math.Abs(e.X - dragStart.X) + Math.Abs(e.Y - dragStart.Y) > 3) Then
                _dragging = True
                Position = Shift(dragCenter, dragStart.X - e.X, dragStart.Y - e.Y)
            ElseIf Not _dragging Then
                HitTest(e.Location)
            End If
            MyBase.OnMouseMove(e)
        End Sub
        ''' <summary>IsDragging stays True until the next press, so the click that ends a pan can be told apart.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            dragReady = False
            MyBase.OnMouseUp(e)
        End Sub
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If Not _dragging Then
                For Each m As GMapMarker In MarkersAt(e.Location)
                    RaiseEvent OnMarkerClick(m, e)
                Next
            End If
        End Sub
        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            For Each m As GMapMarker In MarkersAt(e.Location)
                RaiseEvent OnMarkerDoubleClick(m, e)
            Next
        End Sub
        ''' <summary>Each wheel step centres on the pointer and zooms in or out one level.</summary>
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Position = FromLocalToLatLng(e.X, e.Y)
            Zoom = Math.Round(_zoom) + Math.Sign(e.Delta)
        End Sub
#End Region

    End Class

End Namespace
