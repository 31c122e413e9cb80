''' <summary>
''' Plain data holder for an id, name, category and POIType.
''' </summary>
Public Class POIInfo
    Public Id As UInt32
    Public Name As String
    Public Category As String
    Public [Type] As POIType

End Class
