<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFunction))
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.cmbFunctionText = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Location = New System.Drawing.Point(12, 68)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(43, 13)
        Me.lblValue.TabIndex = 2
        Me.lblValue.Text = "Valoare"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(57, 65)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(61, 20)
        Me.txtValue.TabIndex = 3
        '
        'btnTest
        '
        Me.btnTest.Enabled = False
        Me.btnTest.Location = New System.Drawing.Point(15, 96)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(64, 25)
        Me.btnTest.TabIndex = 5
        Me.btnTest.Text = "&Testeaza"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(102, 96)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(64, 25)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "&Accept"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(190, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Iesire"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(124, 68)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(116, 13)
        Me.lblResult.TabIndex = 4
        Me.lblResult.Text = "Rezultat"
        '
        'lblInstructions
        '
        Me.lblInstructions.Location = New System.Drawing.Point(12, 38)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(242, 14)
        Me.lblInstructions.TabIndex = 1
        Me.lblInstructions.Text = "Utilizati punctul pentru numere cu zecimale."
        '
        'cmbFunctionText
        '
        Me.cmbFunctionText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbFunctionText.FormattingEnabled = True
        Me.cmbFunctionText.Items.AddRange(New Object() {"[IO1]&([IO240]!cel(([IO66]-13500)/200000))", "[IO1]&([IO240]!cel(([IO66]-27000)/200000))", "[IO5]&([IO173]!cel(([IO29]-13500)/200000))", "[IO5]&([IO173]!cel(([IO29]-27000)/200000))", "[IO2]&([IO173]!cel(([IO29]-13500)/200000))", "[IO2]&([IO173]!cel(([IO29]-27000)/200000))", "[IO1]&[IO240]", "[IO5]&[IO173]", "300*x*0.4/100", "x*0.001", "x*0.005", "0.1*x-100", "Viteza"})
        Me.cmbFunctionText.Location = New System.Drawing.Point(12, 11)
        Me.cmbFunctionText.Name = "cmbFunctionText"
        Me.cmbFunctionText.Size = New System.Drawing.Size(242, 21)
        Me.cmbFunctionText.TabIndex = 0
        '
        'frmFunction
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(267, 132)
        Me.Controls.Add(Me.cmbFunctionText)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblValue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFunction"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editare si testare functie"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents cmbFunctionText As System.Windows.Forms.ComboBox
End Class
