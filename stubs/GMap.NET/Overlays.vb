' This project's replacement for GMap.NET (namespaces GMap.NET.WindowsForms and GMap.NET.ObjectModel): overlays and
' the markers, routes, polygons and tooltips drawn on them.
Imports System.Collections.ObjectModel
Imports GMap.NET.WindowsForms

Namespace GMap.NET.ObjectModel
    ''' <summary>The item lists of the control and of each overlay; adding an item ties it to its owner and repaints.</summary>
    Public Class ObservableCollectionThreadSafe(Of T)
        Inherits Collection(Of T)
        Private ReadOnly Owner As Object
        Friend Sub New(ByVal owner As Object)
            Me.Owner = owner
        End Sub
        Private Sub Attach(ByVal item As Object, ByVal o As Object)
            If TypeOf item Is GMapMarker Then DirectCast(item, GMapMarker).MyOverlay = o
            If TypeOf item Is GMapOverlay Then DirectCast(item, GMapOverlay).MyControl = o
            If TypeOf Owner Is GMapOverlay Then DirectCast(Owner, GMapOverlay).Invalidate() Else DirectCast(Owner, GMapControl).Invalidate()
        End Sub
        ''' <summary>
        ''' Unlike GMap.NET, whose ObservableCollectionThreadSafe derives from ObservableCollection
        ''' and raises CollectionChanged, this stub derives from Collection and raises no event.
        ''' Linking an item to its owner and repainting happen directly in these overrides.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            Attach(item, Owner)
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As T = Me(index)
            MyBase.RemoveItem(index)
            Attach(item, Nothing)
        End Sub
        Protected Overrides Sub ClearItems()
            Dim items As T() = Me.ToArray
            MyBase.ClearItems()
            For Each item As T In items
                Attach(item, Nothing)
            Next
        End Sub
    End Class
End Namespace

Namespace GMap.NET.WindowsForms

    Public Enum MarkerTooltipMode
        OnMouseOver
        Never
        Always
    End Enum

    Public Class GMapOverlay
        Public ReadOnly Id As String
        Public ReadOnly Markers As ObjectModel.ObservableCollectionThreadSafe(Of GMapMarker)
        Public ReadOnly Routes As ObjectModel.ObservableCollectionThreadSafe(Of GMapRoute)
        Public ReadOnly Polygons As ObjectModel.ObservableCollectionThreadSafe(Of GMapPolygon)
        Friend MyControl As GMapControl
        Private _visible As Boolean = True
        Public Sub New(ByVal id As String)
            Me.Id = id
            Markers = New ObjectModel.ObservableCollectionThreadSafe(Of GMapMarker)(Me)
            Routes = New ObjectModel.ObservableCollectionThreadSafe(Of GMapRoute)(Me)
            Polygons = New ObjectModel.ObservableCollectionThreadSafe(Of GMapPolygon)(Me)
        End Sub
        Public ReadOnly Property Control As GMapControl
            Get
                Return MyControl
            End Get
        End Property
        ''' <summary>Hides or shows the whole overlay, drawing and mouse hits alike.</summary>
        Public Property IsVisibile As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Invalidate()
            End Set
        End Property
        Friend Sub Invalidate()
            If MyControl IsNot Nothing Then MyControl.Invalidate()
        End Sub
        ''' <summary>Draws polygons, routes, markers, then the tooltips, in that order.</summary>
        Friend Sub Render(ByVal g As Graphics)
            Dim px = Function(r As MapRoute) r.Points.Select(Function(x) MyControl.FromLatLngToLocal(x)).ToArray
            For Each p As GMapPolygon In Polygons
                If p.IsVisible AndAlso p.Points.Count > 1 Then
                    Dim pts As Point() = px(p)
                    If p.Fill IsNot Nothing Then g.FillPolygon(p.Fill, pts)
                    If p.Stroke IsNot Nothing Then g.DrawPolygon(p.Stroke, pts)
                End If
            Next
            For Each r As GMapRoute In Routes
                If r.IsVisible AndAlso r.Points.Count > 1 AndAlso r.Stroke IsNot Nothing Then
                    g.DrawLines(r.Stroke, px(r))
                End If
            Next
            For Each m As GMapMarker In Markers
                If m.IsVisible Then
                    MyControl.UpdateAnchor(m)
                    m.OnRender(g)
                End If
            Next
            For Each m As GMapMarker In Markers
                If m.IsVisible AndAlso m.ToolTip IsNot Nothing AndAlso Not String.IsNullOrEmpty(m.ToolTipText) AndAlso
                   (m.ToolTipMode = MarkerTooltipMode.Always OrElse (m.ToolTipMode = MarkerTooltipMode.OnMouseOver AndAlso m.IsMouseOver)) Then
                    m.ToolTip.Draw(g, m)
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Unlike GMap.NET, where GMapMarker is abstract, this stub class can be created directly. Its
    ''' OnRender draws nothing, so a marker made this way draws nothing on the map; only its
    ''' tooltip, if any, is drawn.
    ''' </summary>
    Public Class GMapMarker
        Implements IDisposable
        Private _position As PointLatLng
        Private _text As String
        Friend MyOverlay As GMapOverlay
        Friend Anchor As Point
        Friend Over As Boolean
        Public Size As Size
        Public Offset As Point
        Public Tag As Object
        Public IsVisible As Boolean = True
        Public IsHitTestVisible As Boolean = True
        Public ToolTip As GMapToolTip
        Public ToolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver
        Public Sub New(ByVal pos As PointLatLng)
            _position = pos
        End Sub
        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(ByVal value As PointLatLng)
                _position = value
                If MyOverlay IsNot Nothing Then MyOverlay.Invalidate()
            End Set
        End Property
        ''' <summary>Setting the text also creates the ToolTip, so the next line can set its font and padding.</summary>
        Public Property ToolTipText As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If ToolTip Is Nothing Then ToolTip = New GMapToolTip
            End Set
        End Property
        Public ReadOnly Property Overlay As GMapOverlay
            Get
                Return MyOverlay
            End Get
        End Property
        ''' <summary>Top-left pixel of the marker's area (LocalPosition, Size) in the control: its anchor plus Offset.</summary>
        Public ReadOnly Property LocalPosition As Point
            Get
                Return Anchor + New Size(Offset)
            End Get
        End Property
        ''' <summary>The pixel of Position itself.</summary>
        Public ReadOnly Property ToolTipPosition As Point
            Get
                Return Anchor
            End Get
        End Property
        Public ReadOnly Property IsMouseOver As Boolean
            Get
                Return Over
            End Get
        End Property
        Public Overridable Sub OnRender(ByVal g As Graphics)
        End Sub
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class GMapToolTip
        Public Font As Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Public TextPadding As New Size(10, 10)
        Public Offset As New Point(14, -30)
        ''' <summary>A framed box at the marker's pixel shifted by Offset, with a line back to the marker.</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal m As GMapMarker)
            Dim s As SizeF = g.MeasureString(m.ToolTipText, Font)
            Dim r As New Rectangle(m.ToolTipPosition.X + Offset.X, m.ToolTipPosition.Y + Offset.Y, CInt(s.Width) + TextPadding.Width * 2, CInt(s.Height) + TextPadding.Height * 2)
            g.DrawLine(Pens.Navy, m.ToolTipPosition, r.Location)
            Using b As New SolidBrush(Color.FromArgb(225, Color.White))
                g.FillRectangle(b, r)
            End Using
            g.DrawRectangle(Pens.Navy, r)
            g.DrawString(m.ToolTipText, Font, Brushes.Navy, r.X + TextPadding.Width, r.Y + TextPadding.Height)
        End Sub
    End Class

    Public Class GMapRoute
        Inherits MapRoute
        Public Stroke As Pen = New Pen(Color.FromArgb(150, Color.MidnightBlue), 4)
        Public IsVisible As Boolean = True
        Public IsHitTestVisible As Boolean
        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub
        Public Sub New(ByVal points As IEnumerable(Of PointLatLng), ByVal name As String)
            MyBase.New(points, name)
        End Sub
    End Class

    Public Class GMapPolygon
        Inherits MapRoute
        Public Stroke As Pen = New Pen(Color.FromArgb(150, Color.MidnightBlue), 3)
        Public Fill As Brush = New SolidBrush(Color.FromArgb(60, Color.AliceBlue))
        Public IsVisible As Boolean = True
        Public IsHitTestVisible As Boolean
        Friend Over As Boolean
        Public Sub New(ByVal points As IEnumerable(Of PointLatLng), ByVal name As String)
            MyBase.New(points, name)
        End Sub
        ''' <summary>Even-odd test of the point against the outline, on latitude/longitude.</summary>
        Public Function IsInside(ByVal p As PointLatLng) As Boolean
            Dim inside As Boolean = False
            Dim j As Integer = Points.Count - 1
            For i As Integer = 0 To Points.Count - 1
                Dim a As PointLatLng = Points(i), b As PointLatLng = Points(j)
                If (a.Lat > p.Lat) <> (b.Lat > p.Lat) AndAlso p.Lng < (b.Lng - a.Lng) * (p.Lat - a.Lat) / (b.Lat - a.Lat) + a.Lng Then inside = Not inside
                j = i
            Next
            Return inside
        End Function
    End Class

End Namespace
