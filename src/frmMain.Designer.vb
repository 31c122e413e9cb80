Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlMenu As BSE.Windows.Forms.Panel
    Friend WithEvents XPanderPanelList1 As BSE.Windows.Forms.XPanderPanelList
    Friend WithEvents cmbTHMapsType As System.Windows.Forms.ComboBox
    Friend WithEvents trbTHZoom As System.Windows.Forms.TrackBar
    Friend WithEvents lblTHMapsType As System.Windows.Forms.Label
    Friend WithEvents lblTHZoom As System.Windows.Forms.Label
    Friend WithEvents pnlOptions As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents chkOAutoLogin As System.Windows.Forms.CheckBox
    Friend WithEvents txtOPort As System.Windows.Forms.TextBox
    Friend WithEvents lblOLoginPort As System.Windows.Forms.Label
    Friend WithEvents lblOLoginServer As System.Windows.Forms.Label
    Friend WithEvents pnlRoute As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents pnlAdmin As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents pnlMainMap As System.Windows.Forms.Panel
    Friend WithEvents chkORemeberPass As System.Windows.Forms.CheckBox
    Friend WithEvents pnlTerminals As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents lblTHTerminals As System.Windows.Forms.Label
    Friend WithEvents cmbTHTerminals As System.Windows.Forms.ComboBox
    Friend WithEvents btnTHLogin As System.Windows.Forms.Button
    Friend WithEvents lblTHDate As System.Windows.Forms.Label
    Friend WithEvents lblTHSpeed As System.Windows.Forms.Label
    Friend WithEvents lblTHLat As System.Windows.Forms.Label
    Friend WithEvents lblTHLon As System.Windows.Forms.Label
    Friend WithEvents MainMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents dtpTDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbHDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpTDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHDateFrom As System.Windows.Forms.Label
    Friend WithEvents cmbTTerminals As System.Windows.Forms.ComboBox
    Friend WithEvents clbTRoutes As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnTLoadData As System.Windows.Forms.Button
    Friend WithEvents lstTPoints As System.Windows.Forms.ListBox
    Friend WithEvents ContextMenuRoute As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents gbHMarkersTooltips As System.Windows.Forms.GroupBox
    Friend WithEvents rbtTTooltipsOnMO As System.Windows.Forms.RadioButton
    Friend WithEvents rbtTTooltipsAlways As System.Windows.Forms.RadioButton
    Friend WithEvents gbTSelectMarkers As System.Windows.Forms.GroupBox
    Friend WithEvents rbtTOnStandMarkers As System.Windows.Forms.RadioButton
    Friend WithEvents rbtTAllMarkers As System.Windows.Forms.RadioButton
    Friend WithEvents chkTHideTerminals As System.Windows.Forms.CheckBox
    Friend WithEvents tsmiRemoveRoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grbOLoginSet As System.Windows.Forms.GroupBox
End Class
