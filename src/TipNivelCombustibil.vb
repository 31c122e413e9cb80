''' <summary>
''' Four options numbered 0 to 3, sharing their names with TipConsum's first four.
''' </summary>
Public Enum TipNivelCombustibil
    Nimic
    FMS
    ANFL
    DFL
End Enum
