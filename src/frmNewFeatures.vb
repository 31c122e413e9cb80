''' <summary>
''' On load, shows an update notice giving only the major and minor version, such as "3.7."
''' </summary>
Public Class frmNewFeatures

    Private Sub frmNewFeatures_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblNoutati.Text = "Aplicatia a fost actualizata la versiunea " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "."
    End Sub
End Class
