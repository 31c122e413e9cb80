' Defines GMap.NET markers and a colour palette for drawing on a map. GMapMarkerKm draws a
' kilometre label centred on its point, coloured by road type, and can test whether a coordinate
' falls on it. GMarkerShape draws one of several fixed polygons, scaled and rotated to a bearing
' and anchored through Offset. Both markers rebuild their font or brush on every render, so
' changes to the shared size or the fill colour show on the next repaint. RouteColor maps a small
' index to one colour from a fixed list.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing
Imports FunctionEvaluation
Public Class GMapMarkerKm
    Inherits GMapMarker
    Private _TextBrush As Brush
    Private _TextFont As Font
    Public ReadOnly Text As String
    Public ReadOnly Drum As String
    Public ReadOnly TipDrum As String
    Public ReadOnly Km As UInt16
    Public ReadOnly Id As UInt32
    Public ReadOnly Localitate As String
    Public ReadOnly Judet As String

    Public Sub New(ByVal id As UInt32, ByVal p As PointLatLng, ByVal drum As String, ByVal km As UInt16, ByVal judet As String, ByVal tipdrum As String, Optional ByVal localitate As String = Nothing)
        MyBase.New(p)
        Me.Drum = drum
        Me.Km = km
        Me.Id = id
        Me.TipDrum = tipdrum
        Me.Judet = judet
        Me.Localitate = localitate
        ' This builds a two-line label with "Km" above the number.
        Text = "Km" & vbCrLf & km.ToString
        _TextFont = New Font("Arial", frmMain.PozKmTextSize, FontStyle.Bold)
        ' The text colour depends on the road type code, and the alpha comes from
        ' frmMain.PozKmTextAlfa. The brush is made only here, so later alpha changes do not reach
        ' existing markers. Unknown codes fall back to dark red, the same as "DN".
        Select Case tipdrum
            Case "A"
                _TextBrush = New SolidBrush(Color.FromArgb(frmMain.PozKmTextAlfa, Color.DarkGreen))
            Case "DN"
                _TextBrush = New SolidBrush(Color.FromArgb(frmMain.PozKmTextAlfa, Color.DarkRed))
            Case "DJ"
                _TextBrush = New SolidBrush(Color.FromArgb(frmMain.PozKmTextAlfa, Color.DarkBlue))
            Case "DC"
                _TextBrush = New SolidBrush(Color.FromArgb(frmMain.PozKmTextAlfa, Color.Yellow))
            Case Else
                _TextBrush = New SolidBrush(Color.FromArgb(frmMain.PozKmTextAlfa, Color.DarkRed))
        End Select

    End Sub
    Public Overrides Sub OnRender(ByVal g As System.Drawing.Graphics)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The previous font is disposed and a new one is built from frmMain.PozKmTextSize, so size
        ' changes apply at the next repaint.
        If _TextFont IsNot Nothing Then _TextFont.Dispose()
        _TextFont = New Font("Arial", frmMain.PozKmTextSize, FontStyle.Bold)
        If Not String.IsNullOrEmpty(Text) Then
            Dim rectSize As SizeF = g.MeasureString(Text, _TextFont)
            ' Halving the measured size centres the text on LocalPosition. For example, a 30x20
            ' block at (100, 50) is drawn from (85, 40).
            Dim textRect As Point = New Point(LocalPosition.X - rectSize.Width \ 2, LocalPosition.Y - rectSize.Height \ 2)
            g.DrawString(Text, _TextFont, _TextBrush, textRect.X, textRect.Y)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the point lies within 0.0001 degrees of the marker position in both
    ''' latitude and longitude.
    ''' </summary>
    Public Function IsInside(ByVal Point As PointLatLng) As Boolean
        Dim result As Boolean = False
        Try
            If Math.Abs(Point.Lat - Position.Lat) <= 0.0001 Then
                If Math.Abs(Point.Lng - Position.Lng) < 0.0001 Then result = True
            End If
        Catch ex As Exception

        End Try

        Return result
    End Function

