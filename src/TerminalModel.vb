''' <summary>
''' Describes a model by byte Id, text Model and a BitPos byte.
''' </summary>
Public Structure TerminalModel
    Dim Id As Byte
    Dim Model As String
    Dim BitPos As Byte
End Structure
