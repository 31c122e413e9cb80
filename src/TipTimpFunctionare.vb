''' <summary>
''' Two options, Nimic = 0 and FMS = 1, by default numbering.
''' </summary>
Public Enum TipTimpFunctionare
    Nimic
    FMS
End Enum
