''' <summary>
''' Two shapes, Circle and Polygonal, taking default values 0 and 1.
''' </summary>
Public Enum POIType
    Circle
    Polygonal
End Enum
