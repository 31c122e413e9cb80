Partial Class frmAdvOpt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvOpt))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOAplly = New System.Windows.Forms.Button()
        Me.btnOCancel = New System.Windows.Forms.Button()
        Me.btnOAccept = New System.Windows.Forms.Button()
        Me.tabOptiuniAdv = New System.Windows.Forms.TabControl()
        Me.tpgConectare = New System.Windows.Forms.TabPage()
        Me.grbOCLanguage = New System.Windows.Forms.GroupBox()
        Me.lblOCLanguage = New System.Windows.Forms.Label()
        Me.cmbOCLanguage = New System.Windows.Forms.ComboBox()
        Me.grbCShowAlert = New System.Windows.Forms.GroupBox()
        Me.chkCShowAlert = New System.Windows.Forms.CheckBox()
        Me.grbCConectare = New System.Windows.Forms.GroupBox()
        Me.cmbOCLoginServer = New System.Windows.Forms.ComboBox()
        Me.chkOCAutoLogin = New System.Windows.Forms.CheckBox()
        Me.lblOCLoginServer = New System.Windows.Forms.Label()
        Me.chkOCRemeberPass = New System.Windows.Forms.CheckBox()
        Me.txtOCPort = New System.Windows.Forms.TextBox()
        Me.lblOCLoginPort = New System.Windows.Forms.Label()
        Me.grbCPinAdr = New System.Windows.Forms.GroupBox()
        Me.btnOCUpdateNow = New System.Windows.Forms.Button()
        Me.chkOCAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.tpgAfisare = New System.Windows.Forms.TabPage()
        Me.grbOAPinPos = New System.Windows.Forms.GroupBox()
        Me.chkOASavePinPos = New System.Windows.Forms.CheckBox()
        Me.grbMarkerTerminale = New System.Windows.Forms.GroupBox()
        Me.chkOAShowBlueList = New System.Windows.Forms.CheckBox()
        Me.numOAShowBlueMarkersLimit = New System.Windows.Forms.NumericUpDown()
        Me.lblOAShowBlueMarkersLimit = New System.Windows.Forms.Label()
        Me.chkOAShowBlueMarker = New System.Windows.Forms.CheckBox()
        Me.grbOAShowPC = New System.Windows.Forms.GroupBox()
        Me.trbOATextAlphaPC = New System.Windows.Forms.TrackBar()
        Me.chkOAShowPC = New System.Windows.Forms.CheckBox()
        Me.lblOATextAlphaPC = New System.Windows.Forms.Label()
        Me.numOATextSizePC = New System.Windows.Forms.NumericUpDown()
        Me.lblOATextSizePC = New System.Windows.Forms.Label()
        Me.cmbOATextColorPC = New System.Windows.Forms.ComboBox()
        Me.lblOATextColorPC = New System.Windows.Forms.Label()
        Me.grbOAMaps = New System.Windows.Forms.GroupBox()
        Me.numOAMinZoom = New System.Windows.Forms.NumericUpDown()
        Me.lblOAMinZoom = New System.Windows.Forms.Label()
        Me.grbOAAlarme = New System.Windows.Forms.GroupBox()
        Me.chkOAAlarmPlaySound = New System.Windows.Forms.CheckBox()
        Me.chkOAAlarmCenterMap = New System.Windows.Forms.CheckBox()
        Me.tpgTraseu = New System.Windows.Forms.TabPage()
        Me.grbOTAfisareCreareCursa = New System.Windows.Forms.GroupBox()
        Me.lblOTLineSizeCreateRoutePx = New System.Windows.Forms.Label()
        Me.numOTLineSizeCreateRoute = New System.Windows.Forms.NumericUpDown()
        Me.lblOTLineSizeCreateRoute = New System.Windows.Forms.Label()
        Me.cmbOTLineColorCreateRoute = New System.Windows.Forms.ComboBox()
        Me.lblOTLineColorCreateRoute = New System.Windows.Forms.Label()
        Me.grbOTCalcDist = New System.Windows.Forms.GroupBox()
        Me.cmbOTTypeVehicle = New System.Windows.Forms.ComboBox()
        Me.lblOTTypeVehicle = New System.Windows.Forms.Label()
        Me.lblOTLineSizeCalcDistPx = New System.Windows.Forms.Label()
        Me.numOTLineSizeCalcDist = New System.Windows.Forms.NumericUpDown()
        Me.lblOTLineSizeCalcDist = New System.Windows.Forms.Label()
        Me.cmbOTLineColorCalcDist = New System.Windows.Forms.ComboBox()
        Me.lblOTLineColorCalcDist = New System.Windows.Forms.Label()
        Me.grbOTAfisareTraseu = New System.Windows.Forms.GroupBox()
        Me.lblOTLineSizeRoutePx = New System.Windows.Forms.Label()
        Me.numOTLineSizeRoute = New System.Windows.Forms.NumericUpDown()
        Me.lblOTLineSizeRoute = New System.Windows.Forms.Label()
        Me.grbOTTimeInt = New System.Windows.Forms.GroupBox()
        Me.cmbOTDefInt = New System.Windows.Forms.ComboBox()
        Me.lblOTMaxInt = New System.Windows.Forms.Label()
        Me.cmbOTMaxInt = New System.Windows.Forms.ComboBox()
        Me.lblOTDefInt = New System.Windows.Forms.Label()
        Me.tpgRapoarte = New System.Windows.Forms.TabPage()
        Me.grbORPrintFP = New System.Windows.Forms.GroupBox()
        Me.chkORPrintReportTitle = New System.Windows.Forms.CheckBox()
        Me.GroupBox1grbORWorkingHours = New System.Windows.Forms.GroupBox()
        Me.chkDistNotWorkTime = New System.Windows.Forms.CheckBox()
        Me.dtpPLDuminicaH1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLSambataH1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLVineriH1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLJoiH1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLMiercuriH1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLMartiH1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLLuniH1 = New System.Windows.Forms.DateTimePicker()
        Me.chkPlDuminica = New System.Windows.Forms.CheckBox()
        Me.chkPLSambata = New System.Windows.Forms.CheckBox()
        Me.chkPLVineri = New System.Windows.Forms.CheckBox()
        Me.chkPLJoi = New System.Windows.Forms.CheckBox()
        Me.chkPLMiercuri = New System.Windows.Forms.CheckBox()
        Me.chkPLMarti = New System.Windows.Forms.CheckBox()
        Me.dtpPLDuminicaH0 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLSambataH0 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLVineriH0 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLJoiH0 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLMiercuriH0 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLMartiH0 = New System.Windows.Forms.DateTimePicker()
        Me.dtpPLLuniH0 = New System.Windows.Forms.DateTimePicker()
        Me.chkPLLuni = New System.Windows.Forms.CheckBox()
        Me.grbORCalcProgNight = New System.Windows.Forms.GroupBox()
        Me.dtpOROraEndProgNight = New System.Windows.Forms.DateTimePicker()
        Me.dtpOROraStartProgNight = New System.Windows.Forms.DateTimePicker()
        Me.lblORInterval = New System.Windows.Forms.Label()
        Me.chkORCalcNightHour = New System.Windows.Forms.CheckBox()
        Me.grbORGenRTF = New System.Windows.Forms.GroupBox()
        Me.rbtORTOreProgram = New System.Windows.Forms.RadioButton()
        Me.rbtORTOreLucrate = New System.Windows.Forms.RadioButton()
        Me.chkORRepTFInclSpeed = New System.Windows.Forms.CheckBox()
        Me.chkORCalcPayTF = New System.Windows.Forms.CheckBox()
        Me.grbORGenFP = New System.Windows.Forms.GroupBox()
        Me.lblORSpeedMaxToIgnore = New System.Windows.Forms.Label()
        Me.numORSpeedMaxToIgnore = New System.Windows.Forms.NumericUpDown()
        Me.chkORShowIndexOdoFAZ = New System.Windows.Forms.CheckBox()
        Me.chkORAssumeLastPos = New System.Windows.Forms.CheckBox()
        Me.chkORShowDifIndexOdoFP = New System.Windows.Forms.CheckBox()
        Me.chkORShowIndexOdoFP = New System.Windows.Forms.CheckBox()
        Me.grbORTimeInt = New System.Windows.Forms.GroupBox()
        Me.cmbORDefInt = New System.Windows.Forms.ComboBox()
        Me.lblORMaxInt = New System.Windows.Forms.Label()
        Me.cmbORMaxInt = New System.Windows.Forms.ComboBox()
        Me.lblORDefInt = New System.Windows.Forms.Label()
        Me.tpgPDI = New System.Windows.Forms.TabPage()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.lblOPPOEditLineSizePx = New System.Windows.Forms.Label()
        Me.numOPPOIEditLineSize = New System.Windows.Forms.NumericUpDown()
        Me.lblOPPOEditLineSize = New System.Windows.Forms.Label()
        Me.cmbOPPOIEditLineColor = New System.Windows.Forms.ComboBox()
        Me.lblOPPOIEditLineSize = New System.Windows.Forms.Label()
        Me.grbOPOI = New System.Windows.Forms.GroupBox()
        Me.lblOPPOIUMArea = New System.Windows.Forms.Label()
        Me.chkOPShowArea = New System.Windows.Forms.CheckBox()
        Me.trbOPPOIAlpha = New System.Windows.Forms.TrackBar()
        Me.lblOPPOIAlpha = New System.Windows.Forms.Label()
        Me.lblOPPOILineSizePx = New System.Windows.Forms.Label()
        Me.numOPPOILineSize = New System.Windows.Forms.NumericUpDown()
        Me.lblOPPOILineSize = New System.Windows.Forms.Label()
        Me.cmbOPPOILineColor = New System.Windows.Forms.ComboBox()
        Me.lblOPPOILineColor = New System.Windows.Forms.Label()
        Me.chkOPFillPOI = New System.Windows.Forms.CheckBox()
        Me.chkOPShowPOIonMap = New System.Windows.Forms.CheckBox()
        Me.tpgDrumuri = New System.Windows.Forms.TabPage()
        Me.grbODEditReports = New System.Windows.Forms.GroupBox()
        Me.chkODShowSQLCmd = New System.Windows.Forms.CheckBox()
        Me.chkODCombinareDirect = New System.Windows.Forms.CheckBox()
        Me.chkODShowCombinareCursaDB = New System.Windows.Forms.CheckBox()
        Me.grbODArgoritm = New System.Windows.Forms.GroupBox()
        Me.lblODMinLimit = New System.Windows.Forms.Label()
        Me.lblODTimeLimit = New System.Windows.Forms.Label()
        Me.numODTimeLimit = New System.Windows.Forms.NumericUpDown()
        Me.rbtODVer3 = New System.Windows.Forms.RadioButton()
        Me.rbtODVer2 = New System.Windows.Forms.RadioButton()
        Me.rbtODVer1 = New System.Windows.Forms.RadioButton()
        Me.btnODEditHeaderDN = New System.Windows.Forms.Button()
        Me.grbODShowReports = New System.Windows.Forms.GroupBox()
        Me.chkODPrint1Day1Page = New System.Windows.Forms.CheckBox()
        Me.chkODAutoIncDay = New System.Windows.Forms.CheckBox()
        Me.chkODTimpDecimalDefault = New System.Windows.Forms.CheckBox()
        Me.chkODShowAntetDrumuri = New System.Windows.Forms.CheckBox()
        Me.chkODShowAvgSpeedRD = New System.Windows.Forms.CheckBox()
        Me.chkODShowTextConfirm = New System.Windows.Forms.CheckBox()
        Me.grbODGenReports = New System.Windows.Forms.GroupBox()
        Me.numODNrPozInPDI = New System.Windows.Forms.NumericUpDown()
        Me.numODMinSpeedInPDI = New System.Windows.Forms.NumericUpDown()
        Me.lblODNrPozInPDI = New System.Windows.Forms.Label()
        Me.lblODMinSpeedInPDI = New System.Windows.Forms.Label()
        Me.grbODShowPozKm = New System.Windows.Forms.GroupBox()
        Me.lblODTextAlpha = New System.Windows.Forms.Label()
        Me.trbODTextAlpha = New System.Windows.Forms.TrackBar()
        Me.numODTextSize = New System.Windows.Forms.NumericUpDown()
        Me.lblODTextSize = New System.Windows.Forms.Label()
        Me.chkODShowPozKm = New System.Windows.Forms.CheckBox()
        Me.lblODMinZoomShowPozKm = New System.Windows.Forms.Label()
        Me.numODMinZoomShowPozKm = New System.Windows.Forms.NumericUpDown()
        Me.cmbOPPOIUMArea = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabOptiuniAdv.SuspendLayout()
        Me.tpgConectare.SuspendLayout()
        Me.grbOCLanguage.SuspendLayout()
        Me.grbCShowAlert.SuspendLayout()
        Me.grbCConectare.SuspendLayout()
        Me.grbCPinAdr.SuspendLayout()
        Me.tpgAfisare.SuspendLayout()
        Me.grbOAPinPos.SuspendLayout()
        Me.grbMarkerTerminale.SuspendLayout()
        CType(Me.numOAShowBlueMarkersLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOAShowPC.SuspendLayout()
        CType(Me.trbOATextAlphaPC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOATextSizePC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOAMaps.SuspendLayout()
        CType(Me.numOAMinZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOAAlarme.SuspendLayout()
        Me.tpgTraseu.SuspendLayout()
        Me.grbOTAfisareCreareCursa.SuspendLayout()
        CType(Me.numOTLineSizeCreateRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOTCalcDist.SuspendLayout()
        CType(Me.numOTLineSizeCalcDist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOTAfisareTraseu.SuspendLayout()
        CType(Me.numOTLineSizeRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOTTimeInt.SuspendLayout()
        Me.tpgRapoarte.SuspendLayout()
        Me.grbORPrintFP.SuspendLayout()
        Me.GroupBox1grbORWorkingHours.SuspendLayout()
        Me.grbORCalcProgNight.SuspendLayout()
        Me.grbORGenRTF.SuspendLayout()
        Me.grbORGenFP.SuspendLayout()
        CType(Me.numORSpeedMaxToIgnore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbORTimeInt.SuspendLayout()
        Me.tpgPDI.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        CType(Me.numOPPOIEditLineSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbOPOI.SuspendLayout()
        CType(Me.trbOPPOIAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOPPOILineSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgDrumuri.SuspendLayout()
        Me.grbODEditReports.SuspendLayout()
        Me.grbODArgoritm.SuspendLayout()
        CType(Me.numODTimeLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbODShowReports.SuspendLayout()
        Me.grbODGenReports.SuspendLayout()
        CType(Me.numODNrPozInPDI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numODMinSpeedInPDI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbODShowPozKm.SuspendLayout()
        CType(Me.trbODTextAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numODTextSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numODMinZoomShowPozKm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOAplly, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOCancel, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOAccept, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(159, 389)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(235, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOAplly
        '
        Me.btnOAplly.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOAplly.Location = New System.Drawing.Point(6, 3)
        Me.btnOAplly.Name = "btnOAplly"
        Me.btnOAplly.Size = New System.Drawing.Size(67, 23)
        Me.btnOAplly.TabIndex = 0
        Me.btnOAplly.Text = "&Aplica"
        '
        'btnOCancel
        '
        Me.btnOCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOCancel.Location = New System.Drawing.Point(163, 3)
        Me.btnOCancel.Name = "btnOCancel"
        Me.btnOCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnOCancel.TabIndex = 2
        Me.btnOCancel.Text = "&Iesire"
        '
        'btnOAccept
        '
        Me.btnOAccept.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOAccept.Location = New System.Drawing.Point(85, 3)
        Me.btnOAccept.Name = "btnOAccept"
        Me.btnOAccept.Size = New System.Drawing.Size(67, 23)
        Me.btnOAccept.TabIndex = 1
        Me.btnOAccept.Text = "A&ccept"
        '
        'tabOptiuniAdv
        '
        Me.tabOptiuniAdv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOptiuniAdv.Controls.Add(Me.tpgConectare)
        Me.tabOptiuniAdv.Controls.Add(Me.tpgAfisare)
        Me.tabOptiuniAdv.Controls.Add(Me.tpgTraseu)
        Me.tabOptiuniAdv.Controls.Add(Me.tpgRapoarte)
        Me.tabOptiuniAdv.Controls.Add(Me.tpgPDI)
        Me.tabOptiuniAdv.Controls.Add(Me.tpgDrumuri)
        Me.tabOptiuniAdv.Location = New System.Drawing.Point(0, 0)
        Me.tabOptiuniAdv.Name = "tabOptiuniAdv"
        Me.tabOptiuniAdv.SelectedIndex = 0
        Me.tabOptiuniAdv.Size = New System.Drawing.Size(406, 381)
        Me.tabOptiuniAdv.TabIndex = 1
        '
        'tpgConectare
        '
        Me.tpgConectare.Controls.Add(Me.grbOCLanguage)
        Me.tpgConectare.Controls.Add(Me.grbCShowAlert)
        Me.tpgConectare.Controls.Add(Me.grbCConectare)
        Me.tpgConectare.Controls.Add(Me.grbCPinAdr)
        Me.tpgConectare.Location = New System.Drawing.Point(4, 22)
        Me.tpgConectare.Name = "tpgConectare"
        Me.tpgConectare.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgConectare.Size = New System.Drawing.Size(398, 355)
        Me.tpgConectare.TabIndex = 0
        Me.tpgConectare.Text = "Conectare"
        Me.tpgConectare.UseVisualStyleBackColor = True
        '
        'grbOCLanguage
        '
        Me.grbOCLanguage.Controls.Add(Me.lblOCLanguage)
        Me.grbOCLanguage.Controls.Add(Me.cmbOCLanguage)
        Me.grbOCLanguage.Location = New System.Drawing.Point(6, 131)
        Me.grbOCLanguage.Name = "grbOCLanguage"
        Me.grbOCLanguage.Size = New System.Drawing.Size(189, 45)
        Me.grbOCLanguage.TabIndex = 1
        Me.grbOCLanguage.TabStop = False
        Me.grbOCLanguage.Text = "Locale"
        '
        'lblOCLanguage
        '
        Me.lblOCLanguage.AutoSize = True
        Me.lblOCLanguage.Location = New System.Drawing.Point(14, 20)
        Me.lblOCLanguage.Name = "lblOCLanguage"
        Me.lblOCLanguage.Size = New System.Drawing.Size(38, 13)
        Me.lblOCLanguage.TabIndex = 0
        Me.lblOCLanguage.Text = "Limba:"
        '
        'cmbOCLanguage
        '
        Me.cmbOCLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOCLanguage.FormattingEnabled = True
        Me.cmbOCLanguage.Location = New System.Drawing.Point(54, 14)
        Me.cmbOCLanguage.Name = "cmbOCLanguage"
        Me.cmbOCLanguage.Size = New System.Drawing.Size(113, 21)
        Me.cmbOCLanguage.TabIndex = 1
        '
        'grbCShowAlert
        '
        Me.grbCShowAlert.Controls.Add(Me.chkCShowAlert)
        Me.grbCShowAlert.Location = New System.Drawing.Point(203, 102)
        Me.grbCShowAlert.Name = "grbCShowAlert"
        Me.grbCShowAlert.Size = New System.Drawing.Size(189, 43)
        Me.grbCShowAlert.TabIndex = 3
        Me.grbCShowAlert.TabStop = False
        Me.grbCShowAlert.Text = "Alerta Expirare Documente"
        '
        'chkCShowAlert
        '
        Me.chkCShowAlert.AutoSize = True
        Me.chkCShowAlert.Checked = True
        Me.chkCShowAlert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCShowAlert.Location = New System.Drawing.Point(17, 19)
        Me.chkCShowAlert.Name = "chkCShowAlert"
        Me.chkCShowAlert.Size = New System.Drawing.Size(152, 17)
        Me.chkCShowAlert.TabIndex = 0
        Me.chkCShowAlert.Text = "Arata Alertele la Conectare"
        Me.chkCShowAlert.UseVisualStyleBackColor = True
        '
        'grbCConectare
        '
        Me.grbCConectare.Controls.Add(Me.cmbOCLoginServer)
        Me.grbCConectare.Controls.Add(Me.chkOCAutoLogin)
        Me.grbCConectare.Controls.Add(Me.lblOCLoginServer)
        Me.grbCConectare.Controls.Add(Me.chkOCRemeberPass)
        Me.grbCConectare.Controls.Add(Me.txtOCPort)
        Me.grbCConectare.Controls.Add(Me.lblOCLoginPort)
        Me.grbCConectare.Location = New System.Drawing.Point(6, 6)
        Me.grbCConectare.Name = "grbCConectare"
        Me.grbCConectare.Size = New System.Drawing.Size(189, 119)
        Me.grbCConectare.TabIndex = 0
        Me.grbCConectare.TabStop = False
        Me.grbCConectare.Text = "Conectare"
        '
        'cmbOCLoginServer
        '
        Me.cmbOCLoginServer.AutoCompleteCustomSource.AddRange(New String() {"srv1.tracking.example", "srv2.tracking.example", "srv1.tracking.example", "srv2.tracking.example", "localhost", "127.0.0.1", "192.168.0.1", "192.168.0.2"})
        Me.cmbOCLoginServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbOCLoginServer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbOCLoginServer.FormattingEnabled = True
        Me.cmbOCLoginServer.Items.AddRange(New Object() {"srv1.tracking.example", "srv2.tracking.example", "srv3.tracking.example", "srv4.tracking.example", "srv5.tracking.example"})
        Me.cmbOCLoginServer.Location = New System.Drawing.Point(56, 16)
        Me.cmbOCLoginServer.Name = "cmbOCLoginServer"
        Me.cmbOCLoginServer.Size = New System.Drawing.Size(127, 21)
        Me.cmbOCLoginServer.TabIndex = 1
        '
        'chkOCAutoLogin
        '
        Me.chkOCAutoLogin.AutoSize = True
        Me.chkOCAutoLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOCAutoLogin.Location = New System.Drawing.Point(39, 95)
        Me.chkOCAutoLogin.Name = "chkOCAutoLogin"
        Me.chkOCAutoLogin.Size = New System.Drawing.Size(122, 17)
        Me.chkOCAutoLogin.TabIndex = 5
        Me.chkOCAutoLogin.Text = "Conectare automata"
        Me.chkOCAutoLogin.UseVisualStyleBackColor = True
        '
        'lblOCLoginServer
        '
        Me.lblOCLoginServer.AutoSize = True
        Me.lblOCLoginServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOCLoginServer.Location = New System.Drawing.Point(9, 19)
        Me.lblOCLoginServer.Name = "lblOCLoginServer"
        Me.lblOCLoginServer.Size = New System.Drawing.Size(41, 13)
        Me.lblOCLoginServer.TabIndex = 0
        Me.lblOCLoginServer.Text = "Server:"
        '
        'chkOCRemeberPass
        '
        Me.chkOCRemeberPass.AutoSize = True
        Me.chkOCRemeberPass.Checked = True
        Me.chkOCRemeberPass.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOCRemeberPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOCRemeberPass.Location = New System.Drawing.Point(39, 70)
        Me.chkOCRemeberPass.Name = "chkOCRemeberPass"
        Me.chkOCRemeberPass.Size = New System.Drawing.Size(113, 17)
        Me.chkOCRemeberPass.TabIndex = 4
        Me.chkOCRemeberPass.Text = "Memoreaza parola"
        Me.chkOCRemeberPass.UseVisualStyleBackColor = True
        '
        'txtOCPort
        '
        Me.txtOCPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOCPort.Location = New System.Drawing.Point(56, 43)
        Me.txtOCPort.Name = "txtOCPort"
        Me.txtOCPort.Size = New System.Drawing.Size(31, 20)
        Me.txtOCPort.TabIndex = 3
        '
        'lblOCLoginPort
        '
        Me.lblOCLoginPort.AutoSize = True
        Me.lblOCLoginPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOCLoginPort.Location = New System.Drawing.Point(9, 46)
        Me.lblOCLoginPort.Name = "lblOCLoginPort"
        Me.lblOCLoginPort.Size = New System.Drawing.Size(29, 13)
        Me.lblOCLoginPort.TabIndex = 2
        Me.lblOCLoginPort.Text = "Port:"
        '
        'grbCPinAdr
        '
        Me.grbCPinAdr.Controls.Add(Me.btnOCUpdateNow)
        Me.grbCPinAdr.Controls.Add(Me.chkOCAutoUpdate)
        Me.grbCPinAdr.Location = New System.Drawing.Point(203, 11)
        Me.grbCPinAdr.Name = "grbCPinAdr"
        Me.grbCPinAdr.Size = New System.Drawing.Size(189, 81)
        Me.grbCPinAdr.TabIndex = 2
        Me.grbCPinAdr.TabStop = False
        Me.grbCPinAdr.Text = "Actualizare"
        '
        'btnOCUpdateNow
        '
        Me.btnOCUpdateNow.Enabled = False
        Me.btnOCUpdateNow.Location = New System.Drawing.Point(37, 42)
        Me.btnOCUpdateNow.Name = "btnOCUpdateNow"
        Me.btnOCUpdateNow.Size = New System.Drawing.Size(132, 26)
        Me.btnOCUpdateNow.TabIndex = 1
        Me.btnOCUpdateNow.Text = "Actualizeaza Acum"
        Me.btnOCUpdateNow.UseVisualStyleBackColor = True
        '
        'chkOCAutoUpdate
        '
        Me.chkOCAutoUpdate.AutoSize = True
        Me.chkOCAutoUpdate.Checked = True
        Me.chkOCAutoUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOCAutoUpdate.Location = New System.Drawing.Point(17, 19)
        Me.chkOCAutoUpdate.Name = "chkOCAutoUpdate"
        Me.chkOCAutoUpdate.Size = New System.Drawing.Size(126, 17)
        Me.chkOCAutoUpdate.TabIndex = 0
        Me.chkOCAutoUpdate.Text = "Actualizare Automata"
        Me.chkOCAutoUpdate.UseVisualStyleBackColor = True
        '
        'tpgAfisare
        '
        Me.tpgAfisare.Controls.Add(Me.grbOAPinPos)
        Me.tpgAfisare.Controls.Add(Me.grbMarkerTerminale)
        Me.tpgAfisare.Controls.Add(Me.grbOAShowPC)
        Me.tpgAfisare.Controls.Add(Me.grbOAMaps)
        Me.tpgAfisare.Controls.Add(Me.grbOAAlarme)
        Me.tpgAfisare.Location = New System.Drawing.Point(4, 22)
        Me.tpgAfisare.Name = "tpgAfisare"
        Me.tpgAfisare.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgAfisare.Size = New System.Drawing.Size(398, 355)
        Me.tpgAfisare.TabIndex = 1
        Me.tpgAfisare.Text = "Afisare"
        Me.tpgAfisare.UseVisualStyleBackColor = True
        '
        'grbOAPinPos
        '
        Me.grbOAPinPos.Controls.Add(Me.chkOASavePinPos)
        Me.grbOAPinPos.Location = New System.Drawing.Point(209, 191)
        Me.grbOAPinPos.Name = "grbOAPinPos"
        Me.grbOAPinPos.Size = New System.Drawing.Size(183, 41)
        Me.grbOAPinPos.TabIndex = 4
        Me.grbOAPinPos.TabStop = False
        Me.grbOAPinPos.Text = "Pin Adrese"
        '
        'chkOASavePinPos
        '
        Me.chkOASavePinPos.AutoSize = True
        Me.chkOASavePinPos.Checked = True
        Me.chkOASavePinPos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOASavePinPos.Location = New System.Drawing.Point(38, 18)
        Me.chkOASavePinPos.Name = "chkOASavePinPos"
        Me.chkOASavePinPos.Size = New System.Drawing.Size(116, 17)
        Me.chkOASavePinPos.TabIndex = 0
        Me.chkOASavePinPos.Text = "Salvare Pin Adrese"
        Me.chkOASavePinPos.UseVisualStyleBackColor = True
        '
        'grbMarkerTerminale
        '
        Me.grbMarkerTerminale.Controls.Add(Me.chkOAShowBlueList)
        Me.grbMarkerTerminale.Controls.Add(Me.numOAShowBlueMarkersLimit)
        Me.grbMarkerTerminale.Controls.Add(Me.lblOAShowBlueMarkersLimit)
        Me.grbMarkerTerminale.Controls.Add(Me.chkOAShowBlueMarker)
        Me.grbMarkerTerminale.Location = New System.Drawing.Point(8, 144)
        Me.grbMarkerTerminale.Name = "grbMarkerTerminale"
        Me.grbMarkerTerminale.Size = New System.Drawing.Size(189, 96)
        Me.grbMarkerTerminale.TabIndex = 2
        Me.grbMarkerTerminale.TabStop = False
        Me.grbMarkerTerminale.Text = "Terminale Nefunctionale"
        '
        'chkOAShowBlueList
        '
        Me.chkOAShowBlueList.AutoSize = True
        Me.chkOAShowBlueList.Checked = True
        Me.chkOAShowBlueList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOAShowBlueList.Location = New System.Drawing.Point(9, 69)
        Me.chkOAShowBlueList.Name = "chkOAShowBlueList"
        Me.chkOAShowBlueList.Size = New System.Drawing.Size(145, 17)
        Me.chkOAShowBlueList.TabIndex = 3
        Me.chkOAShowBlueList.Text = "Afiseaza lista cu vehicule"
        Me.chkOAShowBlueList.UseVisualStyleBackColor = True
        '
        'numOAShowBlueMarkersLimit
        '
        Me.numOAShowBlueMarkersLimit.Location = New System.Drawing.Point(132, 43)
        Me.numOAShowBlueMarkersLimit.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.numOAShowBlueMarkersLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOAShowBlueMarkersLimit.Name = "numOAShowBlueMarkersLimit"
        Me.numOAShowBlueMarkersLimit.Size = New System.Drawing.Size(51, 20)
        Me.numOAShowBlueMarkersLimit.TabIndex = 2
        Me.numOAShowBlueMarkersLimit.Value = New Decimal(New Integer() {24, 0, 0, 0})
        '
        'lblOAShowBlueMarkersLimit
        '
        Me.lblOAShowBlueMarkersLimit.AutoSize = True
        Me.lblOAShowBlueMarkersLimit.Location = New System.Drawing.Point(6, 45)
        Me.lblOAShowBlueMarkersLimit.Name = "lblOAShowBlueMarkersLimit"
        Me.lblOAShowBlueMarkersLimit.Size = New System.Drawing.Size(131, 13)
        Me.lblOAShowBlueMarkersLimit.TabIndex = 1
        Me.lblOAShowBlueMarkersLimit.Text = "Limita Nefunctionare (ore):"
        '
        'chkOAShowBlueMarker
        '
        Me.chkOAShowBlueMarker.AutoSize = True
        Me.chkOAShowBlueMarker.Checked = True
        Me.chkOAShowBlueMarker.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOAShowBlueMarker.Location = New System.Drawing.Point(9, 19)
        Me.chkOAShowBlueMarker.Name = "chkOAShowBlueMarker"
        Me.chkOAShowBlueMarker.Size = New System.Drawing.Size(181, 17)
        Me.chkOAShowBlueMarker.TabIndex = 0
        Me.chkOAShowBlueMarker.Text = "Marker Albastru la Nefunctionare"
        Me.chkOAShowBlueMarker.UseVisualStyleBackColor = True
        '
        'grbOAShowPC
        '
        Me.grbOAShowPC.Controls.Add(Me.trbOATextAlphaPC)
        Me.grbOAShowPC.Controls.Add(Me.chkOAShowPC)
        Me.grbOAShowPC.Controls.Add(Me.lblOATextAlphaPC)
        Me.grbOAShowPC.Controls.Add(Me.numOATextSizePC)
        Me.grbOAShowPC.Controls.Add(Me.lblOATextSizePC)
        Me.grbOAShowPC.Controls.Add(Me.cmbOATextColorPC)
        Me.grbOAShowPC.Controls.Add(Me.lblOATextColorPC)
        Me.grbOAShowPC.Location = New System.Drawing.Point(203, 6)
        Me.grbOAShowPC.Name = "grbOAShowPC"
        Me.grbOAShowPC.Size = New System.Drawing.Size(189, 179)
        Me.grbOAShowPC.TabIndex = 3
        Me.grbOAShowPC.TabStop = False
        Me.grbOAShowPC.Text = "Coduri Postale"
        '
        'trbOATextAlphaPC
        '
        Me.trbOATextAlphaPC.Location = New System.Drawing.Point(6, 121)
        Me.trbOATextAlphaPC.Maximum = 255
        Me.trbOATextAlphaPC.Name = "trbOATextAlphaPC"
        Me.trbOATextAlphaPC.Size = New System.Drawing.Size(184, 45)
        Me.trbOATextAlphaPC.TabIndex = 6
        Me.trbOATextAlphaPC.TickFrequency = 25
        Me.trbOATextAlphaPC.Value = 55
        '
        'chkOAShowPC
        '
        Me.chkOAShowPC.AutoSize = True
        Me.chkOAShowPC.Checked = True
        Me.chkOAShowPC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOAShowPC.Location = New System.Drawing.Point(14, 19)
        Me.chkOAShowPC.Name = "chkOAShowPC"
        Me.chkOAShowPC.Size = New System.Drawing.Size(130, 17)
        Me.chkOAShowPC.TabIndex = 0
        Me.chkOAShowPC.Text = "Arata Codurile Postale"
        Me.chkOAShowPC.UseVisualStyleBackColor = True
        '
        'lblOATextAlphaPC
        '
        Me.lblOATextAlphaPC.AutoSize = True
        Me.lblOATextAlphaPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOATextAlphaPC.Location = New System.Drawing.Point(12, 100)
        Me.lblOATextAlphaPC.Name = "lblOATextAlphaPC"
        Me.lblOATextAlphaPC.Size = New System.Drawing.Size(80, 13)
        Me.lblOATextAlphaPC.TabIndex = 5
        Me.lblOATextAlphaPC.Text = "Opacitate Text:"
        '
        'numOATextSizePC
        '
        Me.numOATextSizePC.Location = New System.Drawing.Point(104, 73)
        Me.numOATextSizePC.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.numOATextSizePC.Name = "numOATextSizePC"
        Me.numOATextSizePC.Size = New System.Drawing.Size(37, 20)
        Me.numOATextSizePC.TabIndex = 4
        Me.numOATextSizePC.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'lblOATextSizePC
        '
        Me.lblOATextSizePC.AutoSize = True
        Me.lblOATextSizePC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOATextSizePC.Location = New System.Drawing.Point(12, 75)
        Me.lblOATextSizePC.Name = "lblOATextSizePC"
        Me.lblOATextSizePC.Size = New System.Drawing.Size(58, 13)
        Me.lblOATextSizePC.TabIndex = 3
        Me.lblOATextSizePC.Text = "Zoom Text"
        '
        'cmbOATextColorPC
        '
        Me.cmbOATextColorPC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOATextColorPC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOATextColorPC.FormattingEnabled = True
        Me.cmbOATextColorPC.Location = New System.Drawing.Point(87, 42)
        Me.cmbOATextColorPC.Name = "cmbOATextColorPC"
        Me.cmbOATextColorPC.Size = New System.Drawing.Size(94, 21)
        Me.cmbOATextColorPC.TabIndex = 2
        '
        'lblOATextColorPC
        '
        Me.lblOATextColorPC.AutoSize = True
        Me.lblOATextColorPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOATextColorPC.Location = New System.Drawing.Point(14, 47)
        Me.lblOATextColorPC.Name = "lblOATextColorPC"
        Me.lblOATextColorPC.Size = New System.Drawing.Size(67, 13)
        Me.lblOATextColorPC.TabIndex = 1
        Me.lblOATextColorPC.Text = "Culoare Text"
        '
        'grbOAMaps
        '
        Me.grbOAMaps.Controls.Add(Me.numOAMinZoom)
        Me.grbOAMaps.Controls.Add(Me.lblOAMinZoom)
        Me.grbOAMaps.Location = New System.Drawing.Point(8, 6)
        Me.grbOAMaps.Name = "grbOAMaps"
        Me.grbOAMaps.Size = New System.Drawing.Size(189, 67)
        Me.grbOAMaps.TabIndex = 0
        Me.grbOAMaps.TabStop = False
        Me.grbOAMaps.Text = "Harti"
        '
        'numOAMinZoom
        '
        Me.numOAMinZoom.Location = New System.Drawing.Point(119, 12)
        Me.numOAMinZoom.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numOAMinZoom.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOAMinZoom.Name = "numOAMinZoom"
        Me.numOAMinZoom.Size = New System.Drawing.Size(35, 20)
        Me.numOAMinZoom.TabIndex = 1
        Me.numOAMinZoom.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblOAMinZoom
        '
        Me.lblOAMinZoom.AutoSize = True
        Me.lblOAMinZoom.Location = New System.Drawing.Point(26, 16)
        Me.lblOAMinZoom.Name = "lblOAMinZoom"
        Me.lblOAMinZoom.Size = New System.Drawing.Size(87, 13)
        Me.lblOAMinZoom.TabIndex = 0
        Me.lblOAMinZoom.Text = "Nivel minim harta"
        '
        'grbOAAlarme
        '
        Me.grbOAAlarme.Controls.Add(Me.chkOAAlarmPlaySound)
        Me.grbOAAlarme.Controls.Add(Me.chkOAAlarmCenterMap)
        Me.grbOAAlarme.Location = New System.Drawing.Point(8, 79)
        Me.grbOAAlarme.Name = "grbOAAlarme"
        Me.grbOAAlarme.Size = New System.Drawing.Size(189, 59)
        Me.grbOAAlarme.TabIndex = 1
        Me.grbOAAlarme.TabStop = False
        Me.grbOAAlarme.Text = "Alarma"
        '
        'chkOAAlarmPlaySound
        '
        Me.chkOAAlarmPlaySound.AutoSize = True
        Me.chkOAAlarmPlaySound.Checked = True
        Me.chkOAAlarmPlaySound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOAAlarmPlaySound.Location = New System.Drawing.Point(39, 37)
        Me.chkOAAlarmPlaySound.Name = "chkOAAlarmPlaySound"
        Me.chkOAAlarmPlaySound.Size = New System.Drawing.Size(102, 17)
        Me.chkOAAlarmPlaySound.TabIndex = 1
        Me.chkOAAlarmPlaySound.Text = "Alarma Acustica"
        Me.chkOAAlarmPlaySound.UseVisualStyleBackColor = True
        '
        'chkOAAlarmCenterMap
        '
        Me.chkOAAlarmCenterMap.AutoSize = True
        Me.chkOAAlarmCenterMap.Checked = True
        Me.chkOAAlarmCenterMap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOAAlarmCenterMap.Location = New System.Drawing.Point(39, 16)
        Me.chkOAAlarmCenterMap.Name = "chkOAAlarmCenterMap"
        Me.chkOAAlarmCenterMap.Size = New System.Drawing.Size(101, 17)
        Me.chkOAAlarmCenterMap.TabIndex = 0
        Me.chkOAAlarmCenterMap.Text = "Centreaza harta"
        Me.chkOAAlarmCenterMap.UseVisualStyleBackColor = True
        '
        'tpgTraseu
        '
        Me.tpgTraseu.Controls.Add(Me.grbOTAfisareCreareCursa)
        Me.tpgTraseu.Controls.Add(Me.grbOTCalcDist)
        Me.tpgTraseu.Controls.Add(Me.grbOTAfisareTraseu)
        Me.tpgTraseu.Controls.Add(Me.grbOTTimeInt)
        Me.tpgTraseu.Location = New System.Drawing.Point(4, 22)
        Me.tpgTraseu.Name = "tpgTraseu"
        Me.tpgTraseu.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgTraseu.Size = New System.Drawing.Size(398, 355)
        Me.tpgTraseu.TabIndex = 2
        Me.tpgTraseu.Text = "Traseu"
        Me.tpgTraseu.UseVisualStyleBackColor = True
        '
        'grbOTAfisareCreareCursa
        '
        Me.grbOTAfisareCreareCursa.Controls.Add(Me.lblOTLineSizeCreateRoutePx)
        Me.grbOTAfisareCreareCursa.Controls.Add(Me.numOTLineSizeCreateRoute)
        Me.grbOTAfisareCreareCursa.Controls.Add(Me.lblOTLineSizeCreateRoute)
        Me.grbOTAfisareCreareCursa.Controls.Add(Me.cmbOTLineColorCreateRoute)
        Me.grbOTAfisareCreareCursa.Controls.Add(Me.lblOTLineColorCreateRoute)
        Me.grbOTAfisareCreareCursa.Location = New System.Drawing.Point(203, 120)
        Me.grbOTAfisareCreareCursa.Name = "grbOTAfisareCreareCursa"
        Me.grbOTAfisareCreareCursa.Size = New System.Drawing.Size(189, 73)
        Me.grbOTAfisareCreareCursa.TabIndex = 3
        Me.grbOTAfisareCreareCursa.TabStop = False
        Me.grbOTAfisareCreareCursa.Text = "Afisare Creare Ruta"
        '
        'lblOTLineSizeCreateRoutePx
        '
        Me.lblOTLineSizeCreateRoutePx.AutoSize = True
        Me.lblOTLineSizeCreateRoutePx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineSizeCreateRoutePx.Location = New System.Drawing.Point(146, 16)
        Me.lblOTLineSizeCreateRoutePx.Name = "lblOTLineSizeCreateRoutePx"
        Me.lblOTLineSizeCreateRoutePx.Size = New System.Drawing.Size(30, 13)
        Me.lblOTLineSizeCreateRoutePx.TabIndex = 2
        Me.lblOTLineSizeCreateRoutePx.Text = "pixeli"
        '
        'numOTLineSizeCreateRoute
        '
        Me.numOTLineSizeCreateRoute.Location = New System.Drawing.Point(99, 14)
        Me.numOTLineSizeCreateRoute.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.numOTLineSizeCreateRoute.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOTLineSizeCreateRoute.Name = "numOTLineSizeCreateRoute"
        Me.numOTLineSizeCreateRoute.Size = New System.Drawing.Size(37, 20)
        Me.numOTLineSizeCreateRoute.TabIndex = 1
        Me.numOTLineSizeCreateRoute.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblOTLineSizeCreateRoute
        '
        Me.lblOTLineSizeCreateRoute.AutoSize = True
        Me.lblOTLineSizeCreateRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineSizeCreateRoute.Location = New System.Drawing.Point(6, 16)
        Me.lblOTLineSizeCreateRoute.Name = "lblOTLineSizeCreateRoute"
        Me.lblOTLineSizeCreateRoute.Size = New System.Drawing.Size(87, 13)
        Me.lblOTLineSizeCreateRoute.TabIndex = 0
        Me.lblOTLineSizeCreateRoute.Text = "Dimensiune " & ChrW(&H200C) & "Linie"
        '
        'cmbOTLineColorCreateRoute
        '
        Me.cmbOTLineColorCreateRoute.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOTLineColorCreateRoute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOTLineColorCreateRoute.DropDownWidth = 120
        Me.cmbOTLineColorCreateRoute.FormattingEnabled = True
        Me.cmbOTLineColorCreateRoute.Location = New System.Drawing.Point(79, 44)
        Me.cmbOTLineColorCreateRoute.Name = "cmbOTLineColorCreateRoute"
        Me.cmbOTLineColorCreateRoute.Size = New System.Drawing.Size(95, 21)
        Me.cmbOTLineColorCreateRoute.TabIndex = 4
        '
        'lblOTLineColorCreateRoute
        '
        Me.lblOTLineColorCreateRoute.AutoSize = True
        Me.lblOTLineColorCreateRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineColorCreateRoute.Location = New System.Drawing.Point(5, 47)
        Me.lblOTLineColorCreateRoute.Name = "lblOTLineColorCreateRoute"
        Me.lblOTLineColorCreateRoute.Size = New System.Drawing.Size(68, 13)
        Me.lblOTLineColorCreateRoute.TabIndex = 3
        Me.lblOTLineColorCreateRoute.Text = "Culoare Linie"
        '
        'grbOTCalcDist
        '
        Me.grbOTCalcDist.Controls.Add(Me.cmbOTTypeVehicle)
        Me.grbOTCalcDist.Controls.Add(Me.lblOTTypeVehicle)
        Me.grbOTCalcDist.Controls.Add(Me.lblOTLineSizeCalcDistPx)
        Me.grbOTCalcDist.Controls.Add(Me.numOTLineSizeCalcDist)
        Me.grbOTCalcDist.Controls.Add(Me.lblOTLineSizeCalcDist)
        Me.grbOTCalcDist.Controls.Add(Me.cmbOTLineColorCalcDist)
        Me.grbOTCalcDist.Controls.Add(Me.lblOTLineColorCalcDist)
        Me.grbOTCalcDist.Location = New System.Drawing.Point(203, 6)
        Me.grbOTCalcDist.Name = "grbOTCalcDist"
        Me.grbOTCalcDist.Size = New System.Drawing.Size(189, 108)
        Me.grbOTCalcDist.TabIndex = 2
        Me.grbOTCalcDist.TabStop = False
        Me.grbOTCalcDist.Text = "Calculare Distanta"
        '
        'cmbOTTypeVehicle
        '
        Me.cmbOTTypeVehicle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOTTypeVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOTTypeVehicle.FormattingEnabled = True
        Me.cmbOTTypeVehicle.Location = New System.Drawing.Point(79, 74)
        Me.cmbOTTypeVehicle.Name = "cmbOTTypeVehicle"
        Me.cmbOTTypeVehicle.Size = New System.Drawing.Size(95, 21)
        Me.cmbOTTypeVehicle.TabIndex = 6
        '
        'lblOTTypeVehicle
        '
        Me.lblOTTypeVehicle.AutoSize = True
        Me.lblOTTypeVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTTypeVehicle.Location = New System.Drawing.Point(5, 78)
        Me.lblOTTypeVehicle.Name = "lblOTTypeVehicle"
        Me.lblOTTypeVehicle.Size = New System.Drawing.Size(60, 13)
        Me.lblOTTypeVehicle.TabIndex = 5
        Me.lblOTTypeVehicle.Text = "Tip Vehicul"
        '
        'lblOTLineSizeCalcDistPx
        '
        Me.lblOTLineSizeCalcDistPx.AutoSize = True
        Me.lblOTLineSizeCalcDistPx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineSizeCalcDistPx.Location = New System.Drawing.Point(146, 16)
        Me.lblOTLineSizeCalcDistPx.Name = "lblOTLineSizeCalcDistPx"
        Me.lblOTLineSizeCalcDistPx.Size = New System.Drawing.Size(30, 13)
        Me.lblOTLineSizeCalcDistPx.TabIndex = 2
        Me.lblOTLineSizeCalcDistPx.Text = "pixeli"
        '
        'numOTLineSizeCalcDist
        '
        Me.numOTLineSizeCalcDist.Location = New System.Drawing.Point(99, 14)
        Me.numOTLineSizeCalcDist.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.numOTLineSizeCalcDist.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOTLineSizeCalcDist.Name = "numOTLineSizeCalcDist"
        Me.numOTLineSizeCalcDist.Size = New System.Drawing.Size(37, 20)
        Me.numOTLineSizeCalcDist.TabIndex = 1
        Me.numOTLineSizeCalcDist.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblOTLineSizeCalcDist
        '
        Me.lblOTLineSizeCalcDist.AutoSize = True
        Me.lblOTLineSizeCalcDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineSizeCalcDist.Location = New System.Drawing.Point(6, 16)
        Me.lblOTLineSizeCalcDist.Name = "lblOTLineSizeCalcDist"
        Me.lblOTLineSizeCalcDist.Size = New System.Drawing.Size(87, 13)
        Me.lblOTLineSizeCalcDist.TabIndex = 0
        Me.lblOTLineSizeCalcDist.Text = "Dimensiune " & ChrW(&H200C) & "Linie"
        '
        'cmbOTLineColorCalcDist
        '
        Me.cmbOTLineColorCalcDist.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOTLineColorCalcDist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOTLineColorCalcDist.DropDownWidth = 120
        Me.cmbOTLineColorCalcDist.FormattingEnabled = True
        Me.cmbOTLineColorCalcDist.Location = New System.Drawing.Point(79, 44)
        Me.cmbOTLineColorCalcDist.Name = "cmbOTLineColorCalcDist"
        Me.cmbOTLineColorCalcDist.Size = New System.Drawing.Size(95, 21)
        Me.cmbOTLineColorCalcDist.TabIndex = 4
        '
        'lblOTLineColorCalcDist
        '
        Me.lblOTLineColorCalcDist.AutoSize = True
        Me.lblOTLineColorCalcDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineColorCalcDist.Location = New System.Drawing.Point(5, 47)
        Me.lblOTLineColorCalcDist.Name = "lblOTLineColorCalcDist"
        Me.lblOTLineColorCalcDist.Size = New System.Drawing.Size(68, 13)
        Me.lblOTLineColorCalcDist.TabIndex = 3
        Me.lblOTLineColorCalcDist.Text = "Culoare Linie"
        '
        'grbOTAfisareTraseu
        '
        Me.grbOTAfisareTraseu.Controls.Add(Me.lblOTLineSizeRoutePx)
        Me.grbOTAfisareTraseu.Controls.Add(Me.numOTLineSizeRoute)
        Me.grbOTAfisareTraseu.Controls.Add(Me.lblOTLineSizeRoute)
        Me.grbOTAfisareTraseu.Location = New System.Drawing.Point(6, 93)
        Me.grbOTAfisareTraseu.Name = "grbOTAfisareTraseu"
        Me.grbOTAfisareTraseu.Size = New System.Drawing.Size(189, 41)
        Me.grbOTAfisareTraseu.TabIndex = 1
        Me.grbOTAfisareTraseu.TabStop = False
        Me.grbOTAfisareTraseu.Text = "Afisare Traseu"
        '
        'lblOTLineSizeRoutePx
        '
        Me.lblOTLineSizeRoutePx.AutoSize = True
        Me.lblOTLineSizeRoutePx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineSizeRoutePx.Location = New System.Drawing.Point(146, 16)
        Me.lblOTLineSizeRoutePx.Name = "lblOTLineSizeRoutePx"
        Me.lblOTLineSizeRoutePx.Size = New System.Drawing.Size(30, 13)
        Me.lblOTLineSizeRoutePx.TabIndex = 2
        Me.lblOTLineSizeRoutePx.Text = "pixeli"
        '
        'numOTLineSizeRoute
        '
        Me.numOTLineSizeRoute.Location = New System.Drawing.Point(99, 14)
        Me.numOTLineSizeRoute.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.numOTLineSizeRoute.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOTLineSizeRoute.Name = "numOTLineSizeRoute"
        Me.numOTLineSizeRoute.Size = New System.Drawing.Size(37, 20)
        Me.numOTLineSizeRoute.TabIndex = 1
        Me.numOTLineSizeRoute.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblOTLineSizeRoute
        '
        Me.lblOTLineSizeRoute.AutoSize = True
        Me.lblOTLineSizeRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTLineSizeRoute.Location = New System.Drawing.Point(6, 16)
        Me.lblOTLineSizeRoute.Name = "lblOTLineSizeRoute"
        Me.lblOTLineSizeRoute.Size = New System.Drawing.Size(87, 13)
        Me.lblOTLineSizeRoute.TabIndex = 0
        Me.lblOTLineSizeRoute.Text = "Dimensiune " & ChrW(&H200C) & "Linie"
        '
        'grbOTTimeInt
        '
        Me.grbOTTimeInt.Controls.Add(Me.cmbOTDefInt)
        Me.grbOTTimeInt.Controls.Add(Me.lblOTMaxInt)
        Me.grbOTTimeInt.Controls.Add(Me.cmbOTMaxInt)
        Me.grbOTTimeInt.Controls.Add(Me.lblOTDefInt)
        Me.grbOTTimeInt.Location = New System.Drawing.Point(6, 6)
        Me.grbOTTimeInt.Name = "grbOTTimeInt"
        Me.grbOTTimeInt.Size = New System.Drawing.Size(189, 81)
        Me.grbOTTimeInt.TabIndex = 0
        Me.grbOTTimeInt.TabStop = False
        Me.grbOTTimeInt.Text = "Intervale Timp"
        '
        'cmbOTDefInt
        '
        Me.cmbOTDefInt.AutoCompleteCustomSource.AddRange(New String() {"1 Zi", "2 Zile", "3 Zile", "4 Zile", "5 Zile", "6 Zile", "7 Zile", "8 Zile", "9 Zile", "10 Zile", "11 Zile", "12 Zile", "13 Zile", "14 Zile", "15 Zile", "16 Zile", "17 Zile", "18 Zile", "19 Zile", "20 Zile", "21 Zile", "22  Zile", "23  Zile", "24 Zile", "25 Zile", "26 Zile", "27 Zile", "28 Zile", "29 Zile", "30 Zile", "31 Zile", "1 Luna", "2 Luni", "3 Luni", "4 Luni", "5 Luni", "6 Luni", "7 Luni", "8 Luni", "9 Luni", "10 Luni", "11 Luni", "12 Luni"})
        Me.cmbOTDefInt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbOTDefInt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbOTDefInt.FormattingEnabled = True
        Me.cmbOTDefInt.Items.AddRange(New Object() {"1 Zi", "2 Zile", "3 Zile", "7 Zile", "15 Zile", "1 Luna", "2 Luni", "3 Luni", "6 Luni"})
        Me.cmbOTDefInt.Location = New System.Drawing.Point(90, 51)
        Me.cmbOTDefInt.Name = "cmbOTDefInt"
        Me.cmbOTDefInt.Size = New System.Drawing.Size(86, 21)
        Me.cmbOTDefInt.TabIndex = 3
        '
        'lblOTMaxInt
        '
        Me.lblOTMaxInt.AutoSize = True
        Me.lblOTMaxInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTMaxInt.Location = New System.Drawing.Point(6, 23)
        Me.lblOTMaxInt.Name = "lblOTMaxInt"
        Me.lblOTMaxInt.Size = New System.Drawing.Size(78, 13)
        Me.lblOTMaxInt.TabIndex = 0
        Me.lblOTMaxInt.Text = "Interval Maxim:"
        '
        'cmbOTMaxInt
        '
        Me.cmbOTMaxInt.AutoCompleteCustomSource.AddRange(New String() {"1 Zi", "2 Zile", "3 Zile", "4 Zile", "5 Zile", "6 Zile", "7 Zile", "8 Zile", "9 Zile", "10 Zile", "11 Zile", "12 Zile", "13 Zile", "14 Zile", "15 Zile", "16 Zile", "17 Zile", "18 Zile", "19 Zile", "20 Zile", "21 Zile", "22  Zile", "23  Zile", "24 Zile", "25 Zile", "26 Zile", "27 Zile", "28 Zile", "29 Zile", "30 Zile", "31 Zile", "1 Luna", "2 Luni", "3 Luni", "4 Luni", "5 Luni", "6 Luni", "7 Luni", "8 Luni", "9 Luni", "10 Luni", "11 Luni", "12 Luni"})
        Me.cmbOTMaxInt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbOTMaxInt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbOTMaxInt.FormattingEnabled = True
        Me.cmbOTMaxInt.Items.AddRange(New Object() {"1 Zi", "2 Zile", "3 Zile", "7 Zile", "15 Zile", "1 Luna", "2 Luni", "3 Luni", "6 Luni"})
        Me.cmbOTMaxInt.Location = New System.Drawing.Point(90, 19)
        Me.cmbOTMaxInt.Name = "cmbOTMaxInt"
        Me.cmbOTMaxInt.Size = New System.Drawing.Size(86, 21)
        Me.cmbOTMaxInt.TabIndex = 1
        '
        'lblOTDefInt
        '
        Me.lblOTDefInt.AutoSize = True
        Me.lblOTDefInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTDefInt.Location = New System.Drawing.Point(6, 54)
        Me.lblOTDefInt.Name = "lblOTDefInt"
        Me.lblOTDefInt.Size = New System.Drawing.Size(80, 13)
        Me.lblOTDefInt.TabIndex = 2
        Me.lblOTDefInt.Text = "Interval Implicit:"
        '
        'tpgRapoarte
        '
        Me.tpgRapoarte.Controls.Add(Me.grbORPrintFP)
        Me.tpgRapoarte.Controls.Add(Me.GroupBox1grbORWorkingHours)
        Me.tpgRapoarte.Controls.Add(Me.grbORCalcProgNight)
        Me.tpgRapoarte.Controls.Add(Me.grbORGenRTF)
        Me.tpgRapoarte.Controls.Add(Me.grbORGenFP)
        Me.tpgRapoarte.Controls.Add(Me.grbORTimeInt)
        Me.tpgRapoarte.Location = New System.Drawing.Point(4, 22)
        Me.tpgRapoarte.Name = "tpgRapoarte"
        Me.tpgRapoarte.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgRapoarte.Size = New System.Drawing.Size(398, 355)
        Me.tpgRapoarte.TabIndex = 3
        Me.tpgRapoarte.Text = "Rapoarte"
        Me.tpgRapoarte.UseVisualStyleBackColor = True
        '
        'grbORPrintFP
        '
        Me.grbORPrintFP.Controls.Add(Me.chkORPrintReportTitle)
        Me.grbORPrintFP.Location = New System.Drawing.Point(201, 187)
        Me.grbORPrintFP.Name = "grbORPrintFP"
        Me.grbORPrintFP.Size = New System.Drawing.Size(189, 44)
        Me.grbORPrintFP.TabIndex = 35
        Me.grbORPrintFP.TabStop = False
        Me.grbORPrintFP.Text = "Tiparire"
        '
        'chkORPrintReportTitle
        '
        Me.chkORPrintReportTitle.AutoSize = True
        Me.chkORPrintReportTitle.Location = New System.Drawing.Point(9, 19)
        Me.chkORPrintReportTitle.Name = "chkORPrintReportTitle"
        Me.chkORPrintReportTitle.Size = New System.Drawing.Size(119, 17)
        Me.chkORPrintReportTitle.TabIndex = 22
        Me.chkORPrintReportTitle.Text = "Tiparire Titlu Raport"
        Me.chkORPrintReportTitle.UseVisualStyleBackColor = True
        '
        'GroupBox1grbORWorkingHours
        '
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkDistNotWorkTime)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLDuminicaH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLSambataH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLVineriH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLJoiH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLMiercuriH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLMartiH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLLuniH1)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPlDuminica)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPLSambata)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPLVineri)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPLJoi)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPLMiercuri)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPLMarti)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLDuminicaH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLSambataH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLVineriH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLJoiH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLMiercuriH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLMartiH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.dtpPLLuniH0)
        Me.GroupBox1grbORWorkingHours.Controls.Add(Me.chkPLLuni)
        Me.GroupBox1grbORWorkingHours.Location = New System.Drawing.Point(8, 228)
        Me.GroupBox1grbORWorkingHours.Name = "GroupBox1grbORWorkingHours"
        Me.GroupBox1grbORWorkingHours.Size = New System.Drawing.Size(382, 120)
        Me.GroupBox1grbORWorkingHours.TabIndex = 34
        Me.GroupBox1grbORWorkingHours.TabStop = False
        Me.GroupBox1grbORWorkingHours.Text = "Program de Lucru"
        '
        'chkDistNotWorkTime
        '
        Me.chkDistNotWorkTime.AutoSize = True
        Me.chkDistNotWorkTime.Location = New System.Drawing.Point(6, 19)
        Me.chkDistNotWorkTime.Name = "chkDistNotWorkTime"
        Me.chkDistNotWorkTime.Size = New System.Drawing.Size(277, 17)
        Me.chkDistNotWorkTime.TabIndex = 33
        Me.chkDistNotWorkTime.Text = "Calculare distanta parcursa in afara orelor de program"
        Me.chkDistNotWorkTime.UseVisualStyleBackColor = True
        '
        'dtpPLDuminicaH1
        '
        Me.dtpPLDuminicaH1.CustomFormat = "HH:mm"
        Me.dtpPLDuminicaH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLDuminicaH1.Location = New System.Drawing.Point(328, 91)
        Me.dtpPLDuminicaH1.Name = "dtpPLDuminicaH1"
        Me.dtpPLDuminicaH1.ShowUpDown = True
        Me.dtpPLDuminicaH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLDuminicaH1.TabIndex = 52
        Me.dtpPLDuminicaH1.Value = New Date(2018, 4, 15, 0, 0, 0, 0)
        '
        'dtpPLSambataH1
        '
        Me.dtpPLSambataH1.CustomFormat = "HH:mm"
        Me.dtpPLSambataH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLSambataH1.Location = New System.Drawing.Point(274, 91)
        Me.dtpPLSambataH1.Name = "dtpPLSambataH1"
        Me.dtpPLSambataH1.ShowUpDown = True
        Me.dtpPLSambataH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLSambataH1.TabIndex = 51
        Me.dtpPLSambataH1.Value = New Date(2018, 4, 15, 12, 0, 0, 0)
        '
        'dtpPLVineriH1
        '
        Me.dtpPLVineriH1.CustomFormat = "HH:mm"
        Me.dtpPLVineriH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLVineriH1.Location = New System.Drawing.Point(220, 91)
        Me.dtpPLVineriH1.Name = "dtpPLVineriH1"
        Me.dtpPLVineriH1.ShowUpDown = True
        Me.dtpPLVineriH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLVineriH1.TabIndex = 50
        Me.dtpPLVineriH1.Value = New Date(2018, 4, 15, 17, 0, 0, 0)
        '
        'dtpPLJoiH1
        '
        Me.dtpPLJoiH1.CustomFormat = "HH:mm"
        Me.dtpPLJoiH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLJoiH1.Location = New System.Drawing.Point(166, 91)
        Me.dtpPLJoiH1.Name = "dtpPLJoiH1"
        Me.dtpPLJoiH1.ShowUpDown = True
        Me.dtpPLJoiH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLJoiH1.TabIndex = 49
        Me.dtpPLJoiH1.Value = New Date(2018, 4, 15, 17, 0, 0, 0)
        '
        'dtpPLMiercuriH1
        '
        Me.dtpPLMiercuriH1.CustomFormat = "HH:mm"
        Me.dtpPLMiercuriH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLMiercuriH1.Location = New System.Drawing.Point(112, 91)
        Me.dtpPLMiercuriH1.Name = "dtpPLMiercuriH1"
        Me.dtpPLMiercuriH1.ShowUpDown = True
        Me.dtpPLMiercuriH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLMiercuriH1.TabIndex = 48
        Me.dtpPLMiercuriH1.Value = New Date(2018, 4, 15, 17, 0, 0, 0)
        '
        'dtpPLMartiH1
        '
        Me.dtpPLMartiH1.CustomFormat = "HH:mm"
        Me.dtpPLMartiH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLMartiH1.Location = New System.Drawing.Point(59, 91)
        Me.dtpPLMartiH1.Name = "dtpPLMartiH1"
        Me.dtpPLMartiH1.ShowUpDown = True
        Me.dtpPLMartiH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLMartiH1.TabIndex = 47
        Me.dtpPLMartiH1.Value = New Date(2018, 4, 15, 17, 0, 0, 0)
        '
        'dtpPLLuniH1
        '
        Me.dtpPLLuniH1.CustomFormat = "HH:mm"
        Me.dtpPLLuniH1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLLuniH1.Location = New System.Drawing.Point(6, 91)
        Me.dtpPLLuniH1.Name = "dtpPLLuniH1"
        Me.dtpPLLuniH1.ShowUpDown = True
        Me.dtpPLLuniH1.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLLuniH1.TabIndex = 46
        Me.dtpPLLuniH1.Value = New Date(2018, 4, 15, 17, 0, 0, 0)
        '
        'chkPlDuminica
        '
        Me.chkPlDuminica.AutoSize = True
        Me.chkPlDuminica.Location = New System.Drawing.Point(328, 42)
        Me.chkPlDuminica.Name = "chkPlDuminica"
        Me.chkPlDuminica.Size = New System.Drawing.Size(34, 17)
        Me.chkPlDuminica.TabIndex = 45
        Me.chkPlDuminica.Text = "D"
        Me.chkPlDuminica.UseVisualStyleBackColor = True
        '
        'chkPLSambata
        '
        Me.chkPLSambata.AutoSize = True
        Me.chkPLSambata.Location = New System.Drawing.Point(274, 42)
        Me.chkPLSambata.Name = "chkPLSambata"
        Me.chkPLSambata.Size = New System.Drawing.Size(33, 17)
        Me.chkPLSambata.TabIndex = 44
        Me.chkPLSambata.Text = "S"
        Me.chkPLSambata.UseVisualStyleBackColor = True
        '
        'chkPLVineri
        '
        Me.chkPLVineri.AutoSize = True
        Me.chkPLVineri.Checked = True
        Me.chkPLVineri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPLVineri.Location = New System.Drawing.Point(220, 42)
        Me.chkPLVineri.Name = "chkPLVineri"
        Me.chkPLVineri.Size = New System.Drawing.Size(33, 17)
        Me.chkPLVineri.TabIndex = 43
        Me.chkPLVineri.Text = "V"
        Me.chkPLVineri.UseVisualStyleBackColor = True
        '
        'chkPLJoi
        '
        Me.chkPLJoi.AutoSize = True
        Me.chkPLJoi.Checked = True
        Me.chkPLJoi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPLJoi.Location = New System.Drawing.Point(166, 42)
        Me.chkPLJoi.Name = "chkPLJoi"
        Me.chkPLJoi.Size = New System.Drawing.Size(31, 17)
        Me.chkPLJoi.TabIndex = 42
        Me.chkPLJoi.Text = "J"
        Me.chkPLJoi.UseVisualStyleBackColor = True
        '
        'chkPLMiercuri
        '
        Me.chkPLMiercuri.AutoSize = True
        Me.chkPLMiercuri.Checked = True
        Me.chkPLMiercuri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPLMiercuri.Location = New System.Drawing.Point(113, 42)
        Me.chkPLMiercuri.Name = "chkPLMiercuri"
        Me.chkPLMiercuri.Size = New System.Drawing.Size(37, 17)
        Me.chkPLMiercuri.TabIndex = 41
        Me.chkPLMiercuri.Text = "Mi"
        Me.chkPLMiercuri.UseVisualStyleBackColor = True
        '
        'chkPLMarti
        '
        Me.chkPLMarti.AutoSize = True
        Me.chkPLMarti.Checked = True
        Me.chkPLMarti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPLMarti.Location = New System.Drawing.Point(59, 42)
        Me.chkPLMarti.Name = "chkPLMarti"
        Me.chkPLMarti.Size = New System.Drawing.Size(41, 17)
        Me.chkPLMarti.TabIndex = 40
        Me.chkPLMarti.Text = "Ma"
        Me.chkPLMarti.UseVisualStyleBackColor = True
        '
        'dtpPLDuminicaH0
        '
        Me.dtpPLDuminicaH0.CustomFormat = "HH:mm"
        Me.dtpPLDuminicaH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLDuminicaH0.Location = New System.Drawing.Point(328, 65)
        Me.dtpPLDuminicaH0.Name = "dtpPLDuminicaH0"
        Me.dtpPLDuminicaH0.ShowUpDown = True
        Me.dtpPLDuminicaH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLDuminicaH0.TabIndex = 39
        Me.dtpPLDuminicaH0.Value = New Date(2018, 4, 15, 0, 0, 0, 0)
        '
        'dtpPLSambataH0
        '
        Me.dtpPLSambataH0.CustomFormat = "HH:mm"
        Me.dtpPLSambataH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLSambataH0.Location = New System.Drawing.Point(274, 65)
        Me.dtpPLSambataH0.Name = "dtpPLSambataH0"
        Me.dtpPLSambataH0.ShowUpDown = True
        Me.dtpPLSambataH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLSambataH0.TabIndex = 38
        Me.dtpPLSambataH0.Value = New Date(2018, 4, 15, 9, 0, 0, 0)
        '
        'dtpPLVineriH0
        '
        Me.dtpPLVineriH0.CustomFormat = "HH:mm"
        Me.dtpPLVineriH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLVineriH0.Location = New System.Drawing.Point(220, 65)
        Me.dtpPLVineriH0.Name = "dtpPLVineriH0"
        Me.dtpPLVineriH0.ShowUpDown = True
        Me.dtpPLVineriH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLVineriH0.TabIndex = 37
        Me.dtpPLVineriH0.Value = New Date(2018, 4, 15, 9, 0, 0, 0)
        '
        'dtpPLJoiH0
        '
        Me.dtpPLJoiH0.CustomFormat = "HH:mm"
        Me.dtpPLJoiH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLJoiH0.Location = New System.Drawing.Point(166, 65)
        Me.dtpPLJoiH0.Name = "dtpPLJoiH0"
        Me.dtpPLJoiH0.ShowUpDown = True
        Me.dtpPLJoiH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLJoiH0.TabIndex = 36
        Me.dtpPLJoiH0.Value = New Date(2018, 4, 15, 9, 0, 0, 0)
        '
        'dtpPLMiercuriH0
        '
        Me.dtpPLMiercuriH0.CustomFormat = "HH:mm"
        Me.dtpPLMiercuriH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLMiercuriH0.Location = New System.Drawing.Point(112, 65)
        Me.dtpPLMiercuriH0.Name = "dtpPLMiercuriH0"
        Me.dtpPLMiercuriH0.ShowUpDown = True
        Me.dtpPLMiercuriH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLMiercuriH0.TabIndex = 35
        Me.dtpPLMiercuriH0.Value = New Date(2018, 4, 15, 9, 0, 0, 0)
        '
        'dtpPLMartiH0
        '
        Me.dtpPLMartiH0.CustomFormat = "HH:mm"
        Me.dtpPLMartiH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLMartiH0.Location = New System.Drawing.Point(59, 65)
        Me.dtpPLMartiH0.Name = "dtpPLMartiH0"
        Me.dtpPLMartiH0.ShowUpDown = True
        Me.dtpPLMartiH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLMartiH0.TabIndex = 34
        Me.dtpPLMartiH0.Value = New Date(2018, 4, 15, 9, 0, 0, 0)
        '
        'dtpPLLuniH0
        '
        Me.dtpPLLuniH0.CustomFormat = "HH:mm"
        Me.dtpPLLuniH0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPLLuniH0.Location = New System.Drawing.Point(6, 65)
        Me.dtpPLLuniH0.Name = "dtpPLLuniH0"
        Me.dtpPLLuniH0.ShowUpDown = True
        Me.dtpPLLuniH0.Size = New System.Drawing.Size(50, 20)
        Me.dtpPLLuniH0.TabIndex = 33
        Me.dtpPLLuniH0.Value = New Date(2018, 4, 15, 9, 0, 0, 0)
        '
        'chkPLLuni
        '
        Me.chkPLLuni.AutoSize = True
        Me.chkPLLuni.Checked = True
        Me.chkPLLuni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPLLuni.Location = New System.Drawing.Point(6, 42)
        Me.chkPLLuni.Name = "chkPLLuni"
        Me.chkPLLuni.Size = New System.Drawing.Size(32, 17)
        Me.chkPLLuni.TabIndex = 0
        Me.chkPLLuni.Text = "L"
        Me.chkPLLuni.UseVisualStyleBackColor = True
        '
        'grbORCalcProgNight
        '
        Me.grbORCalcProgNight.Controls.Add(Me.dtpOROraEndProgNight)
        Me.grbORCalcProgNight.Controls.Add(Me.dtpOROraStartProgNight)
        Me.grbORCalcProgNight.Controls.Add(Me.lblORInterval)
        Me.grbORCalcProgNight.Controls.Add(Me.chkORCalcNightHour)
        Me.grbORCalcProgNight.Location = New System.Drawing.Point(8, 150)
        Me.grbORCalcProgNight.Name = "grbORCalcProgNight"
        Me.grbORCalcProgNight.Size = New System.Drawing.Size(189, 66)
        Me.grbORCalcProgNight.TabIndex = 33
        Me.grbORCalcProgNight.TabStop = False
        Me.grbORCalcProgNight.Text = "Calculare Ore Lucru de Noapte"
        '
        'dtpOROraEndProgNight
        '
        Me.dtpOROraEndProgNight.CustomFormat = "HH:mm"
        Me.dtpOROraEndProgNight.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOROraEndProgNight.Location = New System.Drawing.Point(131, 41)
        Me.dtpOROraEndProgNight.Name = "dtpOROraEndProgNight"
        Me.dtpOROraEndProgNight.ShowUpDown = True
        Me.dtpOROraEndProgNight.Size = New System.Drawing.Size(52, 20)
        Me.dtpOROraEndProgNight.TabIndex = 32
        Me.dtpOROraEndProgNight.Value = New Date(2018, 4, 15, 10, 0, 0, 0)
        '
        'dtpOROraStartProgNight
        '
        Me.dtpOROraStartProgNight.CustomFormat = "HH:mm"
        Me.dtpOROraStartProgNight.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOROraStartProgNight.Location = New System.Drawing.Point(57, 41)
        Me.dtpOROraStartProgNight.Name = "dtpOROraStartProgNight"
        Me.dtpOROraStartProgNight.ShowUpDown = True
        Me.dtpOROraStartProgNight.Size = New System.Drawing.Size(52, 20)
        Me.dtpOROraStartProgNight.TabIndex = 31
        Me.dtpOROraStartProgNight.Value = New Date(2018, 4, 15, 6, 0, 0, 0)
        '
        'lblORInterval
        '
        Me.lblORInterval.AutoSize = True
        Me.lblORInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblORInterval.Location = New System.Drawing.Point(6, 43)
        Me.lblORInterval.Name = "lblORInterval"
        Me.lblORInterval.Size = New System.Drawing.Size(45, 13)
        Me.lblORInterval.TabIndex = 30
        Me.lblORInterval.Text = "Interval:"
        '
        'chkORCalcNightHour
        '
        Me.chkORCalcNightHour.AutoSize = True
        Me.chkORCalcNightHour.Location = New System.Drawing.Point(8, 19)
        Me.chkORCalcNightHour.Name = "chkORCalcNightHour"
        Me.chkORCalcNightHour.Size = New System.Drawing.Size(159, 17)
        Me.chkORCalcNightHour.TabIndex = 22
        Me.chkORCalcNightHour.Text = "Afisare Ore Lucru de noapte"
        Me.chkORCalcNightHour.UseVisualStyleBackColor = True
        '
        'grbORGenRTF
        '
        Me.grbORGenRTF.Controls.Add(Me.rbtORTOreProgram)
        Me.grbORGenRTF.Controls.Add(Me.rbtORTOreLucrate)
        Me.grbORGenRTF.Controls.Add(Me.chkORRepTFInclSpeed)
        Me.grbORGenRTF.Controls.Add(Me.chkORCalcPayTF)
        Me.grbORGenRTF.Location = New System.Drawing.Point(201, 93)
        Me.grbORGenRTF.Name = "grbORGenRTF"
        Me.grbORGenRTF.Size = New System.Drawing.Size(189, 88)
        Me.grbORGenRTF.TabIndex = 31
        Me.grbORGenRTF.TabStop = False
        Me.grbORGenRTF.Text = "Generare Raport Timp Functionare"
        '
        'rbtORTOreProgram
        '
        Me.rbtORTOreProgram.AutoSize = True
        Me.rbtORTOreProgram.Location = New System.Drawing.Point(95, 42)
        Me.rbtORTOreProgram.Name = "rbtORTOreProgram"
        Me.rbtORTOreProgram.Size = New System.Drawing.Size(84, 17)
        Me.rbtORTOreProgram.TabIndex = 28
        Me.rbtORTOreProgram.Text = "Ore Program"
        Me.rbtORTOreProgram.UseVisualStyleBackColor = True
        '
        'rbtORTOreLucrate
        '
        Me.rbtORTOreLucrate.AutoSize = True
        Me.rbtORTOreLucrate.Location = New System.Drawing.Point(10, 42)
        Me.rbtORTOreLucrate.Name = "rbtORTOreLucrate"
        Me.rbtORTOreLucrate.Size = New System.Drawing.Size(81, 17)
        Me.rbtORTOreLucrate.TabIndex = 27
        Me.rbtORTOreLucrate.Text = "Ore Lucrate"
        Me.rbtORTOreLucrate.UseVisualStyleBackColor = True
        '
        'chkORRepTFInclSpeed
        '
        Me.chkORRepTFInclSpeed.AutoSize = True
        Me.chkORRepTFInclSpeed.Location = New System.Drawing.Point(9, 66)
        Me.chkORRepTFInclSpeed.Name = "chkORRepTFInclSpeed"
        Me.chkORRepTFInclSpeed.Size = New System.Drawing.Size(167, 17)
        Me.chkORRepTFInclSpeed.TabIndex = 26
        Me.chkORRepTFInclSpeed.Text = "Include Viteza in Calculare TF"
        Me.chkORRepTFInclSpeed.UseVisualStyleBackColor = True
        '
        'chkORCalcPayTF
        '
        Me.chkORCalcPayTF.AutoSize = True
        Me.chkORCalcPayTF.Location = New System.Drawing.Point(10, 19)
        Me.chkORCalcPayTF.Name = "chkORCalcPayTF"
        Me.chkORCalcPayTF.Size = New System.Drawing.Size(157, 17)
        Me.chkORCalcPayTF.TabIndex = 23
        Me.chkORCalcPayTF.Text = "Calculare Program de Lucru"
        Me.chkORCalcPayTF.UseVisualStyleBackColor = True
        '
        'grbORGenFP
        '
        Me.grbORGenFP.Controls.Add(Me.lblORSpeedMaxToIgnore)
        Me.grbORGenFP.Controls.Add(Me.numORSpeedMaxToIgnore)
        Me.grbORGenFP.Controls.Add(Me.chkORShowIndexOdoFAZ)
        Me.grbORGenFP.Controls.Add(Me.chkORAssumeLastPos)
        Me.grbORGenFP.Controls.Add(Me.chkORShowDifIndexOdoFP)
        Me.grbORGenFP.Controls.Add(Me.chkORShowIndexOdoFP)
        Me.grbORGenFP.Location = New System.Drawing.Point(6, 6)
        Me.grbORGenFP.Name = "grbORGenFP"
        Me.grbORGenFP.Size = New System.Drawing.Size(189, 136)
        Me.grbORGenFP.TabIndex = 31
        Me.grbORGenFP.TabStop = False
        Me.grbORGenFP.Text = "Generare Foi Parcurs"
        '
        'lblORSpeedMaxToIgnore
        '
        Me.lblORSpeedMaxToIgnore.AutoSize = True
        Me.lblORSpeedMaxToIgnore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblORSpeedMaxToIgnore.Location = New System.Drawing.Point(6, 16)
        Me.lblORSpeedMaxToIgnore.Name = "lblORSpeedMaxToIgnore"
        Me.lblORSpeedMaxToIgnore.Size = New System.Drawing.Size(120, 13)
        Me.lblORSpeedMaxToIgnore.TabIndex = 10
        Me.lblORSpeedMaxToIgnore.Text = "Viteza Max. Ignora Start"
        '
        'numORSpeedMaxToIgnore
        '
        Me.numORSpeedMaxToIgnore.Location = New System.Drawing.Point(132, 14)
        Me.numORSpeedMaxToIgnore.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numORSpeedMaxToIgnore.Name = "numORSpeedMaxToIgnore"
        Me.numORSpeedMaxToIgnore.Size = New System.Drawing.Size(37, 20)
        Me.numORSpeedMaxToIgnore.TabIndex = 11
        '
        'chkORShowIndexOdoFAZ
        '
        Me.chkORShowIndexOdoFAZ.AutoSize = True
        Me.chkORShowIndexOdoFAZ.Location = New System.Drawing.Point(10, 110)
        Me.chkORShowIndexOdoFAZ.Name = "chkORShowIndexOdoFAZ"
        Me.chkORShowIndexOdoFAZ.Size = New System.Drawing.Size(170, 17)
        Me.chkORShowIndexOdoFAZ.TabIndex = 29
        Me.chkORShowIndexOdoFAZ.Text = "Afisare Index Odometru in FAZ"
        Me.chkORShowIndexOdoFAZ.UseVisualStyleBackColor = True
        '
        'chkORAssumeLastPos
        '
        Me.chkORAssumeLastPos.AutoSize = True
        Me.chkORAssumeLastPos.Location = New System.Drawing.Point(9, 40)
        Me.chkORAssumeLastPos.Name = "chkORAssumeLastPos"
        Me.chkORAssumeLastPos.Size = New System.Drawing.Size(143, 17)
        Me.chkORAssumeLastPos.TabIndex = 26
        Me.chkORAssumeLastPos.Text = "Presupune Ultima Pozitie"
        Me.chkORAssumeLastPos.UseVisualStyleBackColor = True
        '
        'chkORShowDifIndexOdoFP
        '
        Me.chkORShowDifIndexOdoFP.AutoSize = True
        Me.chkORShowDifIndexOdoFP.Location = New System.Drawing.Point(9, 87)
        Me.chkORShowDifIndexOdoFP.Name = "chkORShowDifIndexOdoFP"
        Me.chkORShowDifIndexOdoFP.Size = New System.Drawing.Size(153, 17)
        Me.chkORShowDifIndexOdoFP.TabIndex = 28
        Me.chkORShowDifIndexOdoFP.Text = "Afisare Diferenta Odometru"
        Me.chkORShowDifIndexOdoFP.UseVisualStyleBackColor = True
        '
        'chkORShowIndexOdoFP
        '
        Me.chkORShowIndexOdoFP.AutoSize = True
        Me.chkORShowIndexOdoFP.Location = New System.Drawing.Point(9, 64)
        Me.chkORShowIndexOdoFP.Name = "chkORShowIndexOdoFP"
        Me.chkORShowIndexOdoFP.Size = New System.Drawing.Size(164, 17)
        Me.chkORShowIndexOdoFP.TabIndex = 27
        Me.chkORShowIndexOdoFP.Text = "Afisare Index Odometru in Foi"
        Me.chkORShowIndexOdoFP.UseVisualStyleBackColor = True
        '
        'grbORTimeInt
        '
        Me.grbORTimeInt.Controls.Add(Me.cmbORDefInt)
        Me.grbORTimeInt.Controls.Add(Me.lblORMaxInt)
        Me.grbORTimeInt.Controls.Add(Me.cmbORMaxInt)
        Me.grbORTimeInt.Controls.Add(Me.lblORDefInt)
        Me.grbORTimeInt.Location = New System.Drawing.Point(201, 6)
        Me.grbORTimeInt.Name = "grbORTimeInt"
        Me.grbORTimeInt.Size = New System.Drawing.Size(189, 81)
        Me.grbORTimeInt.TabIndex = 30
        Me.grbORTimeInt.TabStop = False
        Me.grbORTimeInt.Text = "Intervale Timp"
        '
        'cmbORDefInt
        '
        Me.cmbORDefInt.AutoCompleteCustomSource.AddRange(New String() {"1 Zi", "2 Zile", "3 Zile", "4 Zile", "5 Zile", "6 Zile", "7 Zile", "8 Zile", "9 Zile", "10 Zile", "11 Zile", "12 Zile", "13 Zile", "14 Zile", "15 Zile", "16 Zile", "17 Zile", "18 Zile", "19 Zile", "20 Zile", "21 Zile", "22  Zile", "23  Zile", "24 Zile", "25 Zile", "26 Zile", "27 Zile", "28 Zile", "29 Zile", "30 Zile", "31 Zile", "1 Luna", "2 Luni", "3 Luni", "4 Luni", "5 Luni", "6 Luni", "7 Luni", "8 Luni", "9 Luni", "10 Luni", "11 Luni", "12 Luni"})
        Me.cmbORDefInt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbORDefInt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbORDefInt.FormattingEnabled = True
        Me.cmbORDefInt.Items.AddRange(New Object() {"1 Zi", "2 Zile", "3 Zile", "7 Zile", "15 Zile", "1 Luna", "2 Luni", "3 Luni", "6 Luni"})
        Me.cmbORDefInt.Location = New System.Drawing.Point(90, 51)
        Me.cmbORDefInt.Name = "cmbORDefInt"
        Me.cmbORDefInt.Size = New System.Drawing.Size(77, 21)
        Me.cmbORDefInt.TabIndex = 25
        '
        'lblORMaxInt
        '
        Me.lblORMaxInt.AutoSize = True
        Me.lblORMaxInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblORMaxInt.Location = New System.Drawing.Point(6, 23)
        Me.lblORMaxInt.Name = "lblORMaxInt"
        Me.lblORMaxInt.Size = New System.Drawing.Size(78, 13)
        Me.lblORMaxInt.TabIndex = 22
        Me.lblORMaxInt.Text = "Interval Maxim:"
        '
        'cmbORMaxInt
        '
        Me.cmbORMaxInt.AutoCompleteCustomSource.AddRange(New String() {"1 Zi", "2 Zile", "3 Zile", "4 Zile", "5 Zile", "6 Zile", "7 Zile", "8 Zile", "9 Zile", "10 Zile", "11 Zile", "12 Zile", "13 Zile", "14 Zile", "15 Zile", "16 Zile", "17 Zile", "18 Zile", "19 Zile", "20 Zile", "21 Zile", "22  Zile", "23  Zile", "24 Zile", "25 Zile", "26 Zile", "27 Zile", "28 Zile", "29 Zile", "30 Zile", "31 Zile", "1 Luna", "2 Luni", "3 Luni", "4 Luni", "5 Luni", "6 Luni", "7 Luni", "8 Luni", "9 Luni", "10 Luni", "11 Luni", "12 Luni"})
        Me.cmbORMaxInt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbORMaxInt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbORMaxInt.FormattingEnabled = True
        Me.cmbORMaxInt.Items.AddRange(New Object() {"1 Zi", "2 Zile", "3 Zile", "7 Zile", "15 Zile", "1 Luna", "2 Luni", "3 Luni", "6 Luni"})
        Me.cmbORMaxInt.Location = New System.Drawing.Point(90, 19)
        Me.cmbORMaxInt.Name = "cmbORMaxInt"
        Me.cmbORMaxInt.Size = New System.Drawing.Size(77, 21)
        Me.cmbORMaxInt.TabIndex = 23
        '
        'lblORDefInt
        '
        Me.lblORDefInt.AutoSize = True
        Me.lblORDefInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblORDefInt.Location = New System.Drawing.Point(6, 54)
        Me.lblORDefInt.Name = "lblORDefInt"
        Me.lblORDefInt.Size = New System.Drawing.Size(80, 13)
        Me.lblORDefInt.TabIndex = 24
        Me.lblORDefInt.Text = "Interval Implicit:"
        '
        'tpgPDI
        '
        Me.tpgPDI.Controls.Add(Me.GroupBox15)
        Me.tpgPDI.Controls.Add(Me.grbOPOI)
        Me.tpgPDI.Location = New System.Drawing.Point(4, 22)
        Me.tpgPDI.Name = "tpgPDI"
        Me.tpgPDI.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgPDI.Size = New System.Drawing.Size(398, 355)
        Me.tpgPDI.TabIndex = 4
        Me.tpgPDI.Text = "PDI"
        Me.tpgPDI.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.lblOPPOEditLineSizePx)
        Me.GroupBox15.Controls.Add(Me.numOPPOIEditLineSize)
        Me.GroupBox15.Controls.Add(Me.lblOPPOEditLineSize)
        Me.GroupBox15.Controls.Add(Me.cmbOPPOIEditLineColor)
        Me.GroupBox15.Controls.Add(Me.lblOPPOIEditLineSize)
        Me.GroupBox15.Location = New System.Drawing.Point(203, 7)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(189, 76)
        Me.GroupBox15.TabIndex = 38
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Editare"
        '
        'lblOPPOEditLineSizePx
        '
        Me.lblOPPOEditLineSizePx.AutoSize = True
        Me.lblOPPOEditLineSizePx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOEditLineSizePx.Location = New System.Drawing.Point(146, 20)
        Me.lblOPPOEditLineSizePx.Name = "lblOPPOEditLineSizePx"
        Me.lblOPPOEditLineSizePx.Size = New System.Drawing.Size(30, 13)
        Me.lblOPPOEditLineSizePx.TabIndex = 37
        Me.lblOPPOEditLineSizePx.Text = "pixeli"
        '
        'numOPPOIEditLineSize
        '
        Me.numOPPOIEditLineSize.Location = New System.Drawing.Point(99, 18)
        Me.numOPPOIEditLineSize.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numOPPOIEditLineSize.Name = "numOPPOIEditLineSize"
        Me.numOPPOIEditLineSize.Size = New System.Drawing.Size(37, 20)
        Me.numOPPOIEditLineSize.TabIndex = 36
        '
        'lblOPPOEditLineSize
        '
        Me.lblOPPOEditLineSize.AutoSize = True
        Me.lblOPPOEditLineSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOEditLineSize.Location = New System.Drawing.Point(6, 20)
        Me.lblOPPOEditLineSize.Name = "lblOPPOEditLineSize"
        Me.lblOPPOEditLineSize.Size = New System.Drawing.Size(87, 13)
        Me.lblOPPOEditLineSize.TabIndex = 35
        Me.lblOPPOEditLineSize.Text = "Dimensiune " & ChrW(&H200C) & "Linie"
        '
        'cmbOPPOIEditLineColor
        '
        Me.cmbOPPOIEditLineColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOPPOIEditLineColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOPPOIEditLineColor.DropDownWidth = 120
        Me.cmbOPPOIEditLineColor.FormattingEnabled = True
        Me.cmbOPPOIEditLineColor.Location = New System.Drawing.Point(79, 48)
        Me.cmbOPPOIEditLineColor.Name = "cmbOPPOIEditLineColor"
        Me.cmbOPPOIEditLineColor.Size = New System.Drawing.Size(95, 21)
        Me.cmbOPPOIEditLineColor.TabIndex = 34
        '
        'lblOPPOIEditLineSize
        '
        Me.lblOPPOIEditLineSize.AutoSize = True
        Me.lblOPPOIEditLineSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOIEditLineSize.Location = New System.Drawing.Point(5, 51)
        Me.lblOPPOIEditLineSize.Name = "lblOPPOIEditLineSize"
        Me.lblOPPOIEditLineSize.Size = New System.Drawing.Size(68, 13)
        Me.lblOPPOIEditLineSize.TabIndex = 33
        Me.lblOPPOIEditLineSize.Text = "Culoare Linie"
        '
        'grbOPOI
        '
        Me.grbOPOI.Controls.Add(Me.cmbOPPOIUMArea)
        Me.grbOPOI.Controls.Add(Me.lblOPPOIUMArea)
        Me.grbOPOI.Controls.Add(Me.chkOPShowArea)
        Me.grbOPOI.Controls.Add(Me.trbOPPOIAlpha)
        Me.grbOPOI.Controls.Add(Me.lblOPPOIAlpha)
        Me.grbOPOI.Controls.Add(Me.lblOPPOILineSizePx)
        Me.grbOPOI.Controls.Add(Me.numOPPOILineSize)
        Me.grbOPOI.Controls.Add(Me.lblOPPOILineSize)
        Me.grbOPOI.Controls.Add(Me.cmbOPPOILineColor)
        Me.grbOPOI.Controls.Add(Me.lblOPPOILineColor)
        Me.grbOPOI.Controls.Add(Me.chkOPFillPOI)
        Me.grbOPOI.Controls.Add(Me.chkOPShowPOIonMap)
        Me.grbOPOI.Location = New System.Drawing.Point(6, 7)
        Me.grbOPOI.Name = "grbOPOI"
        Me.grbOPOI.Size = New System.Drawing.Size(189, 257)
        Me.grbOPOI.TabIndex = 18
        Me.grbOPOI.TabStop = False
        Me.grbOPOI.Text = "Afisare"
        '
        'lblOPPOIUMArea
        '
        Me.lblOPPOIUMArea.AutoSize = True
        Me.lblOPPOIUMArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOIUMArea.Location = New System.Drawing.Point(3, 225)
        Me.lblOPPOIUMArea.Name = "lblOPPOIUMArea"
        Me.lblOPPOIUMArea.Size = New System.Drawing.Size(104, 13)
        Me.lblOPPOIUMArea.TabIndex = 41
        Me.lblOPPOIUMArea.Text = "Unitate Masura Area"
        '
        'chkOPShowArea
        '
        Me.chkOPShowArea.AutoSize = True
        Me.chkOPShowArea.Location = New System.Drawing.Point(6, 197)
        Me.chkOPShowArea.Name = "chkOPShowArea"
        Me.chkOPShowArea.Size = New System.Drawing.Size(134, 17)
        Me.chkOPShowArea.TabIndex = 40
        Me.chkOPShowArea.Text = "Afisare Area Suprafetei"
        Me.chkOPShowArea.UseVisualStyleBackColor = True
        '
        'trbOPPOIAlpha
        '
        Me.trbOPPOIAlpha.Location = New System.Drawing.Point(6, 140)
        Me.trbOPPOIAlpha.Maximum = 255
        Me.trbOPPOIAlpha.Name = "trbOPPOIAlpha"
        Me.trbOPPOIAlpha.Size = New System.Drawing.Size(171, 45)
        Me.trbOPPOIAlpha.TabIndex = 39
        Me.trbOPPOIAlpha.TickFrequency = 25
        Me.trbOPPOIAlpha.Value = 55
        '
        'lblOPPOIAlpha
        '
        Me.lblOPPOIAlpha.AutoSize = True
        Me.lblOPPOIAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOIAlpha.Location = New System.Drawing.Point(12, 117)
        Me.lblOPPOIAlpha.Name = "lblOPPOIAlpha"
        Me.lblOPPOIAlpha.Size = New System.Drawing.Size(77, 13)
        Me.lblOPPOIAlpha.TabIndex = 38
        Me.lblOPPOIAlpha.Text = "Opacitate PDI:"
        '
        'lblOPPOILineSizePx
        '
        Me.lblOPPOILineSizePx.AutoSize = True
        Me.lblOPPOILineSizePx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOILineSizePx.Location = New System.Drawing.Point(147, 63)
        Me.lblOPPOILineSizePx.Name = "lblOPPOILineSizePx"
        Me.lblOPPOILineSizePx.Size = New System.Drawing.Size(30, 13)
        Me.lblOPPOILineSizePx.TabIndex = 37
        Me.lblOPPOILineSizePx.Text = "pixeli"
        '
        'numOPPOILineSize
        '
        Me.numOPPOILineSize.Location = New System.Drawing.Point(104, 59)
        Me.numOPPOILineSize.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numOPPOILineSize.Name = "numOPPOILineSize"
        Me.numOPPOILineSize.Size = New System.Drawing.Size(37, 20)
        Me.numOPPOILineSize.TabIndex = 36
        '
        'lblOPPOILineSize
        '
        Me.lblOPPOILineSize.AutoSize = True
        Me.lblOPPOILineSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOILineSize.Location = New System.Drawing.Point(12, 63)
        Me.lblOPPOILineSize.Name = "lblOPPOILineSize"
        Me.lblOPPOILineSize.Size = New System.Drawing.Size(87, 13)
        Me.lblOPPOILineSize.TabIndex = 35
        Me.lblOPPOILineSize.Text = "Dimensiune " & ChrW(&H200C) & "Linie"
        '
        'cmbOPPOILineColor
        '
        Me.cmbOPPOILineColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOPPOILineColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOPPOILineColor.DropDownWidth = 120
        Me.cmbOPPOILineColor.FormattingEnabled = True
        Me.cmbOPPOILineColor.Location = New System.Drawing.Point(86, 87)
        Me.cmbOPPOILineColor.Name = "cmbOPPOILineColor"
        Me.cmbOPPOILineColor.Size = New System.Drawing.Size(95, 21)
        Me.cmbOPPOILineColor.TabIndex = 34
        '
        'lblOPPOILineColor
        '
        Me.lblOPPOILineColor.AutoSize = True
        Me.lblOPPOILineColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPPOILineColor.Location = New System.Drawing.Point(12, 90)
        Me.lblOPPOILineColor.Name = "lblOPPOILineColor"
        Me.lblOPPOILineColor.Size = New System.Drawing.Size(46, 13)
        Me.lblOPPOILineColor.TabIndex = 33
        Me.lblOPPOILineColor.Text = "Culoare:"
        '
        'chkOPFillPOI
        '
        Me.chkOPFillPOI.AutoSize = True
        Me.chkOPFillPOI.Checked = True
        Me.chkOPFillPOI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOPFillPOI.Location = New System.Drawing.Point(15, 42)
        Me.chkOPFillPOI.Name = "chkOPFillPOI"
        Me.chkOPFillPOI.Size = New System.Drawing.Size(77, 17)
        Me.chkOPFillPOI.TabIndex = 1
        Me.chkOPFillPOI.Text = "Umple PDI"
        Me.chkOPFillPOI.UseVisualStyleBackColor = True
        '
        'chkOPShowPOIonMap
        '
        Me.chkOPShowPOIonMap.AutoSize = True
        Me.chkOPShowPOIonMap.Checked = True
        Me.chkOPShowPOIonMap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOPShowPOIonMap.Location = New System.Drawing.Point(15, 19)
        Me.chkOPShowPOIonMap.Name = "chkOPShowPOIonMap"
        Me.chkOPShowPOIonMap.Size = New System.Drawing.Size(72, 17)
        Me.chkOPShowPOIonMap.TabIndex = 0
        Me.chkOPShowPOIonMap.Text = "Arata PDI"
        Me.chkOPShowPOIonMap.UseVisualStyleBackColor = True
        '
        'tpgDrumuri
        '
        Me.tpgDrumuri.Controls.Add(Me.grbODEditReports)
        Me.tpgDrumuri.Controls.Add(Me.grbODArgoritm)
        Me.tpgDrumuri.Controls.Add(Me.btnODEditHeaderDN)
        Me.tpgDrumuri.Controls.Add(Me.grbODShowReports)
        Me.tpgDrumuri.Controls.Add(Me.grbODGenReports)
        Me.tpgDrumuri.Controls.Add(Me.grbODShowPozKm)
        Me.tpgDrumuri.Location = New System.Drawing.Point(4, 22)
        Me.tpgDrumuri.Name = "tpgDrumuri"
        Me.tpgDrumuri.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgDrumuri.Size = New System.Drawing.Size(398, 355)
        Me.tpgDrumuri.TabIndex = 5
        Me.tpgDrumuri.Text = "Drumuri"
        Me.tpgDrumuri.UseVisualStyleBackColor = True
        '
        'grbODEditReports
        '
        Me.grbODEditReports.Controls.Add(Me.chkODShowSQLCmd)
        Me.grbODEditReports.Controls.Add(Me.chkODCombinareDirect)
        Me.grbODEditReports.Controls.Add(Me.chkODShowCombinareCursaDB)
        Me.grbODEditReports.Location = New System.Drawing.Point(6, 260)
        Me.grbODEditReports.Name = "grbODEditReports"
        Me.grbODEditReports.Size = New System.Drawing.Size(189, 89)
        Me.grbODEditReports.TabIndex = 2
        Me.grbODEditReports.TabStop = False
        Me.grbODEditReports.Text = "Editare Rapoarte"
        '
        'chkODShowSQLCmd
        '
        Me.chkODShowSQLCmd.AutoSize = True
        Me.chkODShowSQLCmd.Location = New System.Drawing.Point(6, 65)
        Me.chkODShowSQLCmd.Name = "chkODShowSQLCmd"
        Me.chkODShowSQLCmd.Size = New System.Drawing.Size(125, 17)
        Me.chkODShowSQLCmd.TabIndex = 2
        Me.chkODShowSQLCmd.Text = "Afisare Comenzi SQL"
        Me.chkODShowSQLCmd.UseVisualStyleBackColor = True
        '
        'chkODCombinareDirect
        '
        Me.chkODCombinareDirect.AutoSize = True
        Me.chkODCombinareDirect.Location = New System.Drawing.Point(7, 19)
        Me.chkODCombinareDirect.Name = "chkODCombinareDirect"
        Me.chkODCombinareDirect.Size = New System.Drawing.Size(180, 17)
        Me.chkODCombinareDirect.TabIndex = 0
        Me.chkODCombinareDirect.Text = "Combinare Cursa fara Confirmare"
        Me.chkODCombinareDirect.UseVisualStyleBackColor = True
        '
        'chkODShowCombinareCursaDB
        '
        Me.chkODShowCombinareCursaDB.AutoSize = True
        Me.chkODShowCombinareCursaDB.Location = New System.Drawing.Point(7, 42)
        Me.chkODShowCombinareCursaDB.Name = "chkODShowCombinareCursaDB"
        Me.chkODShowCombinareCursaDB.Size = New System.Drawing.Size(183, 17)
        Me.chkODShowCombinareCursaDB.TabIndex = 1
        Me.chkODShowCombinareCursaDB.Text = "Combinare Curse in Baza de date"
        Me.chkODShowCombinareCursaDB.UseVisualStyleBackColor = True
        '
        'grbODArgoritm
        '
        Me.grbODArgoritm.Controls.Add(Me.lblODMinLimit)
        Me.grbODArgoritm.Controls.Add(Me.lblODTimeLimit)
        Me.grbODArgoritm.Controls.Add(Me.numODTimeLimit)
        Me.grbODArgoritm.Controls.Add(Me.rbtODVer3)
        Me.grbODArgoritm.Controls.Add(Me.rbtODVer2)
        Me.grbODArgoritm.Controls.Add(Me.rbtODVer1)
        Me.grbODArgoritm.Location = New System.Drawing.Point(203, 177)
        Me.grbODArgoritm.Name = "grbODArgoritm"
        Me.grbODArgoritm.Size = New System.Drawing.Size(189, 92)
        Me.grbODArgoritm.TabIndex = 4
        Me.grbODArgoritm.TabStop = False
        Me.grbODArgoritm.Text = "Algoritm Raport Drumuri"
        '
        'lblODMinLimit
        '
        Me.lblODMinLimit.AutoSize = True
        Me.lblODMinLimit.Location = New System.Drawing.Point(160, 62)
        Me.lblODMinLimit.Name = "lblODMinLimit"
        Me.lblODMinLimit.Size = New System.Drawing.Size(23, 13)
        Me.lblODMinLimit.TabIndex = 4
        Me.lblODMinLimit.Text = "min"
        '
        'lblODTimeLimit
        '
        Me.lblODTimeLimit.AutoSize = True
        Me.lblODTimeLimit.Location = New System.Drawing.Point(84, 62)
        Me.lblODTimeLimit.Name = "lblODTimeLimit"
        Me.lblODTimeLimit.Size = New System.Drawing.Size(34, 13)
        Me.lblODTimeLimit.TabIndex = 3
        Me.lblODTimeLimit.Text = "Limita"
        '
        'numODTimeLimit
        '
        Me.numODTimeLimit.Enabled = False
        Me.numODTimeLimit.Location = New System.Drawing.Point(119, 60)
        Me.numODTimeLimit.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numODTimeLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numODTimeLimit.Name = "numODTimeLimit"
        Me.numODTimeLimit.Size = New System.Drawing.Size(37, 20)
        Me.numODTimeLimit.TabIndex = 22
        Me.numODTimeLimit.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'rbtODVer3
        '
        Me.rbtODVer3.AutoSize = True
        Me.rbtODVer3.Location = New System.Drawing.Point(7, 60)
        Me.rbtODVer3.Name = "rbtODVer3"
        Me.rbtODVer3.Size = New System.Drawing.Size(73, 17)
        Me.rbtODVer3.TabIndex = 2
        Me.rbtODVer3.Text = "Varianta 3"
        Me.rbtODVer3.UseVisualStyleBackColor = True
        '
        'rbtODVer2
        '
        Me.rbtODVer2.AutoSize = True
        Me.rbtODVer2.Checked = True
        Me.rbtODVer2.Location = New System.Drawing.Point(7, 39)
        Me.rbtODVer2.Name = "rbtODVer2"
        Me.rbtODVer2.Size = New System.Drawing.Size(73, 17)
        Me.rbtODVer2.TabIndex = 1
        Me.rbtODVer2.TabStop = True
        Me.rbtODVer2.Text = "Varianta 2"
        Me.rbtODVer2.UseVisualStyleBackColor = True
        '
        'rbtODVer1
        '
        Me.rbtODVer1.AutoSize = True
        Me.rbtODVer1.Location = New System.Drawing.Point(7, 19)
        Me.rbtODVer1.Name = "rbtODVer1"
        Me.rbtODVer1.Size = New System.Drawing.Size(73, 17)
        Me.rbtODVer1.TabIndex = 0
        Me.rbtODVer1.Text = "Varianta 1"
        Me.rbtODVer1.UseVisualStyleBackColor = True
        '
        'btnODEditHeaderDN
        '
        Me.btnODEditHeaderDN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnODEditHeaderDN.Location = New System.Drawing.Point(227, 282)
        Me.btnODEditHeaderDN.Name = "btnODEditHeaderDN"
        Me.btnODEditHeaderDN.Size = New System.Drawing.Size(132, 27)
        Me.btnODEditHeaderDN.TabIndex = 5
        Me.btnODEditHeaderDN.Text = "Editare Antet Drumuri"
        Me.btnODEditHeaderDN.UseVisualStyleBackColor = True
        '
        'grbODShowReports
        '
        Me.grbODShowReports.Controls.Add(Me.chkODPrint1Day1Page)
        Me.grbODShowReports.Controls.Add(Me.chkODAutoIncDay)
        Me.grbODShowReports.Controls.Add(Me.chkODTimpDecimalDefault)
        Me.grbODShowReports.Controls.Add(Me.chkODShowAntetDrumuri)
        Me.grbODShowReports.Controls.Add(Me.chkODShowAvgSpeedRD)
        Me.grbODShowReports.Controls.Add(Me.chkODShowTextConfirm)
        Me.grbODShowReports.Location = New System.Drawing.Point(6, 86)
        Me.grbODShowReports.Name = "grbODShowReports"
        Me.grbODShowReports.Size = New System.Drawing.Size(189, 166)
        Me.grbODShowReports.TabIndex = 1
        Me.grbODShowReports.TabStop = False
        Me.grbODShowReports.Text = "Afisare Rapoarte"
        '
        'chkODPrint1Day1Page
        '
        Me.chkODPrint1Day1Page.AutoSize = True
        Me.chkODPrint1Day1Page.Location = New System.Drawing.Point(8, 70)
        Me.chkODPrint1Day1Page.Name = "chkODPrint1Day1Page"
        Me.chkODPrint1Day1Page.Size = New System.Drawing.Size(170, 17)
        Me.chkODPrint1Day1Page.TabIndex = 5
        Me.chkODPrint1Day1Page.Text = "Tiparire Zi pe Pagina Separata"
        Me.chkODPrint1Day1Page.UseVisualStyleBackColor = True
        '
        'chkODAutoIncDay
        '
        Me.chkODAutoIncDay.AutoSize = True
        Me.chkODAutoIncDay.Location = New System.Drawing.Point(8, 142)
        Me.chkODAutoIncDay.Name = "chkODAutoIncDay"
        Me.chkODAutoIncDay.Size = New System.Drawing.Size(159, 17)
        Me.chkODAutoIncDay.TabIndex = 4
        Me.chkODAutoIncDay.Text = "Raport Auto Ziua Urmatoare"
        Me.chkODAutoIncDay.UseVisualStyleBackColor = True
        '
        'chkODTimpDecimalDefault
        '
        Me.chkODTimpDecimalDefault.AutoSize = True
        Me.chkODTimpDecimalDefault.Location = New System.Drawing.Point(8, 118)
        Me.chkODTimpDecimalDefault.Name = "chkODTimpDecimalDefault"
        Me.chkODTimpDecimalDefault.Size = New System.Drawing.Size(125, 17)
        Me.chkODTimpDecimalDefault.TabIndex = 3
        Me.chkODTimpDecimalDefault.Text = "Timp Decimal Implicit"
        Me.chkODTimpDecimalDefault.UseVisualStyleBackColor = True
        '
        'chkODShowAntetDrumuri
        '
        Me.chkODShowAntetDrumuri.AutoSize = True
        Me.chkODShowAntetDrumuri.Location = New System.Drawing.Point(8, 22)
        Me.chkODShowAntetDrumuri.Name = "chkODShowAntetDrumuri"
        Me.chkODShowAntetDrumuri.Size = New System.Drawing.Size(125, 17)
        Me.chkODShowAntetDrumuri.TabIndex = 0
        Me.chkODShowAntetDrumuri.Text = "Afisare Antet Drumuri"
        Me.chkODShowAntetDrumuri.UseVisualStyleBackColor = True
        '
        'chkODShowAvgSpeedRD
        '
        Me.chkODShowAvgSpeedRD.AutoSize = True
        Me.chkODShowAvgSpeedRD.Location = New System.Drawing.Point(8, 94)
        Me.chkODShowAvgSpeedRD.Name = "chkODShowAvgSpeedRD"
        Me.chkODShowAvgSpeedRD.Size = New System.Drawing.Size(161, 17)
        Me.chkODShowAvgSpeedRD.TabIndex = 2
        Me.chkODShowAvgSpeedRD.Text = "Viteza Medie Raport Drumuri"
        Me.chkODShowAvgSpeedRD.UseVisualStyleBackColor = True
        '
        'chkODShowTextConfirm
        '
        Me.chkODShowTextConfirm.AutoSize = True
        Me.chkODShowTextConfirm.Location = New System.Drawing.Point(8, 46)
        Me.chkODShowTextConfirm.Name = "chkODShowTextConfirm"
        Me.chkODShowTextConfirm.Size = New System.Drawing.Size(135, 17)
        Me.chkODShowTextConfirm.TabIndex = 1
        Me.chkODShowTextConfirm.Text = "Afisare Text Confirmare"
        Me.chkODShowTextConfirm.UseVisualStyleBackColor = True
        '
        'grbODGenReports
        '
        Me.grbODGenReports.Controls.Add(Me.numODNrPozInPDI)
        Me.grbODGenReports.Controls.Add(Me.numODMinSpeedInPDI)
        Me.grbODGenReports.Controls.Add(Me.lblODNrPozInPDI)
        Me.grbODGenReports.Controls.Add(Me.lblODMinSpeedInPDI)
        Me.grbODGenReports.Location = New System.Drawing.Point(6, 6)
        Me.grbODGenReports.Name = "grbODGenReports"
        Me.grbODGenReports.Size = New System.Drawing.Size(189, 74)
        Me.grbODGenReports.TabIndex = 0
        Me.grbODGenReports.TabStop = False
        Me.grbODGenReports.Text = "Generare Rapoarte"
        '
        'numODNrPozInPDI
        '
        Me.numODNrPozInPDI.Location = New System.Drawing.Point(125, 41)
        Me.numODNrPozInPDI.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numODNrPozInPDI.Name = "numODNrPozInPDI"
        Me.numODNrPozInPDI.Size = New System.Drawing.Size(37, 20)
        Me.numODNrPozInPDI.TabIndex = 3
        '
        'numODMinSpeedInPDI
        '
        Me.numODMinSpeedInPDI.Location = New System.Drawing.Point(125, 14)
        Me.numODMinSpeedInPDI.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numODMinSpeedInPDI.Name = "numODMinSpeedInPDI"
        Me.numODMinSpeedInPDI.Size = New System.Drawing.Size(37, 20)
        Me.numODMinSpeedInPDI.TabIndex = 1
        '
        'lblODNrPozInPDI
        '
        Me.lblODNrPozInPDI.AutoSize = True
        Me.lblODNrPozInPDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblODNrPozInPDI.Location = New System.Drawing.Point(6, 43)
        Me.lblODNrPozInPDI.Name = "lblODNrPozInPDI"
        Me.lblODNrPozInPDI.Size = New System.Drawing.Size(113, 13)
        Me.lblODNrPozInPDI.TabIndex = 2
        Me.lblODNrPozInPDI.Text = "Nr, Minim Pozitii in PDI"
        '
        'lblODMinSpeedInPDI
        '
        Me.lblODMinSpeedInPDI.AutoSize = True
        Me.lblODMinSpeedInPDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblODMinSpeedInPDI.Location = New System.Drawing.Point(6, 16)
        Me.lblODMinSpeedInPDI.Name = "lblODMinSpeedInPDI"
        Me.lblODMinSpeedInPDI.Size = New System.Drawing.Size(104, 13)
        Me.lblODMinSpeedInPDI.TabIndex = 0
        Me.lblODMinSpeedInPDI.Text = "Viteza Minima in PDI"
        '
        'grbODShowPozKm
        '
        Me.grbODShowPozKm.Controls.Add(Me.lblODTextAlpha)
        Me.grbODShowPozKm.Controls.Add(Me.trbODTextAlpha)
        Me.grbODShowPozKm.Controls.Add(Me.numODTextSize)
        Me.grbODShowPozKm.Controls.Add(Me.lblODTextSize)
        Me.grbODShowPozKm.Controls.Add(Me.chkODShowPozKm)
        Me.grbODShowPozKm.Controls.Add(Me.lblODMinZoomShowPozKm)
        Me.grbODShowPozKm.Controls.Add(Me.numODMinZoomShowPozKm)
        Me.grbODShowPozKm.Location = New System.Drawing.Point(203, 6)
        Me.grbODShowPozKm.Name = "grbODShowPozKm"
        Me.grbODShowPozKm.Size = New System.Drawing.Size(189, 165)
        Me.grbODShowPozKm.TabIndex = 3
        Me.grbODShowPozKm.TabStop = False
        Me.grbODShowPozKm.Text = "Afisare Pozitii Kilometrice"
        '
        'lblODTextAlpha
        '
        Me.lblODTextAlpha.AutoSize = True
        Me.lblODTextAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblODTextAlpha.Location = New System.Drawing.Point(9, 96)
        Me.lblODTextAlpha.Name = "lblODTextAlpha"
        Me.lblODTextAlpha.Size = New System.Drawing.Size(77, 13)
        Me.lblODTextAlpha.TabIndex = 7
        Me.lblODTextAlpha.Text = "Opacitate Text"
        '
        'trbODTextAlpha
        '
        Me.trbODTextAlpha.Location = New System.Drawing.Point(9, 113)
        Me.trbODTextAlpha.Maximum = 255
        Me.trbODTextAlpha.Name = "trbODTextAlpha"
        Me.trbODTextAlpha.Size = New System.Drawing.Size(171, 45)
        Me.trbODTextAlpha.TabIndex = 8
        Me.trbODTextAlpha.TickFrequency = 25
        '
        'numODTextSize
        '
        Me.numODTextSize.Location = New System.Drawing.Point(107, 70)
        Me.numODTextSize.Maximum = New Decimal(New Integer() {18, 0, 0, 0})
        Me.numODTextSize.Name = "numODTextSize"
        Me.numODTextSize.Size = New System.Drawing.Size(37, 20)
        Me.numODTextSize.TabIndex = 4
        Me.numODTextSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblODTextSize
        '
        Me.lblODTextSize.AutoSize = True
        Me.lblODTextSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblODTextSize.Location = New System.Drawing.Point(9, 74)
        Me.lblODTextSize.Name = "lblODTextSize"
        Me.lblODTextSize.Size = New System.Drawing.Size(86, 13)
        Me.lblODTextSize.TabIndex = 3
        Me.lblODTextSize.Text = "Dimensiune Text"
        '
        'chkODShowPozKm
        '
        Me.chkODShowPozKm.AutoSize = True
        Me.chkODShowPozKm.Location = New System.Drawing.Point(9, 19)
        Me.chkODShowPozKm.Name = "chkODShowPozKm"
        Me.chkODShowPozKm.Size = New System.Drawing.Size(135, 17)
        Me.chkODShowPozKm.TabIndex = 0
        Me.chkODShowPozKm.Text = "Arata Pozitii Kilometrice"
        Me.chkODShowPozKm.UseVisualStyleBackColor = True
        '
        'lblODMinZoomShowPozKm
        '
        Me.lblODMinZoomShowPozKm.AutoSize = True
        Me.lblODMinZoomShowPozKm.Location = New System.Drawing.Point(9, 46)
        Me.lblODMinZoomShowPozKm.Name = "lblODMinZoomShowPozKm"
        Me.lblODMinZoomShowPozKm.Size = New System.Drawing.Size(95, 13)
        Me.lblODMinZoomShowPozKm.TabIndex = 1
        Me.lblODMinZoomShowPozKm.Text = "Zomm Minim Harta"
        '
        'numODMinZoomShowPozKm
        '
        Me.numODMinZoomShowPozKm.Location = New System.Drawing.Point(107, 42)
        Me.numODMinZoomShowPozKm.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numODMinZoomShowPozKm.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numODMinZoomShowPozKm.Name = "numODMinZoomShowPozKm"
        Me.numODMinZoomShowPozKm.Size = New System.Drawing.Size(37, 20)
        Me.numODMinZoomShowPozKm.TabIndex = 2
        Me.numODMinZoomShowPozKm.Value = New Decimal(New Integer() {14, 0, 0, 0})
        '
        'cmbOPPOIUMArea
        '
        Me.cmbOPPOIUMArea.FormattingEnabled = True
        Me.cmbOPPOIUMArea.Items.AddRange(New Object() {"m²", "ar", "ha"})
        Me.cmbOPPOIUMArea.Location = New System.Drawing.Point(114, 225)
        Me.cmbOPPOIUMArea.Name = "cmbOPPOIUMArea"
        Me.cmbOPPOIUMArea.Size = New System.Drawing.Size(63, 21)
        Me.cmbOPPOIUMArea.TabIndex = 42
        Me.cmbOPPOIUMArea.Text = "ha"
        '
        'frmAdvOpt
        '
        Me.AcceptButton = Me.btnOAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOCancel
        Me.ClientSize = New System.Drawing.Size(406, 430)
        Me.Controls.Add(Me.tabOptiuniAdv)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvOpt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Optiuni Avansate"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabOptiuniAdv.ResumeLayout(False)
        Me.tpgConectare.ResumeLayout(False)
        Me.grbOCLanguage.ResumeLayout(False)
        Me.grbOCLanguage.PerformLayout()
        Me.grbCShowAlert.ResumeLayout(False)
        Me.grbCShowAlert.PerformLayout()
        Me.grbCConectare.ResumeLayout(False)
        Me.grbCConectare.PerformLayout()
        Me.grbCPinAdr.ResumeLayout(False)
        Me.grbCPinAdr.PerformLayout()
        Me.tpgAfisare.ResumeLayout(False)
        Me.grbOAPinPos.ResumeLayout(False)
        Me.grbOAPinPos.PerformLayout()
        Me.grbMarkerTerminale.ResumeLayout(False)
        Me.grbMarkerTerminale.PerformLayout()
        CType(Me.numOAShowBlueMarkersLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOAShowPC.ResumeLayout(False)
        Me.grbOAShowPC.PerformLayout()
        CType(Me.trbOATextAlphaPC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOATextSizePC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOAMaps.ResumeLayout(False)
        Me.grbOAMaps.PerformLayout()
        CType(Me.numOAMinZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOAAlarme.ResumeLayout(False)
        Me.grbOAAlarme.PerformLayout()
        Me.tpgTraseu.ResumeLayout(False)
        Me.grbOTAfisareCreareCursa.ResumeLayout(False)
        Me.grbOTAfisareCreareCursa.PerformLayout()
        CType(Me.numOTLineSizeCreateRoute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOTCalcDist.ResumeLayout(False)
        Me.grbOTCalcDist.PerformLayout()
        CType(Me.numOTLineSizeCalcDist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOTAfisareTraseu.ResumeLayout(False)
        Me.grbOTAfisareTraseu.PerformLayout()
        CType(Me.numOTLineSizeRoute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOTTimeInt.ResumeLayout(False)
        Me.grbOTTimeInt.PerformLayout()
        Me.tpgRapoarte.ResumeLayout(False)
        Me.grbORPrintFP.ResumeLayout(False)
        Me.grbORPrintFP.PerformLayout()
        Me.GroupBox1grbORWorkingHours.ResumeLayout(False)
        Me.GroupBox1grbORWorkingHours.PerformLayout()
        Me.grbORCalcProgNight.ResumeLayout(False)
        Me.grbORCalcProgNight.PerformLayout()
        Me.grbORGenRTF.ResumeLayout(False)
        Me.grbORGenRTF.PerformLayout()
        Me.grbORGenFP.ResumeLayout(False)
        Me.grbORGenFP.PerformLayout()
        CType(Me.numORSpeedMaxToIgnore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbORTimeInt.ResumeLayout(False)
        Me.grbORTimeInt.PerformLayout()
        Me.tpgPDI.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        CType(Me.numOPPOIEditLineSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbOPOI.ResumeLayout(False)
        Me.grbOPOI.PerformLayout()
        CType(Me.trbOPPOIAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOPPOILineSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgDrumuri.ResumeLayout(False)
        Me.grbODEditReports.ResumeLayout(False)
        Me.grbODEditReports.PerformLayout()
        Me.grbODArgoritm.ResumeLayout(False)
        Me.grbODArgoritm.PerformLayout()
        CType(Me.numODTimeLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbODShowReports.ResumeLayout(False)
        Me.grbODShowReports.PerformLayout()
        Me.grbODGenReports.ResumeLayout(False)
        Me.grbODGenReports.PerformLayout()
        CType(Me.numODNrPozInPDI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numODMinSpeedInPDI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbODShowPozKm.ResumeLayout(False)
        Me.grbODShowPozKm.PerformLayout()
        CType(Me.trbODTextAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numODTextSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numODMinZoomShowPozKm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
