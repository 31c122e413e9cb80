''' <summary>
''' The class body declares no members, fields or event handlers.
''' </summary>
Public Class frmUpdate

End Class
