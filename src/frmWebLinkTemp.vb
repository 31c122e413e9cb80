''' <summary>
''' Shows the given token, with the terminal name in the title.
''' </summary>
Public Class frmWebLinkTemp

    Public Sub New(ByVal Token As String, ByVal NumeTerminal As String)
        InitializeComponent()
        txtToken.Text = Token
        Text = "Link temporar " & NumeTerminal
    End Sub
End Class
