''' <summary>
''' Value type holding one record: idTerm and idDoc, the name DocName, the date DataExp and the
''' AlertMsg flag.
''' </summary>
Public Structure Doc
    Dim idTerm As UInt32
    Dim idDoc As Byte
    Dim DocName As String
    Dim DataExp As Date
    Dim AlertMsg As Boolean
End Structure
