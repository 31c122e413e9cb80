Public Class frmListMsg

    Public Sub New(ByVal Mesaj As String, ByVal Titlu As String, ByVal Lista As String())
        InitializeComponent()
        lblMesaj.Text = Mesaj
        Text = Titlu
        If Lista IsNot Nothing Then lstLista.Items.AddRange(Lista)
    End Sub

    ''' <summary>
    ''' The owner keeps this window and shows it again after the next list is gathered, so closing
    ''' it only hides it and empties the list.
    ''' </summary>
    Private Sub frmListMsg_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            lstLista.Items.Clear()
            Hide()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Close()
    End Sub
End Class
