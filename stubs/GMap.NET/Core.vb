' This project's replacement for GMap.NET (namespace GMap.NET): coordinates, routes, distances, and the
' geocoding/routing calls, which answer at once with no result because there is no map service.
Namespace GMap.NET

    Public Structure PointLatLng
        Private _lat As Double
        Private _lng As Double
        Private _set As Boolean
        Public Shared ReadOnly Empty As PointLatLng
        Public Sub New(ByVal lat As Double, ByVal lng As Double)
            _lat = lat : _lng = lng : _set = True
        End Sub
        Public Property Lat As Double
            Get
                Return _lat
            End Get
            Set(ByVal value As Double)
                _lat = value : _set = True
            End Set
        End Property
        Public Property Lng As Double
            Get
                Return _lng
            End Get
            Set(ByVal value As Double)
                _lng = value : _set = True
            End Set
        End Property
        ''' <summary>True only for a point never given a value; (0, 0) made with New is not empty.</summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Not _set
            End Get
        End Property
        Public Shared Operator =(ByVal a As PointLatLng, ByVal b As PointLatLng) As Boolean
            Return a._lat = b._lat AndAlso a._lng = b._lng
        End Operator
        Public Shared Operator <>(ByVal a As PointLatLng, ByVal b As PointLatLng) As Boolean
            Return Not a = b
        End Operator
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is PointLatLng AndAlso Me = DirectCast(obj, PointLatLng)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _lat.GetHashCode Xor _lng.GetHashCode
        End Function
        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", _lat, _lng)
        End Function
    End Structure

    Public Class PureProjection
        ''' <summary>Great-circle (haversine) distance in km on a sphere of radius 6378.137 km. Pure, so any thread may call it.</summary>
        Public Function GetDistance(ByVal p1 As PointLatLng, ByVal p2 As PointLatLng) As Double
            Dim r As Double = Math.PI / 180
            Dim a As Double = Math.Sin((p2.Lat - p1.Lat) * r / 2) ^ 2 + Math.Cos(p1.Lat * r) * Math.Cos(p2.Lat * r) * Math.Sin((p2.Lng - p1.Lng) * r / 2) ^ 2
            Return 6378.137 * 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a))
        End Function
    End Class

    Public Class MapRoute
        Public ReadOnly Points As New List(Of PointLatLng)
        Public Name As String
        Public Tag As Object
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        Public Sub New(ByVal points As IEnumerable(Of PointLatLng), ByVal name As String)
            Me.New(name)
            Me.Points.AddRange(points)
        End Sub
        ''' <summary>Length in km along the points.</summary>
        Public ReadOnly Property Distance As Double
            Get
                Dim d As Double = 0
                For i As Integer = 1 To Points.Count - 1
                    d += MapProviders.GMapProvider.Mercator.GetDistance(Points(i - 1), Points(i))
                Next
                Return d
            End Get
        End Property
    End Class

    Public Structure Placemark
        Public CountryName, AdministrativeAreaName, SubAdministrativeAreaName, LocalityName, StreetAddress, HouseNo As String
    End Structure

    Public Enum GeoCoderStatusCode
        UNKNOWN_ERROR = 0
        OK = 1
    End Enum

    ''' <summary>Set from the program's MyLanguageType (English = 8); nothing reads it.</summary>
    Public Enum LanguageType
        English = 8
    End Enum

    ''' <summary>
    ''' Only ServerAndCache exists here, and nothing in this stub reads Mode. The library also
    ''' offers ServerOnly and CacheOnly, and it uses the mode to choose between its local cache and
    ''' the network.
    ''' </summary>
    Public Enum AccessMode
        ServerAndCache
    End Enum

    Public Class GMaps
        Public Shared ReadOnly Instance As New GMaps
        Public Mode As AccessMode
        ''' <summary>
        ''' These cache switches are only stored, because nothing here caches or fetches anything.
        ''' In the library they turn route, geocoder, placemark and URL caching on or off.
        ''' </summary>
        Public UseRouteCache, UseGeocoderCache, UsePlacemarkCache, UseUrlCache As Boolean
    End Class

    Public Interface GeocodingProvider
        Function GetPlacemark(ByVal location As PointLatLng, ByRef status As GeoCoderStatusCode) As Placemark?
    End Interface

    Public Interface RoutingProvider
        Function GetRoute(ByVal start As PointLatLng, ByVal [end] As PointLatLng, ByVal avoidHighways As Boolean, ByVal walkingMode As Boolean, ByVal zoom As Integer) As MapRoute
    End Interface

End Namespace
