''' <summary>
''' Declares the frmPozKm class; this declaration adds no fields, methods or handlers.
''' </summary>
Public Class frmPozKm

End Class
