''' <summary>
''' Dialog whose constructor fills the message label, window title and default input text.
''' </summary>
Public Class frmInputBox

    Public Sub New(ByVal Mesaj As String, ByVal Titlu As String, ByVal TextImplicit As String)
        InitializeComponent()
        lblMesaj.Text = Mesaj
        Text = Titlu
        txtInputText.Text = TextImplicit
    End Sub
End Class
