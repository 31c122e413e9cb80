''' <summary>
''' Declares the frmPOIName class; this declaration adds no fields, methods or handlers.
''' </summary>
Public Class frmPOIName

End Class
