''' <summary>
''' Three terminal kinds, FM, GH and RT, with explicit values 1 to 3.
''' </summary>
Public Enum TerminalsType
    FM = 1
    GH = 2
    RT = 3
End Enum
