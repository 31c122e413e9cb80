''' <summary>
''' Returns a Double result together with an error flag and its description.
''' </summary>
Public Structure FunctionResult
    Dim Result As Double
    Dim [Error] As Boolean
    Dim ErrorDescription As String
End Structure
