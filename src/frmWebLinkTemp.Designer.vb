<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebLinkTemp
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
        Me.lblToken = New System.Windows.Forms.Label()
        Me.txtToken = New System.Windows.Forms.TextBox()
        Me.lblDescriere = New System.Windows.Forms.Label()
        Me.txtDescriere = New System.Windows.Forms.TextBox()
        Me.lblDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblToken
        '
        Me.lblToken.AutoSize = True
        Me.lblToken.Location = New System.Drawing.Point(12, 15)
        Me.lblToken.Name = "lblToken"
        Me.lblToken.Size = New System.Drawing.Size(60, 13)
        Me.lblToken.TabIndex = 0
        Me.lblToken.Text = "Cod link:"
        '
        'txtToken
        '
        Me.txtToken.Location = New System.Drawing.Point(110, 12)
        Me.txtToken.MaxLength = 32
        Me.txtToken.Name = "txtToken"
        Me.txtToken.Size = New System.Drawing.Size(200, 20)
        Me.txtToken.TabIndex = 1
        '
        'lblDescriere
        '
        Me.lblDescriere.AutoSize = True
        Me.lblDescriere.Location = New System.Drawing.Point(12, 41)
        Me.lblDescriere.Name = "lblDescriere"
        Me.lblDescriere.Size = New System.Drawing.Size(66, 13)
        Me.lblDescriere.TabIndex = 2
        Me.lblDescriere.Text = "Descriere:"
        '
        'txtDescriere
        '
        Me.txtDescriere.Location = New System.Drawing.Point(110, 38)
        Me.txtDescriere.Name = "txtDescriere"
        Me.txtDescriere.Size = New System.Drawing.Size(200, 20)
        Me.txtDescriere.TabIndex = 3
        '
        'lblDateTo
        '
        Me.lblDateTo.AutoSize = True
        Me.lblDateTo.Location = New System.Drawing.Point(12, 67)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(102, 13)
        Me.lblDateTo.TabIndex = 4
        Me.lblDateTo.Text = "Valabil pana la:"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.CustomFormat = "dd.MM.yyyy"
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDateTo.Location = New System.Drawing.Point(110, 64)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(100, 20)
        Me.dtpDateTo.TabIndex = 5
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(154, 96)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(235, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Renunta"
        '
        'frmWebLinkTemp
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(322, 131)
        Me.Controls.Add(Me.lblToken)
        Me.Controls.Add(Me.txtToken)
        Me.Controls.Add(Me.lblDescriere)
        Me.Controls.Add(Me.txtDescriere)
        Me.Controls.Add(Me.lblDateTo)
        Me.Controls.Add(Me.dtpDateTo)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWebLinkTemp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Link temporar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblToken As System.Windows.Forms.Label
    Friend WithEvents txtToken As System.Windows.Forms.TextBox
    Friend WithEvents lblDescriere As System.Windows.Forms.Label
    Friend WithEvents txtDescriere As System.Windows.Forms.TextBox
    Friend WithEvents lblDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
