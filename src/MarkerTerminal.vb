Imports GMap.NET
Imports GMap.NET.WindowsForms.Markers
''' <summary>
''' A terminal (vehicle) on the map. GMarkerShape draws it; IdTerminal is its key in MyTerminalsList.
''' </summary>
Public Class MarkerTerminal
    Inherits GMarkerShape
    Public IdTerminal As UInt32

    ''' <summary>
    ''' The type is a pin colour: 31 (red) gives a red mark until the first position sets its shape and
    ''' colour.
    ''' </summary>
    Public Sub New(ByVal p As PointLatLng, ByVal type As GMarkerGoogleType, ByVal idTerminal As UInt32)
        MyBase.New(p, ShapeType.Mark)
        FillBrushColor = Color.FromName(type.ToString)
        Me.IdTerminal = idTerminal
    End Sub
End Class