End Class
Public Class GMarkerShape
    Inherits GMapMarker
    Public SType As ShapeType = ShapeType.Mark
    Public FillBrushColor As Color = Color.Red
    Public FillBrush As Brush = New SolidBrush(Color.FromArgb(255, FillBrushColor))
    Public DrawPen As Pen = New Pen(Color.Black, 1)
    Public Enum ShapeType
        Navigator = 1
        Mark
        TheArrow
        Diamond
        Square
    End Enum
    Public Bearing As Single = 0
    Public ShadowNav As Boolean
    Private m_shape As Point()
    Public Scale As Single = 1.0F
    ''' <summary>
    ''' These polygons use unscaled units that fit the 20 by 32 size set in OnRender.
    ''' TheNavigatorHalf is the left half of TheNavigator and serves as the ShadowNav overlay.
    ''' </summary>
    Private Shared ReadOnly TheNavigator As Point() = New Point() {New Point(0, -19), New Point(-10, 13), New Point(0, 6), New Point(10, 13)}
    Private Shared ReadOnly TheNavigatorHalf As Point() = New Point() {New Point(0, -19), New Point(-10, 13), New Point(0, 6)}
    Private Shared ReadOnly TheMark As Point() = New Point() {New Point(0, 0), New Point(-2, -9), New Point(-4, -12), New Point(-9, -17), New Point(-10, -20), New Point(-10, -23), New Point(-9, -26), New Point(-7, -29), New Point(-4, -31), New Point(-1, -32), New Point(1, -32), New Point(4, -31), New Point(7, -29), New Point(9, -26), New Point(10, -23), New Point(10, -20), New Point(9, -17), New Point(4, -12), New Point(2, -9)}
    Private Shared ReadOnly TheDiamond As Point() = New Point() {New Point(0, 0), New Point(-10, -20), New Point(0, -32), New Point(10, -20)}
    Private Shared ReadOnly TheSquare As Point() = New Point() {New Point(-10, -10), New Point(-10, 10), New Point(10, 10), New Point(10, -10)}
    Private Shared ReadOnly TheArrow As Point() = New Point() {New Point(0, 0), New Point(-4, -13), New Point(-7, -19), New Point(-10, -22), New Point(-10, -25), New Point(-3, -25), New Point(-3, -32), New Point(3, -32), New Point(3, -25), New Point(10, -25), New Point(10, -22), New Point(7, -19), New Point(3, -13)}
    Public Sub New(ByVal p As PointLatLng, ByVal ShapeType As ShapeType)
        MyBase.New(p)
        Scale = 1.0F
        SType = ShapeType
    End Sub
    Public Overrides Sub OnRender(ByVal g As Graphics)
        ' Size and Offset are recomputed on every render from Scale and SType. For example, Scale
        ' 1.5 gives a Size of 30x48, which makes the Offset (-15, -48) for a mark and (-15, -32)
        ' for the navigator.
        Size = New Size(CInt(20 * Scale), CInt(32 * Scale))
        Select Case SType
            Case ShapeType.Mark
                m_shape = TheMark
                Offset = New Point((-Size.Width) \ 2, -Size.Height)
            Case ShapeType.Navigator
                m_shape = TheNavigator
                Offset = New Point((-Size.Width) \ 2, (-Size.Height) * 2 \ 3)
            Case ShapeType.Square
                m_shape = TheSquare
                Offset = New Point((-Size.Width) \ 2, -Size.Height)
            Case ShapeType.Diamond
                m_shape = TheDiamond
                Offset = New Point((-Size.Width) \ 2, -Size.Height)
            ' Case Else covers TheArrow and any value not listed above.
            Case Else
                m_shape = TheArrow
                Offset = New Point((-Size.Width) \ 2, -Size.Height)
        End Select
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' This translation sits outside the container, so it must be undone by hand at the end.
        ' The scale and rotation applied inside the container are discarded by EndContainer.
        g.TranslateTransform(ToolTipPosition.X, ToolTipPosition.Y)
        ' The fill brush is rebuilt from FillBrushColor so that a colour change appears on the
        ' next render.
        If FillBrush IsNot Nothing Then FillBrush.Dispose()
        FillBrush = New SolidBrush(Color.FromArgb(255, FillBrushColor))
        Dim container = g.BeginContainer()
        If Scale <> 1.0F Then g.ScaleTransform(Me.Scale, Me.Scale)
        ' Subtracting the map control's bearing keeps the shape pointing along its own bearing
        ' while the map is rotated.
        g.RotateTransform(Bearing - Overlay.Control.Bearing)
        g.FillPolygon(FillBrush, m_shape)
        If ShadowNav Then
            Using shadowBrush As New SolidBrush(Color.FromArgb(255, Color.LimeGreen))
                g.FillPolygon(shadowBrush, TheNavigatorHalf)
            End Using
        End If
        If DrawPen IsNot Nothing Then g.DrawPolygon(DrawPen, m_shape)
        g.EndContainer(container)
        g.TranslateTransform(-ToolTipPosition.X, -ToolTipPosition.Y)
    End Sub
    Public Sub SetType(ByVal Type As ShapeType)
        SType = Type
    End Sub
    ''' <summary>
    ''' Releases the pen and brush before the base marker. The fields are set to Nothing, so
    ''' OnRender then skips drawing the outline and makes a fresh brush.
    ''' </summary>
    Public Overrides Sub Dispose()
        If DrawPen IsNot Nothing Then
            DrawPen.Dispose()
            DrawPen = Nothing
        End If
        If FillBrush IsNot Nothing Then
            FillBrush.Dispose()
            FillBrush = Nothing
        End If
        MyBase.Dispose()
    End Sub
End Class


Public Class RouteColor
    Enum MyColors
        Blue = KnownColor.Blue
        Green = KnownColor.Green
        Orange = KnownColor.Orange
        Red = KnownColor.Red
        Yellow = KnownColor.Yellow
        Brown = KnownColor.Brown
        Black = KnownColor.Black
        DarkBlue = KnownColor.DarkBlue
        DarkGreen = KnownColor.DarkGreen
        DarkRed = KnownColor.DarkRed
        LightGray = KnownColor.LightGray
        Salmon = KnownColor.Salmon
        Magenta = KnownColor.Magenta
        Lime = KnownColor.Lime
        Teal = KnownColor.Teal
        Tan = KnownColor.Tan
        Olive = KnownColor.Olive
        Cyan = KnownColor.Cyan
        Chocolate = KnownColor.Chocolate
        DarkGoldenrod = KnownColor.DarkGoldenrod
    End Enum
    ''' <summary>
    ''' Enum.GetValues returns the colours sorted by their KnownColor number, not in declaration
    ''' order, and the array is read as KnownColor values. Any index of 20 or more is out of range.
    ''' </summary>
    Public Shared Function GetRouteColor(index As Byte) As Color
        Return Color.FromKnownColor(CType(System.Enum.GetValues(GetType(MyColors)), KnownColor())(index))
    End Function
End Class
