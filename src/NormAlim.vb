''' <summary>
''' Holds a Date, a Single Valoare and a one-character TipAlim code.
''' </summary>
Public Structure NormAlim
    Dim Data As Date
    Dim Valoare As Single
    Dim TipAlim As Char
End Structure
