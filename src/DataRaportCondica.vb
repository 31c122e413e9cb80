''' <summary>
''' Holds an integer id, a DateTime and two TimeSpan values for one record.
''' </summary>
Public Structure DataRaportCondica
    Dim IdAngajat As Integer
    Dim Data As DateTime
    Dim OraIntrare, OraIesire As TimeSpan
End Structure
