''' <summary>
''' Holds one IO entry: a 16-bit unsigned Id and a signed 32-bit Value.
''' </summary>
Public Structure IOElement
    Dim Id As UInt16
    Dim Value As Int32
End Structure
