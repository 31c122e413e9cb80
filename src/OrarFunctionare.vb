''' <summary>
''' For one Date, holds OraStart and OraSfarsit as TimeSpan values.
''' </summary>
Public Structure OrarFunctionare
    Dim Data As Date
    Dim OraStart, OraSfarsit As TimeSpan
End Structure
