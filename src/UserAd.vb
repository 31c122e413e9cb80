''' <summary>
''' Holds one user's account data and the list of terminal ids the user may see. The list is a plain
''' array that is Nothing when empty, and AddVisTerm, RemoveVisTerm, RemoveAll and Contains all
''' allow for that.
''' </summary>
Public Structure UserAd
    Public IdUser As UInt32
    Public UserName As String
    Public Pass As String
    Public AdminLevel As Byte
    Public Grup As String
    Public Reports As UInt64
    Public VisibleTerms() As UInt32
    Public DataMin As DateTime
    Public UserLock As Boolean

    Public Sub AddVisTerm(ByVal IdTerm As UInt32)
        Dim i As UInt32 = 0
        If Not VisibleTerms Is Nothing Then
            i = VisibleTerms.Length
            ' Adding an id that is already present does nothing, so the array holds no duplicates.
            If Array.IndexOf(Of UInt32)(VisibleTerms, IdTerm) = -1 Then
                ReDim Preserve VisibleTerms(i)
                VisibleTerms(i) = IdTerm
            End If
        Else
            ' ReDim Preserve on a Nothing array creates a one-element array.
            ReDim Preserve VisibleTerms(i)
            VisibleTerms(i) = IdTerm
        End If
    End Sub

    Public Sub RemoveVisTerm(ByVal IdTerm As UInt32)
        If Not VisibleTerms Is Nothing Then
            Dim Count As UInt32 = VisibleTerms.Length
            Dim Index As Integer = Array.IndexOf(Of UInt32)(VisibleTerms, IdTerm)
            If Index <> -1 Then
                ' Removing the only id sets the array to Nothing, which also keeps Count - 2 from
                ' going below zero in the unsigned loop. Otherwise later items shift left, so {5,
                ' 7, 9} without 7 becomes {5, 9, 9} and is then cut to {5, 9}.
                If Count = 1 AndAlso Index = 0 Then
                    VisibleTerms = Nothing
                Else
                    For i As UInt32 = CType(Index, UInt32) To Count - 2
                        VisibleTerms(i) = VisibleTerms(i + 1)
                    Next
                    Array.Resize(Of UInt32)(VisibleTerms, VisibleTerms.Length - 1)
                End If
            End If
        End If
    End Sub

    Public Sub RemoveAll()
        VisibleTerms = Nothing
    End Sub

    Public Function Contains(ByVal IdTerm As UInt32) As Boolean
        Dim result As Boolean = False
        If Not VisibleTerms Is Nothing AndAlso Array.IndexOf(Of UInt32)(VisibleTerms, IdTerm) <> -1 Then result = True
        Return result
    End Function
End Structure
