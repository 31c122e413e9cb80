''' <summary>
''' Six options, Nimic through Normat, numbered 0 to 5 by default.
''' </summary>
Public Enum TipConsum
    Nimic
    FMS
    ANFL
    DFL
    FuelCounter
    Normat
End Enum
