<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMutareCopiereCursa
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
        Me.lblCursa = New System.Windows.Forms.Label()
        Me.lblTerminals = New System.Windows.Forms.Label()
        Me.cmbTerminals = New System.Windows.Forms.ComboBox()
        Me.grpOperatie = New System.Windows.Forms.GroupBox()
        Me.rbtMutare = New System.Windows.Forms.RadioButton()
        Me.rbtCopiere = New System.Windows.Forms.RadioButton()
        Me.chkCleanData = New System.Windows.Forms.CheckBox()
        Me.grpData = New System.Windows.Forms.GroupBox()
        Me.rbtInterval = New System.Windows.Forms.RadioButton()
        Me.cmbPozNeg = New System.Windows.Forms.ComboBox()
        Me.dtpInterval = New System.Windows.Forms.DateTimePicker()
        Me.rbtPlecare = New System.Windows.Forms.RadioButton()
        Me.dtpDataStartC = New System.Windows.Forms.DateTimePicker()
        Me.rbtSosire = New System.Windows.Forms.RadioButton()
        Me.dtpDataEndC = New System.Windows.Forms.DateTimePicker()
        Me.lblDifOdo = New System.Windows.Forms.Label()
        Me.numDifOdo = New System.Windows.Forms.NumericUpDown()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numDifOdo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCursa
        '
        Me.lblCursa.Location = New System.Drawing.Point(12, 9)
        Me.lblCursa.Name = "lblCursa"
        Me.lblCursa.Size = New System.Drawing.Size(360, 13)
        Me.lblCursa.TabIndex = 0
        Me.lblCursa.Text = "Cursa"
        '
        'lblTerminals
        '
        Me.lblTerminals.AutoSize = True
        Me.lblTerminals.Location = New System.Drawing.Point(12, 35)
        Me.lblTerminals.Name = "lblTerminals"
        Me.lblTerminals.Size = New System.Drawing.Size(126, 13)
        Me.lblTerminals.TabIndex = 1
        Me.lblTerminals.Text = "Terminal destinatie:"
        '
        'cmbTerminals
        '
        Me.cmbTerminals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTerminals.FormattingEnabled = True
        Me.cmbTerminals.Location = New System.Drawing.Point(130, 32)
        Me.cmbTerminals.Name = "cmbTerminals"
        Me.cmbTerminals.Size = New System.Drawing.Size(242, 21)
        Me.cmbTerminals.TabIndex = 2
        '
        'grpOperatie
        '
        Me.grpOperatie.Controls.Add(Me.rbtMutare)
        Me.grpOperatie.Controls.Add(Me.rbtCopiere)
        Me.grpOperatie.Controls.Add(Me.chkCleanData)
        Me.grpOperatie.Location = New System.Drawing.Point(12, 59)
        Me.grpOperatie.Name = "grpOperatie"
        Me.grpOperatie.Size = New System.Drawing.Size(360, 45)
        Me.grpOperatie.TabIndex = 3
        Me.grpOperatie.Text = "Operatie"
        '
        'rbtMutare
        '
        Me.rbtMutare.AutoSize = True
        Me.rbtMutare.Checked = True
        Me.rbtMutare.Location = New System.Drawing.Point(10, 19)
        Me.rbtMutare.Name = "rbtMutare"
        Me.rbtMutare.Size = New System.Drawing.Size(80, 17)
        Me.rbtMutare.TabIndex = 4
        Me.rbtMutare.Text = "Mutare"
        '
        'rbtCopiere
        '
        Me.rbtCopiere.AutoSize = True
        Me.rbtCopiere.Location = New System.Drawing.Point(110, 19)
        Me.rbtCopiere.Name = "rbtCopiere"
        Me.rbtCopiere.Size = New System.Drawing.Size(80, 17)
        Me.rbtCopiere.TabIndex = 5
        Me.rbtCopiere.Text = "Copiere"
        '
        'chkCleanData
        '
        Me.chkCleanData.AutoSize = True
        Me.chkCleanData.Location = New System.Drawing.Point(200, 19)
        Me.chkCleanData.Name = "chkCleanData"
        Me.chkCleanData.Size = New System.Drawing.Size(150, 17)
        Me.chkCleanData.TabIndex = 6
        Me.chkCleanData.Text = "Sterge datele suprapuse"
        '
        'grpData
        '
        Me.grpData.Controls.Add(Me.rbtInterval)
        Me.grpData.Controls.Add(Me.cmbPozNeg)
        Me.grpData.Controls.Add(Me.dtpInterval)
        Me.grpData.Controls.Add(Me.rbtPlecare)
        Me.grpData.Controls.Add(Me.dtpDataStartC)
        Me.grpData.Controls.Add(Me.rbtSosire)
        Me.grpData.Controls.Add(Me.dtpDataEndC)
        Me.grpData.Location = New System.Drawing.Point(12, 110)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(360, 100)
        Me.grpData.TabIndex = 7
        Me.grpData.Text = "Data noua"
        '
        'rbtInterval
        '
        Me.rbtInterval.AutoSize = True
        Me.rbtInterval.Checked = True
        Me.rbtInterval.Location = New System.Drawing.Point(10, 19)
        Me.rbtInterval.Name = "rbtInterval"
        Me.rbtInterval.Size = New System.Drawing.Size(110, 17)
        Me.rbtInterval.TabIndex = 8
        Me.rbtInterval.Text = "Decalare (ore:min)"
        '
        'cmbPozNeg
        '
        Me.cmbPozNeg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPozNeg.FormattingEnabled = True
        Me.cmbPozNeg.Items.AddRange(New Object() {"+", "-"})
        Me.cmbPozNeg.Location = New System.Drawing.Point(160, 17)
        Me.cmbPozNeg.Name = "cmbPozNeg"
        Me.cmbPozNeg.Size = New System.Drawing.Size(40, 21)
        Me.cmbPozNeg.TabIndex = 9
        '
        'dtpInterval
        '
        Me.dtpInterval.CustomFormat = "HH:mm"
        Me.dtpInterval.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInterval.Location = New System.Drawing.Point(210, 17)
        Me.dtpInterval.Name = "dtpInterval"
        Me.dtpInterval.ShowUpDown = True
        Me.dtpInterval.Size = New System.Drawing.Size(60, 20)
        Me.dtpInterval.TabIndex = 10
        '
        'rbtPlecare
        '
        Me.rbtPlecare.AutoSize = True
        Me.rbtPlecare.Location = New System.Drawing.Point(10, 45)
        Me.rbtPlecare.Name = "rbtPlecare"
        Me.rbtPlecare.Size = New System.Drawing.Size(110, 17)
        Me.rbtPlecare.TabIndex = 11
        Me.rbtPlecare.Text = "Plecare la"
        '
        'dtpDataStartC
        '
        Me.dtpDataStartC.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpDataStartC.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataStartC.Location = New System.Drawing.Point(160, 43)
        Me.dtpDataStartC.Name = "dtpDataStartC"
        Me.dtpDataStartC.Size = New System.Drawing.Size(122, 20)
        Me.dtpDataStartC.TabIndex = 12
        '
        'rbtSosire
        '
        Me.rbtSosire.AutoSize = True
        Me.rbtSosire.Location = New System.Drawing.Point(10, 71)
        Me.rbtSosire.Name = "rbtSosire"
        Me.rbtSosire.Size = New System.Drawing.Size(110, 17)
        Me.rbtSosire.TabIndex = 13
        Me.rbtSosire.Text = "Sosire la"
        '
        'dtpDataEndC
        '
        Me.dtpDataEndC.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpDataEndC.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataEndC.Location = New System.Drawing.Point(160, 69)
        Me.dtpDataEndC.Name = "dtpDataEndC"
        Me.dtpDataEndC.Size = New System.Drawing.Size(122, 20)
        Me.dtpDataEndC.TabIndex = 14
        '
        'lblDifOdo
        '
        Me.lblDifOdo.AutoSize = True
        Me.lblDifOdo.Location = New System.Drawing.Point(12, 221)
        Me.lblDifOdo.Name = "lblDifOdo"
        Me.lblDifOdo.Size = New System.Drawing.Size(114, 13)
        Me.lblDifOdo.TabIndex = 15
        Me.lblDifOdo.Text = "Diferenta km bord:"
        '
        'numDifOdo
        '
        Me.numDifOdo.Location = New System.Drawing.Point(130, 219)
        Me.numDifOdo.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numDifOdo.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numDifOdo.Name = "numDifOdo"
        Me.numDifOdo.Size = New System.Drawing.Size(70, 20)
        Me.numDifOdo.TabIndex = 16
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(216, 250)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 17
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(297, 250)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "Renunta"
        '
        'frmMutareCopiereCursa
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 285)
        Me.Controls.Add(Me.lblCursa)
        Me.Controls.Add(Me.lblTerminals)
        Me.Controls.Add(Me.cmbTerminals)
        Me.Controls.Add(Me.grpOperatie)
        Me.Controls.Add(Me.grpData)
        Me.Controls.Add(Me.lblDifOdo)
        Me.Controls.Add(Me.numDifOdo)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMutareCopiereCursa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mutare/Copiere Cursa"
        CType(Me.numDifOdo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCursa As System.Windows.Forms.Label
    Friend WithEvents lblTerminals As System.Windows.Forms.Label
    Friend WithEvents cmbTerminals As System.Windows.Forms.ComboBox
    Friend WithEvents grpOperatie As System.Windows.Forms.GroupBox
    Friend WithEvents rbtMutare As System.Windows.Forms.RadioButton
    Friend WithEvents rbtCopiere As System.Windows.Forms.RadioButton
    Friend WithEvents chkCleanData As System.Windows.Forms.CheckBox
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents rbtInterval As System.Windows.Forms.RadioButton
    Friend WithEvents cmbPozNeg As System.Windows.Forms.ComboBox
    Friend WithEvents dtpInterval As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbtPlecare As System.Windows.Forms.RadioButton
    Friend WithEvents dtpDataStartC As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbtSosire As System.Windows.Forms.RadioButton
    Friend WithEvents dtpDataEndC As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDifOdo As System.Windows.Forms.Label
    Friend WithEvents numDifOdo As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
