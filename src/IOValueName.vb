''' <summary>
''' Maps an integer Id to a Name string within one value.
''' </summary>
Public Structure IOValueName
    Dim Id As Integer
    Dim Name As String
End Structure
