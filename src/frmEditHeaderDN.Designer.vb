<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditHeaderDN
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
        Me.lblGrup = New System.Windows.Forms.Label()
        Me.cmbGrup = New System.Windows.Forms.ComboBox()
        Me.lblTipSectie = New System.Windows.Forms.Label()
        Me.txtTipSectie = New System.Windows.Forms.TextBox()
        Me.lblSefBaza = New System.Windows.Forms.Label()
        Me.txtSefBaza = New System.Windows.Forms.TextBox()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.txtFirma = New System.Windows.Forms.TextBox()
        Me.lblSefFirma = New System.Windows.Forms.Label()
        Me.txtSefFirma = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblGrup
        '
        Me.lblGrup.AutoSize = True
        Me.lblGrup.Location = New System.Drawing.Point(12, 15)
        Me.lblGrup.Name = "lblGrup"
        Me.lblGrup.Size = New System.Drawing.Size(36, 13)
        Me.lblGrup.TabIndex = 0
        Me.lblGrup.Text = "Grup:"
        '
        'cmbGrup
        '
        Me.cmbGrup.FormattingEnabled = True
        Me.cmbGrup.Location = New System.Drawing.Point(100, 12)
        Me.cmbGrup.Name = "cmbGrup"
        Me.cmbGrup.Size = New System.Drawing.Size(220, 21)
        Me.cmbGrup.TabIndex = 1
        '
        'lblTipSectie
        '
        Me.lblTipSectie.AutoSize = True
        Me.lblTipSectie.Location = New System.Drawing.Point(12, 42)
        Me.lblTipSectie.Name = "lblTipSectie"
        Me.lblTipSectie.Size = New System.Drawing.Size(48, 13)
        Me.lblTipSectie.TabIndex = 2
        Me.lblTipSectie.Text = "Sectie:"
        '
        'txtTipSectie
        '
        Me.txtTipSectie.Location = New System.Drawing.Point(100, 39)
        Me.txtTipSectie.Name = "txtTipSectie"
        Me.txtTipSectie.Size = New System.Drawing.Size(220, 20)
        Me.txtTipSectie.TabIndex = 3
        '
        'lblSefBaza
        '
        Me.lblSefBaza.AutoSize = True
        Me.lblSefBaza.Location = New System.Drawing.Point(12, 68)
        Me.lblSefBaza.Name = "lblSefBaza"
        Me.lblSefBaza.Size = New System.Drawing.Size(60, 13)
        Me.lblSefBaza.TabIndex = 4
        Me.lblSefBaza.Text = "Sef baza:"
        '
        'txtSefBaza
        '
        Me.txtSefBaza.Location = New System.Drawing.Point(100, 65)
        Me.txtSefBaza.Name = "txtSefBaza"
        Me.txtSefBaza.Size = New System.Drawing.Size(220, 20)
        Me.txtSefBaza.TabIndex = 5
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.Location = New System.Drawing.Point(12, 94)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(42, 13)
        Me.lblFirma.TabIndex = 6
        Me.lblFirma.Text = "Firma:"
        '
        'txtFirma
        '
        Me.txtFirma.Location = New System.Drawing.Point(100, 91)
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.Size = New System.Drawing.Size(220, 20)
        Me.txtFirma.TabIndex = 7
        '
        'lblSefFirma
        '
        Me.lblSefFirma.AutoSize = True
        Me.lblSefFirma.Location = New System.Drawing.Point(12, 120)
        Me.lblSefFirma.Name = "lblSefFirma"
        Me.lblSefFirma.Size = New System.Drawing.Size(66, 13)
        Me.lblSefFirma.TabIndex = 8
        Me.lblSefFirma.Text = "Sef firma:"
        '
        'txtSefFirma
        '
        Me.txtSefFirma.Location = New System.Drawing.Point(100, 117)
        Me.txtSefFirma.Name = "txtSefFirma"
        Me.txtSefFirma.Size = New System.Drawing.Size(220, 20)
        Me.txtSefFirma.TabIndex = 9
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(164, 149)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "Salvare"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(245, 149)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Iesire"
        '
        'frmEditHeaderDN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 184)
        Me.Controls.Add(Me.lblGrup)
        Me.Controls.Add(Me.cmbGrup)
        Me.Controls.Add(Me.lblTipSectie)
        Me.Controls.Add(Me.txtTipSectie)
        Me.Controls.Add(Me.lblSefBaza)
        Me.Controls.Add(Me.txtSefBaza)
        Me.Controls.Add(Me.lblFirma)
        Me.Controls.Add(Me.txtFirma)
        Me.Controls.Add(Me.lblSefFirma)
        Me.Controls.Add(Me.txtSefFirma)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditHeaderDN"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Antet Raport Drumuri"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGrup As System.Windows.Forms.Label
    Friend WithEvents cmbGrup As System.Windows.Forms.ComboBox
    Friend WithEvents lblTipSectie As System.Windows.Forms.Label
    Friend WithEvents txtTipSectie As System.Windows.Forms.TextBox
    Friend WithEvents lblSefBaza As System.Windows.Forms.Label
    Friend WithEvents txtSefBaza As System.Windows.Forms.TextBox
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents lblSefFirma As System.Windows.Forms.Label
    Friend WithEvents txtSefFirma As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
