' Drives the two condition pickers of the UIT code form: one combo chooses when loading is
' validated and one when unloading is validated, and each choice shows its own input controls or
' asks the main form's map for a location. Both change handlers first hide their controls and
' reset the shared field ptlatlng, then set up the chosen type. They finish by calling CheckAddOk
' to enable Add or Modify according to statusUI. Location choices create
' frmMain.markerChoseUITLoc, add it to frmMain.TempMarkersOverlay and set frmMain.bolChoseUITLoc,
' with tipCerereLoc set to 1 for loading or 2 for unloading.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmCodUIT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every field needed to save is filled: the code text at least 16
    ''' characters, the carrier text at least 6, a vehicle selected, and for each side a type plus
    ''' the detail that type needs. Example: a 15-character code gives False at the first test
    ''' whatever else is set. The Catch does not return, so an exception is reported through
    ''' frmMain.SendError and the function yields the Boolean default, False, which keeps the
    ''' buttons disabled.
    ''' </summary>
    Private Function CheckAddOk() As Boolean
        Try
            ' Or evaluates all three tests before deciding, and any one failing gives False.
            If txtCodUIT.Text.Length < 16 Or txtCUITransportator.Text.Length < 6 Or cmbNrVeh.SelectedIndex = -1 Then Return False

            ' A type must be chosen. Only "La PDI" and "La Locatie" need an extra detail; every
            ' other type passes on the selection alone.
            If cmbTipInc.SelectedItem Is Nothing Then Return False
            If cmbTipInc.SelectedItem.ToString = "La PDI" Then
                If cmbPDIInc.SelectedItem Is Nothing Then Return False
            ElseIf cmbTipInc.SelectedItem.ToString = "La Locatie" Then
                ' cmbTipInc_SelectedIndexChanged clears and hides txtCondInc, so after "La
                ' Locatie" is chosen this check keeps Add or Modify disabled until txtCondInc
                ' receives text.
                If String.IsNullOrEmpty(txtCondInc.Text) Then Return False
            End If

            ' Same rules for the unloading side, using cmbTipDesc, cmbPDIDesc and txtCondDesc.
            If cmbTipDesc.SelectedItem Is Nothing Then Return False
            If cmbTipDesc.SelectedItem.ToString = "La PDI" Then
                If cmbPDIDesc.SelectedItem Is Nothing Then Return False
            ElseIf cmbTipDesc.SelectedItem.ToString = "La Locatie" Then
                If String.IsNullOrEmpty(txtCondDesc.Text) Then Return False
            End If

            Return True

        Catch ex As Exception
            frmMain.SendError("CheckAddOk", ex)
        End Try
    End Function

    Private Sub txtCodUIT_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCodUIT.KeyUp
        If e.KeyData = Keys.V And e.Modifiers = Keys.Control Then
            txtCodUIT.Paste()
        End If
        If e.KeyData = Keys.C And e.Modifiers = Keys.Control Then
            txtCodUIT.Copy()
        End If
        If e.KeyData = Keys.X And e.Modifiers = Keys.Control Then
            txtCodUIT.Cut()
        End If
    End Sub

    Private Sub txtCUITransportator_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCUITransportator.KeyUp
        If e.KeyData = Keys.V And e.Modifiers = Keys.Control Then
            txtCUITransportator.Paste()
        End If
        If e.KeyData = Keys.C And e.Modifiers = Keys.Control Then
            txtCUITransportator.Copy()
        End If
        If e.KeyData = Keys.X And e.Modifiers = Keys.Control Then
            txtCUITransportator.Cut()
        End If
    End Sub

    ''' <summary>
    ''' Reconfigures the loading-condition controls whenever the type changes, but only while
    ''' statusUI is Edit or Adauga; in any other state the form is left untouched.
    ''' </summary>
    Private Sub cmbTipInc_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTipInc.SelectedIndexChanged
        Try
            If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
                ' Everything is hidden, txtCondInc is emptied and ptlatlng is reset first, so no
                ' control or point from the previous type survives; each Case then shows only what
                ' it needs.
                dtpDataIncCond.Visible = False
                cmbCatPDIInc.Visible = False
                cmbPDIInc.Visible = False
                lblCondInc.Visible = False
                txtCondInc.Visible = False
                txtCondInc.Text = Nothing
                btnMapInc.Enabled = False
                btnMapInc.Visible = False
                ptlatlng = New PointLatLng

                Select Case cmbTipInc.SelectedItem.ToString
                    Case "Fara Validare Automata"
                        ' chkIncarcat is checked only for the no-automatic-validation type; every
                        ' other loading type clears it.
                        chkIncarcat.Checked = True

                    Case "La Data Incarcarii"
                        chkIncarcat.Checked = False
                    Case "La Data de"
                        dtpDataIncCond.Visible = True
                        lblCondInc.Visible = True
                        ' A loading date defaults to today, while the unloading side defaults to
                        ' tomorrow.
                        dtpDataIncCond.Value = Now.Date
                        chkIncarcat.Checked = False

                    Case "La PDI"
                        cmbCatPDIInc.Visible = True
                        cmbPDIInc.Visible = True
                        lblCondInc.Visible = True
                        ' The first category is preselected but the PDI itself is cleared, so
                        ' CheckAddOk returns False until the user picks one.
                        cmbCatPDIInc.SelectedIndex = 0
                        cmbPDIInc.SelectedIndex = -1
                        chkIncarcat.Checked = False

                    Case "La Locatie"
                        chkIncarcat.Checked = False
                        ' 1 marks a loading-side location request; cmbTipDesc_SelectedIndexChanged
                        ' uses 2 for unloading.
                        tipCerereLoc = 1
                        MessageBox.Show("Faceti Click pe harta la locatia unde se va face incarcarea, " & vbCrLf & "dupa care reveniti la fereastra cu coduri UIT si continuati.", "Selectare locatie Incarcare")
                        ' ptlatlng was just reset, so the marker starts at a default PointLatLng,
                        ' and the message above asks the user to click the real spot on the map.
                        frmMain.markerChoseUITLoc = New GMarkerGoogle(ptlatlng, GMarkerGoogleType.red_pushpin)
                        frmMain.markerChoseUITLoc.ToolTipText = "Locatia pt validarea codului UIT"
                        frmMain.markerChoseUITLoc.ToolTip.Offset = New Point(20, -50)
                        frmMain.markerChoseUITLoc.ToolTipMode = MarkerTooltipMode.Always
                        frmMain.markerChoseUITLoc.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        frmMain.markerChoseUITLoc.ToolTip.TextPadding = New Size(5, 5)
                        frmMain.markerChoseUITLoc.Tag = "IncUITPosCtrl"
                        frmMain.TempMarkersOverlay.Markers.Add(frmMain.markerChoseUITLoc)
                        frmMain.bolChoseUITLoc = True
                        ' Restoring a minimized main window and focusing its map lets the user
                        ' click straight onto the map.
                        If frmMain.WindowState = FormWindowState.Minimized Then frmMain.WindowState = FormWindowState.Normal
                        frmMain.MainMap.Focus()

                    Case "La Adresa de Incarcare"
                        chkIncarcat.Checked = False
                        If Not String.IsNullOrEmpty(txtAdrIncarcare.Text) Then
                            MessageBox.Show("Se va incerca identificare pe harta a adresei de incarcare." & vbCrLf & "Daca este identificate se va afisa un pin pe harta la locatie," & vbCrLf & "dupa care reveniti la fereastra cu coduri UIT si continuati.", "Selectare locatie descarcare", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            ' GetPositionByKeywords writes the found point into ptlatlng by
                            ' reference and returns a status. Only OK counts as found, and in that
                            ' case the map is also centered on the point.
                            Dim stat As GeoCoderStatusCode = frmMain.MainMap.GetPositionByKeywords(txtAdrIncarcare.Text, ptlatlng)
                            If stat = GeoCoderStatusCode.OK Then
                                frmMain.markerChoseUITLoc = New GMarkerGoogle(ptlatlng, GMarkerGoogleType.red_pushpin)
                                frmMain.markerChoseUITLoc.ToolTipText = txtAdrIncarcare.Text
                                frmMain.markerChoseUITLoc.ToolTip.Offset = New Point(20, -50)
                                frmMain.markerChoseUITLoc.ToolTipMode = MarkerTooltipMode.Always
                                frmMain.markerChoseUITLoc.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                                frmMain.markerChoseUITLoc.ToolTip.TextPadding = New Size(5, 5)
                                frmMain.markerChoseUITLoc.Tag = "IncUITPosCtrl"
                                frmMain.TempMarkersOverlay.Markers.Add(frmMain.markerChoseUITLoc)
                                tipCerereLoc = 1
                                frmMain.bolChoseUITLoc = True
                                If frmMain.WindowState = FormWindowState.Minimized Then frmMain.WindowState = FormWindowState.Normal
                                frmMain.MainMap.Position = ptlatlng
                                frmMain.MainMap.Focus()
                            Else
                                MessageBox.Show("Eroare la gasirea adresei.", "Cautare Adresa", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                ' On a failed lookup the combo goes back to its first item. When
                                ' that changes SelectedIndex, this handler runs again and redoes
                                ' the reset for that item.
                                cmbTipInc.SelectedIndex = 0
                            End If
                        Else
                            MessageBox.Show("Completati campul 'Adresa Incarcare'.", "Eroarea adresa incarcare", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            ' An empty loading address is refused the same way, before any lookup
                            ' is tried.
                            cmbTipInc.SelectedIndex = 0
                        End If
                End Select

                ' The save button is re-evaluated for the current mode after every type change,
                ' because the new type may add or drop a required detail.
                If statusUI = StareUI.Edit Then btnModify.Enabled = CheckAddOk()
                If statusUI = StareUI.Adauga Then btnAdd.Enabled = CheckAddOk()
            End If

        Catch ex As Exception
            frmMain.SendError("cmbTipInc_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors cmbTipInc_SelectedIndexChanged for the unloading condition, except that it leaves
    ''' chkIncarcat alone and uses tipCerereLoc 2.
    ''' </summary>
    Private Sub cmbTipDesc_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTipDesc.SelectedIndexChanged
        Try
            If statusUI = StareUI.Edit Or statusUI = StareUI.Adauga Then
                dtpDataDescCond.Visible = False
                cmbCatPDIDesc.Visible = False
                cmbPDIDesc.Visible = False
                lblCondDesc.Visible = False
                txtCondDesc.Visible = False
                txtCondDesc.Text = Nothing
                btnMapDesc.Enabled = False
                btnMapDesc.Visible = False
                ptlatlng = New PointLatLng

                Select Case cmbTipDesc.SelectedItem.ToString
                    ' These four types need no extra input, so the reset above is all they do.
                    Case "Fara Validare Automata"

                    Case "La Data Expirarii"

                    Case "La Cod Nou"

                    Case "Ziua Urmatoare Incarcarii"

                    Case "La Data de"
                        dtpDataDescCond.Visible = True
                        lblCondDesc.Visible = True
                        ' The unloading date defaults to tomorrow, one day after the loading
                        ' default.
                        dtpDataDescCond.Value = Now.Date.AddDays(1)

                    Case "La PDI"
                        cmbCatPDIDesc.Visible = True
                        cmbPDIDesc.Visible = True
                        lblCondDesc.Visible = True
                        cmbCatPDIDesc.SelectedIndex = 0
                        ' As on the loading side, the PDI is cleared, so CheckAddOk stays False
                        ' until one is chosen.
                        cmbPDIDesc.SelectedIndex = -1

                    Case "La Locatie"
                        tipCerereLoc = 2
                        MessageBox.Show("Faceti Click pe harta la locatia unde se va face descarcarea, " & vbCrLf & "dupa care reveniti la fereastra cu coduri UIT si continuati.", "Selectare locatie descarcare")
                        ' Built like the loading marker but without a Tag; it likewise starts at
                        ' the reset ptlatlng until the user clicks the map.
                        frmMain.markerChoseUITLoc = New GMarkerGoogle(ptlatlng, GMarkerGoogleType.red_pushpin)
                        frmMain.markerChoseUITLoc.ToolTipText = "Locatia pt validarea codului UIT"
                        frmMain.markerChoseUITLoc.ToolTip.Offset = New Point(20, -50)
                        frmMain.markerChoseUITLoc.ToolTipMode = MarkerTooltipMode.Always
                        frmMain.markerChoseUITLoc.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                        frmMain.markerChoseUITLoc.ToolTip.TextPadding = New Size(5, 5)
                        frmMain.TempMarkersOverlay.Markers.Add(frmMain.markerChoseUITLoc)
                        frmMain.bolChoseUITLoc = True
                        If frmMain.WindowState = FormWindowState.Minimized Then frmMain.WindowState = FormWindowState.Normal
                        frmMain.MainMap.Focus()

                    Case "La Adresa de Descarcare"
                        If Not String.IsNullOrEmpty(txtAdrDescarcare.Text) Then
                            MessageBox.Show("Se va incerca identificare pe harta a adresei de descarcare." & vbCrLf & "Daca este identificate se va afisa un pin pe harta la locatie," & vbCrLf & "dupa care reveniti la fereastra cu coduri UIT si continuati.", "Selectare locatie descarcare", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            ' Same geocoding flow as on the loading side: the result goes into
                            ' ptlatlng and the map is centered on it.
                            Dim stat As GeoCoderStatusCode = frmMain.MainMap.GetPositionByKeywords(txtAdrDescarcare.Text, ptlatlng)
                            If stat = GeoCoderStatusCode.OK Then
                                frmMain.markerChoseUITLoc = New GMarkerGoogle(ptlatlng, GMarkerGoogleType.red_pushpin)
                                frmMain.markerChoseUITLoc.ToolTipText = txtAdrDescarcare.Text
                                frmMain.markerChoseUITLoc.ToolTip.Offset = New Point(20, -50)
                                frmMain.markerChoseUITLoc.ToolTipMode = MarkerTooltipMode.Always
                                frmMain.markerChoseUITLoc.ToolTip.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
                                frmMain.markerChoseUITLoc.ToolTip.TextPadding = New Size(5, 5)
                                frmMain.TempMarkersOverlay.Markers.Add(frmMain.markerChoseUITLoc)
                                tipCerereLoc = 2
                                frmMain.bolChoseUITLoc = True
                                If frmMain.WindowState = FormWindowState.Minimized Then frmMain.WindowState = FormWindowState.Normal
                                frmMain.MainMap.Position = ptlatlng
                                frmMain.MainMap.Focus()
                            Else
                                MessageBox.Show("Eroare la gasirea adresei.", "Cautare Adresa", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                ' Falling back to index 0 re-enters this handler when the index
                                ' changes, which hides the controls again.
                                cmbTipDesc.SelectedIndex = 0
                            End If
                        Else
                            MessageBox.Show("Completati campul 'Adresa Descarcare'.", "Eroarea adresa descarcare", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            ' An empty unloading address is rejected before any lookup, with the
                            ' same fallback to the first item.
                            cmbTipDesc.SelectedIndex = 0
                        End If
                End Select

                ' Same re-check as on the loading side, since the unloading detail also feeds
                ' CheckAddOk.
                If statusUI = StareUI.Edit Then btnModify.Enabled = CheckAddOk()
                If statusUI = StareUI.Adauga Then btnAdd.Enabled = CheckAddOk()
            End If

        Catch ex As Exception
            frmMain.SendError("cmbTipDesc_SelectedIndexChanged", ex)
        End Try
    End Sub

End Class
