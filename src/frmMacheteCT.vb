Imports System.IO
Imports System.Environment

Public Class frmMacheteCT

    ''' <summary>
    ''' Shows the lines that follow the chosen "[title]" line in MacheteCT.ini, up to the next
    ''' title.
    ''' </summary>
    Private Sub cmbTitluMacheta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTitluMacheta.SelectedIndexChanged
        Try
            Dim Puncte As New List(Of String)
            Dim InMacheta As Boolean = False
            ' A missing file throws, and the Catch reports it.
            For Each Rand As String In File.ReadAllLines(GetFolderPath(SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\MacheteCT.ini")
                ' Title lines start with "[" and must equal the combo item exactly, brackets
                ' included, and the next title after a match ends the scan.
                If Rand.StartsWith("[") Then
                    If InMacheta Then Exit For
                    InMacheta = (Rand = CStr(cmbTitluMacheta.SelectedItem))
                ElseIf InMacheta Then
                    ' Lines before the first title, or under other titles, are skipped.
                    Puncte.Add(Rand)
                End If
            Next
            ' When no title matches, the box is left empty.
            txtMachetePuncte.Lines = Puncte.ToArray
        Catch ex As Exception
            frmMain.SendError("cmbTitluMacheta_SelectedIndexChanged", ex)
        End Try
    End Sub
End Class
