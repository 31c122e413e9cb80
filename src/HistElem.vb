Imports System.Runtime.InteropServices
''' <summary>
''' Pairs an AVLRecord with NoPoz, a StandTime and an unsigned Distance.
''' </summary>
Public Structure HistElem
    Dim AVL As AVLRecord
    Dim NoPoz As UInt32
    Dim StandTime As TimeSpan
    Dim Distance As UInt32 'In metri
End Structure
