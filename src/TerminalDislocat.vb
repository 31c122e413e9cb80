''' <summary>
''' Links an unsigned terminal id to the text stored in BazadeDislocare.
''' </summary>
Public Structure TerminalDislocat
    Dim Id_terminal As UInt32
    Dim BazadeDislocare As String
End Structure
