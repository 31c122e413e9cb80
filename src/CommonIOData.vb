''' <summary>
''' Describes one common IO channel and keeps a growing array that maps value ids to names.
''' AddComValues splits text into pairs and feeds each one to AddComValue, and GetComIOValueName
''' looks the names up.
''' </summary>
Public Structure CommonIOData

    Public Tip As TerminalsType
    Public Id As UInt16
    Public Name As String
    Public Values() As IOValueName
    Public ForModels As Short


    Public Function GetComIOValueName(ByVal Id As Short) As String

        For Each value As IOValueName In Values
            If value.Id = Id Then
                Return value.Name
            End If
        Next
        ' Nothing means no entry has this id.
        Return Nothing
    End Function
    Public Sub AddComValue(ByVal Id As Short, ByVal Name As String)
        If Values Is Nothing Then
            ReDim Values(0)
            Values(0).Id = Id
            Values(0).Name = Name
        Else

            ReDim Preserve Values(Values.Length)
            Values(Values.Length - 1).Id = Id
            Values(Values.Length - 1).Name = Name
        End If
    End Sub
    ''' <summary>
    ''' Expects "id:name" pairs joined by ';', so "0:Off;1:On" adds (0, Off) and (1, On). A
    ''' malformed segment throws inside the Try, which stops parsing at that point but keeps the
    ''' entries already added.
    ''' </summary>
    Public Sub AddComValues(ByVal StrToParse As String)
        Try
            If String.IsNullOrEmpty(StrToParse) Then Exit Sub
            Dim tempstr() As String
            Dim tempstr2() As String
            tempstr = StrToParse.Split(CChar(";"))
            For Each temp As String In tempstr
                tempstr2 = temp.Split(CChar(":"))
                Me.AddComValue(CShort(CInt(tempstr2(0))), tempstr2(1))
            Next
        Catch ex As Exception

        End Try

    End Sub

End Structure
