Imports System.IO

Public Class frmEditHeaderDN
    ''' <summary>
    ''' Both the load and save handlers use this file in the user's application data folder.
    ''' </summary>
    Private FisierHeaderDN As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\HeaderDN.ini"

    Private Sub frmEditHeaderDN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each Term As TerminalInfoCL In frmMain.MyTerminalsList
            ' The combo is filled from the groups in the main terminal list, each added once, with
            ' empty groups skipped.
            If Not String.IsNullOrEmpty(Term.Group) AndAlso Not cmbGrup.Items.Contains(Term.Group) Then cmbGrup.Items.Add(Term.Group)
        Next
    End Sub

    ''' <summary>
    ''' A group's line is laid out as GetDNAntetInfo reads it: Grup;TipSectie;SefBaza;Firma;SefFirma.
    ''' </summary>
    Private Sub cmbGrup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGrup.SelectedIndexChanged
        ' Five empty fields mean that a missing file or an unknown group clears all four text
        ' boxes.
        Dim HDN() As String = {"", "", "", "", ""}
        If File.Exists(FisierHeaderDN) Then
            For Each Line As String In File.ReadAllLines(FisierHeaderDN)
                ' The ";" after the name keeps group "A" from matching a line for group "AB".
                If Line.StartsWith(cmbGrup.Text & ";") Then
                    ' Appending ";;;;" makes sure indexes 1 to 4 exist for short lines. For
                    ' example, "G;x" splits into "G", "x" and four empty fields.
                    HDN = (Line & ";;;;").Split(";"c)
                    Exit For
                End If
            Next
        End If
        txtTipSectie.Text = HDN(1)
        txtSefBaza.Text = HDN(2)
        txtFirma.Text = HDN(3)
        txtSefFirma.Text = HDN(4)
    End Sub

    ''' <summary>
    ''' Replaces the group's line, or adds it, and keeps every other line of the file.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            If String.IsNullOrEmpty(cmbGrup.Text) Then Exit Sub
            Dim Lines As New List(Of String)
            If File.Exists(FisierHeaderDN) Then Lines.AddRange(File.ReadAllLines(FisierHeaderDN))
            ' The test is the same prefix test that loading uses, and it removes every line for
            ' the group, including duplicates.
            Lines.RemoveAll(Function(Line) Line.StartsWith(cmbGrup.Text & ";"))
            Lines.Add(String.Join(";", cmbGrup.Text, txtTipSectie.Text, txtSefBaza.Text, txtFirma.Text, txtSefFirma.Text))
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor")
            File.WriteAllLines(FisierHeaderDN, Lines)
            Close()
        Catch ex As Exception
            ' If the save fails, the form stays open.
            frmMain.SendError("frmEditHeaderDN.btnOk_Click", ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
