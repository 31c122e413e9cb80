' A dialog that shows a starting latitude/longitude for editing. Confirming stores the edited pair
' in Punct with an OK result, and cancelling returns Cancel.
Imports GMap.NET

Public Class frmCoordonate
    ''' <summary>
    ''' Only the confirm handler fills this, so after Cancel it keeps whatever value it held before.
    ''' </summary>
    Friend Punct As GMap.NET.PointLatLng

    Public Sub New(ByRef PositieLatLon As GMap.NET.PointLatLng)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        numLat.Value = CDec(PositieLatLon.Lat)
        numLon.Value = CDec(PositieLatLon.Lng)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCautare.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Punct.Lat = CDbl(numLat.Value)
        Punct.Lng = CDbl(numLon.Value)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIesire.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
