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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuMap = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuRoute = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuAdminUser = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pnlMainMap = New System.Windows.Forms.Panel()
        Me.MainMap = New GMap.NET.WindowsForms.GMapControl()
        Me.pnlMenu = New BSE.Windows.Forms.Panel()
        Me.XPanderPanelList1 = New BSE.Windows.Forms.XPanderPanelList()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pnlTerminals = New BSE.Windows.Forms.XPanderPanel()
        Me.pnlRoute = New BSE.Windows.Forms.XPanderPanel()
        Me.pnlReports = New BSE.Windows.Forms.XPanderPanel()
        Me.pnlOptions = New BSE.Windows.Forms.XPanderPanel()
        Me.pnlAdmin = New BSE.Windows.Forms.XPanderPanel()
        Me.btnTHLogin = New System.Windows.Forms.Button()
        Me.lblTHShowGroup = New System.Windows.Forms.Label()
        Me.cmbTHShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblTHTerminals = New System.Windows.Forms.Label()
        Me.cmbTHTerminals = New System.Windows.Forms.ComboBox()
        Me.lblTHMapsType = New System.Windows.Forms.Label()
        Me.cmbTHMapsType = New System.Windows.Forms.ComboBox()
        Me.lblTHZoom = New System.Windows.Forms.Label()
        Me.trbTHZoom = New System.Windows.Forms.TrackBar()
        Me.chkTHShowAll = New System.Windows.Forms.CheckBox()
        Me.chkTHCenterMap = New System.Windows.Forms.CheckBox()
        Me.lblTHDate = New System.Windows.Forms.Label()
        Me.lblTHLon = New System.Windows.Forms.Label()
        Me.lblTHLat = New System.Windows.Forms.Label()
        Me.lblTHSpeed = New System.Windows.Forms.Label()
        Me.pnlTHLabelsExtraIO = New System.Windows.Forms.Panel()
        Me.lblExtraIO1 = New System.Windows.Forms.Label()
        Me.lblExtraIO2 = New System.Windows.Forms.Label()
        Me.lblExtraIO3 = New System.Windows.Forms.Label()
        Me.lblExtraIO4 = New System.Windows.Forms.Label()
        Me.lblExtraIO5 = New System.Windows.Forms.Label()
        Me.lblExtraIO6 = New System.Windows.Forms.Label()
        Me.lblExtraIO7 = New System.Windows.Forms.Label()
        Me.lblExtraIO8 = New System.Windows.Forms.Label()
        Me.lblExtraIO9 = New System.Windows.Forms.Label()
        Me.lblExtraIO10 = New System.Windows.Forms.Label()
        Me.lblExtraIO11 = New System.Windows.Forms.Label()
        Me.lblExtraIO12 = New System.Windows.Forms.Label()
        Me.lblExtraIO13 = New System.Windows.Forms.Label()
        Me.lblExtraIO14 = New System.Windows.Forms.Label()
        Me.lblExtraIO15 = New System.Windows.Forms.Label()
        Me.lblExtraIO16 = New System.Windows.Forms.Label()
        Me.lblExtraIO17 = New System.Windows.Forms.Label()
        Me.lblExtraIO18 = New System.Windows.Forms.Label()
        Me.lblExtraIO19 = New System.Windows.Forms.Label()
        Me.lblExtraIO20 = New System.Windows.Forms.Label()
        Me.lblExtraIO21 = New System.Windows.Forms.Label()
        Me.lblExtraIO22 = New System.Windows.Forms.Label()
        Me.lblExtraIO23 = New System.Windows.Forms.Label()
        Me.lblExtraIO24 = New System.Windows.Forms.Label()
        Me.lblExtraIO25 = New System.Windows.Forms.Label()
        Me.lblExtraIO26 = New System.Windows.Forms.Label()
        Me.lblExtraIO27 = New System.Windows.Forms.Label()
        Me.lblExtraIO28 = New System.Windows.Forms.Label()
        Me.lblExtraIO29 = New System.Windows.Forms.Label()
        Me.lblExtraIO30 = New System.Windows.Forms.Label()
        Me.lblExtraIO31 = New System.Windows.Forms.Label()
        Me.lblExtraIO32 = New System.Windows.Forms.Label()
        Me.lblExtraIO33 = New System.Windows.Forms.Label()
        Me.lblExtraIO34 = New System.Windows.Forms.Label()
        Me.lblExtraIO35 = New System.Windows.Forms.Label()
        Me.lblExtraIO36 = New System.Windows.Forms.Label()
        Me.lblExtraIO37 = New System.Windows.Forms.Label()
        Me.lblExtraIO38 = New System.Windows.Forms.Label()
        Me.lblExtraIO39 = New System.Windows.Forms.Label()
        Me.lblExtraIO40 = New System.Windows.Forms.Label()
        Me.lblHShowGroup = New System.Windows.Forms.Label()
        Me.cmbTShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblHTerminals = New System.Windows.Forms.Label()
        Me.cmbTTerminals = New System.Windows.Forms.ComboBox()
        Me.lblHDateFrom = New System.Windows.Forms.Label()
        Me.dtpTDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.lbHDateTo = New System.Windows.Forms.Label()
        Me.dtpTDateTo = New System.Windows.Forms.DateTimePicker()
        Me.btnTLoadData = New System.Windows.Forms.Button()
        Me.gbTSelectMarkers = New System.Windows.Forms.GroupBox()
        Me.rbtTNoMarkers = New System.Windows.Forms.RadioButton()
        Me.rbtTAllMarkers = New System.Windows.Forms.RadioButton()
        Me.rbtT1InTMarkers = New System.Windows.Forms.RadioButton()
        Me.rbtTOnStandMarkers = New System.Windows.Forms.RadioButton()
        Me.rbtTAutoMarkers = New System.Windows.Forms.RadioButton()
        Me.gbHMarkersTooltips = New System.Windows.Forms.GroupBox()
        Me.rbtTTooltipsOnMO = New System.Windows.Forms.RadioButton()
        Me.rbtTTooltipsAlways = New System.Windows.Forms.RadioButton()
        Me.chkTHideTerminals = New System.Windows.Forms.CheckBox()
        Me.btnTRStart = New System.Windows.Forms.Button()
        Me.btnTRRew = New System.Windows.Forms.Button()
        Me.btnTRPlay = New System.Windows.Forms.Button()
        Me.btnTRStop = New System.Windows.Forms.Button()
        Me.btnTRFFwd = New System.Windows.Forms.Button()
        Me.btnTREnd = New System.Windows.Forms.Button()
        Me.trbRPoints = New System.Windows.Forms.TrackBar()
        Me.splTRoute = New System.Windows.Forms.SplitContainer()
        Me.clbTRoutes = New System.Windows.Forms.CheckedListBox()
        Me.lstTPoints = New System.Windows.Forms.ListBox()
        Me.lblRShowGroup = New System.Windows.Forms.Label()
        Me.cmbRShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblRTerminals = New System.Windows.Forms.Label()
        Me.cmbRTerminals = New System.Windows.Forms.ComboBox()
        Me.cmbRReportType = New System.Windows.Forms.ComboBox()
        Me.lblRFromDate = New System.Windows.Forms.Label()
        Me.dtpRDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblRDateTo = New System.Windows.Forms.Label()
        Me.dtpRDateTo = New System.Windows.Forms.DateTimePicker()
        Me.btnRMakeReport = New System.Windows.Forms.Button()
        Me.pgbRReports = New System.Windows.Forms.ProgressBar()
        Me.lblRPOICat = New System.Windows.Forms.Label()
        Me.cmbRPDICat = New System.Windows.Forms.ComboBox()
        Me.lblRIOElem = New System.Windows.Forms.Label()
        Me.lstRIOElem = New System.Windows.Forms.ListBox()
        Me.chkRUseFMSLLS = New System.Windows.Forms.CheckBox()
        Me.chkRIgnoraStareMotor = New System.Windows.Forms.CheckBox()
        Me.chkRApplyFunction = New System.Windows.Forms.CheckBox()
        Me.chkRNormalizareFMS = New System.Windows.Forms.CheckBox()
        Me.grbROrdRapAgr = New System.Windows.Forms.GroupBox()
        Me.rbtROData = New System.Windows.Forms.RadioButton()
        Me.rbtROPdi = New System.Windows.Forms.RadioButton()
        Me.chkRGrupat = New System.Windows.Forms.CheckBox()
        Me.lblRLegendItems = New System.Windows.Forms.Label()
        Me.clbRLegendItems = New System.Windows.Forms.CheckedListBox()
        Me.btnRSaveAsImage = New System.Windows.Forms.Button()
        Me.grbOLoginSet = New System.Windows.Forms.GroupBox()
        Me.lblOLoginServer = New System.Windows.Forms.Label()
        Me.cmbOLoginServer = New System.Windows.Forms.ComboBox()
        Me.lblOLoginPort = New System.Windows.Forms.Label()
        Me.txtOPort = New System.Windows.Forms.TextBox()
        Me.chkORemeberPass = New System.Windows.Forms.CheckBox()
        Me.chkOAutoLogin = New System.Windows.Forms.CheckBox()
        Me.grbOPOI = New System.Windows.Forms.GroupBox()
        Me.chkOShowPOIonMap = New System.Windows.Forms.CheckBox()
        Me.chkOFillPOI = New System.Windows.Forms.CheckBox()
        Me.chkOShowPostCode = New System.Windows.Forms.CheckBox()
        Me.btnOOptiuniAvansate = New System.Windows.Forms.Button()
        Me.btnOSuportRDC = New System.Windows.Forms.Button()
        Me.tabAdmin = New System.Windows.Forms.TabControl()
        Me.tpgTerminals = New System.Windows.Forms.TabPage()
        Me.tpgUsers = New System.Windows.Forms.TabPage()
        Me.tpgPOI = New System.Windows.Forms.TabPage()
        Me.tpgEvS = New System.Windows.Forms.TabPage()
        Me.tpgDrivers = New System.Windows.Forms.TabPage()
        Me.txtAGTermName = New System.Windows.Forms.TextBox()
        Me.lblAGShowGroup = New System.Windows.Forms.Label()
        Me.cmbAGShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblAGDriverName = New System.Windows.Forms.Label()
        Me.txtAGDriverName = New System.Windows.Forms.TextBox()
        Me.lblAGVagon = New System.Windows.Forms.Label()
        Me.txtAGVagon = New System.Windows.Forms.TextBox()
        Me.lblAGGroup = New System.Windows.Forms.Label()
        Me.txtAGGroup = New System.Windows.Forms.TextBox()
        Me.cmbAGGroup = New System.Windows.Forms.ComboBox()
        Me.lblAGConsumMediu = New System.Windows.Forms.Label()
        Me.numAGConsumMediu = New System.Windows.Forms.NumericUpDown()
        Me.lblAGTipNorma = New System.Windows.Forms.Label()
        Me.cmbAGTipNorma = New System.Windows.Forms.ComboBox()
        Me.lblAGCapTank = New System.Windows.Forms.Label()
        Me.numAGCapTank = New System.Windows.Forms.NumericUpDown()
        Me.btnAGModifyTerm = New System.Windows.Forms.Button()
        Me.btnAGDelTerm = New System.Windows.Forms.Button()
        Me.btnAGAdvSet = New System.Windows.Forms.Button()
        Me.btnAGCodeUIT = New System.Windows.Forms.Button()
        Me.btnAGSuportRDC = New System.Windows.Forms.Button()
        Me.lstAGTerminals = New System.Windows.Forms.ListBox()
        Me.lblAUGroupUsers = New System.Windows.Forms.Label()
        Me.cmbAUShowUsersGroup = New System.Windows.Forms.ComboBox()
        Me.lblAUFiltruUser = New System.Windows.Forms.Label()
        Me.txtAUFiltruU = New System.Windows.Forms.TextBox()
        Me.lstAUUsers = New System.Windows.Forms.ListBox()
        Me.lblAULevelGrup = New System.Windows.Forms.Label()
        Me.btnAUAddUser = New System.Windows.Forms.Button()
        Me.btnAUDelUser = New System.Windows.Forms.Button()
        Me.btnAUModifyUserInfo = New System.Windows.Forms.Button()
        Me.btnAUChgMyPass = New System.Windows.Forms.Button()
        Me.btnAUChgMyUserName = New System.Windows.Forms.Button()
        Me.lblAUVisTerm = New System.Windows.Forms.Label()
        Me.lblAUShowGroup = New System.Windows.Forms.Label()
        Me.cmbAUShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblAUFiltru = New System.Windows.Forms.Label()
        Me.txtAUFiltruT = New System.Windows.Forms.TextBox()
        Me.chkAUDoarVizibile = New System.Windows.Forms.CheckBox()
        Me.btnAUModifyUserVisTerm = New System.Windows.Forms.Button()
        Me.clbAUVisTerm = New System.Windows.Forms.CheckedListBox()
        Me.lblAPPCategorii = New System.Windows.Forms.Label()
        Me.cmbAPCategorii = New System.Windows.Forms.ComboBox()
        Me.lblAPPFiltru = New System.Windows.Forms.Label()
        Me.txtAPPFiltru = New System.Windows.Forms.TextBox()
        Me.lstAPPOIs = New System.Windows.Forms.ListBox()
        Me.btnAPEditPOI = New System.Windows.Forms.Button()
        Me.btnAPDelPOI = New System.Windows.Forms.Button()
        Me.lstAETerminals = New System.Windows.Forms.ListBox()
        Me.lblAEShowGroup = New System.Windows.Forms.Label()
        Me.cmbAEShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblAEDocs = New System.Windows.Forms.Label()
        Me.clbAEDocs = New System.Windows.Forms.CheckedListBox()
        Me.lblAEDataExp = New System.Windows.Forms.Label()
        Me.dtpAEDataExp = New System.Windows.Forms.DateTimePicker()
        Me.btnAEAddDoc = New System.Windows.Forms.Button()
        Me.btnAEDelDoc = New System.Windows.Forms.Button()
        Me.lblAEMesaj1 = New System.Windows.Forms.Label()
        Me.numAEDaysBefore = New System.Windows.Forms.NumericUpDown()
        Me.lblAEMesaj2 = New System.Windows.Forms.Label()
        Me.lblAEEvScadente = New System.Windows.Forms.Label()
        Me.clbAEEvScadente = New System.Windows.Forms.CheckedListBox()
        Me.lblAEScadent = New System.Windows.Forms.Label()
        Me.txtAEKmScadent = New System.Windows.Forms.TextBox()
        Me.lblAEKm1 = New System.Windows.Forms.Label()
        Me.lblAEInterval = New System.Windows.Forms.Label()
        Me.cmbAEKmInterval = New System.Windows.Forms.ComboBox()
        Me.lblAEKm2 = New System.Windows.Forms.Label()
        Me.lblAEMesaj3 = New System.Windows.Forms.Label()
        Me.numAEAlertKMBefore = New System.Windows.Forms.NumericUpDown()
        Me.lblAEKm3 = New System.Windows.Forms.Label()
        Me.btnAEAddEv = New System.Windows.Forms.Button()
        Me.btnAEDelEv = New System.Windows.Forms.Button()
        Me.btnAEDoneEv = New System.Windows.Forms.Button()
        Me.lsvADrivers = New System.Windows.Forms.ListView()
        Me.chNume = New System.Windows.Forms.ColumnHeader()
        Me.chId = New System.Windows.Forms.ColumnHeader()
        Me.btnADAdd = New System.Windows.Forms.Button()
        Me.btnADDelete = New System.Windows.Forms.Button()
        Me.tsmiPOICircular = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPOIPoligonal = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEditPOIName = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDeletePOI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDelPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiExitEditMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCalculateDistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLocatie = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCreareTraseu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPozKm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPozKmMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPozKmDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFortareMotorOprit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiComutareAfisareSugestii = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCopiereClipboardData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDataTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCreatePOICircular = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiModifyPOIRadius = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMovePOI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCreatePOIPoly = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEditPOIPoly = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCalcDistLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCalcDistTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCautareAdresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCautareCoordonate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRezolvareAdresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAdaugaMarkerLocatie = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiStergereMarkerLocatie = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLinkGoogleStreetView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLinkGoogleMapsPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLinkGoogleMapsRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLinkWaze = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTPuncte = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTClicks = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTTimpF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTPuncteMachete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTTraseuAnterior = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTTraseuAnteriorInv = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCTCreareMacheta = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescarcaPuncteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMemNumeTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMemIDTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMemImeiTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSuspendTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUITCodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLinkNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLink1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLink2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLink3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLink4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempWebLink5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAddUITCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDelAllUITCodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSelectAllRoutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDeselectAllRoutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiRemoveRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemoveRouteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSelectAllTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDeselectAllTerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSelectareGrup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsslblconnected = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslblMod = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspbReceivingData = New System.Windows.Forms.ToolStripProgressBar()
        Me.tsslblLat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslblLon = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrHP = New System.Windows.Forms.Timer(Me.components)
        Me.tmrBucketT = New System.Windows.Forms.Timer(Me.components)
        Me.tmrBucketU = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPDIBucket = New System.Windows.Forms.Timer(Me.components)
        Me.tmrGetLastPosition = New System.Windows.Forms.Timer(Me.components)
        Me.tmrGeneral = New System.Windows.Forms.Timer(Me.components)
        Me.BackWork = New System.ComponentModel.BackgroundWorker()
        CType(Me.trbTHZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbRPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAGConsumMediu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAGCapTank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAEDaysBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAEAlertKMBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuMap.SuspendLayout()
        Me.ContextMenuRoute.SuspendLayout()
        Me.ContextMenuAdminUser.SuspendLayout()
        Me.pnlMainMap.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.XPanderPanelList1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlTerminals.SuspendLayout()
        Me.pnlRoute.SuspendLayout()
        Me.pnlReports.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.pnlAdmin.SuspendLayout()
        Me.pnlTHLabelsExtraIO.SuspendLayout()
        Me.gbTSelectMarkers.SuspendLayout()
        Me.gbHMarkersTooltips.SuspendLayout()
        Me.splTRoute.SuspendLayout()
        Me.grbROrdRapAgr.SuspendLayout()
        Me.grbOLoginSet.SuspendLayout()
        Me.grbOPOI.SuspendLayout()
        Me.tabAdmin.SuspendLayout()
        Me.tpgTerminals.SuspendLayout()
        Me.tpgUsers.SuspendLayout()
        Me.tpgPOI.SuspendLayout()
        Me.tpgEvS.SuspendLayout()
        Me.tpgDrivers.SuspendLayout()
        Me.SuspendLayout()
        'pnlMainMap
        Me.pnlMainMap.Controls.Add(Me.MainMap)
        Me.pnlMainMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMainMap.Name = "pnlMainMap"
        'MainMap
        Me.MainMap.ContextMenuStrip = Me.ContextMenuMap
        Me.MainMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainMap.Name = "MainMap"
        'pnlMenu
        Me.pnlMenu.Controls.Add(Me.XPanderPanelList1)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(300, 707)
        Me.pnlMenu.Text = "Meniu"
        'XPanderPanelList1
        Me.XPanderPanelList1.Controls.Add(Me.pnlTerminals)
        Me.XPanderPanelList1.Controls.Add(Me.pnlRoute)
        Me.XPanderPanelList1.Controls.Add(Me.pnlReports)
        Me.XPanderPanelList1.Controls.Add(Me.pnlOptions)
        Me.XPanderPanelList1.Controls.Add(Me.pnlAdmin)
        Me.XPanderPanelList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XPanderPanelList1.Name = "XPanderPanelList1"
        'StatusStrip1
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslblconnected, Me.tsslblStatus, Me.tsslblMod, Me.tspbReceivingData, Me.tsslblLat, Me.tsslblLon})
        Me.StatusStrip1.Name = "StatusStrip1"
        'pnlTerminals
        Me.pnlTerminals.Controls.Add(Me.btnTHLogin)
        Me.pnlTerminals.Controls.Add(Me.lblTHShowGroup)
        Me.pnlTerminals.Controls.Add(Me.cmbTHShowGroup)
        Me.pnlTerminals.Controls.Add(Me.lblTHTerminals)
        Me.pnlTerminals.Controls.Add(Me.cmbTHTerminals)
        Me.pnlTerminals.Controls.Add(Me.lblTHMapsType)
        Me.pnlTerminals.Controls.Add(Me.cmbTHMapsType)
        Me.pnlTerminals.Controls.Add(Me.lblTHZoom)
        Me.pnlTerminals.Controls.Add(Me.trbTHZoom)
        Me.pnlTerminals.Controls.Add(Me.chkTHShowAll)
        Me.pnlTerminals.Controls.Add(Me.chkTHCenterMap)
        Me.pnlTerminals.Controls.Add(Me.lblTHDate)
        Me.pnlTerminals.Controls.Add(Me.lblTHLon)
        Me.pnlTerminals.Controls.Add(Me.lblTHLat)
        Me.pnlTerminals.Controls.Add(Me.lblTHSpeed)
        Me.pnlTerminals.Controls.Add(Me.pnlTHLabelsExtraIO)
        Me.pnlTerminals.Expand = True
        Me.pnlTerminals.Name = "pnlTerminals"
        Me.pnlTerminals.Size = New System.Drawing.Size(300, 582)
        Me.pnlTerminals.Text = "Terminale"
        'pnlRoute
        Me.pnlRoute.Controls.Add(Me.lblHShowGroup)
        Me.pnlRoute.Controls.Add(Me.cmbTShowGroup)
        Me.pnlRoute.Controls.Add(Me.lblHTerminals)
        Me.pnlRoute.Controls.Add(Me.cmbTTerminals)
        Me.pnlRoute.Controls.Add(Me.lblHDateFrom)
        Me.pnlRoute.Controls.Add(Me.dtpTDateFrom)
        Me.pnlRoute.Controls.Add(Me.lbHDateTo)
        Me.pnlRoute.Controls.Add(Me.dtpTDateTo)
        Me.pnlRoute.Controls.Add(Me.btnTLoadData)
        Me.pnlRoute.Controls.Add(Me.gbTSelectMarkers)
        Me.pnlRoute.Controls.Add(Me.gbHMarkersTooltips)
        Me.pnlRoute.Controls.Add(Me.chkTHideTerminals)
        Me.pnlRoute.Controls.Add(Me.btnTRStart)
        Me.pnlRoute.Controls.Add(Me.btnTRRew)
        Me.pnlRoute.Controls.Add(Me.btnTRPlay)
        Me.pnlRoute.Controls.Add(Me.btnTRStop)
        Me.pnlRoute.Controls.Add(Me.btnTRFFwd)
        Me.pnlRoute.Controls.Add(Me.btnTREnd)
        Me.pnlRoute.Controls.Add(Me.trbRPoints)
        Me.pnlRoute.Controls.Add(Me.splTRoute)
        Me.pnlRoute.Name = "pnlRoute"
        Me.pnlRoute.Size = New System.Drawing.Size(300, 582)
        Me.pnlRoute.Text = "Traseu"
        'pnlReports
        Me.pnlReports.Controls.Add(Me.lblRShowGroup)
        Me.pnlReports.Controls.Add(Me.cmbRShowGroup)
        Me.pnlReports.Controls.Add(Me.lblRTerminals)
        Me.pnlReports.Controls.Add(Me.cmbRTerminals)
        Me.pnlReports.Controls.Add(Me.cmbRReportType)
        Me.pnlReports.Controls.Add(Me.lblRFromDate)
        Me.pnlReports.Controls.Add(Me.dtpRDateFrom)
        Me.pnlReports.Controls.Add(Me.lblRDateTo)
        Me.pnlReports.Controls.Add(Me.dtpRDateTo)
        Me.pnlReports.Controls.Add(Me.btnRMakeReport)
        Me.pnlReports.Controls.Add(Me.pgbRReports)
        Me.pnlReports.Controls.Add(Me.lblRPOICat)
        Me.pnlReports.Controls.Add(Me.cmbRPDICat)
        Me.pnlReports.Controls.Add(Me.lblRIOElem)
        Me.pnlReports.Controls.Add(Me.lstRIOElem)
        Me.pnlReports.Controls.Add(Me.chkRUseFMSLLS)
        Me.pnlReports.Controls.Add(Me.chkRIgnoraStareMotor)
        Me.pnlReports.Controls.Add(Me.chkRApplyFunction)
        Me.pnlReports.Controls.Add(Me.chkRNormalizareFMS)
        Me.pnlReports.Controls.Add(Me.grbROrdRapAgr)
        Me.pnlReports.Controls.Add(Me.chkRGrupat)
        Me.pnlReports.Controls.Add(Me.lblRLegendItems)
        Me.pnlReports.Controls.Add(Me.clbRLegendItems)
        Me.pnlReports.Controls.Add(Me.btnRSaveAsImage)
        Me.pnlReports.Name = "pnlReports"
        Me.pnlReports.Size = New System.Drawing.Size(300, 582)
        Me.pnlReports.Text = "Rapoarte"
        'pnlOptions
        Me.pnlOptions.Controls.Add(Me.grbOLoginSet)
        Me.pnlOptions.Controls.Add(Me.grbOPOI)
        Me.pnlOptions.Controls.Add(Me.btnOOptiuniAvansate)
        Me.pnlOptions.Controls.Add(Me.btnOSuportRDC)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(300, 582)
        Me.pnlOptions.Text = "Optiuni"
        'pnlAdmin
        Me.pnlAdmin.Controls.Add(Me.tabAdmin)
        Me.pnlAdmin.Name = "pnlAdmin"
        Me.pnlAdmin.Size = New System.Drawing.Size(300, 582)
        Me.pnlAdmin.Text = "Administrare"
        'btnTHLogin
        Me.btnTHLogin.Location = New System.Drawing.Point(6, 30)
        Me.btnTHLogin.Name = "btnTHLogin"
        Me.btnTHLogin.Size = New System.Drawing.Size(288, 23)
        Me.btnTHLogin.Text = "Conectare"
        'lblTHShowGroup
        Me.lblTHShowGroup.AutoSize = True
        Me.lblTHShowGroup.Location = New System.Drawing.Point(6, 61)
        Me.lblTHShowGroup.Name = "lblTHShowGroup"
        Me.lblTHShowGroup.Text = "Grup"
        'cmbTHShowGroup
        Me.cmbTHShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTHShowGroup.Location = New System.Drawing.Point(90, 58)
        Me.cmbTHShowGroup.Name = "cmbTHShowGroup"
        Me.cmbTHShowGroup.Size = New System.Drawing.Size(204, 21)
        'lblTHTerminals
        Me.lblTHTerminals.AutoSize = True
        Me.lblTHTerminals.Location = New System.Drawing.Point(6, 87)
        Me.lblTHTerminals.Name = "lblTHTerminals"
        Me.lblTHTerminals.Text = "Terminal"
        'cmbTHTerminals
        Me.cmbTHTerminals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTHTerminals.Location = New System.Drawing.Point(90, 84)
        Me.cmbTHTerminals.Name = "cmbTHTerminals"
        Me.cmbTHTerminals.Size = New System.Drawing.Size(204, 21)
        'lblTHMapsType
        Me.lblTHMapsType.AutoSize = True
        Me.lblTHMapsType.Location = New System.Drawing.Point(6, 113)
        Me.lblTHMapsType.Name = "lblTHMapsType"
        Me.lblTHMapsType.Text = "Tip Harta"
        'cmbTHMapsType
        Me.cmbTHMapsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTHMapsType.Location = New System.Drawing.Point(90, 110)
        Me.cmbTHMapsType.Name = "cmbTHMapsType"
        Me.cmbTHMapsType.Size = New System.Drawing.Size(204, 21)
        'lblTHZoom
        Me.lblTHZoom.AutoSize = True
        Me.lblTHZoom.Location = New System.Drawing.Point(6, 137)
        Me.lblTHZoom.Name = "lblTHZoom"
        Me.lblTHZoom.Text = "Nivel Harta:"
        'trbTHZoom
        Me.trbTHZoom.Maximum = 17
        Me.trbTHZoom.Location = New System.Drawing.Point(6, 152)
        Me.trbTHZoom.Name = "trbTHZoom"
        Me.trbTHZoom.Size = New System.Drawing.Size(288, 45)
        'chkTHShowAll
        Me.chkTHShowAll.AutoSize = True
        Me.chkTHShowAll.Location = New System.Drawing.Point(6, 196)
        Me.chkTHShowAll.Name = "chkTHShowAll"
        Me.chkTHShowAll.Text = "Afiseaza toate terminalele"
        'chkTHCenterMap
        Me.chkTHCenterMap.AutoSize = True
        Me.chkTHCenterMap.Location = New System.Drawing.Point(6, 216)
        Me.chkTHCenterMap.Name = "chkTHCenterMap"
        Me.chkTHCenterMap.Text = "Centreaza harta pe terminal"
        'lblTHDate
        Me.lblTHDate.AutoSize = True
        Me.lblTHDate.Location = New System.Drawing.Point(6, 238)
        Me.lblTHDate.Name = "lblTHDate"
        Me.lblTHDate.Text = "Data:"
        'lblTHLon
        Me.lblTHLon.AutoSize = True
        Me.lblTHLon.Location = New System.Drawing.Point(6, 254)
        Me.lblTHLon.Name = "lblTHLon"
        Me.lblTHLon.Text = "Longitudine:"
        'lblTHLat
        Me.lblTHLat.AutoSize = True
        Me.lblTHLat.Location = New System.Drawing.Point(6, 270)
        Me.lblTHLat.Name = "lblTHLat"
        Me.lblTHLat.Text = "Latitudine:"
        'lblTHSpeed
        Me.lblTHSpeed.AutoSize = True
        Me.lblTHSpeed.Location = New System.Drawing.Point(6, 286)
        Me.lblTHSpeed.Name = "lblTHSpeed"
        Me.lblTHSpeed.Text = "Viteza:"
        'pnlTHLabelsExtraIO
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO1)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO2)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO3)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO4)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO5)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO6)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO7)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO8)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO9)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO10)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO11)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO12)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO13)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO14)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO15)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO16)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO17)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO18)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO19)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO20)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO21)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO22)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO23)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO24)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO25)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO26)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO27)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO28)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO29)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO30)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO31)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO32)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO33)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO34)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO35)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO36)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO37)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO38)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO39)
        Me.pnlTHLabelsExtraIO.Controls.Add(Me.lblExtraIO40)
        Me.pnlTHLabelsExtraIO.AutoScroll = True
        Me.pnlTHLabelsExtraIO.Location = New System.Drawing.Point(6, 305)
        Me.pnlTHLabelsExtraIO.Name = "pnlTHLabelsExtraIO"
        Me.pnlTHLabelsExtraIO.Size = New System.Drawing.Size(288, 273)
        'lblExtraIO1
        Me.lblExtraIO1.AutoSize = True
        Me.lblExtraIO1.Location = New System.Drawing.Point(0, 0)
        Me.lblExtraIO1.Name = "lblExtraIO1"
        'lblExtraIO2
        Me.lblExtraIO2.AutoSize = True
        Me.lblExtraIO2.Location = New System.Drawing.Point(0, 16)
        Me.lblExtraIO2.Name = "lblExtraIO2"
        'lblExtraIO3
        Me.lblExtraIO3.AutoSize = True
        Me.lblExtraIO3.Location = New System.Drawing.Point(0, 32)
        Me.lblExtraIO3.Name = "lblExtraIO3"
        'lblExtraIO4
        Me.lblExtraIO4.AutoSize = True
        Me.lblExtraIO4.Location = New System.Drawing.Point(0, 48)
        Me.lblExtraIO4.Name = "lblExtraIO4"
        'lblExtraIO5
        Me.lblExtraIO5.AutoSize = True
        Me.lblExtraIO5.Location = New System.Drawing.Point(0, 64)
        Me.lblExtraIO5.Name = "lblExtraIO5"
        'lblExtraIO6
        Me.lblExtraIO6.AutoSize = True
        Me.lblExtraIO6.Location = New System.Drawing.Point(0, 80)
        Me.lblExtraIO6.Name = "lblExtraIO6"
        'lblExtraIO7
        Me.lblExtraIO7.AutoSize = True
        Me.lblExtraIO7.Location = New System.Drawing.Point(0, 96)
        Me.lblExtraIO7.Name = "lblExtraIO7"
        'lblExtraIO8
        Me.lblExtraIO8.AutoSize = True
        Me.lblExtraIO8.Location = New System.Drawing.Point(0, 112)
        Me.lblExtraIO8.Name = "lblExtraIO8"
        'lblExtraIO9
        Me.lblExtraIO9.AutoSize = True
        Me.lblExtraIO9.Location = New System.Drawing.Point(0, 128)
        Me.lblExtraIO9.Name = "lblExtraIO9"
        'lblExtraIO10
        Me.lblExtraIO10.AutoSize = True
        Me.lblExtraIO10.Location = New System.Drawing.Point(0, 144)
        Me.lblExtraIO10.Name = "lblExtraIO10"
        'lblExtraIO11
        Me.lblExtraIO11.AutoSize = True
        Me.lblExtraIO11.Location = New System.Drawing.Point(0, 160)
        Me.lblExtraIO11.Name = "lblExtraIO11"
        'lblExtraIO12
        Me.lblExtraIO12.AutoSize = True
        Me.lblExtraIO12.Location = New System.Drawing.Point(0, 176)
        Me.lblExtraIO12.Name = "lblExtraIO12"
        'lblExtraIO13
        Me.lblExtraIO13.AutoSize = True
        Me.lblExtraIO13.Location = New System.Drawing.Point(0, 192)
        Me.lblExtraIO13.Name = "lblExtraIO13"
        'lblExtraIO14
        Me.lblExtraIO14.AutoSize = True
        Me.lblExtraIO14.Location = New System.Drawing.Point(0, 208)
        Me.lblExtraIO14.Name = "lblExtraIO14"
        'lblExtraIO15
        Me.lblExtraIO15.AutoSize = True
        Me.lblExtraIO15.Location = New System.Drawing.Point(0, 224)
        Me.lblExtraIO15.Name = "lblExtraIO15"
        'lblExtraIO16
        Me.lblExtraIO16.AutoSize = True
        Me.lblExtraIO16.Location = New System.Drawing.Point(0, 240)
        Me.lblExtraIO16.Name = "lblExtraIO16"
        'lblExtraIO17
        Me.lblExtraIO17.AutoSize = True
        Me.lblExtraIO17.Location = New System.Drawing.Point(0, 256)
        Me.lblExtraIO17.Name = "lblExtraIO17"
        'lblExtraIO18
        Me.lblExtraIO18.AutoSize = True
        Me.lblExtraIO18.Location = New System.Drawing.Point(0, 272)
        Me.lblExtraIO18.Name = "lblExtraIO18"
        'lblExtraIO19
        Me.lblExtraIO19.AutoSize = True
        Me.lblExtraIO19.Location = New System.Drawing.Point(0, 288)
        Me.lblExtraIO19.Name = "lblExtraIO19"
        'lblExtraIO20
        Me.lblExtraIO20.AutoSize = True
        Me.lblExtraIO20.Location = New System.Drawing.Point(0, 304)
        Me.lblExtraIO20.Name = "lblExtraIO20"
        'lblExtraIO21
        Me.lblExtraIO21.AutoSize = True
        Me.lblExtraIO21.Location = New System.Drawing.Point(0, 320)
        Me.lblExtraIO21.Name = "lblExtraIO21"
        'lblExtraIO22
        Me.lblExtraIO22.AutoSize = True
        Me.lblExtraIO22.Location = New System.Drawing.Point(0, 336)
        Me.lblExtraIO22.Name = "lblExtraIO22"
        'lblExtraIO23
        Me.lblExtraIO23.AutoSize = True
        Me.lblExtraIO23.Location = New System.Drawing.Point(0, 352)
        Me.lblExtraIO23.Name = "lblExtraIO23"
        'lblExtraIO24
        Me.lblExtraIO24.AutoSize = True
        Me.lblExtraIO24.Location = New System.Drawing.Point(0, 368)
        Me.lblExtraIO24.Name = "lblExtraIO24"
        'lblExtraIO25
        Me.lblExtraIO25.AutoSize = True
        Me.lblExtraIO25.Location = New System.Drawing.Point(0, 384)
        Me.lblExtraIO25.Name = "lblExtraIO25"
        'lblExtraIO26
        Me.lblExtraIO26.AutoSize = True
        Me.lblExtraIO26.Location = New System.Drawing.Point(0, 400)
        Me.lblExtraIO26.Name = "lblExtraIO26"
        'lblExtraIO27
        Me.lblExtraIO27.AutoSize = True
        Me.lblExtraIO27.Location = New System.Drawing.Point(0, 416)
        Me.lblExtraIO27.Name = "lblExtraIO27"
        'lblExtraIO28
        Me.lblExtraIO28.AutoSize = True
        Me.lblExtraIO28.Location = New System.Drawing.Point(0, 432)
        Me.lblExtraIO28.Name = "lblExtraIO28"
        'lblExtraIO29
        Me.lblExtraIO29.AutoSize = True
        Me.lblExtraIO29.Location = New System.Drawing.Point(0, 448)
        Me.lblExtraIO29.Name = "lblExtraIO29"
        'lblExtraIO30
        Me.lblExtraIO30.AutoSize = True
        Me.lblExtraIO30.Location = New System.Drawing.Point(0, 464)
        Me.lblExtraIO30.Name = "lblExtraIO30"
        'lblExtraIO31
        Me.lblExtraIO31.AutoSize = True
        Me.lblExtraIO31.Location = New System.Drawing.Point(0, 480)
        Me.lblExtraIO31.Name = "lblExtraIO31"
        'lblExtraIO32
        Me.lblExtraIO32.AutoSize = True
        Me.lblExtraIO32.Location = New System.Drawing.Point(0, 496)
        Me.lblExtraIO32.Name = "lblExtraIO32"
        'lblExtraIO33
        Me.lblExtraIO33.AutoSize = True
        Me.lblExtraIO33.Location = New System.Drawing.Point(0, 512)
        Me.lblExtraIO33.Name = "lblExtraIO33"
        'lblExtraIO34
        Me.lblExtraIO34.AutoSize = True
        Me.lblExtraIO34.Location = New System.Drawing.Point(0, 528)
        Me.lblExtraIO34.Name = "lblExtraIO34"
        'lblExtraIO35
        Me.lblExtraIO35.AutoSize = True
        Me.lblExtraIO35.Location = New System.Drawing.Point(0, 544)
        Me.lblExtraIO35.Name = "lblExtraIO35"
        'lblExtraIO36
        Me.lblExtraIO36.AutoSize = True
        Me.lblExtraIO36.Location = New System.Drawing.Point(0, 560)
        Me.lblExtraIO36.Name = "lblExtraIO36"
        'lblExtraIO37
        Me.lblExtraIO37.AutoSize = True
        Me.lblExtraIO37.Location = New System.Drawing.Point(0, 576)
        Me.lblExtraIO37.Name = "lblExtraIO37"
        'lblExtraIO38
        Me.lblExtraIO38.AutoSize = True
        Me.lblExtraIO38.Location = New System.Drawing.Point(0, 592)
        Me.lblExtraIO38.Name = "lblExtraIO38"
        'lblExtraIO39
        Me.lblExtraIO39.AutoSize = True
        Me.lblExtraIO39.Location = New System.Drawing.Point(0, 608)
        Me.lblExtraIO39.Name = "lblExtraIO39"
        'lblExtraIO40
        Me.lblExtraIO40.AutoSize = True
        Me.lblExtraIO40.Location = New System.Drawing.Point(0, 624)
        Me.lblExtraIO40.Name = "lblExtraIO40"
        'lblHShowGroup
        Me.lblHShowGroup.AutoSize = True
        Me.lblHShowGroup.Location = New System.Drawing.Point(6, 33)
        Me.lblHShowGroup.Name = "lblHShowGroup"
        Me.lblHShowGroup.Text = "Grup"
        'cmbTShowGroup
        Me.cmbTShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTShowGroup.Location = New System.Drawing.Point(90, 30)
        Me.cmbTShowGroup.Name = "cmbTShowGroup"
        Me.cmbTShowGroup.Size = New System.Drawing.Size(204, 21)
        'lblHTerminals
        Me.lblHTerminals.AutoSize = True
        Me.lblHTerminals.Location = New System.Drawing.Point(6, 59)
        Me.lblHTerminals.Name = "lblHTerminals"
        Me.lblHTerminals.Text = "Terminal"
        'cmbTTerminals
        Me.cmbTTerminals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTTerminals.Location = New System.Drawing.Point(90, 56)
        Me.cmbTTerminals.Name = "cmbTTerminals"
        Me.cmbTTerminals.Size = New System.Drawing.Size(204, 21)
        'lblHDateFrom
        Me.lblHDateFrom.AutoSize = True
        Me.lblHDateFrom.Location = New System.Drawing.Point(6, 85)
        Me.lblHDateFrom.Name = "lblHDateFrom"
        Me.lblHDateFrom.Text = "De la"
        'dtpTDateFrom
        Me.dtpTDateFrom.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpTDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTDateFrom.Location = New System.Drawing.Point(90, 82)
        Me.dtpTDateFrom.Name = "dtpTDateFrom"
        Me.dtpTDateFrom.Size = New System.Drawing.Size(204, 20)
        'lbHDateTo
        Me.lbHDateTo.AutoSize = True
        Me.lbHDateTo.Location = New System.Drawing.Point(6, 111)
        Me.lbHDateTo.Name = "lbHDateTo"
        Me.lbHDateTo.Text = "Pana la"
        'dtpTDateTo
        Me.dtpTDateTo.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpTDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTDateTo.Location = New System.Drawing.Point(90, 108)
        Me.dtpTDateTo.Name = "dtpTDateTo"
        Me.dtpTDateTo.Size = New System.Drawing.Size(204, 20)
        'btnTLoadData
        Me.btnTLoadData.Location = New System.Drawing.Point(6, 133)
        Me.btnTLoadData.Name = "btnTLoadData"
        Me.btnTLoadData.Size = New System.Drawing.Size(288, 23)
        Me.btnTLoadData.Text = "Afiseaza Traseu"
        'gbTSelectMarkers
        Me.gbTSelectMarkers.Controls.Add(Me.rbtTNoMarkers)
        Me.gbTSelectMarkers.Controls.Add(Me.rbtTAllMarkers)
        Me.gbTSelectMarkers.Controls.Add(Me.rbtT1InTMarkers)
        Me.gbTSelectMarkers.Controls.Add(Me.rbtTOnStandMarkers)
        Me.gbTSelectMarkers.Controls.Add(Me.rbtTAutoMarkers)
        Me.gbTSelectMarkers.Location = New System.Drawing.Point(6, 160)
        Me.gbTSelectMarkers.Name = "gbTSelectMarkers"
        Me.gbTSelectMarkers.Size = New System.Drawing.Size(170, 80)
        Me.gbTSelectMarkers.Text = "Marcaje"
        'rbtTNoMarkers
        Me.rbtTNoMarkers.Location = New System.Drawing.Point(6, 16)
        Me.rbtTNoMarkers.Name = "rbtTNoMarkers"
        Me.rbtTNoMarkers.Size = New System.Drawing.Size(76, 17)
        Me.rbtTNoMarkers.Text = "Fara"
        'rbtTAllMarkers
        Me.rbtTAllMarkers.Location = New System.Drawing.Point(86, 16)
        Me.rbtTAllMarkers.Name = "rbtTAllMarkers"
        Me.rbtTAllMarkers.Size = New System.Drawing.Size(78, 17)
        Me.rbtTAllMarkers.Text = "Toate"
        'rbtT1InTMarkers
        Me.rbtT1InTMarkers.Location = New System.Drawing.Point(6, 36)
        Me.rbtT1InTMarkers.Name = "rbtT1InTMarkers"
        Me.rbtT1InTMarkers.Size = New System.Drawing.Size(76, 17)
        Me.rbtT1InTMarkers.Text = "1 din 10"
        'rbtTOnStandMarkers
        Me.rbtTOnStandMarkers.Location = New System.Drawing.Point(86, 36)
        Me.rbtTOnStandMarkers.Name = "rbtTOnStandMarkers"
        Me.rbtTOnStandMarkers.Size = New System.Drawing.Size(78, 17)
        Me.rbtTOnStandMarkers.Text = "Stationari"
        'rbtTAutoMarkers
        Me.rbtTAutoMarkers.Checked = True
        Me.rbtTAutoMarkers.Location = New System.Drawing.Point(6, 56)
        Me.rbtTAutoMarkers.Name = "rbtTAutoMarkers"
        Me.rbtTAutoMarkers.Size = New System.Drawing.Size(76, 17)
        Me.rbtTAutoMarkers.Text = "Auto"
        'gbHMarkersTooltips
        Me.gbHMarkersTooltips.Controls.Add(Me.rbtTTooltipsOnMO)
        Me.gbHMarkersTooltips.Controls.Add(Me.rbtTTooltipsAlways)
        Me.gbHMarkersTooltips.Location = New System.Drawing.Point(180, 160)
        Me.gbHMarkersTooltips.Name = "gbHMarkersTooltips"
        Me.gbHMarkersTooltips.Size = New System.Drawing.Size(114, 56)
        Me.gbHMarkersTooltips.Text = "Etichete"
        'rbtTTooltipsOnMO
        Me.rbtTTooltipsOnMO.AutoSize = True
        Me.rbtTTooltipsOnMO.Checked = True
        Me.rbtTTooltipsOnMO.Location = New System.Drawing.Point(6, 16)
        Me.rbtTTooltipsOnMO.Name = "rbtTTooltipsOnMO"
        Me.rbtTTooltipsOnMO.Text = "La mouse"
        'rbtTTooltipsAlways
        Me.rbtTTooltipsAlways.AutoSize = True
        Me.rbtTTooltipsAlways.Location = New System.Drawing.Point(6, 34)
        Me.rbtTTooltipsAlways.Name = "rbtTTooltipsAlways"
        Me.rbtTTooltipsAlways.Text = "Permanent"
        'chkTHideTerminals
        Me.chkTHideTerminals.AutoSize = True
        Me.chkTHideTerminals.Location = New System.Drawing.Point(182, 220)
        Me.chkTHideTerminals.Name = "chkTHideTerminals"
        Me.chkTHideTerminals.Text = "Ascunde term."
        'btnTRStart
        Me.btnTRStart.Enabled = False
        Me.btnTRStart.Location = New System.Drawing.Point(6, 244)
        Me.btnTRStart.Name = "btnTRStart"
        Me.btnTRStart.Size = New System.Drawing.Size(44, 23)
        Me.btnTRStart.Text = "|<"
        'btnTRRew
        Me.btnTRRew.Enabled = False
        Me.btnTRRew.Location = New System.Drawing.Point(54, 244)
        Me.btnTRRew.Name = "btnTRRew"
        Me.btnTRRew.Size = New System.Drawing.Size(44, 23)
        Me.btnTRRew.Text = "<<"
        'btnTRPlay
        Me.btnTRPlay.Enabled = False
        Me.btnTRPlay.Image = Global.GPS_Fleet_Monitor.My.Resources.Resources.Play
        Me.btnTRPlay.Location = New System.Drawing.Point(102, 244)
        Me.btnTRPlay.Name = "btnTRPlay"
        Me.btnTRPlay.Size = New System.Drawing.Size(44, 23)
        Me.btnTRPlay.Text = ""
        'btnTRStop
        Me.btnTRStop.Enabled = False
        Me.btnTRStop.Location = New System.Drawing.Point(150, 244)
        Me.btnTRStop.Name = "btnTRStop"
        Me.btnTRStop.Size = New System.Drawing.Size(44, 23)
        Me.btnTRStop.Text = "[]"
        'btnTRFFwd
        Me.btnTRFFwd.Enabled = False
        Me.btnTRFFwd.Location = New System.Drawing.Point(198, 244)
        Me.btnTRFFwd.Name = "btnTRFFwd"
        Me.btnTRFFwd.Size = New System.Drawing.Size(44, 23)
        Me.btnTRFFwd.Text = ">>"
        'btnTREnd
        Me.btnTREnd.Enabled = False
        Me.btnTREnd.Location = New System.Drawing.Point(246, 244)
        Me.btnTREnd.Name = "btnTREnd"
        Me.btnTREnd.Size = New System.Drawing.Size(44, 23)
        Me.btnTREnd.Text = ">|"
        'trbRPoints
        Me.trbRPoints.AutoSize = False
        Me.trbRPoints.Enabled = False
        Me.trbRPoints.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trbRPoints.Location = New System.Drawing.Point(6, 270)
        Me.trbRPoints.Name = "trbRPoints"
        Me.trbRPoints.Size = New System.Drawing.Size(288, 26)
        'splTRoute
        Me.splTRoute.Panel1.Controls.Add(Me.clbTRoutes)
        Me.splTRoute.Panel2.Controls.Add(Me.lstTPoints)
        Me.splTRoute.Location = New System.Drawing.Point(6, 300)
        Me.splTRoute.Name = "splTRoute"
        Me.splTRoute.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.splTRoute.Size = New System.Drawing.Size(288, 293)
        Me.splTRoute.SplitterDistance = 110
        'clbTRoutes
        Me.clbTRoutes.CheckOnClick = True
        Me.clbTRoutes.ContextMenuStrip = Me.ContextMenuRoute
        Me.clbTRoutes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbTRoutes.Name = "clbTRoutes"
        'lstTPoints
        Me.lstTPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTPoints.Name = "lstTPoints"
        'lblRShowGroup
        Me.lblRShowGroup.AutoSize = True
        Me.lblRShowGroup.Location = New System.Drawing.Point(6, 33)
        Me.lblRShowGroup.Name = "lblRShowGroup"
        Me.lblRShowGroup.Text = "Grup"
        'cmbRShowGroup
        Me.cmbRShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRShowGroup.Location = New System.Drawing.Point(90, 30)
        Me.cmbRShowGroup.Name = "cmbRShowGroup"
        Me.cmbRShowGroup.Size = New System.Drawing.Size(204, 21)
        'lblRTerminals
        Me.lblRTerminals.AutoSize = True
        Me.lblRTerminals.Location = New System.Drawing.Point(6, 59)
        Me.lblRTerminals.Name = "lblRTerminals"
        Me.lblRTerminals.Text = "Terminal"
        'cmbRTerminals
        Me.cmbRTerminals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRTerminals.Location = New System.Drawing.Point(90, 56)
        Me.cmbRTerminals.Name = "cmbRTerminals"
        Me.cmbRTerminals.Size = New System.Drawing.Size(204, 21)
        'cmbRReportType
        Me.cmbRReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRReportType.Location = New System.Drawing.Point(6, 82)
        Me.cmbRReportType.Name = "cmbRReportType"
        Me.cmbRReportType.Size = New System.Drawing.Size(288, 21)
        'lblRFromDate
        Me.lblRFromDate.AutoSize = True
        Me.lblRFromDate.Location = New System.Drawing.Point(6, 111)
        Me.lblRFromDate.Name = "lblRFromDate"
        Me.lblRFromDate.Text = "De la"
        'dtpRDateFrom
        Me.dtpRDateFrom.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpRDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRDateFrom.Location = New System.Drawing.Point(90, 108)
        Me.dtpRDateFrom.Name = "dtpRDateFrom"
        Me.dtpRDateFrom.Size = New System.Drawing.Size(204, 20)
        'lblRDateTo
        Me.lblRDateTo.AutoSize = True
        Me.lblRDateTo.Location = New System.Drawing.Point(6, 137)
        Me.lblRDateTo.Name = "lblRDateTo"
        Me.lblRDateTo.Text = "Pana la"
        'dtpRDateTo
        Me.dtpRDateTo.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpRDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRDateTo.Location = New System.Drawing.Point(90, 134)
        Me.dtpRDateTo.Name = "dtpRDateTo"
        Me.dtpRDateTo.Size = New System.Drawing.Size(204, 20)
        'btnRMakeReport
        Me.btnRMakeReport.Location = New System.Drawing.Point(6, 159)
        Me.btnRMakeReport.Name = "btnRMakeReport"
        Me.btnRMakeReport.Size = New System.Drawing.Size(288, 23)
        Me.btnRMakeReport.Text = "Creaza Raport"
        'pgbRReports
        Me.pgbRReports.Location = New System.Drawing.Point(6, 185)
        Me.pgbRReports.Name = "pgbRReports"
        Me.pgbRReports.Size = New System.Drawing.Size(288, 12)
        'lblRPOICat
        Me.lblRPOICat.AutoSize = True
        Me.lblRPOICat.Visible = False
        Me.lblRPOICat.Location = New System.Drawing.Point(6, 206)
        Me.lblRPOICat.Name = "lblRPOICat"
        Me.lblRPOICat.Text = "Categorie PDI"
        'cmbRPDICat
        Me.cmbRPDICat.Visible = False
        Me.cmbRPDICat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRPDICat.Location = New System.Drawing.Point(90, 203)
        Me.cmbRPDICat.Name = "cmbRPDICat"
        Me.cmbRPDICat.Size = New System.Drawing.Size(204, 21)
        'lblRIOElem
        Me.lblRIOElem.AutoSize = True
        Me.lblRIOElem.Visible = False
        Me.lblRIOElem.Location = New System.Drawing.Point(6, 204)
        Me.lblRIOElem.Name = "lblRIOElem"
        Me.lblRIOElem.Text = "Elemente IO"
        'lstRIOElem
        Me.lstRIOElem.Visible = False
        Me.lstRIOElem.Location = New System.Drawing.Point(6, 220)
        Me.lstRIOElem.Name = "lstRIOElem"
        Me.lstRIOElem.Size = New System.Drawing.Size(288, 202)
        'chkRUseFMSLLS
        Me.chkRUseFMSLLS.AutoSize = True
        Me.chkRUseFMSLLS.Visible = False
        Me.chkRUseFMSLLS.Location = New System.Drawing.Point(6, 228)
        Me.chkRUseFMSLLS.Name = "chkRUseFMSLLS"
        Me.chkRUseFMSLLS.Text = "Utilizeaza date"
        'chkRIgnoraStareMotor
        Me.chkRIgnoraStareMotor.AutoSize = True
        Me.chkRIgnoraStareMotor.Visible = False
        Me.chkRIgnoraStareMotor.Location = New System.Drawing.Point(6, 248)
        Me.chkRIgnoraStareMotor.Name = "chkRIgnoraStareMotor"
        Me.chkRIgnoraStareMotor.Text = "Ignora opririle motor"
        'chkRApplyFunction
        Me.chkRApplyFunction.AutoSize = True
        Me.chkRApplyFunction.Visible = False
        Me.chkRApplyFunction.Location = New System.Drawing.Point(160, 228)
        Me.chkRApplyFunction.Name = "chkRApplyFunction"
        Me.chkRApplyFunction.Text = "Aplica functia"
        'chkRNormalizareFMS
        Me.chkRNormalizareFMS.AutoSize = True
        Me.chkRNormalizareFMS.Visible = False
        Me.chkRNormalizareFMS.Location = New System.Drawing.Point(160, 248)
        Me.chkRNormalizareFMS.Name = "chkRNormalizareFMS"
        Me.chkRNormalizareFMS.Text = "Normalizare FMS"
        'grbROrdRapAgr
        Me.grbROrdRapAgr.Controls.Add(Me.rbtROData)
        Me.grbROrdRapAgr.Controls.Add(Me.rbtROPdi)
        Me.grbROrdRapAgr.Visible = False
        Me.grbROrdRapAgr.Location = New System.Drawing.Point(6, 270)
        Me.grbROrdRapAgr.Name = "grbROrdRapAgr"
        Me.grbROrdRapAgr.Size = New System.Drawing.Size(288, 40)
        Me.grbROrdRapAgr.Text = "Ordonare dupa"
        'rbtROData
        Me.rbtROData.AutoSize = True
        Me.rbtROData.Checked = True
        Me.rbtROData.Location = New System.Drawing.Point(6, 16)
        Me.rbtROData.Name = "rbtROData"
        Me.rbtROData.Text = "Data"
        'rbtROPdi
        Me.rbtROPdi.AutoSize = True
        Me.rbtROPdi.Location = New System.Drawing.Point(100, 16)
        Me.rbtROPdi.Name = "rbtROPdi"
        Me.rbtROPdi.Text = "PDI"
        'chkRGrupat
        Me.chkRGrupat.AutoSize = True
        Me.chkRGrupat.Visible = False
        Me.chkRGrupat.Location = New System.Drawing.Point(6, 444)
        Me.chkRGrupat.Name = "chkRGrupat"
        Me.chkRGrupat.Text = "Grupat"
        'lblRLegendItems
        Me.lblRLegendItems.AutoSize = True
        Me.lblRLegendItems.Visible = False
        Me.lblRLegendItems.Location = New System.Drawing.Point(6, 468)
        Me.lblRLegendItems.Name = "lblRLegendItems"
        Me.lblRLegendItems.Text = "Legenda"
        'clbRLegendItems
        Me.clbRLegendItems.CheckOnClick = True
        Me.clbRLegendItems.Items.AddRange(New Object() {"Min", "Max", "Avg", "Total"})
        Me.clbRLegendItems.Visible = False
        Me.clbRLegendItems.Location = New System.Drawing.Point(6, 482)
        Me.clbRLegendItems.Name = "clbRLegendItems"
        Me.clbRLegendItems.Size = New System.Drawing.Size(288, 64)
        'btnRSaveAsImage
        Me.btnRSaveAsImage.Location = New System.Drawing.Point(6, 551)
        Me.btnRSaveAsImage.Name = "btnRSaveAsImage"
        Me.btnRSaveAsImage.Size = New System.Drawing.Size(288, 23)
        Me.btnRSaveAsImage.Text = "Salveaza harta ca imagine"
        'grbOLoginSet
        Me.grbOLoginSet.Controls.Add(Me.lblOLoginServer)
        Me.grbOLoginSet.Controls.Add(Me.cmbOLoginServer)
        Me.grbOLoginSet.Controls.Add(Me.lblOLoginPort)
        Me.grbOLoginSet.Controls.Add(Me.txtOPort)
        Me.grbOLoginSet.Controls.Add(Me.chkORemeberPass)
        Me.grbOLoginSet.Controls.Add(Me.chkOAutoLogin)
        Me.grbOLoginSet.Location = New System.Drawing.Point(6, 30)
        Me.grbOLoginSet.Name = "grbOLoginSet"
        Me.grbOLoginSet.Size = New System.Drawing.Size(288, 96)
        Me.grbOLoginSet.Text = "Conectare"
        'lblOLoginServer
        Me.lblOLoginServer.AutoSize = True
        Me.lblOLoginServer.Location = New System.Drawing.Point(6, 22)
        Me.lblOLoginServer.Name = "lblOLoginServer"
        Me.lblOLoginServer.Text = "Server"
        'cmbOLoginServer
        Me.cmbOLoginServer.Items.AddRange(New Object() {"srv1.tracking.example", "srv2.tracking.example", "srv3.tracking.example", "srv4.tracking.example", "srv5.tracking.example"})
        Me.cmbOLoginServer.Location = New System.Drawing.Point(60, 19)
        Me.cmbOLoginServer.Name = "cmbOLoginServer"
        Me.cmbOLoginServer.Size = New System.Drawing.Size(220, 21)
        'lblOLoginPort
        Me.lblOLoginPort.AutoSize = True
        Me.lblOLoginPort.Location = New System.Drawing.Point(6, 48)
        Me.lblOLoginPort.Name = "lblOLoginPort"
        Me.lblOLoginPort.Text = "Port"
        'txtOPort
        Me.txtOPort.Location = New System.Drawing.Point(60, 45)
        Me.txtOPort.Name = "txtOPort"
        Me.txtOPort.Size = New System.Drawing.Size(60, 20)
        'chkORemeberPass
        Me.chkORemeberPass.AutoSize = True
        Me.chkORemeberPass.Location = New System.Drawing.Point(6, 71)
        Me.chkORemeberPass.Name = "chkORemeberPass"
        Me.chkORemeberPass.Text = "Memoreaza parola"
        'chkOAutoLogin
        Me.chkOAutoLogin.AutoSize = True
        Me.chkOAutoLogin.Location = New System.Drawing.Point(140, 71)
        Me.chkOAutoLogin.Name = "chkOAutoLogin"
        Me.chkOAutoLogin.Text = "Conectare automata"
        'grbOPOI
        Me.grbOPOI.Controls.Add(Me.chkOShowPOIonMap)
        Me.grbOPOI.Controls.Add(Me.chkOFillPOI)
        Me.grbOPOI.Controls.Add(Me.chkOShowPostCode)
        Me.grbOPOI.Location = New System.Drawing.Point(6, 132)
        Me.grbOPOI.Name = "grbOPOI"
        Me.grbOPOI.Size = New System.Drawing.Size(288, 66)
        Me.grbOPOI.Text = "Afisare"
        'chkOShowPOIonMap
        Me.chkOShowPOIonMap.AutoSize = True
        Me.chkOShowPOIonMap.Location = New System.Drawing.Point(6, 19)
        Me.chkOShowPOIonMap.Name = "chkOShowPOIonMap"
        Me.chkOShowPOIonMap.Text = "Afiseaza PDI pe harta"
        'chkOFillPOI
        Me.chkOFillPOI.AutoSize = True
        Me.chkOFillPOI.Location = New System.Drawing.Point(6, 41)
        Me.chkOFillPOI.Name = "chkOFillPOI"
        Me.chkOFillPOI.Text = "Umple PDI"
        'chkOShowPostCode
        Me.chkOShowPostCode.AutoSize = True
        Me.chkOShowPostCode.Location = New System.Drawing.Point(150, 19)
        Me.chkOShowPostCode.Name = "chkOShowPostCode"
        Me.chkOShowPostCode.Text = "Coduri postale"
        'btnOOptiuniAvansate
        Me.btnOOptiuniAvansate.Location = New System.Drawing.Point(6, 204)
        Me.btnOOptiuniAvansate.Name = "btnOOptiuniAvansate"
        Me.btnOOptiuniAvansate.Size = New System.Drawing.Size(288, 23)
        Me.btnOOptiuniAvansate.Text = "Optiuni Avansate"
        'btnOSuportRDC
        Me.btnOSuportRDC.Location = New System.Drawing.Point(6, 232)
        Me.btnOSuportRDC.Name = "btnOSuportRDC"
        Me.btnOSuportRDC.Size = New System.Drawing.Size(288, 23)
        Me.btnOSuportRDC.Text = "Suport la distanta"
        'tabAdmin
        Me.tabAdmin.Controls.Add(Me.tpgTerminals)
        Me.tabAdmin.Controls.Add(Me.tpgUsers)
        Me.tabAdmin.Controls.Add(Me.tpgPOI)
        Me.tabAdmin.Controls.Add(Me.tpgEvS)
        Me.tabAdmin.Controls.Add(Me.tpgDrivers)
        Me.tabAdmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAdmin.Name = "tabAdmin"
        Me.tabAdmin.SelectedIndex = 0
        'tpgTerminals
        Me.tpgTerminals.Controls.Add(Me.txtAGTermName)
        Me.tpgTerminals.Controls.Add(Me.lblAGShowGroup)
        Me.tpgTerminals.Controls.Add(Me.cmbAGShowGroup)
        Me.tpgTerminals.Controls.Add(Me.lblAGDriverName)
        Me.tpgTerminals.Controls.Add(Me.txtAGDriverName)
        Me.tpgTerminals.Controls.Add(Me.lblAGVagon)
        Me.tpgTerminals.Controls.Add(Me.txtAGVagon)
        Me.tpgTerminals.Controls.Add(Me.lblAGGroup)
        Me.tpgTerminals.Controls.Add(Me.txtAGGroup)
        Me.tpgTerminals.Controls.Add(Me.cmbAGGroup)
        Me.tpgTerminals.Controls.Add(Me.lblAGConsumMediu)
        Me.tpgTerminals.Controls.Add(Me.numAGConsumMediu)
        Me.tpgTerminals.Controls.Add(Me.lblAGTipNorma)
        Me.tpgTerminals.Controls.Add(Me.cmbAGTipNorma)
        Me.tpgTerminals.Controls.Add(Me.lblAGCapTank)
        Me.tpgTerminals.Controls.Add(Me.numAGCapTank)
        Me.tpgTerminals.Controls.Add(Me.btnAGModifyTerm)
        Me.tpgTerminals.Controls.Add(Me.btnAGDelTerm)
        Me.tpgTerminals.Controls.Add(Me.btnAGAdvSet)
        Me.tpgTerminals.Controls.Add(Me.btnAGCodeUIT)
        Me.tpgTerminals.Controls.Add(Me.btnAGSuportRDC)
        Me.tpgTerminals.Controls.Add(Me.lstAGTerminals)
        Me.tpgTerminals.Name = "tpgTerminals"
        Me.tpgTerminals.Text = "Terminale"
        'tpgUsers
        Me.tpgUsers.Controls.Add(Me.lblAUGroupUsers)
        Me.tpgUsers.Controls.Add(Me.cmbAUShowUsersGroup)
        Me.tpgUsers.Controls.Add(Me.lblAUFiltruUser)
        Me.tpgUsers.Controls.Add(Me.txtAUFiltruU)
        Me.tpgUsers.Controls.Add(Me.lstAUUsers)
        Me.tpgUsers.Controls.Add(Me.lblAULevelGrup)
        Me.tpgUsers.Controls.Add(Me.btnAUAddUser)
        Me.tpgUsers.Controls.Add(Me.btnAUDelUser)
        Me.tpgUsers.Controls.Add(Me.btnAUModifyUserInfo)
        Me.tpgUsers.Controls.Add(Me.btnAUChgMyPass)
        Me.tpgUsers.Controls.Add(Me.btnAUChgMyUserName)
        Me.tpgUsers.Controls.Add(Me.lblAUVisTerm)
        Me.tpgUsers.Controls.Add(Me.lblAUShowGroup)
        Me.tpgUsers.Controls.Add(Me.cmbAUShowGroup)
        Me.tpgUsers.Controls.Add(Me.lblAUFiltru)
        Me.tpgUsers.Controls.Add(Me.txtAUFiltruT)
        Me.tpgUsers.Controls.Add(Me.chkAUDoarVizibile)
        Me.tpgUsers.Controls.Add(Me.btnAUModifyUserVisTerm)
        Me.tpgUsers.Controls.Add(Me.clbAUVisTerm)
        Me.tpgUsers.Name = "tpgUsers"
        Me.tpgUsers.Text = "Utilizatori"
        'tpgPOI
        Me.tpgPOI.Controls.Add(Me.lblAPPCategorii)
        Me.tpgPOI.Controls.Add(Me.cmbAPCategorii)
        Me.tpgPOI.Controls.Add(Me.lblAPPFiltru)
        Me.tpgPOI.Controls.Add(Me.txtAPPFiltru)
        Me.tpgPOI.Controls.Add(Me.lstAPPOIs)
        Me.tpgPOI.Controls.Add(Me.btnAPEditPOI)
        Me.tpgPOI.Controls.Add(Me.btnAPDelPOI)
        Me.tpgPOI.Name = "tpgPOI"
        Me.tpgPOI.Text = "PDI"
        'tpgEvS
        Me.tpgEvS.Controls.Add(Me.lstAETerminals)
        Me.tpgEvS.Controls.Add(Me.lblAEShowGroup)
        Me.tpgEvS.Controls.Add(Me.cmbAEShowGroup)
        Me.tpgEvS.Controls.Add(Me.lblAEDocs)
        Me.tpgEvS.Controls.Add(Me.clbAEDocs)
        Me.tpgEvS.Controls.Add(Me.lblAEDataExp)
        Me.tpgEvS.Controls.Add(Me.dtpAEDataExp)
        Me.tpgEvS.Controls.Add(Me.btnAEAddDoc)
        Me.tpgEvS.Controls.Add(Me.btnAEDelDoc)
        Me.tpgEvS.Controls.Add(Me.lblAEMesaj1)
        Me.tpgEvS.Controls.Add(Me.numAEDaysBefore)
        Me.tpgEvS.Controls.Add(Me.lblAEMesaj2)
        Me.tpgEvS.Controls.Add(Me.lblAEEvScadente)
        Me.tpgEvS.Controls.Add(Me.clbAEEvScadente)
        Me.tpgEvS.Controls.Add(Me.lblAEScadent)
        Me.tpgEvS.Controls.Add(Me.txtAEKmScadent)
        Me.tpgEvS.Controls.Add(Me.lblAEKm1)
        Me.tpgEvS.Controls.Add(Me.lblAEInterval)
        Me.tpgEvS.Controls.Add(Me.cmbAEKmInterval)
        Me.tpgEvS.Controls.Add(Me.lblAEKm2)
        Me.tpgEvS.Controls.Add(Me.lblAEMesaj3)
        Me.tpgEvS.Controls.Add(Me.numAEAlertKMBefore)
        Me.tpgEvS.Controls.Add(Me.lblAEKm3)
        Me.tpgEvS.Controls.Add(Me.btnAEAddEv)
        Me.tpgEvS.Controls.Add(Me.btnAEDelEv)
        Me.tpgEvS.Controls.Add(Me.btnAEDoneEv)
        Me.tpgEvS.Name = "tpgEvS"
        Me.tpgEvS.Text = "Evenimente"
        'tpgDrivers
        Me.tpgDrivers.Controls.Add(Me.lsvADrivers)
        Me.tpgDrivers.Controls.Add(Me.btnADAdd)
        Me.tpgDrivers.Controls.Add(Me.btnADDelete)
        Me.tpgDrivers.Name = "tpgDrivers"
        Me.tpgDrivers.Text = "Soferi"
        'txtAGTermName
        Me.txtAGTermName.Visible = False
        Me.txtAGTermName.Location = New System.Drawing.Point(6, 6)
        Me.txtAGTermName.Name = "txtAGTermName"
        Me.txtAGTermName.Size = New System.Drawing.Size(274, 20)
        'lblAGShowGroup
        Me.lblAGShowGroup.AutoSize = True
        Me.lblAGShowGroup.Location = New System.Drawing.Point(6, 9)
        Me.lblAGShowGroup.Name = "lblAGShowGroup"
        Me.lblAGShowGroup.Text = "Grup"
        'cmbAGShowGroup
        Me.cmbAGShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAGShowGroup.Location = New System.Drawing.Point(100, 6)
        Me.cmbAGShowGroup.Name = "cmbAGShowGroup"
        Me.cmbAGShowGroup.Size = New System.Drawing.Size(180, 21)
        'lblAGDriverName
        Me.lblAGDriverName.AutoSize = True
        Me.lblAGDriverName.Location = New System.Drawing.Point(6, 36)
        Me.lblAGDriverName.Name = "lblAGDriverName"
        Me.lblAGDriverName.Text = "Sofer"
        'txtAGDriverName
        Me.txtAGDriverName.ReadOnly = True
        Me.txtAGDriverName.Location = New System.Drawing.Point(100, 33)
        Me.txtAGDriverName.Name = "txtAGDriverName"
        Me.txtAGDriverName.Size = New System.Drawing.Size(180, 20)
        'lblAGVagon
        Me.lblAGVagon.AutoSize = True
        Me.lblAGVagon.Location = New System.Drawing.Point(6, 62)
        Me.lblAGVagon.Name = "lblAGVagon"
        Me.lblAGVagon.Text = "Nr. vagon"
        'txtAGVagon
        Me.txtAGVagon.ReadOnly = True
        Me.txtAGVagon.Location = New System.Drawing.Point(100, 59)
        Me.txtAGVagon.Name = "txtAGVagon"
        Me.txtAGVagon.Size = New System.Drawing.Size(180, 20)
        'lblAGGroup
        Me.lblAGGroup.AutoSize = True
        Me.lblAGGroup.Location = New System.Drawing.Point(6, 88)
        Me.lblAGGroup.Name = "lblAGGroup"
        Me.lblAGGroup.Text = "Grup"
        'txtAGGroup
        Me.txtAGGroup.ReadOnly = True
        Me.txtAGGroup.Location = New System.Drawing.Point(100, 85)
        Me.txtAGGroup.Name = "txtAGGroup"
        Me.txtAGGroup.Size = New System.Drawing.Size(180, 20)
        'cmbAGGroup
        Me.cmbAGGroup.Visible = False
        Me.cmbAGGroup.AutoCompleteCustomSource.AddRange(New String() {"Transport"})
        Me.cmbAGGroup.Location = New System.Drawing.Point(100, 85)
        Me.cmbAGGroup.Name = "cmbAGGroup"
        Me.cmbAGGroup.Size = New System.Drawing.Size(180, 21)
        'lblAGConsumMediu
        Me.lblAGConsumMediu.AutoSize = True
        Me.lblAGConsumMediu.Location = New System.Drawing.Point(6, 114)
        Me.lblAGConsumMediu.Name = "lblAGConsumMediu"
        Me.lblAGConsumMediu.Text = "Consum mediu"
        'numAGConsumMediu
        Me.numAGConsumMediu.DecimalPlaces = 1
        Me.numAGConsumMediu.Enabled = False
        Me.numAGConsumMediu.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.numAGConsumMediu.Location = New System.Drawing.Point(100, 112)
        Me.numAGConsumMediu.Name = "numAGConsumMediu"
        Me.numAGConsumMediu.Size = New System.Drawing.Size(80, 20)
        'lblAGTipNorma
        Me.lblAGTipNorma.AutoSize = True
        Me.lblAGTipNorma.Location = New System.Drawing.Point(6, 140)
        Me.lblAGTipNorma.Name = "lblAGTipNorma"
        Me.lblAGTipNorma.Text = "Tip norma"
        'cmbAGTipNorma
        Me.cmbAGTipNorma.Enabled = False
        Me.cmbAGTipNorma.Items.AddRange(New Object() {"Litri/100km", "Litri/ora"})
        Me.cmbAGTipNorma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAGTipNorma.Location = New System.Drawing.Point(100, 137)
        Me.cmbAGTipNorma.Name = "cmbAGTipNorma"
        Me.cmbAGTipNorma.Size = New System.Drawing.Size(180, 21)
        'lblAGCapTank
        Me.lblAGCapTank.AutoSize = True
        Me.lblAGCapTank.Location = New System.Drawing.Point(6, 166)
        Me.lblAGCapTank.Name = "lblAGCapTank"
        Me.lblAGCapTank.Text = "Capacitate rezervor"
        'numAGCapTank
        Me.numAGCapTank.Enabled = False
        Me.numAGCapTank.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numAGCapTank.Location = New System.Drawing.Point(130, 164)
        Me.numAGCapTank.Name = "numAGCapTank"
        Me.numAGCapTank.Size = New System.Drawing.Size(80, 20)
        'btnAGModifyTerm
        Me.btnAGModifyTerm.Enabled = False
        Me.btnAGModifyTerm.Location = New System.Drawing.Point(6, 190)
        Me.btnAGModifyTerm.Name = "btnAGModifyTerm"
        Me.btnAGModifyTerm.Size = New System.Drawing.Size(157, 23)
        Me.btnAGModifyTerm.Text = "Modifica Datele Terminalului"
        'btnAGDelTerm
        Me.btnAGDelTerm.Visible = False
        Me.btnAGDelTerm.Location = New System.Drawing.Point(85, 190)
        Me.btnAGDelTerm.Name = "btnAGDelTerm"
        Me.btnAGDelTerm.Size = New System.Drawing.Size(78, 23)
        Me.btnAGDelTerm.Text = "Anulare"
        'btnAGAdvSet
        Me.btnAGAdvSet.Location = New System.Drawing.Point(167, 190)
        Me.btnAGAdvSet.Name = "btnAGAdvSet"
        Me.btnAGAdvSet.Size = New System.Drawing.Size(113, 23)
        Me.btnAGAdvSet.Text = "Setari Avansate"
        'btnAGCodeUIT
        Me.btnAGCodeUIT.Location = New System.Drawing.Point(6, 216)
        Me.btnAGCodeUIT.Name = "btnAGCodeUIT"
        Me.btnAGCodeUIT.Size = New System.Drawing.Size(135, 23)
        Me.btnAGCodeUIT.Text = "Coduri UIT"
        'btnAGSuportRDC
        Me.btnAGSuportRDC.Location = New System.Drawing.Point(145, 216)
        Me.btnAGSuportRDC.Name = "btnAGSuportRDC"
        Me.btnAGSuportRDC.Size = New System.Drawing.Size(135, 23)
        Me.btnAGSuportRDC.Text = "Suport la distanta"
        'lstAGTerminals
        Me.lstAGTerminals.Location = New System.Drawing.Point(6, 244)
        Me.lstAGTerminals.Name = "lstAGTerminals"
        Me.lstAGTerminals.Size = New System.Drawing.Size(274, 150)
        'lblAUGroupUsers
        Me.lblAUGroupUsers.AutoSize = True
        Me.lblAUGroupUsers.Location = New System.Drawing.Point(6, 9)
        Me.lblAUGroupUsers.Name = "lblAUGroupUsers"
        Me.lblAUGroupUsers.Text = "Grup"
        'cmbAUShowUsersGroup
        Me.cmbAUShowUsersGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAUShowUsersGroup.Location = New System.Drawing.Point(80, 6)
        Me.cmbAUShowUsersGroup.Name = "cmbAUShowUsersGroup"
        Me.cmbAUShowUsersGroup.Size = New System.Drawing.Size(200, 21)
        'lblAUFiltruUser
        Me.lblAUFiltruUser.AutoSize = True
        Me.lblAUFiltruUser.Location = New System.Drawing.Point(6, 35)
        Me.lblAUFiltruUser.Name = "lblAUFiltruUser"
        Me.lblAUFiltruUser.Text = "Filtru"
        'txtAUFiltruU
        Me.txtAUFiltruU.Location = New System.Drawing.Point(80, 32)
        Me.txtAUFiltruU.Name = "txtAUFiltruU"
        Me.txtAUFiltruU.Size = New System.Drawing.Size(200, 20)
        'lstAUUsers
        Me.lstAUUsers.Location = New System.Drawing.Point(6, 56)
        Me.lstAUUsers.Name = "lstAUUsers"
        Me.lstAUUsers.Size = New System.Drawing.Size(274, 69)
        'lblAULevelGrup
        Me.lblAULevelGrup.AutoSize = True
        Me.lblAULevelGrup.Location = New System.Drawing.Point(6, 128)
        Me.lblAULevelGrup.Name = "lblAULevelGrup"
        Me.lblAULevelGrup.Text = "Nivel:"
        'btnAUAddUser
        Me.btnAUAddUser.Location = New System.Drawing.Point(6, 144)
        Me.btnAUAddUser.Name = "btnAUAddUser"
        Me.btnAUAddUser.Size = New System.Drawing.Size(88, 23)
        Me.btnAUAddUser.Text = "Adauga"
        'btnAUDelUser
        Me.btnAUDelUser.Location = New System.Drawing.Point(98, 144)
        Me.btnAUDelUser.Name = "btnAUDelUser"
        Me.btnAUDelUser.Size = New System.Drawing.Size(88, 23)
        Me.btnAUDelUser.Text = "Sterge"
        'btnAUModifyUserInfo
        Me.btnAUModifyUserInfo.Location = New System.Drawing.Point(190, 144)
        Me.btnAUModifyUserInfo.Name = "btnAUModifyUserInfo"
        Me.btnAUModifyUserInfo.Size = New System.Drawing.Size(90, 23)
        Me.btnAUModifyUserInfo.Text = "Modifica Info"
        'btnAUChgMyPass
        Me.btnAUChgMyPass.Location = New System.Drawing.Point(6, 170)
        Me.btnAUChgMyPass.Name = "btnAUChgMyPass"
        Me.btnAUChgMyPass.Size = New System.Drawing.Size(135, 23)
        Me.btnAUChgMyPass.Text = "Schimba parola"
        'btnAUChgMyUserName
        Me.btnAUChgMyUserName.Location = New System.Drawing.Point(145, 170)
        Me.btnAUChgMyUserName.Name = "btnAUChgMyUserName"
        Me.btnAUChgMyUserName.Size = New System.Drawing.Size(135, 23)
        Me.btnAUChgMyUserName.Text = "Schimba numele"
        'lblAUVisTerm
        Me.lblAUVisTerm.AutoSize = True
        Me.lblAUVisTerm.Location = New System.Drawing.Point(6, 198)
        Me.lblAUVisTerm.Name = "lblAUVisTerm"
        Me.lblAUVisTerm.Text = "Terminale disponibile/vizibile"
        'lblAUShowGroup
        Me.lblAUShowGroup.AutoSize = True
        Me.lblAUShowGroup.Location = New System.Drawing.Point(6, 217)
        Me.lblAUShowGroup.Name = "lblAUShowGroup"
        Me.lblAUShowGroup.Text = "Grup"
        'cmbAUShowGroup
        Me.cmbAUShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAUShowGroup.Location = New System.Drawing.Point(80, 214)
        Me.cmbAUShowGroup.Name = "cmbAUShowGroup"
        Me.cmbAUShowGroup.Size = New System.Drawing.Size(200, 21)
        'lblAUFiltru
        Me.lblAUFiltru.AutoSize = True
        Me.lblAUFiltru.Location = New System.Drawing.Point(6, 243)
        Me.lblAUFiltru.Name = "lblAUFiltru"
        Me.lblAUFiltru.Text = "Filtru"
        'txtAUFiltruT
        Me.txtAUFiltruT.Location = New System.Drawing.Point(80, 240)
        Me.txtAUFiltruT.Name = "txtAUFiltruT"
        Me.txtAUFiltruT.Size = New System.Drawing.Size(110, 20)
        'chkAUDoarVizibile
        Me.chkAUDoarVizibile.AutoSize = True
        Me.chkAUDoarVizibile.Location = New System.Drawing.Point(196, 241)
        Me.chkAUDoarVizibile.Name = "chkAUDoarVizibile"
        Me.chkAUDoarVizibile.Text = "Doar vizibile"
        'btnAUModifyUserVisTerm
        Me.btnAUModifyUserVisTerm.Location = New System.Drawing.Point(6, 264)
        Me.btnAUModifyUserVisTerm.Name = "btnAUModifyUserVisTerm"
        Me.btnAUModifyUserVisTerm.Size = New System.Drawing.Size(274, 23)
        Me.btnAUModifyUserVisTerm.Text = "Modifica Terminale"
        'clbAUVisTerm
        Me.clbAUVisTerm.CheckOnClick = True
        Me.clbAUVisTerm.ContextMenuStrip = Me.ContextMenuAdminUser
        Me.clbAUVisTerm.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.clbAUVisTerm.Location = New System.Drawing.Point(6, 291)
        Me.clbAUVisTerm.Name = "clbAUVisTerm"
        Me.clbAUVisTerm.Size = New System.Drawing.Size(274, 218)
        'lblAPPCategorii
        Me.lblAPPCategorii.AutoSize = True
        Me.lblAPPCategorii.Location = New System.Drawing.Point(6, 9)
        Me.lblAPPCategorii.Name = "lblAPPCategorii"
        Me.lblAPPCategorii.Text = "Categorie"
        'cmbAPCategorii
        Me.cmbAPCategorii.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAPCategorii.Sorted = True
        Me.cmbAPCategorii.Location = New System.Drawing.Point(80, 6)
        Me.cmbAPCategorii.Name = "cmbAPCategorii"
        Me.cmbAPCategorii.Size = New System.Drawing.Size(200, 21)
        'lblAPPFiltru
        Me.lblAPPFiltru.AutoSize = True
        Me.lblAPPFiltru.Location = New System.Drawing.Point(6, 35)
        Me.lblAPPFiltru.Name = "lblAPPFiltru"
        Me.lblAPPFiltru.Text = "Filtru"
        'txtAPPFiltru
        Me.txtAPPFiltru.Location = New System.Drawing.Point(80, 32)
        Me.txtAPPFiltru.Name = "txtAPPFiltru"
        Me.txtAPPFiltru.Size = New System.Drawing.Size(200, 20)
        'lstAPPOIs
        Me.lstAPPOIs.Location = New System.Drawing.Point(6, 58)
        Me.lstAPPOIs.Name = "lstAPPOIs"
        Me.lstAPPOIs.Size = New System.Drawing.Size(274, 436)
        'btnAPEditPOI
        Me.btnAPEditPOI.Location = New System.Drawing.Point(6, 501)
        Me.btnAPEditPOI.Name = "btnAPEditPOI"
        Me.btnAPEditPOI.Size = New System.Drawing.Size(135, 23)
        Me.btnAPEditPOI.Text = "Modifica PDI"
        'btnAPDelPOI
        Me.btnAPDelPOI.Location = New System.Drawing.Point(145, 501)
        Me.btnAPDelPOI.Name = "btnAPDelPOI"
        Me.btnAPDelPOI.Size = New System.Drawing.Size(135, 23)
        Me.btnAPDelPOI.Text = "Sterge PDI"
        'lstAETerminals
        Me.lstAETerminals.Location = New System.Drawing.Point(6, 6)
        Me.lstAETerminals.Name = "lstAETerminals"
        Me.lstAETerminals.Size = New System.Drawing.Size(274, 150)
        'lblAEShowGroup
        Me.lblAEShowGroup.AutoSize = True
        Me.lblAEShowGroup.Location = New System.Drawing.Point(6, 163)
        Me.lblAEShowGroup.Name = "lblAEShowGroup"
        Me.lblAEShowGroup.Text = "Grup"
        'cmbAEShowGroup
        Me.cmbAEShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAEShowGroup.Location = New System.Drawing.Point(80, 160)
        Me.cmbAEShowGroup.Name = "cmbAEShowGroup"
        Me.cmbAEShowGroup.Size = New System.Drawing.Size(200, 21)
        'lblAEDocs
        Me.lblAEDocs.AutoSize = True
        Me.lblAEDocs.Location = New System.Drawing.Point(6, 192)
        Me.lblAEDocs.Name = "lblAEDocs"
        Me.lblAEDocs.Text = "Documente"
        'clbAEDocs
        Me.clbAEDocs.Location = New System.Drawing.Point(6, 208)
        Me.clbAEDocs.Name = "clbAEDocs"
        Me.clbAEDocs.Size = New System.Drawing.Size(274, 49)
        'lblAEDataExp
        Me.lblAEDataExp.AutoSize = True
        Me.lblAEDataExp.Location = New System.Drawing.Point(6, 265)
        Me.lblAEDataExp.Name = "lblAEDataExp"
        Me.lblAEDataExp.Text = "Data expirarii"
        'dtpAEDataExp
        Me.dtpAEDataExp.Enabled = False
        Me.dtpAEDataExp.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpAEDataExp.Location = New System.Drawing.Point(100, 262)
        Me.dtpAEDataExp.Name = "dtpAEDataExp"
        Me.dtpAEDataExp.Size = New System.Drawing.Size(120, 20)
        'btnAEAddDoc
        Me.btnAEAddDoc.Enabled = False
        Me.btnAEAddDoc.Location = New System.Drawing.Point(6, 286)
        Me.btnAEAddDoc.Name = "btnAEAddDoc"
        Me.btnAEAddDoc.Size = New System.Drawing.Size(135, 23)
        Me.btnAEAddDoc.Text = "Adauga document"
        'btnAEDelDoc
        Me.btnAEDelDoc.Enabled = False
        Me.btnAEDelDoc.Location = New System.Drawing.Point(145, 286)
        Me.btnAEDelDoc.Name = "btnAEDelDoc"
        Me.btnAEDelDoc.Size = New System.Drawing.Size(135, 23)
        Me.btnAEDelDoc.Text = "Sterge document"
        'lblAEMesaj1
        Me.lblAEMesaj1.AutoSize = True
        Me.lblAEMesaj1.Location = New System.Drawing.Point(6, 318)
        Me.lblAEMesaj1.Name = "lblAEMesaj1"
        Me.lblAEMesaj1.Text = "Alerta cu"
        'numAEDaysBefore
        Me.numAEDaysBefore.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numAEDaysBefore.Location = New System.Drawing.Point(80, 314)
        Me.numAEDaysBefore.Name = "numAEDaysBefore"
        Me.numAEDaysBefore.Size = New System.Drawing.Size(50, 20)
        'lblAEMesaj2
        Me.lblAEMesaj2.AutoSize = True
        Me.lblAEMesaj2.Location = New System.Drawing.Point(135, 318)
        Me.lblAEMesaj2.Name = "lblAEMesaj2"
        Me.lblAEMesaj2.Text = "zile inainte de expirare"
        'lblAEEvScadente
        Me.lblAEEvScadente.AutoSize = True
        Me.lblAEEvScadente.Location = New System.Drawing.Point(6, 351)
        Me.lblAEEvScadente.Name = "lblAEEvScadente"
        Me.lblAEEvScadente.Text = "Evenimente scadente"
        'clbAEEvScadente
        Me.clbAEEvScadente.Location = New System.Drawing.Point(6, 367)
        Me.clbAEEvScadente.Name = "clbAEEvScadente"
        Me.clbAEEvScadente.Size = New System.Drawing.Size(274, 49)
        'lblAEScadent
        Me.lblAEScadent.AutoSize = True
        Me.lblAEScadent.Location = New System.Drawing.Point(6, 426)
        Me.lblAEScadent.Name = "lblAEScadent"
        Me.lblAEScadent.Text = "Scadent la"
        'txtAEKmScadent
        Me.txtAEKmScadent.Enabled = False
        Me.txtAEKmScadent.Location = New System.Drawing.Point(100, 423)
        Me.txtAEKmScadent.Name = "txtAEKmScadent"
        Me.txtAEKmScadent.Size = New System.Drawing.Size(80, 20)
        'lblAEKm1
        Me.lblAEKm1.AutoSize = True
        Me.lblAEKm1.Location = New System.Drawing.Point(185, 426)
        Me.lblAEKm1.Name = "lblAEKm1"
        Me.lblAEKm1.Text = "km"
        'lblAEInterval
        Me.lblAEInterval.AutoSize = True
        Me.lblAEInterval.Location = New System.Drawing.Point(6, 452)
        Me.lblAEInterval.Name = "lblAEInterval"
        Me.lblAEInterval.Text = "Interval"
        'cmbAEKmInterval
        Me.cmbAEKmInterval.Enabled = False
        Me.cmbAEKmInterval.Items.AddRange(New Object() {"10000", "15000", "20000", "30000", "50000"})
        Me.cmbAEKmInterval.Location = New System.Drawing.Point(100, 448)
        Me.cmbAEKmInterval.Name = "cmbAEKmInterval"
        Me.cmbAEKmInterval.Size = New System.Drawing.Size(80, 21)
        'lblAEKm2
        Me.lblAEKm2.AutoSize = True
        Me.lblAEKm2.Location = New System.Drawing.Point(185, 452)
        Me.lblAEKm2.Name = "lblAEKm2"
        Me.lblAEKm2.Text = "km"
        'lblAEMesaj3
        Me.lblAEMesaj3.AutoSize = True
        Me.lblAEMesaj3.Location = New System.Drawing.Point(6, 478)
        Me.lblAEMesaj3.Name = "lblAEMesaj3"
        Me.lblAEMesaj3.Text = "Alerta cu"
        'numAEAlertKMBefore
        Me.numAEAlertKMBefore.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numAEAlertKMBefore.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numAEAlertKMBefore.Location = New System.Drawing.Point(100, 474)
        Me.numAEAlertKMBefore.Name = "numAEAlertKMBefore"
        Me.numAEAlertKMBefore.Size = New System.Drawing.Size(80, 20)
        'lblAEKm3
        Me.lblAEKm3.AutoSize = True
        Me.lblAEKm3.Location = New System.Drawing.Point(185, 478)
        Me.lblAEKm3.Name = "lblAEKm3"
        Me.lblAEKm3.Text = "km inainte"
        'btnAEAddEv
        Me.btnAEAddEv.Enabled = False
        Me.btnAEAddEv.Location = New System.Drawing.Point(6, 500)
        Me.btnAEAddEv.Name = "btnAEAddEv"
        Me.btnAEAddEv.Size = New System.Drawing.Size(88, 23)
        Me.btnAEAddEv.Text = "Adauga"
        'btnAEDelEv
        Me.btnAEDelEv.Enabled = False
        Me.btnAEDelEv.Location = New System.Drawing.Point(98, 500)
        Me.btnAEDelEv.Name = "btnAEDelEv"
        Me.btnAEDelEv.Size = New System.Drawing.Size(88, 23)
        Me.btnAEDelEv.Text = "Sterge"
        'btnAEDoneEv
        Me.btnAEDoneEv.Enabled = False
        Me.btnAEDoneEv.Location = New System.Drawing.Point(190, 500)
        Me.btnAEDoneEv.Name = "btnAEDoneEv"
        Me.btnAEDoneEv.Size = New System.Drawing.Size(90, 23)
        Me.btnAEDoneEv.Text = "Efectuat"
        'lsvADrivers
        Me.lsvADrivers.FullRowSelect = True
        Me.lsvADrivers.HideSelection = False
        Me.lsvADrivers.MultiSelect = False
        Me.lsvADrivers.UseCompatibleStateImageBehavior = False
        Me.lsvADrivers.View = System.Windows.Forms.View.Details
        Me.lsvADrivers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chNume, Me.chId})
        Me.lsvADrivers.Location = New System.Drawing.Point(6, 6)
        Me.lsvADrivers.Name = "lsvADrivers"
        Me.lsvADrivers.Size = New System.Drawing.Size(274, 488)
        'chNume
        Me.chNume.Text = "Nume"
        Me.chNume.Width = 170
        'chId
        Me.chId.Text = "Id"
        Me.chId.Width = 80
        'btnADAdd
        Me.btnADAdd.Location = New System.Drawing.Point(6, 501)
        Me.btnADAdd.Name = "btnADAdd"
        Me.btnADAdd.Size = New System.Drawing.Size(135, 23)
        Me.btnADAdd.Text = "Adauga sofer"
        'btnADDelete
        Me.btnADDelete.Enabled = False
        Me.btnADDelete.Location = New System.Drawing.Point(145, 501)
        Me.btnADDelete.Name = "btnADDelete"
        Me.btnADDelete.Size = New System.Drawing.Size(135, 23)
        Me.btnADDelete.Text = "Sterge sofer"
        'ContextMenuMap
        Me.ContextMenuMap.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPOICircular, Me.tsmiPOIPoligonal, Me.tsmiEditPOIName, Me.tsmiDeletePOI, Me.tsmiDelPoint, Me.tsmiExitEditMode, Me.tsmiCalculateDistance, Me.tsmiLocatie, Me.tsmiCreareTraseu, Me.tsmiPozKm, Me.tsmiPozKmMove, Me.tsmiPozKmDel, Me.tsmiFortareMotorOprit, Me.tsmiComutareAfisareSugestii, Me.tsmiCopiereClipboardData, Me.tsmiDataTerm})
        Me.ContextMenuMap.Name = "ContextMenuMap"
        'ContextMenuRoute
        Me.ContextMenuRoute.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSelectAllRoutes, Me.tsmiDeselectAllRoutes, Me.ToolStripSeparator1, Me.tsmiRemoveRoute, Me.tsmiRemoveRouteAll})
        Me.ContextMenuRoute.Name = "ContextMenuRoute"
        'ContextMenuAdminUser
        Me.ContextMenuAdminUser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSelectAllTerm, Me.tsmiDeselectAllTerm, Me.tsmiSelectareGrup})
        Me.ContextMenuAdminUser.Name = "ContextMenuAdminUser"
        'tsmiPOICircular
        Me.tsmiPOICircular.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCreatePOICircular, Me.tsmiModifyPOIRadius, Me.tsmiMovePOI})
        Me.tsmiPOICircular.Name = "tsmiPOICircular"
        Me.tsmiPOICircular.Text = "PDI Circular"
        'tsmiPOIPoligonal
        Me.tsmiPOIPoligonal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCreatePOIPoly, Me.tsmiEditPOIPoly})
        Me.tsmiPOIPoligonal.Name = "tsmiPOIPoligonal"
        Me.tsmiPOIPoligonal.Text = "PDI Poligonal"
        'tsmiEditPOIName
        Me.tsmiEditPOIName.Name = "tsmiEditPOIName"
        Me.tsmiEditPOIName.Text = "Modificare Nume PDI"
        'tsmiDeletePOI
        Me.tsmiDeletePOI.Name = "tsmiDeletePOI"
        Me.tsmiDeletePOI.Text = "Stergere PDI"
        'tsmiDelPoint
        Me.tsmiDelPoint.Name = "tsmiDelPoint"
        Me.tsmiDelPoint.Text = "Sterge punctul"
        'tsmiExitEditMode
        Me.tsmiExitEditMode.Name = "tsmiExitEditMode"
        Me.tsmiExitEditMode.Text = "Iesire Mod Editare"
        'tsmiCalculateDistance
        Me.tsmiCalculateDistance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCalcDistLine, Me.tsmiCalcDistTrack})
        Me.tsmiCalculateDistance.Name = "tsmiCalculateDistance"
        Me.tsmiCalculateDistance.Text = "Calculare Distanta"
        'tsmiLocatie
        Me.tsmiLocatie.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCautareAdresa, Me.tsmiCautareCoordonate, Me.tsmiRezolvareAdresa, Me.tsmiAdaugaMarkerLocatie, Me.tsmiStergereMarkerLocatie, Me.tsmiLinkGoogleStreetView, Me.tsmiLinkGoogleMapsPoint, Me.tsmiLinkGoogleMapsRoute, Me.tsmiLinkWaze})
        Me.tsmiLocatie.Name = "tsmiLocatie"
        Me.tsmiLocatie.Text = "Locatie"
        'tsmiCreareTraseu
        Me.tsmiCreareTraseu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCTPuncte, Me.tsmiCTClicks, Me.tsmiCTTimpF, Me.tsmiCTPuncteMachete, Me.tsmiCTTraseuAnterior, Me.tsmiCTTraseuAnteriorInv, Me.tsmiCTCreareMacheta, Me.DescarcaPuncteToolStripMenuItem})
        Me.tsmiCreareTraseu.Name = "tsmiCreareTraseu"
        Me.tsmiCreareTraseu.Text = "Creare Traseu"
        'tsmiPozKm
        Me.tsmiPozKm.Name = "tsmiPozKm"
        Me.tsmiPozKm.Text = "Adaugare Pozitie Km"
        'tsmiPozKmMove
        Me.tsmiPozKmMove.Name = "tsmiPozKmMove"
        Me.tsmiPozKmMove.Text = "Mutare Pozitie Km"
        'tsmiPozKmDel
        Me.tsmiPozKmDel.Name = "tsmiPozKmDel"
        Me.tsmiPozKmDel.Text = "Stergere Pozitie Km"
        'tsmiFortareMotorOprit
        Me.tsmiFortareMotorOprit.Name = "tsmiFortareMotorOprit"
        Me.tsmiFortareMotorOprit.Text = "Fortare Motor Oprit"
        'tsmiComutareAfisareSugestii
        Me.tsmiComutareAfisareSugestii.Name = "tsmiComutareAfisareSugestii"
        Me.tsmiComutareAfisareSugestii.Text = "Comutare Afisare Sugestii"
        'tsmiCopiereClipboardData
        Me.tsmiCopiereClipboardData.Name = "tsmiCopiereClipboardData"
        Me.tsmiCopiereClipboardData.Text = "Copiere Data in Clipboard"
        'tsmiDataTerm
        Me.tsmiDataTerm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMemNumeTerm, Me.tsmiMemIDTerm, Me.tsmiMemImeiTerm, Me.tsmiSuspendTerm, Me.tsmiTempWebLink, Me.tsmiUITCodes})
        Me.tsmiDataTerm.Name = "tsmiDataTerm"
        Me.tsmiDataTerm.Text = "Date Terminal"
        'tsmiCreatePOICircular
        Me.tsmiCreatePOICircular.Name = "tsmiCreatePOICircular"
        Me.tsmiCreatePOICircular.Text = "Creare PDI Circular"
        'tsmiModifyPOIRadius
        Me.tsmiModifyPOIRadius.Name = "tsmiModifyPOIRadius"
        Me.tsmiModifyPOIRadius.Text = "Modificare Raza"
        'tsmiMovePOI
        Me.tsmiMovePOI.Name = "tsmiMovePOI"
        Me.tsmiMovePOI.Text = "Mutare PDI"
        'tsmiCreatePOIPoly
        Me.tsmiCreatePOIPoly.Name = "tsmiCreatePOIPoly"
        Me.tsmiCreatePOIPoly.Text = "Creare PDI Poligonal"
        'tsmiEditPOIPoly
        Me.tsmiEditPOIPoly.Name = "tsmiEditPOIPoly"
        Me.tsmiEditPOIPoly.Text = "Editare PDI Poligonal"
        'tsmiCalcDistLine
        Me.tsmiCalcDistLine.Name = "tsmiCalcDistLine"
        Me.tsmiCalcDistLine.Text = "Distanta Liniara"
        'tsmiCalcDistTrack
        Me.tsmiCalcDistTrack.Name = "tsmiCalcDistTrack"
        Me.tsmiCalcDistTrack.Text = "Distanta pe Traseu"
        'tsmiCautareAdresa
        Me.tsmiCautareAdresa.Name = "tsmiCautareAdresa"
        Me.tsmiCautareAdresa.Text = "Cautare Adresa"
        'tsmiCautareCoordonate
        Me.tsmiCautareCoordonate.Name = "tsmiCautareCoordonate"
        Me.tsmiCautareCoordonate.Text = "Cautare Coordonate"
        'tsmiRezolvareAdresa
        Me.tsmiRezolvareAdresa.Name = "tsmiRezolvareAdresa"
        Me.tsmiRezolvareAdresa.Text = "Rezolvare Adresa"
        'tsmiAdaugaMarkerLocatie
        Me.tsmiAdaugaMarkerLocatie.Name = "tsmiAdaugaMarkerLocatie"
        Me.tsmiAdaugaMarkerLocatie.Text = "Adauga Marker Locatie"
        'tsmiStergereMarkerLocatie
        Me.tsmiStergereMarkerLocatie.Name = "tsmiStergereMarkerLocatie"
        Me.tsmiStergereMarkerLocatie.Text = "Stergere Markere Locatie"
        'tsmiLinkGoogleStreetView
        Me.tsmiLinkGoogleStreetView.Name = "tsmiLinkGoogleStreetView"
        Me.tsmiLinkGoogleStreetView.Text = "Link Google Street View"
        'tsmiLinkGoogleMapsPoint
        Me.tsmiLinkGoogleMapsPoint.Name = "tsmiLinkGoogleMapsPoint"
        Me.tsmiLinkGoogleMapsPoint.Text = "Link Google Maps Punct"
        'tsmiLinkGoogleMapsRoute
        Me.tsmiLinkGoogleMapsRoute.Name = "tsmiLinkGoogleMapsRoute"
        Me.tsmiLinkGoogleMapsRoute.Text = "Link Google Maps Traseu"
        'tsmiLinkWaze
        Me.tsmiLinkWaze.Name = "tsmiLinkWaze"
        Me.tsmiLinkWaze.Text = "Link Waze"
        'tsmiCTPuncte
        Me.tsmiCTPuncte.Name = "tsmiCTPuncte"
        Me.tsmiCTPuncte.Text = "Traseu din Puncte"
        'tsmiCTClicks
        Me.tsmiCTClicks.Name = "tsmiCTClicks"
        Me.tsmiCTClicks.Text = "Traseu din Click-uri"
        'tsmiCTTimpF
        Me.tsmiCTTimpF.Name = "tsmiCTTimpF"
        Me.tsmiCTTimpF.Text = "Timp Functionare"
        'tsmiCTPuncteMachete
        Me.tsmiCTPuncteMachete.Name = "tsmiCTPuncteMachete"
        Me.tsmiCTPuncteMachete.Text = "Traseu din Macheta"
        'tsmiCTTraseuAnterior
        Me.tsmiCTTraseuAnterior.Name = "tsmiCTTraseuAnterior"
        Me.tsmiCTTraseuAnterior.Text = "Traseu Anterior"
        'tsmiCTTraseuAnteriorInv
        Me.tsmiCTTraseuAnteriorInv.Name = "tsmiCTTraseuAnteriorInv"
        Me.tsmiCTTraseuAnteriorInv.Text = "Traseu Anterior Invers"
        'tsmiCTCreareMacheta
        Me.tsmiCTCreareMacheta.Name = "tsmiCTCreareMacheta"
        Me.tsmiCTCreareMacheta.Text = "Creare Macheta"
        'DescarcaPuncteToolStripMenuItem
        Me.DescarcaPuncteToolStripMenuItem.Visible = False
        Me.DescarcaPuncteToolStripMenuItem.Name = "DescarcaPuncteToolStripMenuItem"
        Me.DescarcaPuncteToolStripMenuItem.Text = "Descarca Puncte"
        'tsmiMemNumeTerm
        Me.tsmiMemNumeTerm.Name = "tsmiMemNumeTerm"
        Me.tsmiMemNumeTerm.Text = "Copiere Nume"
        'tsmiMemIDTerm
        Me.tsmiMemIDTerm.Name = "tsmiMemIDTerm"
        Me.tsmiMemIDTerm.Text = "Copiere ID"
        'tsmiMemImeiTerm
        Me.tsmiMemImeiTerm.Name = "tsmiMemImeiTerm"
        Me.tsmiMemImeiTerm.Text = "Copiere IMEI"
        'tsmiSuspendTerm
        Me.tsmiSuspendTerm.Name = "tsmiSuspendTerm"
        Me.tsmiSuspendTerm.Text = "Suspendare Terminal"
        'tsmiTempWebLink
        Me.tsmiTempWebLink.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTempWebLinkNew, Me.tsmiTempWebLink1, Me.tsmiTempWebLink2, Me.tsmiTempWebLink3, Me.tsmiTempWebLink4, Me.tsmiTempWebLink5})
        Me.tsmiTempWebLink.Name = "tsmiTempWebLink"
        Me.tsmiTempWebLink.Text = "Link Web Temporar"
        'tsmiUITCodes
        Me.tsmiUITCodes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAddUITCode, Me.tsmiDelAllUITCodes})
        Me.tsmiUITCodes.Name = "tsmiUITCodes"
        Me.tsmiUITCodes.Text = "Coduri UIT"
        'tsmiTempWebLinkNew
        Me.tsmiTempWebLinkNew.Name = "tsmiTempWebLinkNew"
        Me.tsmiTempWebLinkNew.Text = "Link Nou"
        'tsmiTempWebLink1
        Me.tsmiTempWebLink1.Visible = False
        Me.tsmiTempWebLink1.Name = "tsmiTempWebLink1"
        Me.tsmiTempWebLink1.Text = "Adauga la"
        'tsmiTempWebLink2
        Me.tsmiTempWebLink2.Visible = False
        Me.tsmiTempWebLink2.Name = "tsmiTempWebLink2"
        Me.tsmiTempWebLink2.Text = "Adauga la"
        'tsmiTempWebLink3
        Me.tsmiTempWebLink3.Visible = False
        Me.tsmiTempWebLink3.Name = "tsmiTempWebLink3"
        Me.tsmiTempWebLink3.Text = "Adauga la"
        'tsmiTempWebLink4
        Me.tsmiTempWebLink4.Visible = False
        Me.tsmiTempWebLink4.Name = "tsmiTempWebLink4"
        Me.tsmiTempWebLink4.Text = "Adauga la"
        'tsmiTempWebLink5
        Me.tsmiTempWebLink5.Visible = False
        Me.tsmiTempWebLink5.Name = "tsmiTempWebLink5"
        Me.tsmiTempWebLink5.Text = "Adauga la"
        'tsmiAddUITCode
        Me.tsmiAddUITCode.Name = "tsmiAddUITCode"
        Me.tsmiAddUITCode.Text = "Adauga Cod UIT"
        'tsmiDelAllUITCodes
        Me.tsmiDelAllUITCodes.Name = "tsmiDelAllUITCodes"
        Me.tsmiDelAllUITCodes.Text = "Sterge Codurile UIT"
        'tsmiSelectAllRoutes
        Me.tsmiSelectAllRoutes.Name = "tsmiSelectAllRoutes"
        Me.tsmiSelectAllRoutes.Text = "Selecteaza Toate"
        'tsmiDeselectAllRoutes
        Me.tsmiDeselectAllRoutes.Name = "tsmiDeselectAllRoutes"
        Me.tsmiDeselectAllRoutes.Text = "Deselecteaza Toate"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        'tsmiRemoveRoute
        Me.tsmiRemoveRoute.Name = "tsmiRemoveRoute"
        Me.tsmiRemoveRoute.Text = "Sterge Traseul"
        'tsmiRemoveRouteAll
        Me.tsmiRemoveRouteAll.Name = "tsmiRemoveRouteAll"
        Me.tsmiRemoveRouteAll.Text = "Sterge Toate Traseele"
        'tsmiSelectAllTerm
        Me.tsmiSelectAllTerm.Name = "tsmiSelectAllTerm"
        Me.tsmiSelectAllTerm.Text = "Selecteaza Toate"
        'tsmiDeselectAllTerm
        Me.tsmiDeselectAllTerm.Name = "tsmiDeselectAllTerm"
        Me.tsmiDeselectAllTerm.Text = "Deselecteaza Toate"
        'tsmiSelectareGrup
        Me.tsmiSelectareGrup.Name = "tsmiSelectareGrup"
        Me.tsmiSelectareGrup.Text = "Selectare Grup"
        'tsslblconnected
        Me.tsslblconnected.Name = "tsslblconnected"
        Me.tsslblconnected.Text = "Deconectat"
        'tsslblStatus
        Me.tsslblStatus.Spring = True
        Me.tsslblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslblStatus.Name = "tsslblStatus"
        'tsslblMod
        Me.tsslblMod.Name = "tsslblMod"
        'tspbReceivingData
        Me.tspbReceivingData.Step = 1
        Me.tspbReceivingData.Name = "tspbReceivingData"
        'tsslblLat
        Me.tsslblLat.Name = "tsslblLat"
        Me.tsslblLat.Text = "Lat:"
        'tsslblLon
        Me.tsslblLon.Name = "tsslblLon"
        Me.tsslblLon.Text = "Lon:"
        'tmrHP
        Me.tmrHP.Interval = 500
        'tmrBucketT
        Me.tmrBucketT.Interval = 500
        'tmrBucketU
        Me.tmrBucketU.Interval = 500
        'tmrPDIBucket
        Me.tmrPDIBucket.Interval = 500
        'tmrGetLastPosition
        Me.tmrGetLastPosition.Interval = 60000
        'BackWork
        Me.BackWork.WorkerReportsProgress = True
        Me.BackWork.WorkerSupportsCancellation = True
        'frmMain
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.pnlMainMap)
        Me.Controls.Add(Me.pnlMenu)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Text = "GPS Fleet Monitor"
        CType(Me.trbTHZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbRPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAGConsumMediu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAGCapTank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAEDaysBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAEAlertKMBefore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgDrivers.ResumeLayout(False)
        Me.tpgDrivers.PerformLayout()
        Me.tpgEvS.ResumeLayout(False)
        Me.tpgEvS.PerformLayout()
        Me.tpgPOI.ResumeLayout(False)
        Me.tpgPOI.PerformLayout()
        Me.tpgUsers.ResumeLayout(False)
        Me.tpgUsers.PerformLayout()
        Me.tpgTerminals.ResumeLayout(False)
        Me.tpgTerminals.PerformLayout()
        Me.tabAdmin.ResumeLayout(False)
        Me.grbOPOI.ResumeLayout(False)
        Me.grbOPOI.PerformLayout()
        Me.grbOLoginSet.ResumeLayout(False)
        Me.grbOLoginSet.PerformLayout()
        Me.grbROrdRapAgr.ResumeLayout(False)
        Me.grbROrdRapAgr.PerformLayout()
        Me.splTRoute.ResumeLayout(False)
        Me.gbHMarkersTooltips.ResumeLayout(False)
        Me.gbHMarkersTooltips.PerformLayout()
        Me.gbTSelectMarkers.ResumeLayout(False)
        Me.gbTSelectMarkers.PerformLayout()
        Me.pnlTHLabelsExtraIO.ResumeLayout(False)
        Me.pnlTHLabelsExtraIO.PerformLayout()
        Me.pnlAdmin.ResumeLayout(False)
        Me.pnlAdmin.PerformLayout()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        Me.pnlReports.ResumeLayout(False)
        Me.pnlReports.PerformLayout()
        Me.pnlRoute.ResumeLayout(False)
        Me.pnlRoute.PerformLayout()
        Me.pnlTerminals.ResumeLayout(False)
        Me.pnlTerminals.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.XPanderPanelList1.ResumeLayout(False)
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenu.PerformLayout()
        Me.pnlMainMap.ResumeLayout(False)
        Me.pnlMainMap.PerformLayout()
        Me.ContextMenuAdminUser.ResumeLayout(False)
        Me.ContextMenuRoute.ResumeLayout(False)
        Me.ContextMenuMap.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
