<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddUser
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddUser))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.mtxPassword = New System.Windows.Forms.MaskedTextBox()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.mtxRePassword = New System.Windows.Forms.MaskedTextBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblRetype = New System.Windows.Forms.Label()
        Me.cmbUserGrup = New System.Windows.Forms.ComboBox()
        Me.lblGrup = New System.Windows.Forms.Label()
        Me.clbRapoarteDisp = New System.Windows.Forms.CheckedListBox()
        Me.ContextMenuReports = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSelectAllReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDeselectAllReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblRapoarteDisp = New System.Windows.Forms.Label()
        Me.chkShowPassword = New System.Windows.Forms.CheckBox()
        Me.rbtUtilizator = New System.Windows.Forms.RadioButton()
        Me.rbtAdmin = New System.Windows.Forms.RadioButton()
        Me.rbtSuperAdmin = New System.Windows.Forms.RadioButton()
        Me.chkLock = New System.Windows.Forms.CheckBox()
        Me.dtpDateMin = New System.Windows.Forms.DateTimePicker()
        Me.lblDataMinima = New System.Windows.Forms.Label()
        Me.ContextMenuReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(429, 23)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(91, 24)
        Me.btnOk.TabIndex = 17
        Me.btnOk.Text = "&Accept"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(429, 59)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 24)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "&Iesire"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'mtxPassword
        '
        Me.mtxPassword.Culture = New System.Globalization.CultureInfo("")
        Me.mtxPassword.Location = New System.Drawing.Point(12, 75)
        Me.mtxPassword.Name = "mtxPassword"
        Me.mtxPassword.Size = New System.Drawing.Size(92, 20)
        Me.mtxPassword.TabIndex = 3
        Me.mtxPassword.UseSystemPasswordChar = True
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(12, 27)
        Me.txtUsername.MaxLength = 15
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(92, 20)
        Me.txtUsername.TabIndex = 1
        '
        'mtxRePassword
        '
        Me.mtxRePassword.Culture = New System.Globalization.CultureInfo("")
        Me.mtxRePassword.Enabled = False
        Me.mtxRePassword.Location = New System.Drawing.Point(12, 126)
        Me.mtxRePassword.Name = "mtxRePassword"
        Me.mtxRePassword.Size = New System.Drawing.Size(92, 20)
        Me.mtxRePassword.TabIndex = 5
        Me.mtxRePassword.UseSystemPasswordChar = True
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(12, 11)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(97, 13)
        Me.lblUsername.TabIndex = 0
        Me.lblUsername.Text = "Nume utilizator nou"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(12, 59)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(92, 13)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Parola (min. 6 car)"
        '
        'lblRetype
        '
        Me.lblRetype.AutoSize = True
        Me.lblRetype.Location = New System.Drawing.Point(12, 110)
        Me.lblRetype.Name = "lblRetype"
        Me.lblRetype.Size = New System.Drawing.Size(83, 13)
        Me.lblRetype.TabIndex = 4
        Me.lblRetype.Text = "Verificare parola"
        '
        'cmbUserGrup
        '
        Me.cmbUserGrup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbUserGrup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbUserGrup.FormattingEnabled = True
        Me.cmbUserGrup.Location = New System.Drawing.Point(118, 125)
        Me.cmbUserGrup.MaxDropDownItems = 5
        Me.cmbUserGrup.MaxLength = 25
        Me.cmbUserGrup.Name = "cmbUserGrup"
        Me.cmbUserGrup.Size = New System.Drawing.Size(91, 21)
        Me.cmbUserGrup.Sorted = True
        Me.cmbUserGrup.TabIndex = 10
        Me.cmbUserGrup.Visible = False
        '
        'lblGrup
        '
        Me.lblGrup.AutoSize = True
        Me.lblGrup.Location = New System.Drawing.Point(121, 109)
        Me.lblGrup.Name = "lblGrup"
        Me.lblGrup.Size = New System.Drawing.Size(73, 13)
        Me.lblGrup.TabIndex = 9
        Me.lblGrup.Text = "Grup Utilizator"
        Me.lblGrup.Visible = False
        '
        'clbRapoarteDisp
        '
        Me.clbRapoarteDisp.CheckOnClick = True
        Me.clbRapoarteDisp.ContextMenuStrip = Me.ContextMenuReports
        Me.clbRapoarteDisp.FormattingEnabled = True
        Me.clbRapoarteDisp.Location = New System.Drawing.Point(229, 25)
        Me.clbRapoarteDisp.Name = "clbRapoarteDisp"
        Me.clbRapoarteDisp.Size = New System.Drawing.Size(181, 184)
        Me.clbRapoarteDisp.TabIndex = 16
        '
        'ContextMenuReports
        '
        Me.ContextMenuReports.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSelectAllReports, Me.tsmiDeselectAllReports})
        Me.ContextMenuReports.Name = "ContextMenuStrip1"
        Me.ContextMenuReports.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuReports.ShowImageMargin = False
        Me.ContextMenuReports.Size = New System.Drawing.Size(131, 48)
        '
        'tsmiSelectAllReports
        '
        Me.tsmiSelectAllReports.Name = "tsmiSelectAllReports"
        Me.tsmiSelectAllReports.Size = New System.Drawing.Size(130, 22)
        Me.tsmiSelectAllReports.Text = "Selectare Tot"
        Me.tsmiSelectAllReports.ToolTipText = "Selectare Toate Rapoartele"
        '
        'tsmiDeselectAllReports
        '
        Me.tsmiDeselectAllReports.Name = "tsmiDeselectAllReports"
        Me.tsmiDeselectAllReports.Size = New System.Drawing.Size(130, 22)
        Me.tsmiDeselectAllReports.Text = "Deselectare Tot"
        Me.tsmiDeselectAllReports.ToolTipText = "Deselectare toate rapoartele"
        '
        'lblRapoarteDisp
        '
        Me.lblRapoarteDisp.AutoSize = True
        Me.lblRapoarteDisp.Location = New System.Drawing.Point(227, 9)
        Me.lblRapoarteDisp.Name = "lblRapoarteDisp"
        Me.lblRapoarteDisp.Size = New System.Drawing.Size(105, 13)
        Me.lblRapoarteDisp.TabIndex = 15
        Me.lblRapoarteDisp.Text = "Rapoarte Disponibile"
        '
        'chkShowPassword
        '
        Me.chkShowPassword.AutoSize = True
        Me.chkShowPassword.CausesValidation = False
        Me.chkShowPassword.Location = New System.Drawing.Point(118, 198)
        Me.chkShowPassword.Name = "chkShowPassword"
        Me.chkShowPassword.Size = New System.Drawing.Size(91, 17)
        Me.chkShowPassword.TabIndex = 14
        Me.chkShowPassword.Text = "Parole Vizibile"
        Me.chkShowPassword.UseVisualStyleBackColor = True
        '
        'rbtUtilizator
        '
        Me.rbtUtilizator.AutoSize = True
        Me.rbtUtilizator.Checked = True
        Me.rbtUtilizator.Location = New System.Drawing.Point(118, 11)
        Me.rbtUtilizator.Name = "rbtUtilizator"
        Me.rbtUtilizator.Size = New System.Drawing.Size(65, 17)
        Me.rbtUtilizator.TabIndex = 6
        Me.rbtUtilizator.TabStop = True
        Me.rbtUtilizator.Text = "Utilizator"
        Me.rbtUtilizator.UseVisualStyleBackColor = True
        '
        'rbtAdmin
        '
        Me.rbtAdmin.AutoSize = True
        Me.rbtAdmin.Location = New System.Drawing.Point(118, 43)
        Me.rbtAdmin.Name = "rbtAdmin"
        Me.rbtAdmin.Size = New System.Drawing.Size(54, 17)
        Me.rbtAdmin.TabIndex = 7
        Me.rbtAdmin.Text = "Admin"
        Me.rbtAdmin.UseVisualStyleBackColor = True
        '
        'rbtSuperAdmin
        '
        Me.rbtSuperAdmin.AutoSize = True
        Me.rbtSuperAdmin.Enabled = False
        Me.rbtSuperAdmin.Location = New System.Drawing.Point(118, 75)
        Me.rbtSuperAdmin.Name = "rbtSuperAdmin"
        Me.rbtSuperAdmin.Size = New System.Drawing.Size(82, 17)
        Me.rbtSuperAdmin.TabIndex = 8
        Me.rbtSuperAdmin.Text = "SuperAdmin"
        Me.rbtSuperAdmin.UseVisualStyleBackColor = True
        '
        'chkLock
        '
        Me.chkLock.AutoSize = True
        Me.chkLock.Location = New System.Drawing.Point(12, 198)
        Me.chkLock.Name = "chkLock"
        Me.chkLock.Size = New System.Drawing.Size(99, 17)
        Me.chkLock.TabIndex = 13
        Me.chkLock.Text = "Utilizator Blocat"
        Me.chkLock.UseVisualStyleBackColor = True
        '
        'dtpDateMin
        '
        Me.dtpDateMin.CustomFormat = "dd.MM.yyyy"
        Me.dtpDateMin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateMin.Location = New System.Drawing.Point(118, 161)
        Me.dtpDateMin.MinDate = New Date(2012, 1, 1, 0, 0, 0, 0)
        Me.dtpDateMin.Name = "dtpDateMin"
        Me.dtpDateMin.Size = New System.Drawing.Size(91, 20)
        Me.dtpDateMin.TabIndex = 12
        Me.dtpDateMin.Value = New Date(2012, 1, 1, 0, 0, 0, 0)
        '
        'lblDataMinima
        '
        Me.lblDataMinima.AutoSize = True
        Me.lblDataMinima.Location = New System.Drawing.Point(40, 165)
        Me.lblDataMinima.Name = "lblDataMinima"
        Me.lblDataMinima.Size = New System.Drawing.Size(69, 13)
        Me.lblDataMinima.TabIndex = 11
        Me.lblDataMinima.Text = "Data Minima:"
        '
        'frmAddUser
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(537, 227)
        Me.Controls.Add(Me.lblDataMinima)
        Me.Controls.Add(Me.dtpDateMin)
        Me.Controls.Add(Me.chkLock)
        Me.Controls.Add(Me.rbtSuperAdmin)
        Me.Controls.Add(Me.rbtAdmin)
        Me.Controls.Add(Me.rbtUtilizator)
        Me.Controls.Add(Me.chkShowPassword)
        Me.Controls.Add(Me.lblRapoarteDisp)
        Me.Controls.Add(Me.clbRapoarteDisp)
        Me.Controls.Add(Me.lblGrup)
        Me.Controls.Add(Me.cmbUserGrup)
        Me.Controls.Add(Me.lblRetype)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.mtxRePassword)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.mtxPassword)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddUser"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adaugare Utilizator"
        Me.ContextMenuReports.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents mtxPassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents mtxRePassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblRetype As System.Windows.Forms.Label
    Friend WithEvents cmbUserGrup As System.Windows.Forms.ComboBox
    Friend WithEvents lblGrup As System.Windows.Forms.Label
    Friend WithEvents clbRapoarteDisp As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblRapoarteDisp As System.Windows.Forms.Label
    Friend WithEvents chkShowPassword As System.Windows.Forms.CheckBox
    Friend WithEvents rbtUtilizator As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAdmin As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSuperAdmin As System.Windows.Forms.RadioButton
    Friend WithEvents chkLock As System.Windows.Forms.CheckBox
    Friend WithEvents dtpDateMin As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDataMinima As System.Windows.Forms.Label
    Friend WithEvents ContextMenuReports As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiSelectAllReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDeselectAllReports As System.Windows.Forms.ToolStripMenuItem
End Class
