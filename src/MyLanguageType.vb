''' <summary>
''' Byte-backed enum with explicit non-contiguous values; stored numbers must stay unchanged.
''' </summary>
Public Enum MyLanguageType As Byte
    Romana = 41
    English = 8
    Italino = 23
End Enum
