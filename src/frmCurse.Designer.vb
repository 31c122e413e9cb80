<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurse))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnInport = New System.Windows.Forms.Button()
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tlpTabel = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiStergeCursa = New System.Windows.Forms.ToolStripMenuItem()
        Me.dtpDataStartC = New System.Windows.Forms.DateTimePicker()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTimp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDecimal = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.dtpDataEndTime = New System.Windows.Forms.DateTimePicker()
        Me.numDurata = New System.Windows.Forms.NumericUpDown()
        Me.dtpDataEndC = New System.Windows.Forms.DateTimePicker()
        Me.lblFunctionare = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.numDurata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.CausesValidation = False
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnInport, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAddRow, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(23, 55)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(292, 29)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(149, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(67, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "&Creare"
        '
        'btnInport
        '
        Me.btnInport.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnInport.CausesValidation = False
        Me.btnInport.Location = New System.Drawing.Point(76, 3)
        Me.btnInport.Name = "btnInport"
        Me.btnInport.Size = New System.Drawing.Size(67, 23)
        Me.btnInport.TabIndex = 1
        Me.btnInport.Text = "I&nport"
        '
        'btnAddRow
        '
        Me.btnAddRow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddRow.CausesValidation = False
        Me.btnAddRow.Location = New System.Drawing.Point(3, 3)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(67, 23)
        Me.btnAddRow.TabIndex = 0
        Me.btnAddRow.Text = "&Adauga"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(222, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Iesire"
        '
        'tlpTabel
        '
        Me.tlpTabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpTabel.ColumnCount = 3
        Me.tlpTabel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpTabel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTabel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTabel.ContextMenuStrip = Me.ContextMenuStrip2
        Me.tlpTabel.Location = New System.Drawing.Point(11, 38)
        Me.tlpTabel.Name = "tlpTabel"
        Me.tlpTabel.RowCount = 1
        Me.tlpTabel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTabel.Size = New System.Drawing.Size(304, 2)
        Me.tlpTabel.TabIndex = 4
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiStergeCursa})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(141, 26)
        '
        'tsmiStergeCursa
        '
        Me.tsmiStergeCursa.Name = "tsmiStergeCursa"
        Me.tsmiStergeCursa.Size = New System.Drawing.Size(140, 22)
        Me.tsmiStergeCursa.Text = "Sterge Cursa"
        '
        'dtpDataStartC
        '
        Me.dtpDataStartC.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpDataStartC.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataStartC.Location = New System.Drawing.Point(63, 12)
        Me.dtpDataStartC.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.dtpDataStartC.Name = "dtpDataStartC"
        Me.dtpDataStartC.Size = New System.Drawing.Size(122, 20)
        Me.dtpDataStartC.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiData, Me.tsmiTimp, Me.tsmiDecimal})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 70)
        '
        'tsmiData
        '
        Me.tsmiData.Name = "tsmiData"
        Me.tsmiData.Size = New System.Drawing.Size(117, 22)
        Me.tsmiData.Text = "Data"
        '
        'tsmiTimp
        '
        Me.tsmiTimp.Name = "tsmiTimp"
        Me.tsmiTimp.Size = New System.Drawing.Size(117, 22)
        Me.tsmiTimp.Text = "Timp"
        '
        'tsmiDecimal
        '
        Me.tsmiDecimal.Name = "tsmiDecimal"
        Me.tsmiDecimal.Size = New System.Drawing.Size(117, 22)
        Me.tsmiDecimal.Text = "Decimal"
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(12, 15)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(45, 13)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "Interval:"
        '
        'dtpDataEndTime
        '
        Me.dtpDataEndTime.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dtpDataEndTime.CustomFormat = "HH:mm"
        Me.dtpDataEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataEndTime.Location = New System.Drawing.Point(263, 13)
        Me.dtpDataEndTime.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.dtpDataEndTime.Name = "dtpDataEndTime"
        Me.dtpDataEndTime.ShowUpDown = True
        Me.dtpDataEndTime.Size = New System.Drawing.Size(50, 20)
        Me.dtpDataEndTime.TabIndex = 7
        Me.dtpDataEndTime.Visible = False
        '
        'numDurata
        '
        Me.numDurata.ContextMenuStrip = Me.ContextMenuStrip1
        Me.numDurata.DecimalPlaces = 2
        Me.numDurata.Location = New System.Drawing.Point(263, 13)
        Me.numDurata.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.numDurata.Name = "numDurata"
        Me.numDurata.Size = New System.Drawing.Size(49, 20)
        Me.numDurata.TabIndex = 3
        Me.numDurata.Visible = False
        '
        'dtpDataEndC
        '
        Me.dtpDataEndC.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dtpDataEndC.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpDataEndC.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataEndC.Location = New System.Drawing.Point(190, 13)
        Me.dtpDataEndC.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.dtpDataEndC.Name = "dtpDataEndC"
        Me.dtpDataEndC.Size = New System.Drawing.Size(122, 20)
        Me.dtpDataEndC.TabIndex = 2
        '
        'lblFunctionare
        '
        Me.lblFunctionare.AutoSize = True
        Me.lblFunctionare.Location = New System.Drawing.Point(194, 15)
        Me.lblFunctionare.Name = "lblFunctionare"
        Me.lblFunctionare.Size = New System.Drawing.Size(63, 13)
        Me.lblFunctionare.TabIndex = 6
        Me.lblFunctionare.Text = "Functionare"
        Me.lblFunctionare.Visible = False
        '
        'frmCurse
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(327, 96)
        Me.Controls.Add(Me.dtpDataEndTime)
        Me.Controls.Add(Me.lblFunctionare)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.dtpDataStartC)
        Me.Controls.Add(Me.tlpTabel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.numDurata)
        Me.Controls.Add(Me.dtpDataEndC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCurse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Creare Curse"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.numDurata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tlpTabel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnInport As System.Windows.Forms.Button
    Friend WithEvents dtpDataStartC As System.Windows.Forms.DateTimePicker
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTimp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDecimal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiStergeCursa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents dtpDataEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents numDurata As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtpDataEndC As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFunctionare As System.Windows.Forms.Label
End Class
