' Evaluates a function expression, or an alarm when AlarmFlag is set, against typed input values
' and shows the outcome in lblResult. The work is handed to frmMain.ApplyFunction or
' frmMain.ApplyAlarm. Any exception is shown as "Eroare".
Imports FunctionEvaluation
Public Class frmFunction
    Public AlarmFlag As Boolean

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim Result As FunctionResult
        Dim ResCel As String
        Dim params() As String
        Dim cu As Integer
        Dim ch As Integer
        Dim p As Integer
        Try


            If Not AlarmFlag Then
                ResCel = cmbFunctionText.Text
                If cmbFunctionText.Text.Contains("IO") Then
                    params = txtValue.Text.Split(";"c)
                    cu = ResCel.IndexOf("[")
                    ch = ResCel.IndexOf("]")
                    p = 0
                    ' Each pass takes the first bracketed tag, strips "IO" from it and replaces
                    ' every copy of that tag with the next ';'-separated value, in order of
                    ' appearance rather than by tag number. For example, "[IO1]*[IO2]" with "3;4"
                    ' becomes "3*4". Too few values or a non-numeric tag throws, which lands in
                    ' the catch.
                    Do While cu >= 0
                        Dim paramNo As UInt16 = ResCel.Substring(cu + 1, ch - cu - 1).Replace("IO", "")
                        ResCel = ResCel.Replace(Chr(91) & "IO" & paramNo & Chr(93), params(p))
                        cu = ResCel.IndexOf("[")
                        ch = ResCel.IndexOf("]")
                        p = p + 1
                    Loop
                    ' Zero is passed because the inputs are already written into the text.
                    Result = frmMain.ApplyFunction(0, ResCel)
                Else
                    Result = frmMain.ApplyFunction(Double.Parse(txtValue.Text, System.Globalization.CultureInfo.InvariantCulture), cmbFunctionText.Text)
                End If

                If Result.Error Then
                    lblResult.Text = "Eroare"
                Else

                    lblResult.Text = "Rezultat:" & Result.Result
                End If
            Else
                lblResult.Text = frmMain.ApplyAlarm(CDbl(txtValue.Text), Me.cmbFunctionText.Text)
            End If

        Catch ex As Exception
            lblResult.Text = "Eroare"
        End Try
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        If Not AlarmFlag Then
            Dim cod As Integer = Asc(e.KeyChar)

            ' Only digits, backspace (8), '.' (46) and ';' (59) pass, which suits the
            ' invariant-culture parse and the ';' split.
            If Not (Char.IsDigit(e.KeyChar) Or cod = 8 Or cod = 46 Or cod = 59) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub cmbFunctionText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFunctionText.TextChanged, txtValue.TextChanged
        ' The button is enabled only when both the function and the value are filled in.
        If (Not String.IsNullOrEmpty(cmbFunctionText.Text)) And (Not String.IsNullOrEmpty(txtValue.Text)) Then
            btnTest.Enabled = True
        Else
            btnTest.Enabled = False
        End If

    End Sub

    Private Sub frmFunction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbFunctionText.Focus()
    End Sub


End Class
