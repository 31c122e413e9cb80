''' <summary>
''' Holds the same kind of id-to-name table, tied to a terminal id and carrying function and alarm
''' text. Entries are added one at a time or parsed from text, and names are looked up by value id.
''' </summary>
Public Structure CustomIOData
    Public IdTerm As UInt32
    Public Id As UInt16
    Public Name As String
    Public Values() As IOValueName
    Public FunctionText As String
    Public AlarmText As String

    Public Function GetCustIOValueName(ByVal Id As Integer) As String
        For Each value As IOValueName In Values
            If value.Id = Id Then
                Return value.Name
            End If
        Next
        Return Nothing
    End Function
    Public Sub AddCustValue(ByVal Id As Integer, ByVal Name As String)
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
    ''' There is no Try here, so a malformed segment throws to the caller after the segments before
    ''' it have already been appended.
    ''' </summary>
    Public Sub AddCustValues(ByVal StrToParse As String)
        If String.IsNullOrEmpty(StrToParse) Then Exit Sub
        Dim tempstr() As String
        Dim tempstr2() As String
        tempstr = StrToParse.Split(CChar(";"))
        For Each temp As String In tempstr
            tempstr2 = temp.Split(CChar(":"))
            Me.AddCustValue(CInt(tempstr2(0)), tempstr2(1))
        Next
    End Sub
    Public Sub ClearValues()
        ' After this reset, the next AddCustValue starts a new one-element array.
        Values = Nothing
    End Sub

End Structure
