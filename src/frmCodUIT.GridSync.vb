' Keeps the UIT editor's input controls and the grid dgvUIT in step in both directions: selecting
' a row copies its cells into the controls, and SetDGVFromControls writes the controls back into a
' row index the caller chooses. The selected load and unload condition types decide which helper
' controls are shown, and txtCondInc or txtCondDesc holds the stored condition as a "yyyy-MM-dd
' HH:mm" date, a PDI name or "lat;lng" coordinates. The map buttons center frmMain's map on a PDI
' or on coordinates, and for coordinates they also drop markerChoseUITLoc on its temporary
' overlay. When the form is activated again after frmMain flags a chosen location, that marker's
' position is copied into the side named by tipCerereLoc, and the temporary markers are cleared.
' The handlers that rewrite condition values act only while statusUI is Adauga or Edit, each
' rewrite re-runs CheckAddOk for the matching button, and the timer refreshes only in Normal.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmCodUIT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every control from the current row, hides all condition helpers, then shows again only
    ''' those the selected load and unload types need. It returns without change when no row is
    ''' current. Cells are assigned through implicit conversion, so each cell must hold something
    ''' convertible to its target property, such as a Boolean for the checkboxes or a date for the
    ''' pickers.
    ''' </summary>
    Private Sub SetControlsFromDGV()

        If dgvUIT.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' The branches below read dgvUIT.CurrentRow.Index again, and it is the same row as idx.
        Dim idx As Integer = dgvUIT.CurrentRow.Index

        txtCodUIT.Text = dgvUIT.Rows(idx).Cells("coldgvUITCodUIT").Value
        txtCUITransportator.Text = dgvUIT.Rows(idx).Cells("coldgvUITCUI").Value
        cmbNrVeh.Text = dgvUIT.Rows(idx).Cells("coldgvUITNrVeh").Value
        cmbNrRemorca.Text = dgvUIT.Rows(idx).Cells("coldgvUITNrRem").Value
        txtNumeTransportator.Text = dgvUIT.Rows(idx).Cells("coldgvUITTransName").Value
        txtNumeDeclarant.Text = dgvUIT.Rows(idx).Cells("coldgvUITDeclName").Value
        chkIncarcat.Checked = dgvUIT.Rows(idx).Cells("coldgvUITIncarcat").Value
        dtpDataIncarcare.Value = dgvUIT.Rows(idx).Cells("coldgvUITDateInc").Value
        txtAdrIncarcare.Text = dgvUIT.Rows(idx).Cells("coldgvUITAdrInc").Value
        txtAdrIncarcareMoreInfo.Text = dgvUIT.Rows(idx).Cells("coldgvUITAdrIncAlt").Value
        ' The condition branches further down test cmbTipInc.SelectedItem, not the text set here.
        cmbTipInc.Text = dgvUIT.Rows(idx).Cells("coldgvUITTipInc").Value
        txtCondInc.Text = dgvUIT.Rows(idx).Cells("coldgvUITCondInc").Value
        chkDescarcat.Checked = dgvUIT.Rows(idx).Cells("coldgvUITDescarcat").Value
        dtpDataDescarcare.Value = dgvUIT.Rows(idx).Cells("coldgvUITDateDesc").Value
        txtAdrDescarcare.Text = dgvUIT.Rows(idx).Cells("coldgvUITAdrDesc").Value
        txtAdrDescarcareMoreInfo.Text = dgvUIT.Rows(idx).Cells("coldgvUITAdrDescAlt").Value
        cmbTipDesc.Text = dgvUIT.Rows(idx).Cells("coldgvUITTipDesc").Value
        txtCondDesc.Text = dgvUIT.Rows(idx).Cells("coldgvUITCondDesc").Value

        'nu folosim controlele
        lblCondInc.Visible = False
        dtpDataIncCond.Visible = False
        cmbCatPDIInc.Visible = False
        cmbPDIInc.Visible = False
        btnMapInc.Enabled = False
        btnMapInc.Visible = False
        txtCondInc.Visible = False
        lblCondDesc.Visible = False
        dtpDataDescCond.Visible = False
        cmbCatPDIDesc.Visible = False
        cmbPDIDesc.Visible = False
        btnMapDesc.Enabled = False
        btnMapDesc.Visible = False
        txtCondDesc.Visible = False

        ' Every helper was hidden just above, so each case only turns on what its type needs; a
        ' type with no case keeps them all hidden.
        If cmbTipInc.SelectedItem IsNot Nothing Then
            Dim strTipCurent As String = cmbTipInc.SelectedItem.ToString

            Select Case strTipCurent
                ' These types carry no extra value, so the helpers stay hidden.
                Case "Fara Validare Automata", "La Data Incarcarii"
                    'e deja initial Nothing
                Case "La Data de"
                    Dim dateTemp As DateTime
                    ' A stored value that parses as a date sets the picker and rewrites the text
                    ' box in the same "yyyy-MM-dd HH:mm" form that dtpDataIncCond_ValueChanged
                    ' produces.
                    If DateTime.TryParse(dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvUITCondInc").Value, dateTemp) Then
                        dtpDataIncCond.Value = dateTemp
                        txtCondInc.Text = dateTemp.ToString("yyyy-MM-dd HH:mm")
                    Else
                        ' An unparsable value puts tomorrow at midnight in the picker; in Normal
                        ' state the text box keeps the stored value, because the ValueChanged
                        ' handler writes only in Adauga or Edit.
                        dtpDataIncCond.Value = Now.Date.AddDays(1)
                    End If
                    lblCondInc.Visible = True
                    dtpDataIncCond.Visible = True
                Case "La PDI"
                    ' txtCondInc was filled from this same cell at the top, so the PDI is matched
                    ' by its name; an empty cell selects the first entry instead, and either
                    ' selection can fire cmbPDIInc_SelectedIndexChanged.
                    If Not String.IsNullOrEmpty(dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvUITCondInc").Value) Then
                        cmbPDIInc.SelectedItem = txtCondInc.Text
                    Else
                        cmbPDIInc.SelectedIndex = 0
                    End If
                    cmbCatPDIInc.Visible = True
                    cmbPDIInc.Visible = True
                    lblCondInc.Visible = True
                    btnMapInc.Enabled = True
                    btnMapInc.Visible = True
                Case "La Locatie", "La Adresa de Incarcare"
                    ' Location values are "lat;lng" written with "F5" in frmCodUIT_Activated; both
                    ' that formatting and CDbl use the current culture, and the ";" separator
                    ' keeps the split intact where the decimal separator is a comma. A value
                    ' without ";" makes Parts(1) throw.
                    If Not String.IsNullOrEmpty(txtCondInc.Text) Then


                        Dim Parts As String() = dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvUITCondInc").Value.ToString.Split(";")

                        ' ptlatlng is form-level state shared with the map buttons and the
                        ' Activated handler; btnMapInc parses txtCondInc again itself, so this
                        ' copy only keeps the last parsed point.
                        ptlatlng.Lat = CDbl(Parts(0))
                        ptlatlng.Lng = CDbl(Parts(1))
                        btnMapInc.Enabled = True
                        btnMapInc.Visible = True
                        lblCondInc.Visible = True
                        txtCondInc.Visible = True

                    End If

            End Select
        End If

        ' The unload side mirrors the load side, with its own controls and its own address type
        ' name.
        If cmbTipDesc.SelectedItem IsNot Nothing Then
            Dim strTipCurent As String = cmbTipDesc.SelectedItem.ToString

            Select Case strTipCurent
                Case "La Data de"
                    Dim dateTemp As DateTime
                    If DateTime.TryParse(dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvUITCondDesc").Value, dateTemp) Then
                        dtpDataDescCond.Value = dateTemp
                        txtCondDesc.Text = dateTemp.ToString("yyyy-MM-dd HH:mm")
                    Else
                        dtpDataDescCond.Value = Now.Date.AddDays(1)
                    End If

                    dtpDataDescCond.Visible = True
                    lblCondDesc.Visible = True
                Case "La PDI"
                    If Not String.IsNullOrEmpty(dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvUITCondDesc").Value) Then
                        cmbPDIDesc.SelectedItem = txtCondDesc.Text
                    Else
                        cmbPDIDesc.SelectedIndex = 0
                    End If

                    cmbCatPDIDesc.Visible = True
                    cmbPDIDesc.Visible = True
                    lblCondDesc.Visible = True
                    btnMapDesc.Enabled = True
                    btnMapDesc.Visible = True
                Case "La Locatie", "La Adresa de Descarcare"
                    If Not String.IsNullOrEmpty(txtCondDesc.Text) Then

                        Dim Parts As String() = dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvUITCondDesc").Value.ToString.Split(";")

                        ptlatlng.Lat = CDbl(Parts(0))
                        ptlatlng.Lng = CDbl(Parts(1))

                        lblCondDesc.Visible = True
                        btnMapDesc.Enabled = True
                        btnMapDesc.Visible = True
                        txtCondDesc.Visible = True

                    End If

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Inverse of SetControlsFromDGV: it writes every editable control into row ix, storing the
    ''' condition text box as the condition cell. The caller picks ix, and an out-of-range index
    ''' throws. coldgvGeneratAuto is not written, so that flag keeps its existing value.
    ''' </summary>
    Private Sub SetDGVFromControls(ByVal ix As Integer)

        dgvUIT.Rows(ix).Cells("coldgvUITCodUIT").Value = txtCodUIT.Text
        dgvUIT.Rows(ix).Cells("coldgvUITCUI").Value = txtCUITransportator.Text
        dgvUIT.Rows(ix).Cells("coldgvUITNrVeh").Value = cmbNrVeh.Text
        dgvUIT.Rows(ix).Cells("coldgvUITNrRem").Value = cmbNrRemorca.Text
        dgvUIT.Rows(ix).Cells("coldgvUITTransName").Value = txtNumeTransportator.Text
        dgvUIT.Rows(ix).Cells("coldgvUITDeclName").Value = txtNumeDeclarant.Text
        dgvUIT.Rows(ix).Cells("coldgvUITIncarcat").Value = chkIncarcat.Checked
        dgvUIT.Rows(ix).Cells("coldgvUITDateInc").Value = dtpDataIncarcare.Value
        dgvUIT.Rows(ix).Cells("coldgvUITAdrInc").Value = txtAdrIncarcare.Text
        dgvUIT.Rows(ix).Cells("coldgvUITAdrIncAlt").Value = txtAdrIncarcareMoreInfo.Text
        dgvUIT.Rows(ix).Cells("coldgvUITTipInc").Value = cmbTipInc.Text
        dgvUIT.Rows(ix).Cells("coldgvUITCondInc").Value = txtCondInc.Text
        dgvUIT.Rows(ix).Cells("coldgvUITDescarcat").Value = chkDescarcat.Checked
        dgvUIT.Rows(ix).Cells("coldgvUITDateDesc").Value = dtpDataDescarcare.Value
        dgvUIT.Rows(ix).Cells("coldgvUITAdrDesc").Value = txtAdrDescarcare.Text
        dgvUIT.Rows(ix).Cells("coldgvUITAdrDescAlt").Value = txtAdrDescarcareMoreInfo.Text
        dgvUIT.Rows(ix).Cells("coldgvUITTipDesc").Value = cmbTipDesc.Text
        dgvUIT.Rows(ix).Cells("coldgvUITCondDesc").Value = txtCondDesc.Text

    End Sub

    ''' <summary>
    ''' In Adauga state, picking a vehicle looks up frmMain.MyTerminalsList by the selected text
    ''' and, only for an entry with Id &gt; 0, fills the transporter CUI, the name and the trailer.
    ''' CheckAddOk runs in every state. Any exception, for example when nothing is selected, is
    ''' passed to frmMain.SendError.
    ''' </summary>
    Private Sub cmbNrVeh_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNrVeh.SelectedIndexChanged
        Try
            If statusUI = StareUI.Adauga Then
                With frmMain.MyTerminalsList(cmbNrVeh.SelectedItem.ToString)
                    If .Id > 0 Then
                        cmbNrVeh.BackColor = SystemColors.Window
                        txtCUITransportator.Text = .CUI
                        txtNumeTransportator.Text = .Group
                        cmbNrRemorca.Text = .NrVagon

                    End If
                End With
            End If
            btnAdd.Enabled = CheckAddOk()
        Catch ex As Exception
            frmMain.SendError("cmbNrVeh_SelectedIndexChanged", ex)
        End Try

    End Sub

    ''' <summary>
    ''' The date becomes the condition text in "yyyy-MM-dd HH:mm", which also fires
    ''' txtCondInc_TextChanged, and chkIncarcat is cleared, so a pending date condition and the
    ''' loaded flag are not both set.
    ''' </summary>
    Private Sub dtpDataIncCond_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDataIncCond.ValueChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            txtCondInc.Text = dtpDataIncCond.Value.ToString("yyyy-MM-dd HH:mm")
            chkIncarcat.Checked = False
        End If
    End Sub

    Private Sub dtpDataDescCond_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDataDescCond.ValueChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            txtCondDesc.Text = dtpDataDescCond.Value.ToString("yyyy-MM-dd HH:mm")
            chkDescarcat.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the controls on every selection change; Delete is enabled only when the row's
    ''' coldgvGeneratAuto cell is False, and Add is re-enabled whatever the selection.
    ''' </summary>
    Private Sub dgvUIT_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvUIT.SelectionChanged
        SetControlsFromDGV()
        If dgvUIT.CurrentRow IsNot Nothing Then
            btnDelete.Enabled = Not dgvUIT.Rows(dgvUIT.CurrentRow.Index).Cells("coldgvGeneratAuto").Value
            btnModify.Enabled = True
        Else
            btnModify.Enabled = False
            btnDelete.Enabled = False
        End If
        btnAdd.Enabled = True
    End Sub

    ''' <summary>
    ''' In Adauga or Edit the chosen PDI name becomes the condition and the loaded flag is cleared;
    ''' the map button is enabled whenever a load type is selected, even in Normal state.
    ''' </summary>
    Private Sub cmbPDIInc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPDIInc.SelectedIndexChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            txtCondInc.Text = cmbPDIInc.SelectedItem
            chkIncarcat.Checked = False
            If statusUI = StareUI.Edit Then
                btnModify.Enabled = CheckAddOk()
            End If
            If statusUI = StareUI.Adauga Then
                btnAdd.Enabled = CheckAddOk()
            End If
        End If
        If cmbTipInc.SelectedItem IsNot Nothing Then
            btnMapInc.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as cmbPDIInc_SelectedIndexChanged, for the unload side.
    ''' </summary>
    Private Sub cmbPDIDesc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPDIDesc.SelectedIndexChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            txtCondDesc.Text = cmbPDIDesc.SelectedItem
            chkDescarcat.Checked = False
            If statusUI = StareUI.Edit Then
                btnModify.Enabled = CheckAddOk()
            End If
            If statusUI = StareUI.Adauga Then
                btnAdd.Enabled = CheckAddOk()
            End If
        End If
        If cmbTipDesc.SelectedItem IsNot Nothing Then
            btnMapDesc.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' For a PDI, the coordinates come from frmMain.GetLngLonFromPOI; for a location they are
    ''' parsed from txtCondInc and a marker is added as well. An empty point changes nothing, and
    ''' otherwise the map is centered at zoom 17, frmMain is restored if it is minimized, and its
    ''' map gets focus. A missing type selection or bad coordinates end in frmMain.SendError.
    ''' </summary>
    Private Sub btnMapInc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMapInc.Click

        Try
            Select Case cmbTipInc.SelectedItem.ToString
                Case "La PDI"
                    If cmbPDIInc.SelectedItem Is Nothing Then
                        Exit Select
                    End If
                    ptlatlng = frmMain.GetLngLonFromPOI(cmbPDIInc.SelectedItem.ToString)
                    If Not ptlatlng.IsEmpty Then
                        frmMain.MainMap.Position = ptlatlng
                        frmMain.MainMap.Zoom = 17
                        If frmMain.WindowState = FormWindowState.Minimized Then
                            frmMain.WindowState = FormWindowState.Normal
                        End If
                        frmMain.MainMap.Focus()
                    End If
                Case "La Locatie", "La Adresa de Incarcare"
                    Dim Parts1 As String() = txtCondInc.Text.Split(";")
                    ptlatlng = New PointLatLng(CDbl(Parts1(0)), CDbl(Parts1(1)))
                    If Not ptlatlng.IsEmpty Then
                        frmMain.MainMap.Position = ptlatlng
                        frmMain.MainMap.Zoom = 17
                        ' frmCodUIT_Activated reads this marker's Position back when
                        ' frmMain.bolChoseUITLoc is set, then clears the overlay and drops the
                        ' reference.
                        frmMain.markerChoseUITLoc = New GMarkerGoogle(ptlatlng, GMarkerGoogleType.black_small)
                        frmMain.markerChoseUITLoc.ToolTipText = "Locatia pt validarea codului UIT"
                        frmMain.markerChoseUITLoc.ToolTip.Offset = New Point(20, -50)
                        frmMain.markerChoseUITLoc.ToolTipMode = MarkerTooltipMode.Always
                        frmMain.markerChoseUITLoc.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        frmMain.markerChoseUITLoc.ToolTip.TextPadding = New Size(5, 5)
                        frmMain.TempMarkersOverlay.Markers.Add(frmMain.markerChoseUITLoc)
                        If frmMain.WindowState = FormWindowState.Minimized Then
                            frmMain.WindowState = FormWindowState.Normal
                        End If
                        frmMain.MainMap.Focus()
                    End If
            End Select
        Catch ex As Exception
            frmMain.SendError("btnMapInc_Click", ex)
        End Try
    End Sub

    Private Sub btnMapDesc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMapDesc.Click

        Try
            Select Case cmbTipDesc.SelectedItem.ToString
                Case "La PDI"
                    If cmbPDIDesc.SelectedItem Is Nothing Then
                        Exit Select
                    End If
                    ptlatlng = frmMain.GetLngLonFromPOI(cmbPDIDesc.SelectedItem.ToString)
                    If Not ptlatlng.IsEmpty Then
                        frmMain.MainMap.Position = ptlatlng
                        frmMain.MainMap.Zoom = 17
                        If frmMain.WindowState = FormWindowState.Minimized Then
                            frmMain.WindowState = FormWindowState.Normal
                        End If
                        frmMain.MainMap.Focus()
                    End If
                Case "La Locatie", "La Adresa de Descarcare"
                    Dim Parts1 As String() = txtCondDesc.Text.Split(";")
                    ptlatlng = New PointLatLng(CDbl(Parts1(0)), CDbl(Parts1(1)))
                    If Not ptlatlng.IsEmpty Then
                        frmMain.MainMap.Position = ptlatlng
                        frmMain.MainMap.Zoom = 17
                        frmMain.markerChoseUITLoc = New GMarkerGoogle(ptlatlng, GMarkerGoogleType.black_small)
                        frmMain.markerChoseUITLoc.ToolTipText = "Locatia pt validarea codului UIT"
                        frmMain.markerChoseUITLoc.ToolTip.Offset = New Point(20, -50)
                        frmMain.markerChoseUITLoc.ToolTipMode = MarkerTooltipMode.Always
                        frmMain.markerChoseUITLoc.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        frmMain.markerChoseUITLoc.ToolTip.TextPadding = New Size(5, 5)
                        ' Only the unload marker carries this Tag; the load marker added in
                        ' btnMapInc_Click has none.
                        frmMain.markerChoseUITLoc.Tag = "DescUITPosCtrl"
                        frmMain.TempMarkersOverlay.Markers.Add(frmMain.markerChoseUITLoc)
                        If frmMain.WindowState = FormWindowState.Minimized Then
                            frmMain.WindowState = FormWindowState.Normal
                        End If
                        frmMain.MainMap.Focus()
                    End If
            End Select
        Catch ex As Exception
            frmMain.SendError("btnMapDesc_Click", ex)
        End Try

    End Sub

    ''' <summary>
    ''' The marker's position is read before the overlay is cleared below, since the clear discards
    ''' it. tipCerereLoc picks the side, 1 for load and 2 for unload, and a side takes the point
    ''' only if its type is a location type. An empty point resets that side's type to the first
    ''' item instead, and tipCerereLoc goes back to 0 once the point is handled.
    ''' </summary>
    Private Sub frmCodUIT_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        Try
            If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
                If frmMain.bolChoseUITLoc Then
                    frmMain.bolChoseUITLoc = False
                    ptlatlng = frmMain.markerChoseUITLoc.Position
                    ' A location or a found address takes the position only for its own side.
                    If tipCerereLoc = 1 AndAlso (cmbTipInc.SelectedItem.ToString = "La Locatie" Or cmbTipInc.SelectedItem.ToString = "La Adresa de Incarcare") Then
                        If ptlatlng.IsEmpty Then
                            cmbTipInc.SelectedIndex = 0
                        Else
                            ' Five decimals in "lat;lng" form: Lat 45.5 and Lng 25.25 become
                            ' "45.50000;25.25000" under a culture whose decimal separator is ".".
                            txtCondInc.Text = ptlatlng.Lat.ToString("F5") & ";" & ptlatlng.Lng.ToString("F5")
                            txtCondInc.Visible = True
                            btnMapInc.Enabled = True
                            btnMapInc.Visible = True
                            chkIncarcat.Checked = False
                        End If
                    End If
                    If tipCerereLoc = 2 AndAlso (cmbTipDesc.SelectedItem.ToString = "La Locatie" Or cmbTipDesc.SelectedItem.ToString = "La Adresa de Descarcare") Then
                        If ptlatlng.IsEmpty Then
                            cmbTipDesc.SelectedIndex = 0
                        Else
                            txtCondDesc.Text = ptlatlng.Lat.ToString("F5") & ";" & ptlatlng.Lng.ToString("F5")
                            txtCondDesc.Visible = True
                            btnMapDesc.Enabled = True
                            btnMapDesc.Visible = True
                            chkDescarcat.Checked = False
                        End If
                    End If
                    tipCerereLoc = 0
                End If
            End If
            ' This runs in every state, so each return to this form starts with no temporary
            ' markers and no chosen-location marker.
            frmMain.TempMarkersOverlay.Markers.Clear()
            If frmMain.markerChoseUITLoc IsNot Nothing Then
                frmMain.markerChoseUITLoc = Nothing
            End If
        Catch ex As Exception
            frmMain.SendError("frmCodUIT_Activated", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Any change to the load condition, whether typed or set by the pickers, PDI combo or map,
    ''' re-checks CheckAddOk for the button of the current mode.
    ''' </summary>
    Private Sub txtCondInc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCondInc.TextChanged
        If statusUI = StareUI.Edit Then
            btnModify.Enabled = CheckAddOk()
        End If
        If statusUI = StareUI.Adauga Then
            btnAdd.Enabled = CheckAddOk()
        End If
    End Sub

    Private Sub txtCondDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCondDesc.TextChanged
        If statusUI = StareUI.Edit Then
            btnModify.Enabled = CheckAddOk()
        End If
        If statusUI = StareUI.Adauga Then
            btnAdd.Enabled = CheckAddOk()
        End If
    End Sub

    ''' <summary>
    ''' Ticking the loaded flag resets the load type to the first item; unticking leaves the type
    ''' unchanged.
    ''' </summary>
    Private Sub chkIncarcat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncarcat.CheckedChanged
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            If chkIncarcat.Checked Then
                cmbTipInc.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so it reacts to user clicks only; Checked already
    ''' holds the toggled value here, and the code that clears chkDescarcat does not raise this
    ''' event.
    ''' </summary>
    Private Sub chkDescarcat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDescarcat.Click
        If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
            If chkDescarcat.Checked Then
                cmbTipDesc.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshing only in Normal state keeps a refresh from overwriting values while a record is
    ''' being added or edited.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

        If statusUI = StareUI.Normal Then
            btnRefresh_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The modes held in statusUI: the handlers here test Normal, Adauga and Edit, and no code here
    ''' tests Stergere.
    ''' </summary>
    Public Enum StareUI As Integer
        Normal = 0
        Adauga = 1
        Edit = 2
        Stergere = 3
    End Enum

End Class
