''' <summary>
''' Value type holding one record: idTerm, IdEv, the Eveniment text, unsigned KmExpira and Interval,
''' and the AlertMsg flag.
''' </summary>
Public Structure EvScadente
    Dim idTerm As UInt32
    Dim IdEv As UInt32
    Dim Eveniment As String
    Dim KmExpira As UInt32
    Dim Interval As UInt32
    Dim AlertMsg As Boolean
End Structure
