<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacheteCT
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
        Me.lblTitluMacheta = New System.Windows.Forms.Label()
        Me.cmbTitluMacheta = New System.Windows.Forms.ComboBox()
        Me.txtMachetePuncte = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitluMacheta
        '
        Me.lblTitluMacheta.AutoSize = True
        Me.lblTitluMacheta.Location = New System.Drawing.Point(12, 15)
        Me.lblTitluMacheta.Name = "lblTitluMacheta"
        Me.lblTitluMacheta.Size = New System.Drawing.Size(54, 13)
        Me.lblTitluMacheta.TabIndex = 0
        Me.lblTitluMacheta.Text = "Macheta:"
        '
        'cmbTitluMacheta
        '
        Me.cmbTitluMacheta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTitluMacheta.FormattingEnabled = True
        Me.cmbTitluMacheta.Location = New System.Drawing.Point(80, 12)
        Me.cmbTitluMacheta.Name = "cmbTitluMacheta"
        Me.cmbTitluMacheta.Size = New System.Drawing.Size(292, 21)
        Me.cmbTitluMacheta.TabIndex = 1
        '
        'txtMachetePuncte
        '
        Me.txtMachetePuncte.Location = New System.Drawing.Point(12, 39)
        Me.txtMachetePuncte.Multiline = True
        Me.txtMachetePuncte.Name = "txtMachetePuncte"
        Me.txtMachetePuncte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMachetePuncte.Size = New System.Drawing.Size(360, 200)
        Me.txtMachetePuncte.TabIndex = 2
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(216, 247)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(297, 247)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Renunta"
        '
        'frmMacheteCT
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 282)
        Me.Controls.Add(Me.lblTitluMacheta)
        Me.Controls.Add(Me.cmbTitluMacheta)
        Me.Controls.Add(Me.txtMachetePuncte)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMacheteCT"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Machete Traseu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitluMacheta As System.Windows.Forms.Label
    Friend WithEvents cmbTitluMacheta As System.Windows.Forms.ComboBox
    Friend WithEvents txtMachetePuncte As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
