''' <summary>
''' Keeps terminal models in a list that can be searched by id or model name. GetBitPos reads BitPos
''' through the matching indexer.
''' </summary>
Public Class TerminalsModel
    Inherits CollectionBase

    Sub New()

    End Sub

    Public Sub Add(ByVal Id As Byte, ByVal Model As String, ByVal BitPos As Byte)
        Dim TerminalModel As New TerminalModel
        With TerminalModel
            .Id = Id
            .Model = Model
            .BitPos = BitPos
        End With
        List.Add(TerminalModel)
    End Sub


    ''' <summary>
    ''' An unknown name or id yields a new TerminalModel instead of Nothing. GetBitPos on a missing
    ''' model therefore returns that fresh object's BitPos rather than failing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Model As String) As TerminalModel
        Get

            For Each TerminalModel As TerminalModel In Me.List
                If TerminalModel.Model = Model Then Return TerminalModel
            Next
            Return New TerminalModel
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Id As Byte) As TerminalModel
        Get
            For Each TerminalModel As TerminalModel In Me.List
                If TerminalModel.Id = Id Then Return TerminalModel
            Next
            Return New TerminalModel
        End Get
    End Property
    Public Function GetBitPos(ByVal Model As String) As Byte
        Return Item(Model).BitPos

    End Function
    Public Function GetBitPos(ByVal IdModel As Byte) As Byte
        Return Item(IdModel).BitPos
    End Function
    Public Overloads Sub Clear()
        MyBase.Clear()
    End Sub


End Class
