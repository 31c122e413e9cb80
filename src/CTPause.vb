''' <summary>
''' Pairs an unsigned 32-bit Index with a Single Pause value.
''' </summary>
Public Structure CTPause
    Dim Index As UInt32
    Dim Pause As Single
End Structure
