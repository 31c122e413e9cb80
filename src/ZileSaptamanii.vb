Public Enum ZileSaptamanii
    L = 1
    Ma = 2
    Mi = 3
    J = 4
    V = 5
    S = 6
    D = 7
End Enum
