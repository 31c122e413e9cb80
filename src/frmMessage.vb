''' <summary>
''' Declares the frmMessage class; this declaration adds no fields, methods or handlers.
''' </summary>
Public Class frmMessage

End Class
