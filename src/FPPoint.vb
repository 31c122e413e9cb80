Imports System.Runtime.InteropServices
''' <summary>
''' Couples an AVLRecord with a StandTime TimeSpan and an unsigned Distance.
''' </summary>
Public Structure FPPoint
    Dim AVL As AVLRecord
    Dim StandTime As TimeSpan
    Dim Distance As UInt32 'In metri
End Structure
