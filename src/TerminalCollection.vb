''' <summary>
''' Keeps terminal settings objects in a CollectionBase list and finds them by id or name with
''' linear scans. Add builds a TerminalInfoCL from its arguments and appends it. Remove, Modify and
''' both indexers find their target through the IndexOf overloads, so with duplicate ids or names
''' only the first match is read, replaced or removed.
''' </summary>
Public Class TerminalCollection
    Inherits CollectionBase

    Sub New()

    End Sub

    Public Sub Add(ByVal Id As UInt32, ByVal Imei As UInt64, ByVal Name As String, ByVal Tip As TerminalsType, ByVal IdModel As Byte, ByVal ExtraSave() As UInt16, _
                        ByVal Group As String, ByVal DriverName As String, ByVal DriverTel As String, ByVal MinDistance As UInt16, ByVal MinStand As Byte, _
                   ByVal EngineRun As UInt16, ByVal Odometru As UInt16, ByVal IndCorOdo As Single, ByVal FuelLevel As UInt16, ByVal IndCorRefuel As Single, ByVal TotalFuel As UInt16, ByVal IndCorTotalFuel As Single, ByVal TotalHours As UInt16, ByVal PragIgnoraDif As UInt16, _
                            ByVal NrValMedie As Byte, ByVal NrValNorm As Byte, ByVal CapTank As UInt16, ByVal ConsumMediuNorm As Single, ByVal TipNorma As Byte, ByVal IOStilC() As UInt16, ByVal Redirect As Boolean, ByVal Vagon As String, ByVal TipVehicul As Byte, ByVal CoduriUIT() As String, ByVal CUI As String)

        ' Each argument goes to the field of the same name, except Vagon, stored as NrVagon, and
        ' Redirect, stored as RedirectData. The arrays ExtraSave, IOStilC and CoduriUIT are stored
        ' by reference, so later changes to the caller's arrays show in the stored terminal.
        Dim TerminalInfoCL As New TerminalInfoCL
        With TerminalInfoCL
            .Id = Id
            .Imei = Imei
            .Name = Name
            .Tip = Tip
            .IdModel = IdModel
            .ExtraSave = ExtraSave
            .Group = Group
            .NrVagon = Vagon
            .DriverName = DriverName
            .DriverTel = DriverTel
            .MinDistance = MinDistance
            .MinStand = MinStand
            .EngineRun = EngineRun
            .Odometru = Odometru
            .IndCorOdo = IndCorOdo
            .FuelLevel = FuelLevel
            .IndCorRefuel = IndCorRefuel
            .TotalFuel = TotalFuel
            .IndCorTotalFuel = IndCorTotalFuel
            .TotalHours = TotalHours
            .PragIgnoraDif = PragIgnoraDif
            .NrValMedie = NrValMedie
            .NrValNorm = NrValNorm
            .CapTank = CapTank
            .ConsumMediuNorm = ConsumMediuNorm
            .TipNorma = TipNorma
            .IOStilC = IOStilC
            .RedirectData = Redirect
            .TipVehicul = TipVehicul
            .CoduriUIT = CoduriUIT
            .CUI = CUI

        End With
        List.Add(TerminalInfoCL)
    End Sub
    Public Sub Remove(ByVal Terminal As TerminalInfoCL)
        List.Remove(Terminal)
    End Sub
    Public Sub Remove(ByVal Id As UInt32)
        List.RemoveAt(IndexOf(Id))
    End Sub
    ''' <summary>
    ''' Replacement works as remove-then-append, so the terminal moves to the end of the list and
    ''' items after its old slot shift down by one. For example, updating the first of three
    ''' terminals makes it the third.
    ''' </summary>
    Public Sub Modify(ByVal Terminal As TerminalInfoCL)
        Dim Index As Integer
        Index = IndexOf(Terminal.Id)
        List.RemoveAt(Index)
        List.Add(Terminal)
    End Sub
    ''' <summary>
    ''' Shadows CollectionBase.Clear and simply delegates to it.
    ''' </summary>
    Public Overloads Sub Clear()
        MyBase.Clear()
    End Sub
    Public Function IndexOf(ByVal value As TerminalInfoCL) As Integer
        Return List.IndexOf(value)
    End Function
    Public Function IndexOf(ByVal Id As UInt32) As Integer

        For Each TerminalInfoCL As TerminalInfoCL In Me.List
            If TerminalInfoCL.Id = Id Then Return List.IndexOf(TerminalInfoCL)
        Next
    End Function
    Public Function IndexOf(ByVal Name As String) As Integer

        For Each TerminalInfoCL As TerminalInfoCL In Me.List
            If TerminalInfoCL.Name = Name Then Return List.IndexOf(TerminalInfoCL)
        Next
    End Function

    ''' <summary>
    ''' The setter writes the given object into the matching slot, so the list order is kept, unlike
    ''' with Modify.
    ''' </summary>
    Default Public Property Item(ByVal Name As String) As TerminalInfoCL
        Get
            Return CType(List(IndexOf(Name)), TerminalInfoCL)
        End Get
        Set(ByVal value As TerminalInfoCL)
            List(IndexOf(Name)) = value
        End Set
    End Property
    Default Public Property Item(ByVal IdTerminal As UInt32) As TerminalInfoCL
        Get
            Return CType(List(IndexOf(IdTerminal)), TerminalInfoCL)
        End Get
        Set(ByVal value As TerminalInfoCL)
            List(IndexOf(IdTerminal)) = value
        End Set
    End Property
End Class
