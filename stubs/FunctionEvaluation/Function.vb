' This project's replacement for the FunctionEvaluation library: the IO formula evaluator of ApplyFunction.
' Numbers, + - * / and parentheses, & (and), ! (or), cel(...) (ceiling); a bad formula sets Error.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace FunctionEvaluation.FunctionEvaluation

    Public Class [Function]
        ' "~" is the unary minus; & and ! give 1 or 0, any value other than 0 counts as true.
        Private Shared ReadOnly Prec As New Dictionary(Of String, Integer) From {{"!", 1}, {"&", 2}, {"+", 3}, {"-", 3}, {"*", 4}, {"/", 4}, {"~", 5}}
        Private Tokens As New List(Of String)
        Private Postfix As New List(Of String)

        Public ReadOnly Property Result As Double
        Public ReadOnly Property [Error] As Boolean
        Public ReadOnly Property ErrorDescription As String

        Public Sub Parse(equation As String)
            _Result = 0 : _Error = False : _ErrorDescription = Nothing
            Tokens = Regex.Matches(equation, "\d*\.?\d+(E[+-]?\d+)?|[a-z]+|\S").Cast(Of Match).Select(Function(m) m.Value).ToList()
        End Sub

        Public Sub Infix2Postfix()
            Postfix.Clear()
            Dim ops As New Stack(Of String)
            Dim prev As String = "("
            For Each t As String In Tokens
                If IsNumber(t) Then
                    Postfix.Add(t)
                ElseIf t = "cel" OrElse t = "(" Then
                    ops.Push(t)
                ElseIf t = ")" Then
                    While ops.Count > 0 AndAlso ops.Peek <> "("
                        Postfix.Add(ops.Pop)
                    End While
                    If ops.Count = 0 Then SetError("Paranteza ')' fara pereche") : Exit Sub
                    ops.Pop()
                    If ops.Count > 0 AndAlso ops.Peek = "cel" Then Postfix.Add(ops.Pop)
                ElseIf Prec.ContainsKey(t) AndAlso (t = "-" OrElse t = "+") AndAlso (prev = "(" OrElse Prec.ContainsKey(prev)) Then
                    If t = "-" Then ops.Push("~")
                ElseIf Prec.ContainsKey(t) Then
                    While ops.Count > 0 AndAlso Prec.ContainsKey(ops.Peek) AndAlso Prec(ops.Peek) >= Prec(t)
                        Postfix.Add(ops.Pop)
                    End While
                    ops.Push(t)
                Else
                    SetError("Simbol necunoscut: " & t) : Exit Sub
                End If
                prev = t
            Next
            While ops.Count > 0
                If ops.Peek = "(" OrElse ops.Peek = "cel" Then SetError("Paranteza '(' fara pereche") : Exit Sub
                Postfix.Add(ops.Pop)
            End While
        End Sub

        Public Sub EvaluatePostfix()
            If _Error Then Exit Sub
            Try
                Dim st As New Stack(Of Double)
                For Each t As String In Postfix
                    If IsNumber(t) Then
                        st.Push(Double.Parse(t, CultureInfo.InvariantCulture))
                    ElseIf t = "~" Then
                        st.Push(-st.Pop())
                    ElseIf t = "cel" Then
                        st.Push(Math.Ceiling(st.Pop()))
                    Else
                        Dim b As Double = st.Pop()
                        Dim a As Double = st.Pop()
                        Select Case t
                            Case "+" : st.Push(a + b)
                            Case "-" : st.Push(a - b)
                            Case "*" : st.Push(a * b)
                            Case "/" : st.Push(a / b)
                            Case "&" : st.Push(If(a <> 0 AndAlso b <> 0, 1, 0))
                            Case "!" : st.Push(If(a <> 0 OrElse b <> 0, 1, 0))
                        End Select
                    End If
                Next
                If st.Count <> 1 Then Throw New InvalidOperationException()
                _Result = st.Pop()
            Catch ex As Exception
                SetError("Formula incompleta")
            End Try
        End Sub

        Private Shared Function IsNumber(t As String) As Boolean
            Return Char.IsDigit(t(0)) OrElse t(0) = "."c
        End Function

        Private Sub SetError(description As String)
            _Error = True
            _ErrorDescription = description
        End Sub
    End Class

End Namespace
