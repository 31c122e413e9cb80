<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChart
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
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChart))
        Me.Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnClipboard = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnPrintPreview = New System.Windows.Forms.Button()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Chart
        '
        Me.Chart.BorderlineColor = System.Drawing.Color.Empty
        Me.Chart.BorderSkin.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chart.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.FrameThin3
        ChartArea3.AxisX.IsLabelAutoFit = True
        ChartArea3.AxisX.LineColor = System.Drawing.Color.Empty
        ChartArea3.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea3.AxisX.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        ChartArea3.AxisX.MajorTickMark.LineColor = System.Drawing.Color.Red
        ChartArea3.AxisX.MajorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.AcrossAxis
        ChartArea3.AxisX.ScaleBreakStyle.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.NotSet
        ChartArea3.AxisX.ScaleBreakStyle.MaxNumberOfBreaks = 5
        ChartArea3.AxisX.ScaleView.SmallScrollMinSize = 3.0R
        ChartArea3.AxisX.ScaleView.SmallScrollMinSizeType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Hours
        ChartArea3.AxisX.ScaleView.SmallScrollSize = 1.0R
        ChartArea3.AxisX.ScaleView.SmallScrollSizeType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Hours
        ChartArea3.AxisX.ScrollBar.ButtonColor = System.Drawing.Color.Red
        ChartArea3.AxisY.LabelStyle.Interval = 0R
        ChartArea3.AxisY.LineColor = System.Drawing.Color.Empty
        ChartArea3.AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea3.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        ChartArea3.AxisY.MajorTickMark.LineColor = System.Drawing.Color.Red
        ChartArea3.AxisY.MajorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.AcrossAxis
        ChartArea3.AxisY.MinorTickMark.LineColor = System.Drawing.Color.Red
        ChartArea3.AxisY.MinorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.InsideArea
        ChartArea3.AxisY.ScrollBar.ButtonColor = System.Drawing.Color.Red
        ChartArea3.AxisY.ScrollBar.Size = 16.0R
        ChartArea3.BackColor = System.Drawing.Color.White
        ChartArea3.BorderColor = System.Drawing.Color.Red
        ChartArea3.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea3.BorderWidth = 3
        ChartArea3.CursorX.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Seconds
        ChartArea3.CursorX.IsUserEnabled = True
        ChartArea3.CursorX.IsUserSelectionEnabled = True
        ChartArea3.CursorY.IsUserEnabled = True
        ChartArea3.CursorY.IsUserSelectionEnabled = True
        ChartArea3.Name = "ChartArea"
        ChartArea3.ShadowOffset = 15
        Me.Chart.ChartAreas.Add(ChartArea3)
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Top
        Legend3.AutoFitMinFontSize = 5
        Legend3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Legend3.DockedToChartArea = "ChartArea"
        Legend3.HeaderSeparator = System.Windows.Forms.DataVisualization.Charting.LegendSeparatorStyle.ThickLine
        Legend3.HeaderSeparatorColor = System.Drawing.Color.Gray
        Legend3.IsTextAutoFit = False
        Legend3.ItemColumnSeparator = System.Windows.Forms.DataVisualization.Charting.LegendSeparatorStyle.DotLine
        Legend3.Name = "Legend"
        Legend3.ShadowOffset = 5
        Legend3.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Chart.Legends.Add(Legend3)
        Me.Chart.Location = New System.Drawing.Point(0, 0)
        Me.Chart.Name = "Chart"
        Series3.ChartArea = "ChartArea"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series3.Legend = "Legend"
        Series3.Name = "Series1"
        Series3.ShadowOffset = 3
        Series3.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Time
        Me.Chart.Series.Add(Series3)
        Me.Chart.Size = New System.Drawing.Size(1016, 630)
        Me.Chart.TabIndex = 0
        Me.Chart.TabStop = False
        Me.Chart.Text = "Chart"
        Title2.Alignment = System.Drawing.ContentAlignment.TopLeft
        Title2.DockedToChartArea = "ChartArea"
        Title2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title2.ForeColor = System.Drawing.Color.Navy
        Title2.Name = "Title"
        Title2.Text = "Titlu"
        Title2.TextStyle = System.Windows.Forms.DataVisualization.Charting.TextStyle.Shadow
        Me.Chart.Titles.Add(Title2)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(903, 634)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 25)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Iesire"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(797, 634)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(100, 25)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "&Tiparire"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnClipboard
        '
        Me.btnClipboard.Location = New System.Drawing.Point(479, 634)
        Me.btnClipboard.Name = "btnClipboard"
        Me.btnClipboard.Size = New System.Drawing.Size(100, 25)
        Me.btnClipboard.TabIndex = 3
        Me.btnClipboard.Text = "Clip&board"
        Me.btnClipboard.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(585, 634)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 25)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "&Salvare"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Location = New System.Drawing.Point(691, 634)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(100, 25)
        Me.btnPrintPreview.TabIndex = 5
        Me.btnPrintPreview.Text = "Pr&evizualizare"
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'frmChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 666)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClipboard)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Chart)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "frmChart"
        Me.Text = "frmChart"
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClipboard As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents Chart As System.Windows.Forms.DataVisualization.Charting.Chart
End Class
