''' <summary>
''' Byte-backed enum with three values: None is 0, PerKM is 1 and PerOra is 2.
''' </summary>
Public Enum TipNorma As Byte
    None = 0
    PerKM = 1
    PerOra = 2
End Enum
