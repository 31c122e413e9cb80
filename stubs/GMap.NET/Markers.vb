' This project's replacement for GMap.NET (namespace GMap.NET.WindowsForms.Markers): the pin marker, drawn as a
' coloured pin whose look follows its type name; the type numbers are the ones saved in PinPos.ini.
Imports GMap.NET.WindowsForms

Namespace GMap.NET.WindowsForms.Markers

    Public Enum GMarkerGoogleType
        none
        arrow
        blue
        blue_small
        blue_dot
        blue_pushpin
        brown_small
        gray_small
        green
        green_small
        green_dot
        green_pushpin
        green_big_go
        yellow
        yellow_small
        yellow_dot
        yellow_big_pause
        yellow_pushpin
        lightblue
        lightblue_dot
        lightblue_pushpin
        orange
        orange_small
        orange_dot
        pink
        pink_dot
        pink_pushpin
        purple
        purple_small
        purple_dot
        purple_pushpin
        red
        red_small
        red_dot
        red_pushpin
        red_big_stop
        black_small
        white_small
    End Enum

    Public Class GMarkerGoogle
        Inherits GMapMarker
        Public ReadOnly Type As GMarkerGoogleType
        Public Sub New(ByVal p As PointLatLng, ByVal type As GMarkerGoogleType)
            MyBase.New(p)
            Me.Type = type
            Dim n As String = type.ToString
            Size = If(n.EndsWith("_dot"), New Size(10, 10), If(n.EndsWith("_small"), New Size(12, 20), If(n.Contains("_big_"), New Size(28, 44), New Size(20, 32))))
            Offset = New Point(-Size.Width \ 2, If(n.EndsWith("_dot"), -Size.Height \ 2, -Size.Height))
        End Sub
        ''' <summary>A round head over a point at Position (a plain dot for the *_dot types), in the colour of the name.</summary>
        Public Overrides Sub OnRender(ByVal g As Graphics)
            Dim c As Color = Color.FromName(Type.ToString.Split("_"c)(0))
            If Not c.IsKnownColor Then c = Color.Red
            Dim r As New Rectangle(LocalPosition, Size), w As Integer = Size.Width
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using b As New SolidBrush(c)
                If Size.Height > w Then g.FillPolygon(b, {New Point(r.X, r.Y + w \ 2), New Point(r.Right, r.Y + w \ 2), New Point(r.X + w \ 2, r.Bottom)})
                g.FillEllipse(b, r.X, r.Y, w, w)
            End Using
            g.DrawEllipse(Pens.Black, r.X, r.Y, w, w)
            g.FillEllipse(Brushes.White, r.X + w \ 3, r.Y + w \ 3, w \ 3, w \ 3)
        End Sub
    End Class

    Public Class GMarkerCross
        Inherits GMapMarker
        Public Sub New(ByVal p As PointLatLng)
            MyBase.New(p)
        End Sub
    End Class

End Namespace
