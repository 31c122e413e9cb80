Imports GMap.NET

''' <summary>
''' One record combining a date, a text PDI, a GMap.NET latitude/longitude point, three TimeSpans
''' and two Singles.
''' </summary>
Public Structure DataRaportLucrari
    Dim Data As DateTime
    Dim PDI As String
    Dim Pos As PointLatLng
    Dim OraIntrare, OraIesire As TimeSpan
    Dim TimpFunctionare As TimeSpan
    Dim Consum, ConsumLH As Single
End Structure
