<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLCommnads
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLCommnads))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnExecuta = New System.Windows.Forms.Button()
        Me.btnIesire = New System.Windows.Forms.Button()
        Me.txtSQLCmd = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnExecuta, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnIesire, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(859, 275)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnExecuta
        '
        Me.btnExecuta.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnExecuta.Location = New System.Drawing.Point(3, 3)
        Me.btnExecuta.Name = "btnExecuta"
        Me.btnExecuta.Size = New System.Drawing.Size(67, 23)
        Me.btnExecuta.TabIndex = 0
        Me.btnExecuta.Text = "&Executa"
        '
        'btnIesire
        '
        Me.btnIesire.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnIesire.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIesire.Location = New System.Drawing.Point(76, 3)
        Me.btnIesire.Name = "btnIesire"
        Me.btnIesire.Size = New System.Drawing.Size(67, 23)
        Me.btnIesire.TabIndex = 1
        Me.btnIesire.Text = "&Iesire"
        '
        'txtSQLCmd
        '
        Me.txtSQLCmd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLCmd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtSQLCmd.Location = New System.Drawing.Point(0, 0)
        Me.txtSQLCmd.MaxLength = 20000000
        Me.txtSQLCmd.Multiline = True
        Me.txtSQLCmd.Name = "txtSQLCmd"
        Me.txtSQLCmd.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQLCmd.Size = New System.Drawing.Size(1017, 269)
        Me.txtSQLCmd.TabIndex = 1
        '
        'frmSQLCommnads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIesire
        Me.ClientSize = New System.Drawing.Size(1017, 307)
        Me.Controls.Add(Me.txtSQLCmd)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSQLCommnads"
        Me.Text = "Executie Comenzi SQL"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnExecuta As System.Windows.Forms.Button
    Friend WithEvents btnIesire As System.Windows.Forms.Button
    Friend WithEvents txtSQLCmd As System.Windows.Forms.TextBox
End Class
