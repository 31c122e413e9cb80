''' <summary>
''' Pairs an AVLRecord with the TimeSpan stored in StandTime.
''' </summary>
Public Structure HistPoint
    Dim AVL As AVLRecord
    Dim StandTime As TimeSpan
End Structure
