''' <summary>
''' Three options, Nimic, FMS and GPSCounter, numbered 0 to 2 by default.
''' </summary>
Public Enum TipOdometru
    Nimic
    FMS
    GPSCounter
End Enum
