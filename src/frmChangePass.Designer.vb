<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePass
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePass))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblOldPasword = New System.Windows.Forms.Label()
        Me.lblNewPassword = New System.Windows.Forms.Label()
        Me.lblNewPassword2 = New System.Windows.Forms.Label()
        Me.txtOldPassword = New System.Windows.Forms.MaskedTextBox()
        Me.txtNewPassword = New System.Windows.Forms.MaskedTextBox()
        Me.txtNewPasswod2 = New System.Windows.Forms.MaskedTextBox()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(148, 65)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(62, 22)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "&Accept"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(148, 109)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 22)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Iesire"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblOldPasword
        '
        Me.lblOldPasword.AutoSize = True
        Me.lblOldPasword.Location = New System.Drawing.Point(10, 8)
        Me.lblOldPasword.Name = "lblOldPasword"
        Me.lblOldPasword.Size = New System.Drawing.Size(70, 13)
        Me.lblOldPasword.TabIndex = 0
        Me.lblOldPasword.Text = "Parola veche"
        '
        'lblNewPassword
        '
        Me.lblNewPassword.AutoSize = True
        Me.lblNewPassword.Location = New System.Drawing.Point(10, 50)
        Me.lblNewPassword.Name = "lblNewPassword"
        Me.lblNewPassword.Size = New System.Drawing.Size(116, 13)
        Me.lblNewPassword.TabIndex = 2
        Me.lblNewPassword.Text = "Parola noua (min 6 car)"
        '
        'lblNewPassword2
        '
        Me.lblNewPassword2.AutoSize = True
        Me.lblNewPassword2.Location = New System.Drawing.Point(13, 94)
        Me.lblNewPassword2.Name = "lblNewPassword2"
        Me.lblNewPassword2.Size = New System.Drawing.Size(106, 13)
        Me.lblNewPassword2.TabIndex = 4
        Me.lblNewPassword2.Text = "Reintroducere parola"
        '
        'txtOldPassword
        '
        Me.txtOldPassword.Culture = New System.Globalization.CultureInfo("")
        Me.txtOldPassword.Location = New System.Drawing.Point(12, 24)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.Size = New System.Drawing.Size(121, 20)
        Me.txtOldPassword.TabIndex = 1
        Me.txtOldPassword.UseSystemPasswordChar = True
        '
        'txtNewPassword
        '
        Me.txtNewPassword.Culture = New System.Globalization.CultureInfo("")
        Me.txtNewPassword.Location = New System.Drawing.Point(12, 66)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.Size = New System.Drawing.Size(121, 20)
        Me.txtNewPassword.TabIndex = 3
        Me.txtNewPassword.UseSystemPasswordChar = True
        '
        'txtNewPasswod2
        '
        Me.txtNewPasswod2.Culture = New System.Globalization.CultureInfo("")
        Me.txtNewPasswod2.Location = New System.Drawing.Point(12, 110)
        Me.txtNewPasswod2.Name = "txtNewPasswod2"
        Me.txtNewPasswod2.Size = New System.Drawing.Size(121, 20)
        Me.txtNewPasswod2.TabIndex = 5
        Me.txtNewPasswod2.UseSystemPasswordChar = True
        '
        'frmChangePass
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(222, 144)
        Me.Controls.Add(Me.txtNewPasswod2)
        Me.Controls.Add(Me.txtNewPassword)
        Me.Controls.Add(Me.txtOldPassword)
        Me.Controls.Add(Me.lblNewPassword2)
        Me.Controls.Add(Me.lblNewPassword)
        Me.Controls.Add(Me.lblOldPasword)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePass"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schimbare Parola"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblOldPasword As System.Windows.Forms.Label
    Friend WithEvents lblNewPassword As System.Windows.Forms.Label
    Friend WithEvents lblNewPassword2 As System.Windows.Forms.Label
    Friend WithEvents txtOldPassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtNewPassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtNewPasswod2 As System.Windows.Forms.MaskedTextBox
End Class
