<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCoordonate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCoordonate))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCautare = New System.Windows.Forms.Button()
        Me.btnIesire = New System.Windows.Forms.Button()
        Me.lblLat = New System.Windows.Forms.Label()
        Me.lblLon = New System.Windows.Forms.Label()
        Me.numLat = New System.Windows.Forms.NumericUpDown()
        Me.numLon = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.numLat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCautare, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnIesire, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(196, 20)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnCautare
        '
        Me.btnCautare.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCautare.Location = New System.Drawing.Point(3, 3)
        Me.btnCautare.Name = "btnCautare"
        Me.btnCautare.Size = New System.Drawing.Size(67, 23)
        Me.btnCautare.TabIndex = 0
        Me.btnCautare.Text = "Cautare"
        '
        'btnIesire
        '
        Me.btnIesire.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnIesire.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIesire.Location = New System.Drawing.Point(76, 3)
        Me.btnIesire.Name = "btnIesire"
        Me.btnIesire.Size = New System.Drawing.Size(67, 23)
        Me.btnIesire.TabIndex = 1
        Me.btnIesire.Text = "Iesire"
        '
        'lblLat
        '
        Me.lblLat.AutoSize = True
        Me.lblLat.Location = New System.Drawing.Point(12, 9)
        Me.lblLat.Name = "lblLat"
        Me.lblLat.Size = New System.Drawing.Size(56, 13)
        Me.lblLat.TabIndex = 1
        Me.lblLat.Text = "Latitudine:"
        '
        'lblLon
        '
        Me.lblLon.AutoSize = True
        Me.lblLon.Location = New System.Drawing.Point(12, 35)
        Me.lblLon.Name = "lblLon"
        Me.lblLon.Size = New System.Drawing.Size(65, 13)
        Me.lblLon.TabIndex = 2
        Me.lblLon.Text = "Longitudine:"
        '
        'numLat
        '
        Me.numLat.AllowDrop = True
        Me.numLat.DecimalPlaces = 8
        Me.numLat.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numLat.Location = New System.Drawing.Point(83, 7)
        Me.numLat.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.numLat.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.numLat.Name = "numLat"
        Me.numLat.Size = New System.Drawing.Size(96, 20)
        Me.numLat.TabIndex = 3
        '
        'numLon
        '
        Me.numLon.AllowDrop = True
        Me.numLon.DecimalPlaces = 8
        Me.numLon.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numLon.Location = New System.Drawing.Point(83, 33)
        Me.numLon.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.numLon.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.numLon.Name = "numLon"
        Me.numLon.Size = New System.Drawing.Size(96, 20)
        Me.numLon.TabIndex = 4
        '
        'frmCoordonate
        '
        Me.AcceptButton = Me.btnCautare
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIesire
        Me.ClientSize = New System.Drawing.Size(354, 61)
        Me.Controls.Add(Me.numLon)
        Me.Controls.Add(Me.numLat)
        Me.Controls.Add(Me.lblLon)
        Me.Controls.Add(Me.lblLat)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCoordonate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Coordonate"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.numLat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCautare As System.Windows.Forms.Button
    Friend WithEvents btnIesire As System.Windows.Forms.Button
    Friend WithEvents lblLat As System.Windows.Forms.Label
    Friend WithEvents lblLon As System.Windows.Forms.Label
    Friend WithEvents numLat As System.Windows.Forms.NumericUpDown
    Friend WithEvents numLon As System.Windows.Forms.NumericUpDown
End Class
