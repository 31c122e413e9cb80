''' <summary>
''' Holds one position record: time, coordinates, speed and a list of IO id/value pairs. GetIOValue
''' reads a value by id and SetIOValue writes one. Both swallow exceptions, so a failure gives 0 or
''' leaves the record unchanged.
''' </summary>
Public Structure AVLRecord
    Public DateTime As DateTime
    Public Lon As Single
    Public Lat As Single
    Public Speed As UInt16
    Public IoElem() As IOElement
    Public Function GetIOValue(ByVal IdIOElemId As UInt16) As Integer
        Try
            If IoElem Is Nothing Then Return 0
            For Each _IOelem As IOElement In IoElem
                ' Returns the first matching value, so a result of 0 can mean a stored 0, a
                ' missing id or a Nothing array.
                If _IOelem.Id = IdIOElemId Then Return _IOelem.Value
            Next
            Return 0
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Builds a new array instead of editing the old one, and appends the id when it is absent. If
    ''' IoElem is Nothing, a new array is started.
    ''' </summary>
    Public Sub SetIOValue(ByVal IdIOElemId As UInt16, ByVal NewValue As Integer)
        Try
            If IoElem Is Nothing Then IoElem = New IOElement() {}
            Dim copyIO(IoElem.Length - 1) As IOElement
            Dim mod_ As Boolean = False
            For i As Integer = 0 To IoElem.Length - 1
                copyIO(i).Id = IoElem(i).Id
                copyIO(i).Value = IoElem(i).Value
                ' The loop does not stop at a match, so every element with this id gets the new
                ' value.
                If copyIO(i).Id = IdIOElemId Then
                    copyIO(i).Value = NewValue
                    mod_ = True
                End If
            Next

            ' When the id is absent the array grows by one and the pair goes last. For example,
            ' ids {10, 20} plus 30 give {10, 20, 30}.
            If Not mod_ Then
                Dim newIndex As Integer = copyIO.Length
                ReDim Preserve copyIO(newIndex)
                copyIO(newIndex).Id = IdIOElemId
                copyIO(newIndex).Value = NewValue

            End If
            IoElem = copyIO
        Catch ex As Exception

        End Try
    End Sub

End Structure
