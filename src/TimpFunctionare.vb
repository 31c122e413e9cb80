Imports GMap.NET
''' <summary>
''' Holds a Date, a TimeSpan named z, a GMap.NET position and an integer Distance.
''' </summary>
Public Structure TimpFunctionare
    Dim Data As Date
    Dim z As TimeSpan
    Dim LocatiePos As PointLatLng
    Dim Distance As Integer
End Structure
