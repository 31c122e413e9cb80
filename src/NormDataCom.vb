''' <summary>
''' MinValue to MaxValue limits for an Id, keyed by TerminalsType and ForModels.
''' </summary>
Public Structure NormDataCom
    Dim Tip As TerminalsType
    Dim Id As UInt16
    Dim ForModels As Int16
    Dim MinValue, MaxValue As Integer
End Structure
