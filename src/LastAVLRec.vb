Imports GMap.NET

''' <summary>
''' Associates an unsigned 32-bit terminal id with one AVLRecord.
''' </summary>
Public Structure LastAVLRec
    Dim IdTerminal As UInt32
    Dim AVLRec As AVLRecord
End Structure
