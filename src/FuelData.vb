Imports GMap.NET
''' <summary>
''' Timestamped reading holding a GMap.NET position plus two Single values.
''' </summary>
Public Structure FuelData
    Dim Data As DateTime
    Dim Position As PointLatLng
    Dim Value As Single
    Dim ValTank As Single
End Structure
