''' <summary>
''' Groups seven text fields, all declared as String in one statement.
''' </summary>
Public Structure InfoAntetDN
    Dim Judet, TipSectie, TipBaza, NumeBaza, SefBaza, Firma, SefFirma As String
End Structure
