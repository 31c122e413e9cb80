Imports GMap.NET
''' <summary>
''' A point of a history route, drawn by GMarkerShape, with the record it shows.
''' </summary>
Public Class GMapMarkerRoute
    Inherits GMarkerShape
    ''' <summary>
    ''' Index of the point in lstTPoints.
    ''' </summary>
    Public Id As UInteger
    ''' <summary>
    ''' Index of the route in clbTRoutes and RouteOverlay.Routes.
    ''' </summary>
    Public IdRoute As Byte
    Public Angle As UShort
    ''' <summary>
    ''' Speed in km/h.
    ''' </summary>
    Public Speed As UShort
    Public StandTime As TimeSpan
    Public Data As Date

    Public Sub New(ByVal p As PointLatLng, ByVal type As ShapeType, ByVal id As UInteger, ByVal idRoute As Byte)
        MyBase.New(p, type)
        Me.Id = id
        Me.IdRoute = idRoute
    End Sub
End Class
