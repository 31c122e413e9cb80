''' <summary>
''' MinValue to MaxValue limits for an Id, keyed by an unsigned terminal id.
''' </summary>
Public Structure NormDataCust
    Dim IdTerm As UInt32
    Dim Id As UInt16
    Dim MinValue, MaxValue As Integer
End Structure
