<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPozKm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDrum = New System.Windows.Forms.Label()
        Me.txtDrum = New System.Windows.Forms.TextBox()
        Me.lblKm = New System.Windows.Forms.Label()
        Me.numKm = New System.Windows.Forms.NumericUpDown()
        Me.lblCatDrum = New System.Windows.Forms.Label()
        Me.cmbCatDrum = New System.Windows.Forms.ComboBox()
        Me.lblLat = New System.Windows.Forms.Label()
        Me.numLat = New System.Windows.Forms.NumericUpDown()
        Me.lblLon = New System.Windows.Forms.Label()
        Me.numLon = New System.Windows.Forms.NumericUpDown()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDrum
        '
        Me.lblDrum.AutoSize = True
        Me.lblDrum.Location = New System.Drawing.Point(12, 15)
        Me.lblDrum.Name = "lblDrum"
        Me.lblDrum.Size = New System.Drawing.Size(36, 13)
        Me.lblDrum.TabIndex = 0
        Me.lblDrum.Text = "Drum:"
        '
        'txtDrum
        '
        Me.txtDrum.Location = New System.Drawing.Point(90, 12)
        Me.txtDrum.Name = "txtDrum"
        Me.txtDrum.Size = New System.Drawing.Size(110, 20)
        Me.txtDrum.TabIndex = 1
        '
        'lblKm
        '
        Me.lblKm.AutoSize = True
        Me.lblKm.Location = New System.Drawing.Point(12, 41)
        Me.lblKm.Name = "lblKm"
        Me.lblKm.Size = New System.Drawing.Size(24, 13)
        Me.lblKm.TabIndex = 2
        Me.lblKm.Text = "Km:"
        '
        'numKm
        '
        Me.numKm.Location = New System.Drawing.Point(90, 38)
        Me.numKm.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numKm.Name = "numKm"
        Me.numKm.Size = New System.Drawing.Size(110, 20)
        Me.numKm.TabIndex = 3
        '
        'lblCatDrum
        '
        Me.lblCatDrum.AutoSize = True
        Me.lblCatDrum.Location = New System.Drawing.Point(12, 67)
        Me.lblCatDrum.Name = "lblCatDrum"
        Me.lblCatDrum.Size = New System.Drawing.Size(66, 13)
        Me.lblCatDrum.TabIndex = 4
        Me.lblCatDrum.Text = "Categorie:"
        '
        'cmbCatDrum
        '
        Me.cmbCatDrum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCatDrum.FormattingEnabled = True
        Me.cmbCatDrum.Items.AddRange(New Object() {"A", "DN", "DJ", "DC"})
        Me.cmbCatDrum.Location = New System.Drawing.Point(90, 64)
        Me.cmbCatDrum.Name = "cmbCatDrum"
        Me.cmbCatDrum.Size = New System.Drawing.Size(110, 21)
        Me.cmbCatDrum.TabIndex = 5
        '
        'lblLat
        '
        Me.lblLat.AutoSize = True
        Me.lblLat.Location = New System.Drawing.Point(12, 94)
        Me.lblLat.Name = "lblLat"
        Me.lblLat.Size = New System.Drawing.Size(72, 13)
        Me.lblLat.TabIndex = 6
        Me.lblLat.Text = "Latitudine:"
        '
        'numLat
        '
        Me.numLat.DecimalPlaces = 8
        Me.numLat.Location = New System.Drawing.Point(90, 91)
        Me.numLat.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.numLat.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.numLat.Name = "numLat"
        Me.numLat.ReadOnly = True
        Me.numLat.Size = New System.Drawing.Size(110, 20)
        Me.numLat.TabIndex = 7
        '
        'lblLon
        '
        Me.lblLon.AutoSize = True
        Me.lblLon.Location = New System.Drawing.Point(12, 120)
        Me.lblLon.Name = "lblLon"
        Me.lblLon.Size = New System.Drawing.Size(78, 13)
        Me.lblLon.TabIndex = 8
        Me.lblLon.Text = "Longitudine:"
        '
        'numLon
        '
        Me.numLon.DecimalPlaces = 8
        Me.numLon.Location = New System.Drawing.Point(90, 117)
        Me.numLon.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.numLon.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.numLon.Name = "numLon"
        Me.numLon.ReadOnly = True
        Me.numLon.Size = New System.Drawing.Size(110, 20)
        Me.numLon.TabIndex = 9
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(44, 149)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(125, 149)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Renunta"
        '
        'frmPozKm
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(212, 184)
        Me.Controls.Add(Me.lblDrum)
        Me.Controls.Add(Me.txtDrum)
        Me.Controls.Add(Me.lblKm)
        Me.Controls.Add(Me.numKm)
        Me.Controls.Add(Me.lblCatDrum)
        Me.Controls.Add(Me.cmbCatDrum)
        Me.Controls.Add(Me.lblLat)
        Me.Controls.Add(Me.numLat)
        Me.Controls.Add(Me.lblLon)
        Me.Controls.Add(Me.numLon)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPozKm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pozitie kilometrica"
        CType(Me.numKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDrum As System.Windows.Forms.Label
    Friend WithEvents txtDrum As System.Windows.Forms.TextBox
    Friend WithEvents lblKm As System.Windows.Forms.Label
    Friend WithEvents numKm As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCatDrum As System.Windows.Forms.Label
    Friend WithEvents cmbCatDrum As System.Windows.Forms.ComboBox
    Friend WithEvents lblLat As System.Windows.Forms.Label
    Friend WithEvents numLat As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLon As System.Windows.Forms.Label
    Friend WithEvents numLon As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
