' This project's replacement for GMap.NET (namespace GMap.NET.MapProviders): the providers the program names,
' with their names and keys. No tiles, geocoding or routing are fetched: geocoding answers "no result" at once, and a
' route is the straight segment from its start to its end.
Namespace GMap.NET.MapProviders

    Public MustInherit Class GMapProvider
        Implements GeocodingProvider, RoutingProvider
        Friend Shared ReadOnly Mercator As New PureProjection
        ''' <summary>
        ''' TTLCache is never read here, since this stub keeps no cache. In the library it sets how
        ''' long cached tiles are kept.
        ''' </summary>
        Public Shared TTLCache As Integer
        Public Shared Language As LanguageType = LanguageType.English
        ''' <summary>
        ''' ApiKey, like ClientKey on BingMapProvider, is stored but sent nowhere, because no
        ''' request is made. The library's providers pass such keys to their map services.
        ''' </summary>
        Public ApiKey As String
        ''' <summary>The type name less "Provider": "GoogleMap", "HereHybridMap", ... (saved in the settings and matched on load).</summary>
        Public ReadOnly Property Name As String
            Get
                Return Me.GetType.Name.Replace("Provider", "")
            End Get
        End Property
        Public ReadOnly Property Projection As PureProjection
            Get
                Return Mercator
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return Name
        End Function
        Public Function GetPlacemark(ByVal location As PointLatLng, ByRef status As GeoCoderStatusCode) As Placemark? Implements GeocodingProvider.GetPlacemark
            status = GeoCoderStatusCode.UNKNOWN_ERROR
            Return Nothing
        End Function
        Public Function GetRoute(ByVal start As PointLatLng, ByVal [end] As PointLatLng, ByVal avoidHighways As Boolean, ByVal walkingMode As Boolean, ByVal zoom As Integer) As MapRoute Implements RoutingProvider.GetRoute
            Return New MapRoute({start, [end]}, "Route")
        End Function
    End Class

    Public Class GoogleMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleMapProvider
    End Class
    Public Class GoogleHybridMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleHybridMapProvider
    End Class
    Public Class GoogleTerrainMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleTerrainMapProvider
    End Class
    Public Class OpenStreetMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New OpenStreetMapProvider
    End Class
    Public Class BingMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New BingMapProvider
        Public ClientKey As String
    End Class
    Public Class HereMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New HereMapProvider
    End Class
    Public Class HereHybridMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New HereHybridMapProvider
    End Class
    Public Class HereSatelliteMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New HereSatelliteMapProvider
    End Class
    Public Class HereTerrainMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New HereTerrainMapProvider
    End Class
    Public Class HereRestrictionsMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New HereRestrictionsMapProvider
    End Class

    Public Class GMapProviders
        Public Shared ReadOnly GoogleMap As GoogleMapProvider = GoogleMapProvider.Instance
        Public Shared ReadOnly GoogleHybridMap As GoogleHybridMapProvider = GoogleHybridMapProvider.Instance
        Public Shared ReadOnly GoogleTerrainMap As GoogleTerrainMapProvider = GoogleTerrainMapProvider.Instance
        Public Shared ReadOnly OpenStreetMap As OpenStreetMapProvider = OpenStreetMapProvider.Instance
        Public Shared ReadOnly BingMap As BingMapProvider = BingMapProvider.Instance
        Public Shared ReadOnly HereMap As HereMapProvider = HereMapProvider.Instance
        Public Shared ReadOnly HereHybridMap As HereHybridMapProvider = HereHybridMapProvider.Instance
        Public Shared ReadOnly HereRestrictionsMap As HereRestrictionsMapProvider = HereRestrictionsMapProvider.Instance
    End Class

End Namespace
