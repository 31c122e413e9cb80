Imports GMap.NET
Imports GMap.NET.WindowsForms
''' <summary>
''' Polygonal point of interest. The name and the points are the polygon's; the constructor copies the
''' points, so the caller may clear its list afterwards.
''' </summary>
Public Class GMapPolygonPOI
    Inherits GMapPolygon
    Public Id As UInt32
    Public Category As String
    Public Lock As Boolean

    Public Sub New(ByVal points As List(Of PointLatLng), ByVal id As UInt32, ByVal name As String, ByVal category As String, ByVal lock As Boolean)
        MyBase.New(points, name)
        Me.Id = id
        Me.Category = category
        Me.Lock = lock
    End Sub

    ''' <summary>
    ''' Area in m² of the outline on a sphere of 6378137 m: half the sum over the edges of the
    ''' longitude step times (2 + sin lat1 + sin lat2), times the radius squared.
    ''' </summary>
    Public ReadOnly Property Area As Double
        Get
            Dim Sum As Double = 0
            Dim r As Double = Math.PI / 180
            For i As Integer = 0 To Points.Count - 1
                Dim p1 As PointLatLng = Points(i)
                Dim p2 As PointLatLng = Points((i + 1) Mod Points.Count)
                Sum += (p2.Lng - p1.Lng) * r * (2 + Math.Sin(p1.Lat * r) + Math.Sin(p2.Lat * r))
            Next
            Return Math.Abs(Sum) * 6378137.0 * 6378137.0 / 2
        End Get
    End Property
End Class
