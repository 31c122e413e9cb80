Imports System.Reflection
Imports Xunit
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

' The rules frmCodUIT checks before it writes a UIT code, driven through the form's own handlers.
Public Class UITTests
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ' A form in add mode with a complete entry: 16-char code, 6-char CUI, a vehicle, no automatic validation.
    Private Shared Function FormInAdd() As frmCodUIT
        ' The default frmMain instance is shared by every test in this class. The overlays are
        ' created only when still missing, so one test does not replace another's.
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        m.cmbOLoginServer.Text = "127.0.0.1"
        If m.POICircleOverlay Is Nothing Then m.POICircleOverlay = New GMapOverlay("POICircle")
        If m.POIPolyOverlay Is Nothing Then m.POIPolyOverlay = New GMapOverlay("POIPoly")
        Dim f As New frmCodUIT
        f.cmbNrVeh.Items.Add("B-01-GFM")
        ' Exactly 16 characters, with the CUI below at exactly 6: the lengths the save check
        ' requires.
        f.txtCodUIT.Text = "8A1B2C3D4E5F6G7H"
        f.txtCUITransportator.Text = "RO1234"
        f.cmbNrVeh.SelectedIndex = 0
        f.cmbTipInc.SelectedIndex = 0
        f.cmbTipDesc.SelectedIndex = 0
        ' statusUI is forced to add mode directly rather than through btnAdd.
        GetType(frmCodUIT).GetField("statusUI", Flags).SetValue(f, frmCodUIT.StareUI.Adauga)
        Return f
    End Function

    Private Shared Function CheckAddOk(f As frmCodUIT) As Boolean
        ' Invoke returns Object, which is converted to Boolean on return.
        Return GetType(frmCodUIT).GetMethod("CheckAddOk", Flags).Invoke(f, Nothing)
    End Function

    <Fact>
    Public Sub Save_needs_a_16_char_code_a_6_char_CUI_a_vehicle_and_a_location_when_validated_by_location()
        Dim f = FormInAdd()
        Assert.True(CheckAddOk(f))
        ' 15 characters are refused.
        f.txtCodUIT.Text = "8A1B2C3D4E5F6G7"
        Assert.False(CheckAddOk(f))
        f.txtCodUIT.Text = "8a1b 2c3d-4e5f 6g7h"
        ' Lowercase letters, spaces and dashes are expected to become the 16 uppercase characters.
        GetType(frmCodUIT).GetMethod("txtCodUIT_Validated", Flags).Invoke(f, {Nothing, EventArgs.Empty})
        Assert.Equal("8A1B2C3D4E5F6G7H", f.txtCodUIT.Text)
        f.txtCUITransportator.Text = "RO123"
        Assert.False(CheckAddOk(f))
        f.txtCUITransportator.Text = "RO1234"
        ' With no vehicle selected, saving is refused.
        f.cmbNrVeh.SelectedIndex = -1
        Assert.False(CheckAddOk(f))
        f.cmbNrVeh.SelectedIndex = 0
        ' Unloading "La Locatie" needs the picked "lat;lng" in its condition.
        GetType(frmCodUIT).GetField("statusUI", Flags).SetValue(f, frmCodUIT.StareUI.Normal)
        f.cmbTipDesc.SelectedItem = "La Locatie"
        Assert.False(CheckAddOk(f))
        ' The point is "lat;lng" with five decimals.
        f.txtCondDesc.Text = "44.43210;26.10240"
        Assert.True(CheckAddOk(f))
    End Sub

    <Fact>
    Public Sub Loading_by_POI_keeps_Save_off_until_a_POI_is_chosen_and_stores_its_name()
        Dim f = FormInAdd()
        ' The category combo gets its fixed entries before "La PDI" is chosen.
        f.cmbCatPDIInc.Items.AddRange({"<Toate>", "<Nedefinit>", "<PDI Nou>"})
        f.cmbTipInc.SelectedItem = "La PDI"
        Assert.False(f.btnAdd.Enabled)
        f.cmbPDIInc.Items.Add("Depozit")
        f.cmbPDIInc.SelectedItem = "Depozit"
        ' Picking the POI copies its name into the loading condition.
        Assert.Equal("Depozit", f.txtCondInc.Text)
        Assert.False(f.chkIncarcat.Checked)
        Assert.True(f.btnAdd.Enabled)
    End Sub

    <Fact>
    Public Sub Loading_by_address_is_refused_while_the_loading_address_is_empty()
        Dim f = FormInAdd()
        ' The address is empty before the loading type is chosen.
        f.txtAdrIncarcare.Text = ""
        ' The refusal is a message box; a timer answers it.
        Dim vazut As Boolean = False
        ' A Windows Forms timer ticks on the UI thread, which keeps pumping while the modal box is
        ' open. Without it, the selection below would block. vazut records that the box with that
        ' caption appeared.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each box As Form In Application.OpenForms.Cast(Of Form).ToList
                                     If box.Text = "Eroarea adresa incarcare" AndAlso box.Visible Then vazut = True : box.Close()
                                 Next
                             End Sub
        tmr.Start()
        f.cmbTipInc.SelectedItem = "La Adresa de Incarcare"
        tmr.Stop()
        Assert.True(vazut)
        ' The type falls back to no automatic validation. Appending "" makes Nothing and "" both
        ' count as empty.
        Assert.Equal("Fara Validare Automata", f.cmbTipInc.SelectedItem)
        Assert.Equal("", f.txtCondInc.Text & "")
    End Sub

    <Fact>
    Public Sub Unloading_by_location_takes_the_point_picked_on_the_map_and_the_map_button_goes_back_to_it()
        Dim f = FormInAdd()
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        ' The overlay is created only if missing, as with the POI overlays.
        If m.TempMarkersOverlay Is Nothing Then m.TempMarkersOverlay = New GMapOverlay("Temp")
        GetType(frmCodUIT).GetField("statusUI", Flags).SetValue(f, frmCodUIT.StareUI.Normal)
        f.cmbTipDesc.SelectedItem = "La Locatie"
        GetType(frmCodUIT).GetField("statusUI", Flags).SetValue(f, frmCodUIT.StareUI.Adauga)
        ' tipCerereLoc is a Byte, and FieldInfo.SetValue throws on a boxed Integer, hence CByte.
        GetType(frmCodUIT).GetField("tipCerereLoc", Flags).SetValue(f, CByte(2))
        ' The user clicked the map: frmMain moved the pin; coming back activates the form.
        m.markerChoseUITLoc = New GMarkerGoogle(New PointLatLng(44.4321, 26.1024), GMarkerGoogleType.red_pushpin)
        m.bolChoseUITLoc = True
        GetType(frmCodUIT).GetMethod("frmCodUIT_Activated", Flags).Invoke(f, {Nothing, EventArgs.Empty})
        ' The expected text is built with the same culture formatting as the form, so decimal
        ' separators match on any machine.
        Assert.Equal((44.4321).ToString("F5") & ";" & (26.1024).ToString("F5"), f.txtCondDesc.Text)
        ' The pick flag is expected to be cleared once the point is taken.
        Assert.False(m.bolChoseUITLoc)
        Assert.True(f.btnMapDesc.Enabled)
        Assert.True(f.btnAdd.Enabled)
        GetType(frmCodUIT).GetMethod("btnMapDesc_Click", Flags).Invoke(f, {Nothing, EventArgs.Empty})
        ' The map should recentre on the stored point, checked to four decimals, and the pin
        ' should be tagged for the unloading position.
        Assert.Equal(44.4321, m.MainMap.Position.Lat, 4)
        Assert.Equal(26.1024, m.MainMap.Position.Lng, 4)
        Assert.Equal("DescUITPosCtrl", m.markerChoseUITLoc.Tag)
    End Sub

    ' Against the MariaDB of .ci/run: with the connection lost, a new code is not listed and the form stays in add
    ' mode; a deletion keeps its row and leaves the buttons working.
    <Fact>
    Public Sub Saving_or_deleting_without_the_database_keeps_the_list_as_stored_and_the_form_usable()
        Dim m As frmMain = GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
        m.cmbOLoginServer.Text = "127.0.0.1" : m.User = "admin"
        If m.POICircleOverlay Is Nothing Then m.POICircleOverlay = New GMapOverlay("POICircle")
        If m.POIPolyOverlay Is Nothing Then m.POIPolyOverlay = New GMapOverlay("POIPoly")
        Dim f As New frmCodUIT
        Dim stare = Function() GetType(frmCodUIT).GetField("statusUI", Flags).GetValue(f)
        ' Terminal 7 is named "B-07", matching the combo item, and is removed again in Finally.
        m.MyTerminalsList.Add(7, 7, "B-07", TerminalsType.FM, 1, Nothing, "G", "", "", 0, 0, 0, 0, 1, 0, 1, 0, 1, 0, 0, 1, 1, 0, 0, 0, Nothing, False, "", 0, Nothing, "")
        Try
            f.cmbNrVeh.Items.Add("B-07")
            f.Show()
            ' After Show, the grid holds the single row read from the test database.
            Assert.Equal(1, f.dgvUIT.RowCount)
            ' Port 1 has no server, so every later save or delete loses its connection.
            GetType(frmCodUIT).GetField("DBCon", Flags).SetValue(f, New MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=1;SSL Mode=None"))
            ' The first click enters add mode; the second, after the fields are filled, tries to
            ' save.
            f.btnAdd.PerformClick()
            f.cmbNrVeh.SelectedIndex = 0 : f.cmbTipInc.SelectedIndex = 0 : f.cmbTipDesc.SelectedIndex = 0
            f.txtCodUIT.Text = "8A1B2C3D4E5F6G7J" : f.txtCUITransportator.Text = "RO1234"
            Assert.True(f.btnAdd.Enabled)
            f.btnAdd.PerformClick()
            ' The failed save leaves the list at one row and the form still in add mode.
            Assert.Equal(1, f.dgvUIT.RowCount)
            Assert.Equal(frmCodUIT.StareUI.Adauga, stare())
            f.btnDelete.PerformClick()
            ' The deletion as btnDelete_Click makes it once the question is answered Yes.
            GetType(frmCodUIT).GetField("statusUI", Flags).SetValue(f, frmCodUIT.StareUI.Stergere)
            ' Deleting the bound row with no database is expected to throw. The row stays and the
            ' state returns to Normal.
            Assert.ThrowsAny(Of Exception)(Sub() CType(f.dgvUIT.Rows(0).DataBoundItem, Data.DataRowView).Row.Delete())
            Assert.Equal(1, f.dgvUIT.RowCount)
            Assert.Equal(frmCodUIT.StareUI.Normal, stare())
        Finally
            f.Dispose()
            m.MyTerminalsList.Remove(7UI)
        End Try
    End Sub
End Class
