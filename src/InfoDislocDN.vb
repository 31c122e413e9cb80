''' <summary>
''' Holds two string fields, Firma and SefFirma, as one value.
''' </summary>
Public Structure InfoDislocDN
    Dim Firma, SefFirma As String
End Structure
