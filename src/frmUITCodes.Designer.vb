<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUITCodes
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblCodUIT = New System.Windows.Forms.Label()
        Me.txtUITCodes = New System.Windows.Forms.TextBox()
        Me.lblExplain = New System.Windows.Forms.Label()
        Me.lblCUI = New System.Windows.Forms.Label()
        Me.txtCUI = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(233, 52)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(3, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(67, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(76, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Anulare"
        '
        'lblCodUIT
        '
        Me.lblCodUIT.AutoSize = True
        Me.lblCodUIT.Location = New System.Drawing.Point(12, 9)
        Me.lblCodUIT.Name = "lblCodUIT"
        Me.lblCodUIT.Size = New System.Drawing.Size(58, 13)
        Me.lblCodUIT.TabIndex = 1
        Me.lblCodUIT.Text = "Coduri UIT"
        '
        'txtUITCodes
        '
        Me.txtUITCodes.Location = New System.Drawing.Point(90, 6)
        Me.txtUITCodes.MaxLength = 45
        Me.txtUITCodes.Name = "txtUITCodes"
        Me.txtUITCodes.Size = New System.Drawing.Size(257, 20)
        Me.txtUITCodes.TabIndex = 0
        '
        'lblExplain
        '
        Me.lblExplain.AutoSize = True
        Me.lblExplain.Location = New System.Drawing.Point(24, 29)
        Me.lblExplain.Name = "lblExplain"
        Me.lblExplain.Size = New System.Drawing.Size(336, 13)
        Me.lblExplain.TabIndex = 2
        Me.lblExplain.Text = "Introduceti un cod sau mai multe coduri despartite de punct si virgula. "
        '
        'lblCUI
        '
        Me.lblCUI.AutoSize = True
        Me.lblCUI.Location = New System.Drawing.Point(45, 60)
        Me.lblCUI.Name = "lblCUI"
        Me.lblCUI.Size = New System.Drawing.Size(25, 13)
        Me.lblCUI.TabIndex = 3
        Me.lblCUI.Text = "CUI"
        '
        'txtCUI
        '
        Me.txtCUI.Location = New System.Drawing.Point(90, 57)
        Me.txtCUI.MaxLength = 12
        Me.txtCUI.Name = "txtCUI"
        Me.txtCUI.Size = New System.Drawing.Size(100, 20)
        Me.txtCUI.TabIndex = 4
        '
        'frmUITCodes
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(391, 93)
        Me.Controls.Add(Me.txtCUI)
        Me.Controls.Add(Me.lblCUI)
        Me.Controls.Add(Me.lblExplain)
        Me.Controls.Add(Me.txtUITCodes)
        Me.Controls.Add(Me.lblCodUIT)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUITCodes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Coduri UIT"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblCodUIT As System.Windows.Forms.Label
    Friend WithEvents txtUITCodes As System.Windows.Forms.TextBox
    Friend WithEvents lblExplain As System.Windows.Forms.Label
    Friend WithEvents lblCUI As System.Windows.Forms.Label
    Friend WithEvents txtCUI As System.Windows.Forms.TextBox
End Class
