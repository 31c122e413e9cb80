''' <summary>
''' Collects two text entries in a dialog and reports the outcome through DialogResult, with OK or
''' Cancel setting the matching result before closing; one handler serves both boxes' TextChanged
''' events, so OK is enabled only while both hold visible text.
''' </summary>
Public Class frmUITCodes


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub txtUITCodes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUITCodes.TextChanged, txtCUI.TextChanged

        ' A box holding only spaces or tabs counts as empty, so it keeps OK disabled.
        If String.IsNullOrWhiteSpace(txtUITCodes.Text) Or String.IsNullOrWhiteSpace(txtCUI.Text) Then
            btnOk.Enabled = False
        Else
            btnOk.Enabled = True
        End If

    End Sub

    Private Sub frmUITCodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Focus on the coduri UIT text box
        txtUITCodes.Focus()

    End Sub
End Class
