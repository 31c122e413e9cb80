Imports System.IO

''' <summary>
''' Plain text editor for HeaderDN.ini, the file GetDNAntetInfo and GetDNDislocInfo read.
''' </summary>
Public Class frmEditFile
    Private Fisier As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\HeaderDN.ini"

    Private Sub frmEditFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing file leaves the text box unchanged, and saving then creates the file.
        If File.Exists(Fisier) Then txtFisier.Text = File.ReadAllText(Fisier)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' The folder is created first so that WriteAllText does not fail on a first save;
            ' nothing happens if the folder exists.
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor")
            File.WriteAllText(Fisier, txtFisier.Text)
            ' Reached only after a successful write; on failure the form stays open with the text
            ' kept.
            Close()
        Catch ex As Exception
            frmMain.SendError("frmEditFile.btnOk_Click", ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
