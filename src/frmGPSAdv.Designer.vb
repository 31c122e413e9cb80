Partial Class frmGPSAdv
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPSAdv))
        Me.numIndCorOdo = New System.Windows.Forms.NumericUpDown()
        Me.cmbShowGroup = New System.Windows.Forms.ComboBox()
        Me.lblShowGroup = New System.Windows.Forms.Label()
        Me.lblDriverName = New System.Windows.Forms.Label()
        Me.txtGroup = New System.Windows.Forms.TextBox()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblIndCorOdo = New System.Windows.Forms.Label()
        Me.numMinDist = New System.Windows.Forms.NumericUpDown()
        Me.lblMinStand = New System.Windows.Forms.Label()
        Me.numMinStand = New System.Windows.Forms.NumericUpDown()
        Me.lblDistance = New System.Windows.Forms.Label()
        Me.lstTerminals = New System.Windows.Forms.ListBox()
        Me.lblIO = New System.Windows.Forms.Label()
        Me.txtModel = New System.Windows.Forms.TextBox()
        Me.cmbModel = New System.Windows.Forms.ComboBox()
        Me.txtImeiTerminal = New System.Windows.Forms.TextBox()
        Me.btnModifyTerm = New System.Windows.Forms.Button()
        Me.btnDelTerm = New System.Windows.Forms.Button()
        Me.btnAddTerm = New System.Windows.Forms.Button()
        Me.numIndCorRefuel = New System.Windows.Forms.NumericUpDown()
        Me.lblIndCorRefuel = New System.Windows.Forms.Label()
        Me.lblNrValMediere = New System.Windows.Forms.Label()
        Me.numNrValMediere = New System.Windows.Forms.NumericUpDown()
        Me.lblPragIgnoraDif = New System.Windows.Forms.Label()
        Me.numPragIgnoraDif = New System.Windows.Forms.NumericUpDown()
        Me.txtDriverTel = New System.Windows.Forms.TextBox()
        Me.lblDriverTel = New System.Windows.Forms.Label()
        Me.lblConsumMediu = New System.Windows.Forms.Label()
        Me.numConsumMediu = New System.Windows.Forms.NumericUpDown()
        Me.cmbGroup = New System.Windows.Forms.ComboBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.numCapTank = New System.Windows.Forms.NumericUpDown()
        Me.lblCapTank = New System.Windows.Forms.Label()
        Me.lblImeiTerminal = New System.Windows.Forms.Label()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.txtDriverName = New System.Windows.Forms.TextBox()
        Me.lblOdomIO = New System.Windows.Forms.Label()
        Me.cmbOdometruIO = New System.Windows.Forms.ComboBox()
        Me.cmbFuelLevelIO = New System.Windows.Forms.ComboBox()
        Me.lblFuelLevelIO = New System.Windows.Forms.Label()
        Me.cmbTotalFuelIO = New System.Windows.Forms.ComboBox()
        Me.lblConsumIO = New System.Windows.Forms.Label()
        Me.btnCustIOFucntion = New System.Windows.Forms.Button()
        Me.btnAddCustIOVal = New System.Windows.Forms.Button()
        Me.btnDelCustIOVal = New System.Windows.Forms.Button()
        Me.btnIOModify = New System.Windows.Forms.Button()
        Me.btnIODefault = New System.Windows.Forms.Button()
        Me.lblMathFunction = New System.Windows.Forms.Label()
        Me.lblCustIOValues = New System.Windows.Forms.Label()
        Me.lstCustIOValues = New System.Windows.Forms.ListBox()
        Me.txtCustIOFucntion = New System.Windows.Forms.TextBox()
        Me.clbIO = New System.Windows.Forms.CheckedListBox()
        Me.txtNumeTerminal = New System.Windows.Forms.TextBox()
        Me.lblNumeTerminal = New System.Windows.Forms.Label()
        Me.lblNrValNorm = New System.Windows.Forms.Label()
        Me.numNrValNorm = New System.Windows.Forms.NumericUpDown()
        Me.numIndCorTotalFuel = New System.Windows.Forms.NumericUpDown()
        Me.lblIndCorTotalFuel = New System.Windows.Forms.Label()
        Me.cmbEngineRunIO = New System.Windows.Forms.ComboBox()
        Me.lblEngineRunIO = New System.Windows.Forms.Label()
        Me.lblTerminalsNo = New System.Windows.Forms.Label()
        Me.cmbTotalHoursIO = New System.Windows.Forms.ComboBox()
        Me.lblFunctionareIO = New System.Windows.Forms.Label()
        Me.lblTipNorma = New System.Windows.Forms.Label()
        Me.cmbTipNorma = New System.Windows.Forms.ComboBox()
        Me.tmrRepBucket = New System.Windows.Forms.Timer(Me.components)
        Me.lblStilCondus = New System.Windows.Forms.Label()
        Me.lstIOStillCondus = New System.Windows.Forms.ListBox()
        Me.txtFiltru = New System.Windows.Forms.TextBox()
        Me.lblFiltru = New System.Windows.Forms.Label()
        Me.chkDifMaj = New System.Windows.Forms.CheckBox()
        Me.btnAlarmTextModify = New System.Windows.Forms.Button()
        Me.lblAlarmText = New System.Windows.Forms.Label()
        Me.txtAlarmText = New System.Windows.Forms.TextBox()
        Me.chkRedirectData = New System.Windows.Forms.CheckBox()
        Me.txtNrVagon = New System.Windows.Forms.TextBox()
        Me.lblNrVagon = New System.Windows.Forms.Label()
        Me.cmbDislocare = New System.Windows.Forms.ComboBox()
        Me.lblDislocare = New System.Windows.Forms.Label()
        CType(Me.numIndCorOdo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMinDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMinStand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIndCorRefuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNrValMediere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPragIgnoraDif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConsumMediu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCapTank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNrValNorm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIndCorTotalFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'numIndCorOdo
        Me.numIndCorOdo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numIndCorOdo.DecimalPlaces = 2
        Me.numIndCorOdo.Enabled = False
        Me.numIndCorOdo.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numIndCorOdo.Location = New System.Drawing.Point(814, 59)
        Me.numIndCorOdo.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.numIndCorOdo.Name = "numIndCorOdo"
        Me.numIndCorOdo.Size = New System.Drawing.Size(49, 20)
        Me.numIndCorOdo.TabIndex = 49
        Me.numIndCorOdo.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        'cmbShowGroup
        Me.cmbShowGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbShowGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbShowGroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbShowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShowGroup.FormattingEnabled = True
        Me.cmbShowGroup.Location = New System.Drawing.Point(115, 10)
        Me.cmbShowGroup.MaxDropDownItems = 10
        Me.cmbShowGroup.Name = "cmbShowGroup"
        Me.cmbShowGroup.Size = New System.Drawing.Size(130, 21)
        Me.cmbShowGroup.Sorted = True
        Me.cmbShowGroup.TabIndex = 1
        'lblShowGroup
        Me.lblShowGroup.AutoSize = True
        Me.lblShowGroup.Location = New System.Drawing.Point(11, 13)
        Me.lblShowGroup.Name = "lblShowGroup"
        Me.lblShowGroup.Size = New System.Drawing.Size(103, 13)
        Me.lblShowGroup.TabIndex = 0
        Me.lblShowGroup.Text = "Afiseaza doar grupul"
        'lblDriverName
        Me.lblDriverName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDriverName.AutoSize = True
        Me.lblDriverName.Location = New System.Drawing.Point(259, 146)
        Me.lblDriverName.Name = "lblDriverName"
        Me.lblDriverName.Size = New System.Drawing.Size(32, 13)
        Me.lblDriverName.TabIndex = 19
        Me.lblDriverName.Text = "Sofer"
        'txtGroup
        Me.txtGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGroup.Location = New System.Drawing.Point(292, 85)
        Me.txtGroup.MaxLength = 25
        Me.txtGroup.Name = "txtGroup"
        Me.txtGroup.ReadOnly = True
        Me.txtGroup.Size = New System.Drawing.Size(147, 20)
        Me.txtGroup.TabIndex = 17
        'lblGroup
        Me.lblGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(256, 86)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(30, 13)
        Me.lblGroup.TabIndex = 16
        Me.lblGroup.Text = "Grup"
        'lblIndCorOdo
        Me.lblIndCorOdo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIndCorOdo.AutoSize = True
        Me.lblIndCorOdo.Location = New System.Drawing.Point(656, 63)
        Me.lblIndCorOdo.Name = "lblIndCorOdo"
        Me.lblIndCorOdo.Size = New System.Drawing.Size(144, 13)
        Me.lblIndCorOdo.TabIndex = 48
        Me.lblIndCorOdo.Text = "Indice Corectie Odometru (%)"
        'numMinDist
        Me.numMinDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numMinDist.Enabled = False
        Me.numMinDist.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numMinDist.Location = New System.Drawing.Point(814, 7)
        Me.numMinDist.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numMinDist.Name = "numMinDist"
        Me.numMinDist.Size = New System.Drawing.Size(49, 20)
        Me.numMinDist.TabIndex = 45
        Me.numMinDist.Value = New Decimal(New Integer() {100, 0, 0, 0})
        'lblMinStand
        Me.lblMinStand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMinStand.AutoSize = True
        Me.lblMinStand.Location = New System.Drawing.Point(656, 37)
        Me.lblMinStand.Name = "lblMinStand"
        Me.lblMinStand.Size = New System.Drawing.Size(148, 13)
        Me.lblMinStand.TabIndex = 46
        Me.lblMinStand.Text = "Timp Minimim Dep./Stat. (min)"
        'numMinStand
        Me.numMinStand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numMinStand.Enabled = False
        Me.numMinStand.Location = New System.Drawing.Point(814, 33)
        Me.numMinStand.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.numMinStand.Name = "numMinStand"
        Me.numMinStand.Size = New System.Drawing.Size(49, 20)
        Me.numMinStand.TabIndex = 47
        Me.numMinStand.Value = New Decimal(New Integer() {3, 0, 0, 0})
        'lblDistance
        Me.lblDistance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDistance.AutoSize = True
        Me.lblDistance.Location = New System.Drawing.Point(656, 11)
        Me.lblDistance.Name = "lblDistance"
        Me.lblDistance.Size = New System.Drawing.Size(112, 13)
        Me.lblDistance.TabIndex = 44
        Me.lblDistance.Text = "Distanta minima (metri)"
        'lstTerminals
        Me.lstTerminals.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTerminals.ColumnWidth = 60
        Me.lstTerminals.Location = New System.Drawing.Point(11, 82)
        Me.lstTerminals.MultiColumn = True
        Me.lstTerminals.Name = "lstTerminals"
        Me.lstTerminals.Size = New System.Drawing.Size(234, 329)
        Me.lstTerminals.Sorted = True
        Me.lstTerminals.TabIndex = 3
        'lblIO
        Me.lblIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIO.AutoSize = True
        Me.lblIO.Location = New System.Drawing.Point(467, 10)
        Me.lblIO.Name = "lblIO"
        Me.lblIO.Size = New System.Drawing.Size(159, 13)
        Me.lblIO.TabIndex = 33
        Me.lblIO.Text = "Salvare suplimentara elemete IO"
        'txtModel
        Me.txtModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModel.Location = New System.Drawing.Point(377, 56)
        Me.txtModel.MaxLength = 6
        Me.txtModel.Name = "txtModel"
        Me.txtModel.ReadOnly = True
        Me.txtModel.Size = New System.Drawing.Size(62, 20)
        Me.txtModel.TabIndex = 15
        'cmbModel
        Me.cmbModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbModel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbModel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModel.FormattingEnabled = True
        Me.cmbModel.Location = New System.Drawing.Point(377, 56)
        Me.cmbModel.MaxLength = 6
        Me.cmbModel.Name = "cmbModel"
        Me.cmbModel.Size = New System.Drawing.Size(62, 21)
        Me.cmbModel.Sorted = True
        Me.cmbModel.TabIndex = 13
        Me.cmbModel.Visible = False
        'txtImeiTerminal
        Me.txtImeiTerminal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImeiTerminal.Location = New System.Drawing.Point(259, 56)
        Me.txtImeiTerminal.MaxLength = 15
        Me.txtImeiTerminal.Name = "txtImeiTerminal"
        Me.txtImeiTerminal.ReadOnly = True
        Me.txtImeiTerminal.Size = New System.Drawing.Size(103, 20)
        Me.txtImeiTerminal.TabIndex = 13
        'btnModifyTerm
        Me.btnModifyTerm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnModifyTerm.Enabled = False
        Me.btnModifyTerm.Location = New System.Drawing.Point(170, 420)
        Me.btnModifyTerm.Name = "btnModifyTerm"
        Me.btnModifyTerm.Size = New System.Drawing.Size(65, 22)
        Me.btnModifyTerm.TabIndex = 9
        Me.btnModifyTerm.Text = "&Modifica"
        Me.btnModifyTerm.UseVisualStyleBackColor = True
        'btnDelTerm
        Me.btnDelTerm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelTerm.CausesValidation = False
        Me.btnDelTerm.Enabled = False
        Me.btnDelTerm.Location = New System.Drawing.Point(91, 420)
        Me.btnDelTerm.Name = "btnDelTerm"
        Me.btnDelTerm.Size = New System.Drawing.Size(65, 22)
        Me.btnDelTerm.TabIndex = 8
        Me.btnDelTerm.Text = "Sterge"
        Me.btnDelTerm.UseVisualStyleBackColor = True
        'btnAddTerm
        Me.btnAddTerm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddTerm.Location = New System.Drawing.Point(11, 420)
        Me.btnAddTerm.Name = "btnAddTerm"
        Me.btnAddTerm.Size = New System.Drawing.Size(65, 22)
        Me.btnAddTerm.TabIndex = 7
        Me.btnAddTerm.Text = "&Adauga"
        Me.btnAddTerm.UseVisualStyleBackColor = True
        'numIndCorRefuel
        Me.numIndCorRefuel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numIndCorRefuel.DecimalPlaces = 2
        Me.numIndCorRefuel.Enabled = False
        Me.numIndCorRefuel.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numIndCorRefuel.Location = New System.Drawing.Point(814, 85)
        Me.numIndCorRefuel.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.numIndCorRefuel.Name = "numIndCorRefuel"
        Me.numIndCorRefuel.Size = New System.Drawing.Size(49, 20)
        Me.numIndCorRefuel.TabIndex = 51
        'lblIndCorRefuel
        Me.lblIndCorRefuel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIndCorRefuel.AutoSize = True
        Me.lblIndCorRefuel.Location = New System.Drawing.Point(656, 89)
        Me.lblIndCorRefuel.Name = "lblIndCorRefuel"
        Me.lblIndCorRefuel.Size = New System.Drawing.Size(150, 13)
        Me.lblIndCorRefuel.TabIndex = 50
        Me.lblIndCorRefuel.Text = "Indice Corectie  Alimentare (%)"
        'lblNrValMediere
        Me.lblNrValMediere.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNrValMediere.AutoSize = True
        Me.lblNrValMediere.Location = New System.Drawing.Point(656, 141)
        Me.lblNrValMediere.Name = "lblNrValMediere"
        Me.lblNrValMediere.Size = New System.Drawing.Size(91, 13)
        Me.lblNrValMediere.TabIndex = 54
        Me.lblNrValMediere.Text = "Nr. Valori Mediere"
        'numNrValMediere
        Me.numNrValMediere.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numNrValMediere.Enabled = False
        Me.numNrValMediere.Location = New System.Drawing.Point(814, 137)
        Me.numNrValMediere.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.numNrValMediere.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNrValMediere.Name = "numNrValMediere"
        Me.numNrValMediere.Size = New System.Drawing.Size(49, 20)
        Me.numNrValMediere.TabIndex = 55
        Me.numNrValMediere.Value = New Decimal(New Integer() {3, 0, 0, 0})
        'lblPragIgnoraDif
        Me.lblPragIgnoraDif.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPragIgnoraDif.AutoSize = True
        Me.lblPragIgnoraDif.Location = New System.Drawing.Point(656, 220)
        Me.lblPragIgnoraDif.Name = "lblPragIgnoraDif"
        Me.lblPragIgnoraDif.Size = New System.Drawing.Size(117, 13)
        Me.lblPragIgnoraDif.TabIndex = 60
        Me.lblPragIgnoraDif.Text = "Prag Ignorare Diferente"
        'numPragIgnoraDif
        Me.numPragIgnoraDif.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numPragIgnoraDif.Enabled = False
        Me.numPragIgnoraDif.Location = New System.Drawing.Point(814, 216)
        Me.numPragIgnoraDif.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.numPragIgnoraDif.Name = "numPragIgnoraDif"
        Me.numPragIgnoraDif.Size = New System.Drawing.Size(49, 20)
        Me.numPragIgnoraDif.TabIndex = 61
        Me.numPragIgnoraDif.Value = New Decimal(New Integer() {120, 0, 0, 0})
        'txtDriverTel
        Me.txtDriverTel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDriverTel.Location = New System.Drawing.Point(330, 168)
        Me.txtDriverTel.MaxLength = 15
        Me.txtDriverTel.Name = "txtDriverTel"
        Me.txtDriverTel.ReadOnly = True
        Me.txtDriverTel.Size = New System.Drawing.Size(109, 20)
        Me.txtDriverTel.TabIndex = 22
        'lblDriverTel
        Me.lblDriverTel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDriverTel.AutoSize = True
        Me.lblDriverTel.Location = New System.Drawing.Point(259, 171)
        Me.lblDriverTel.Name = "lblDriverTel"
        Me.lblDriverTel.Size = New System.Drawing.Size(71, 13)
        Me.lblDriverTel.TabIndex = 21
        Me.lblDriverTel.Text = "Telefon Sofer"
        'lblConsumMediu
        Me.lblConsumMediu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConsumMediu.AutoSize = True
        Me.lblConsumMediu.Location = New System.Drawing.Point(656, 246)
        Me.lblConsumMediu.Name = "lblConsumMediu"
        Me.lblConsumMediu.Size = New System.Drawing.Size(114, 13)
        Me.lblConsumMediu.TabIndex = 62
        Me.lblConsumMediu.Text = "Consum Mediu Normat"
        'numConsumMediu
        Me.numConsumMediu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numConsumMediu.DecimalPlaces = 1
        Me.numConsumMediu.Enabled = False
        Me.numConsumMediu.Location = New System.Drawing.Point(814, 242)
        Me.numConsumMediu.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.numConsumMediu.Name = "numConsumMediu"
        Me.numConsumMediu.Size = New System.Drawing.Size(49, 20)
        Me.numConsumMediu.TabIndex = 63
        'cmbGroup
        Me.cmbGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbGroup.AutoCompleteCustomSource.AddRange(New String() {"Baza Bogdand-SM", "Baza Dobra-SM", "Baza Dorohoi-BT", "Baza Piscari-SM", "Baza Rupea-BV", "CIC Biharia-CJ", "CIC Boita-BV", "CIC Campia Turzii-CJ", "CIC Dumbrava-CJ", "CIC Gilau-CJ", "CIC Margina-TM", "CIC Ortisoara-TM", "CIC Pecica-TM", "CIC Pianu-CJ", "CIC Pianu-TM", "CIC Saliste-BV", "CIC Snagov-Buc", "CIC Soimus-TM", "CIC Tipari-TM", "CIC Ungheni-BV", "CIC Valea Dacilor-CT", "CIM Teius-CJ", "D Abrud-AB", "D Alba Iulia-AB", "D Albesti-PH", "D Alesd-BH", "D Arad-AR", "D Baia Mare-MM", "D Baia Sprie-MM", "D Balea-SB", "D Barcanesti-PH", "D Baru Mare-HD", "D Beclean-BN", "D Belis-CJ", "D Berzasca-CS", "D Bistrita-BN", "D Blaj-AB", "D Blejoi-PH", "D Bocsa-SJ", "D Borsa-MM", "D Botosani-BT", "D Bozovici-CS", "D Brad-HD", "D Bradu-SB", "D Bucova-CS", "D Buteni-AR", "D Buzau-BZ", "D Campeni-AB", "D Campina-PH", "D Caransebes-CS", "D Carasova-CS", "D Carei-SM", "D Carpinis-TM", "D Cheia-PH", "D Cioranca-BZ", "D Cruceni-TM", "D Darabani-BT", "D Dej-CJ", "D Dorohoi-BT", "D Draganesti-BH", "D Dumbrava-TM", "D Dumbraveni-SB", "D Eselnita-OR", "D Ezeris-CS", "D Feleac-CJ", "D Gheorghieni-CJ", "D Gilau-CJ", "D Glod-SJ", "D Iernut-MS", "D Ilia-HD", "D Inand-BH", "D Jamu Mare-TM", "D Jibou-SJ", "D Jucu-CJ", "D Livada-SM", "D Livezeni-HD", "D Lugoj-CS", "D Lunca Calnicului-BV", "D Magura-BZ", "D Maracineni-BZ", "D Marghita-BH", "D Maureni-CS", "D Mehadia-CS", "D Meses-SJ", "D Milova-AR", "D Mociu-CJ", "D Moldova Noua-CS", "D Morlaca-CJ", "D Nasaud-BN", "D Negresti-SM", "D Nusfalau-SJ", "D Oradea-BH", "D Oravita-CS", "D Ortisoara-TM", "D Patarlage-BZ", "D Pecica-AR", "D Petrova-MM", "D Pogoanele-BZ", "D Rastolita-MS", "D Recas-TM", "D Reghin-MS", "D Rodna-BN", "D Sacel-SB", "D Sacuieni-BH", "D Sag-TM", "D Salciua-AB", "D Salva-BN", "D Sangeorgiu de Padure-MS", "D Sanicolaul Mare-TM", "D Sanmartin-BH", "D Saratel-BN", "D Sarmasel-MS", "D Satu Mare-SM", "D Savarsin-AR", "D Saveni-BT", "D Scarisoara-AB", "D Selimbar-SB", "D Sighisoara-MS", "D Simand-AR", "D Simeria-HD", "D Sinaia-PH", "D Siriu-BZ", "D Slatina Timis-CS", "D Soimus-HD", "D Stefanesti-BT", "D Stei-BH", "D Sugag-AB", "D Supur-SM", "D Sura Mare-SB", "D Targu Mures-MS", "D Tasnad-SM", "D Tecuci-GL", "D Teremia Mare-TM", "D Totesti-HD", "D Traian-GL", "D Turda-CJ", "D Unirea-AB", "D Valea Cernei-CS", "D Valea Popii-PH", "D Varciorova-OR", "D Varful Campului-BT", "D Varfurile-AR", "D Viseu-MM", "D Zimbor-SJ", "D Zlatna-AB", "PS Apoldu-BV", "PS Avram Iancu-BH", "PS Barcanesti-Buc", "PS Biharia-CJ", "PS Bistrita-BN", "PS Bucea-CJ", "PS Ceica-BH", "PS Chiuiesti-CJ", "PS Ciumarna-SJ", "PS Copsa Mica-SB", "PS Curpat-AB", "PS Dealul Stefanitei-BN", "PS Gherghitei-Buc", "PS Izvorul Crisului-CJ", "PS Lazaret-SB", "PS Medias-SB", "PS Mesteacan-SJ", "PS Miercurea Sibiului-AB", "PS Miercurea Sibiului-SB", "PS Nusfalau-CJ", "PS Pianu-CJ", "PS Piatra Craiului-BH", "PS Piatra Fantanele-BN", "PS Sacalaz-TM", "PS Saratel-BN", "PS Savadisla-CJ", "PS Sibiu-BV", "PS Sinteu-BH", "PS Teaca-BN", "PS Valea lui Mihai-BH", "PS Varianta Alba Iulia-AB", "PS Vartop-AB", "PS Vartop-BH"})
        Me.cmbGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbGroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroup.FormattingEnabled = True
        Me.cmbGroup.Location = New System.Drawing.Point(292, 86)
        Me.cmbGroup.MaxDropDownItems = 15
        Me.cmbGroup.MaxLength = 25
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(147, 21)
        Me.cmbGroup.Sorted = True
        Me.cmbGroup.TabIndex = 16
        Me.cmbGroup.Visible = False
        'btnExit
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(798, 420)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(65, 22)
        Me.btnExit.TabIndex = 68
        Me.btnExit.Text = "I&esire"
        Me.btnExit.UseVisualStyleBackColor = True
        'numCapTank
        Me.numCapTank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numCapTank.Enabled = False
        Me.numCapTank.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numCapTank.Location = New System.Drawing.Point(814, 189)
        Me.numCapTank.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numCapTank.Name = "numCapTank"
        Me.numCapTank.Size = New System.Drawing.Size(49, 20)
        Me.numCapTank.TabIndex = 59
        Me.numCapTank.Value = New Decimal(New Integer() {100, 0, 0, 0})
        'lblCapTank
        Me.lblCapTank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCapTank.AutoSize = True
        Me.lblCapTank.Location = New System.Drawing.Point(656, 193)
        Me.lblCapTank.Name = "lblCapTank"
        Me.lblCapTank.Size = New System.Drawing.Size(119, 13)
        Me.lblCapTank.TabIndex = 58
        Me.lblCapTank.Text = "Capacitate Rezervor (L)"
        'lblImeiTerminal
        Me.lblImeiTerminal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImeiTerminal.AutoSize = True
        Me.lblImeiTerminal.Location = New System.Drawing.Point(259, 37)
        Me.lblImeiTerminal.Name = "lblImeiTerminal"
        Me.lblImeiTerminal.Size = New System.Drawing.Size(97, 13)
        Me.lblImeiTerminal.TabIndex = 12
        Me.lblImeiTerminal.Text = "IMEI Terminal GPS"
        'lblModel
        Me.lblModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModel.AutoSize = True
        Me.lblModel.Location = New System.Drawing.Point(390, 37)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(36, 13)
        Me.lblModel.TabIndex = 14
        Me.lblModel.Text = "Model"
        'txtDriverName
        Me.txtDriverName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDriverName.Location = New System.Drawing.Point(292, 142)
        Me.txtDriverName.MaxLength = 45
        Me.txtDriverName.Name = "txtDriverName"
        Me.txtDriverName.ReadOnly = True
        Me.txtDriverName.Size = New System.Drawing.Size(147, 20)
        Me.txtDriverName.TabIndex = 20
        'lblOdomIO
        Me.lblOdomIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOdomIO.AutoSize = True
        Me.lblOdomIO.Location = New System.Drawing.Point(259, 245)
        Me.lblOdomIO.Name = "lblOdomIO"
        Me.lblOdomIO.Size = New System.Drawing.Size(186, 13)
        Me.lblOdomIO.TabIndex = 25
        Me.lblOdomIO.Text = "Element IO pt calcul distanta parcursa"
        'cmbOdometruIO
        Me.cmbOdometruIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOdometruIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOdometruIO.Enabled = False
        Me.cmbOdometruIO.FormattingEnabled = True
        Me.cmbOdometruIO.Location = New System.Drawing.Point(259, 261)
        Me.cmbOdometruIO.Name = "cmbOdometruIO"
        Me.cmbOdometruIO.Size = New System.Drawing.Size(180, 21)
        Me.cmbOdometruIO.TabIndex = 26
        'cmbFuelLevelIO
        Me.cmbFuelLevelIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFuelLevelIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFuelLevelIO.Enabled = False
        Me.cmbFuelLevelIO.FormattingEnabled = True
        Me.cmbFuelLevelIO.Location = New System.Drawing.Point(259, 307)
        Me.cmbFuelLevelIO.Name = "cmbFuelLevelIO"
        Me.cmbFuelLevelIO.Size = New System.Drawing.Size(180, 21)
        Me.cmbFuelLevelIO.TabIndex = 28
        'lblFuelLevelIO
        Me.lblFuelLevelIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFuelLevelIO.AutoSize = True
        Me.lblFuelLevelIO.Location = New System.Drawing.Point(259, 291)
        Me.lblFuelLevelIO.Name = "lblFuelLevelIO"
        Me.lblFuelLevelIO.Size = New System.Drawing.Size(172, 13)
        Me.lblFuelLevelIO.TabIndex = 27
        Me.lblFuelLevelIO.Text = "Element IO pentru nivel combustibil"
        'cmbTotalFuelIO
        Me.cmbTotalFuelIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTotalFuelIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTotalFuelIO.Enabled = False
        Me.cmbTotalFuelIO.FormattingEnabled = True
        Me.cmbTotalFuelIO.Location = New System.Drawing.Point(259, 354)
        Me.cmbTotalFuelIO.Name = "cmbTotalFuelIO"
        Me.cmbTotalFuelIO.Size = New System.Drawing.Size(180, 21)
        Me.cmbTotalFuelIO.TabIndex = 30
        'lblConsumIO
        Me.lblConsumIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConsumIO.AutoSize = True
        Me.lblConsumIO.Location = New System.Drawing.Point(259, 337)
        Me.lblConsumIO.Name = "lblConsumIO"
        Me.lblConsumIO.Size = New System.Drawing.Size(142, 13)
        Me.lblConsumIO.TabIndex = 29
        Me.lblConsumIO.Text = "Element IO pt calcul consum"
        'btnCustIOFucntion
        Me.btnCustIOFucntion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCustIOFucntion.Enabled = False
        Me.btnCustIOFucntion.Location = New System.Drawing.Point(575, 376)
        Me.btnCustIOFucntion.Name = "btnCustIOFucntion"
        Me.btnCustIOFucntion.Size = New System.Drawing.Size(65, 22)
        Me.btnCustIOFucntion.TabIndex = 43
        Me.btnCustIOFucntion.Text = "Modifica"
        Me.btnCustIOFucntion.UseVisualStyleBackColor = True
        'btnAddCustIOVal
        Me.btnAddCustIOVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddCustIOVal.Enabled = False
        Me.btnAddCustIOVal.Location = New System.Drawing.Point(479, 330)
        Me.btnAddCustIOVal.Name = "btnAddCustIOVal"
        Me.btnAddCustIOVal.Size = New System.Drawing.Size(65, 22)
        Me.btnAddCustIOVal.TabIndex = 39
        Me.btnAddCustIOVal.Text = "Adauga"
        Me.btnAddCustIOVal.UseVisualStyleBackColor = True
        'btnDelCustIOVal
        Me.btnDelCustIOVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelCustIOVal.Enabled = False
        Me.btnDelCustIOVal.Location = New System.Drawing.Point(550, 330)
        Me.btnDelCustIOVal.Name = "btnDelCustIOVal"
        Me.btnDelCustIOVal.Size = New System.Drawing.Size(65, 22)
        Me.btnDelCustIOVal.TabIndex = 40
        Me.btnDelCustIOVal.Text = "Sterge"
        Me.btnDelCustIOVal.UseVisualStyleBackColor = True
        'btnIOModify
        Me.btnIOModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIOModify.Enabled = False
        Me.btnIOModify.Location = New System.Drawing.Point(479, 224)
        Me.btnIOModify.Name = "btnIOModify"
        Me.btnIOModify.Size = New System.Drawing.Size(65, 22)
        Me.btnIOModify.TabIndex = 35
        Me.btnIOModify.Text = "Modifica"
        Me.btnIOModify.UseVisualStyleBackColor = True
        'btnIODefault
        Me.btnIODefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIODefault.Enabled = False
        Me.btnIODefault.Location = New System.Drawing.Point(550, 224)
        Me.btnIODefault.Name = "btnIODefault"
        Me.btnIODefault.Size = New System.Drawing.Size(65, 22)
        Me.btnIODefault.TabIndex = 36
        Me.btnIODefault.Text = "Implicit"
        Me.btnIODefault.UseVisualStyleBackColor = True
        'lblMathFunction
        Me.lblMathFunction.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMathFunction.AutoSize = True
        Me.lblMathFunction.Location = New System.Drawing.Point(456, 360)
        Me.lblMathFunction.Name = "lblMathFunction"
        Me.lblMathFunction.Size = New System.Drawing.Size(45, 13)
        Me.lblMathFunction.TabIndex = 41
        Me.lblMathFunction.Text = "Functie:"
        'lblCustIOValues
        Me.lblCustIOValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCustIOValues.AutoSize = True
        Me.lblCustIOValues.Location = New System.Drawing.Point(455, 254)
        Me.lblCustIOValues.Name = "lblCustIOValues"
        Me.lblCustIOValues.Size = New System.Drawing.Size(36, 13)
        Me.lblCustIOValues.TabIndex = 37
        Me.lblCustIOValues.Text = "Valori:"
        'lstCustIOValues
        Me.lstCustIOValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCustIOValues.FormattingEnabled = True
        Me.lstCustIOValues.Location = New System.Drawing.Point(452, 269)
        Me.lstCustIOValues.Name = "lstCustIOValues"
        Me.lstCustIOValues.Size = New System.Drawing.Size(188, 56)
        Me.lstCustIOValues.TabIndex = 38
        'txtCustIOFucntion
        Me.txtCustIOFucntion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustIOFucntion.Location = New System.Drawing.Point(453, 378)
        Me.txtCustIOFucntion.Name = "txtCustIOFucntion"
        Me.txtCustIOFucntion.ReadOnly = True
        Me.txtCustIOFucntion.Size = New System.Drawing.Size(116, 20)
        Me.txtCustIOFucntion.TabIndex = 42
        'clbIO
        Me.clbIO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbIO.FormattingEnabled = True
        Me.clbIO.Location = New System.Drawing.Point(452, 28)
        Me.clbIO.Name = "clbIO"
        Me.clbIO.Size = New System.Drawing.Size(188, 184)
        Me.clbIO.TabIndex = 34
        'txtNumeTerminal
        Me.txtNumeTerminal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumeTerminal.Location = New System.Drawing.Point(343, 10)
        Me.txtNumeTerminal.MaxLength = 15
        Me.txtNumeTerminal.Name = "txtNumeTerminal"
        Me.txtNumeTerminal.ReadOnly = True
        Me.txtNumeTerminal.Size = New System.Drawing.Size(96, 20)
        Me.txtNumeTerminal.TabIndex = 11
        'lblNumeTerminal
        Me.lblNumeTerminal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumeTerminal.AutoSize = True
        Me.lblNumeTerminal.Location = New System.Drawing.Point(259, 13)
        Me.lblNumeTerminal.Name = "lblNumeTerminal"
        Me.lblNumeTerminal.Size = New System.Drawing.Size(78, 13)
        Me.lblNumeTerminal.TabIndex = 10
        Me.lblNumeTerminal.Text = "Nume Terminal"
        'lblNrValNorm
        Me.lblNrValNorm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNrValNorm.AutoSize = True
        Me.lblNrValNorm.Location = New System.Drawing.Point(656, 167)
        Me.lblNrValNorm.Name = "lblNrValNorm"
        Me.lblNrValNorm.Size = New System.Drawing.Size(108, 13)
        Me.lblNrValNorm.TabIndex = 56
        Me.lblNrValNorm.Text = "Nr. Valori Normalizare"
        'numNrValNorm
        Me.numNrValNorm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numNrValNorm.Enabled = False
        Me.numNrValNorm.Location = New System.Drawing.Point(814, 163)
        Me.numNrValNorm.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.numNrValNorm.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNrValNorm.Name = "numNrValNorm"
        Me.numNrValNorm.Size = New System.Drawing.Size(49, 20)
        Me.numNrValNorm.TabIndex = 57
        Me.numNrValNorm.Value = New Decimal(New Integer() {25, 0, 0, 0})
        'numIndCorTotalFuel
        Me.numIndCorTotalFuel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numIndCorTotalFuel.DecimalPlaces = 2
        Me.numIndCorTotalFuel.Enabled = False
        Me.numIndCorTotalFuel.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numIndCorTotalFuel.Location = New System.Drawing.Point(814, 111)
        Me.numIndCorTotalFuel.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.numIndCorTotalFuel.Name = "numIndCorTotalFuel"
        Me.numIndCorTotalFuel.Size = New System.Drawing.Size(49, 20)
        Me.numIndCorTotalFuel.TabIndex = 53
        'lblIndCorTotalFuel
        Me.lblIndCorTotalFuel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIndCorTotalFuel.AutoSize = True
        Me.lblIndCorTotalFuel.Location = New System.Drawing.Point(656, 115)
        Me.lblIndCorTotalFuel.Name = "lblIndCorTotalFuel"
        Me.lblIndCorTotalFuel.Size = New System.Drawing.Size(136, 13)
        Me.lblIndCorTotalFuel.TabIndex = 52
        Me.lblIndCorTotalFuel.Text = "Indice Total Combustibil (%)"
        'cmbEngineRunIO
        Me.cmbEngineRunIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEngineRunIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEngineRunIO.Enabled = False
        Me.cmbEngineRunIO.FormattingEnabled = True
        Me.cmbEngineRunIO.Location = New System.Drawing.Point(259, 215)
        Me.cmbEngineRunIO.Name = "cmbEngineRunIO"
        Me.cmbEngineRunIO.Size = New System.Drawing.Size(180, 21)
        Me.cmbEngineRunIO.TabIndex = 24
        'lblEngineRunIO
        Me.lblEngineRunIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEngineRunIO.AutoSize = True
        Me.lblEngineRunIO.Location = New System.Drawing.Point(259, 199)
        Me.lblEngineRunIO.Name = "lblEngineRunIO"
        Me.lblEngineRunIO.Size = New System.Drawing.Size(174, 13)
        Me.lblEngineRunIO.TabIndex = 23
        Me.lblEngineRunIO.Text = "Element IO pt starea de functionare"
        'lblTerminalsNo
        Me.lblTerminalsNo.AutoSize = True
        Me.lblTerminalsNo.Location = New System.Drawing.Point(11, 34)
        Me.lblTerminalsNo.Name = "lblTerminalsNo"
        Me.lblTerminalsNo.Size = New System.Drawing.Size(87, 13)
        Me.lblTerminalsNo.TabIndex = 2
        Me.lblTerminalsNo.Text = "Numar Terminale"
        'cmbTotalHoursIO
        Me.cmbTotalHoursIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTotalHoursIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTotalHoursIO.Enabled = False
        Me.cmbTotalHoursIO.FormattingEnabled = True
        Me.cmbTotalHoursIO.Location = New System.Drawing.Point(259, 401)
        Me.cmbTotalHoursIO.Name = "cmbTotalHoursIO"
        Me.cmbTotalHoursIO.Size = New System.Drawing.Size(180, 21)
        Me.cmbTotalHoursIO.TabIndex = 32
        'lblFunctionareIO
        Me.lblFunctionareIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFunctionareIO.AutoSize = True
        Me.lblFunctionareIO.Location = New System.Drawing.Point(259, 384)
        Me.lblFunctionareIO.Name = "lblFunctionareIO"
        Me.lblFunctionareIO.Size = New System.Drawing.Size(180, 13)
        Me.lblFunctionareIO.TabIndex = 31
        Me.lblFunctionareIO.Text = "Element IO pt calcul timp functionare"
        'lblTipNorma
        Me.lblTipNorma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTipNorma.AutoSize = True
        Me.lblTipNorma.Location = New System.Drawing.Point(656, 269)
        Me.lblTipNorma.Name = "lblTipNorma"
        Me.lblTipNorma.Size = New System.Drawing.Size(56, 13)
        Me.lblTipNorma.TabIndex = 64
        Me.lblTipNorma.Text = "Tip Norma"
        'cmbTipNorma
        Me.cmbTipNorma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTipNorma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipNorma.Enabled = False
        Me.cmbTipNorma.FormattingEnabled = True
        Me.cmbTipNorma.Items.AddRange(New Object() {"Litri/100km", "Litri/ora"})
        Me.cmbTipNorma.Location = New System.Drawing.Point(781, 267)
        Me.cmbTipNorma.Name = "cmbTipNorma"
        Me.cmbTipNorma.Size = New System.Drawing.Size(82, 21)
        Me.cmbTipNorma.TabIndex = 65
        'tmrRepBucket
        Me.tmrRepBucket.Interval = 500
        'lblStilCondus
        Me.lblStilCondus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStilCondus.AutoSize = True
        Me.lblStilCondus.Location = New System.Drawing.Point(656, 293)
        Me.lblStilCondus.Name = "lblStilCondus"
        Me.lblStilCondus.Size = New System.Drawing.Size(133, 13)
        Me.lblStilCondus.TabIndex = 66
        Me.lblStilCondus.Text = "Elemente IO pt Stil Condus"
        'lstIOStillCondus
        Me.lstIOStillCondus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstIOStillCondus.ColumnWidth = 60
        Me.lstIOStillCondus.Location = New System.Drawing.Point(659, 309)
        Me.lstIOStillCondus.Name = "lstIOStillCondus"
        Me.lstIOStillCondus.Size = New System.Drawing.Size(204, 69)
        Me.lstIOStillCondus.Sorted = True
        Me.lstIOStillCondus.TabIndex = 67
        'txtFiltru
        Me.txtFiltru.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFiltru.Location = New System.Drawing.Point(50, 54)
        Me.txtFiltru.Name = "txtFiltru"
        Me.txtFiltru.Size = New System.Drawing.Size(86, 20)
        Me.txtFiltru.TabIndex = 5
        'lblFiltru
        Me.lblFiltru.AutoSize = True
        Me.lblFiltru.Location = New System.Drawing.Point(11, 57)
        Me.lblFiltru.Name = "lblFiltru"
        Me.lblFiltru.Size = New System.Drawing.Size(32, 13)
        Me.lblFiltru.TabIndex = 4
        Me.lblFiltru.Text = "Filtru:"
        'chkDifMaj
        Me.chkDifMaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDifMaj.AutoSize = True
        Me.chkDifMaj.Location = New System.Drawing.Point(147, 55)
        Me.chkDifMaj.Name = "chkDifMaj"
        Me.chkDifMaj.Size = New System.Drawing.Size(98, 17)
        Me.chkDifMaj.TabIndex = 6
        Me.chkDifMaj.Text = "Cautare exacta"
        Me.chkDifMaj.UseVisualStyleBackColor = True
        'btnAlarmTextModify
        Me.btnAlarmTextModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAlarmTextModify.Enabled = False
        Me.btnAlarmTextModify.Location = New System.Drawing.Point(574, 421)
        Me.btnAlarmTextModify.Name = "btnAlarmTextModify"
        Me.btnAlarmTextModify.Size = New System.Drawing.Size(65, 22)
        Me.btnAlarmTextModify.TabIndex = 71
        Me.btnAlarmTextModify.Text = "Modifica"
        Me.btnAlarmTextModify.UseVisualStyleBackColor = True
        'lblAlarmText
        Me.lblAlarmText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAlarmText.AutoSize = True
        Me.lblAlarmText.Location = New System.Drawing.Point(455, 405)
        Me.lblAlarmText.Name = "lblAlarmText"
        Me.lblAlarmText.Size = New System.Drawing.Size(42, 13)
        Me.lblAlarmText.TabIndex = 69
        Me.lblAlarmText.Text = "Alarma:"
        'txtAlarmText
        Me.txtAlarmText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlarmText.Location = New System.Drawing.Point(452, 423)
        Me.txtAlarmText.Name = "txtAlarmText"
        Me.txtAlarmText.ReadOnly = True
        Me.txtAlarmText.Size = New System.Drawing.Size(116, 20)
        Me.txtAlarmText.TabIndex = 70
        'chkRedirectData
        Me.chkRedirectData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRedirectData.AutoSize = True
        Me.chkRedirectData.Location = New System.Drawing.Point(659, 421)
        Me.chkRedirectData.Name = "chkRedirectData"
        Me.chkRedirectData.Size = New System.Drawing.Size(121, 17)
        Me.chkRedirectData.TabIndex = 72
        Me.chkRedirectData.Text = "Redirectionare Date"
        Me.chkRedirectData.UseVisualStyleBackColor = True
        'txtNrVagon
        Me.txtNrVagon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNrVagon.Location = New System.Drawing.Point(330, 113)
        Me.txtNrVagon.MaxLength = 20
        Me.txtNrVagon.Name = "txtNrVagon"
        Me.txtNrVagon.ReadOnly = True
        Me.txtNrVagon.Size = New System.Drawing.Size(109, 20)
        Me.txtNrVagon.TabIndex = 74
        'lblNrVagon
        Me.lblNrVagon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNrVagon.AutoSize = True
        Me.lblNrVagon.Location = New System.Drawing.Point(259, 116)
        Me.lblNrVagon.Name = "lblNrVagon"
        Me.lblNrVagon.Size = New System.Drawing.Size(72, 13)
        Me.lblNrVagon.TabIndex = 73
        Me.lblNrVagon.Text = "Numar Vagon"
        'cmbDislocare
        Me.cmbDislocare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDislocare.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDislocare.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDislocare.FormattingEnabled = True
        Me.cmbDislocare.Location = New System.Drawing.Point(720, 390)
        Me.cmbDislocare.Name = "cmbDislocare"
        Me.cmbDislocare.Size = New System.Drawing.Size(143, 21)
        Me.cmbDislocare.TabIndex = 75
        'lblDislocare
        Me.lblDislocare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDislocare.AutoSize = True
        Me.lblDislocare.Location = New System.Drawing.Point(663, 393)
        Me.lblDislocare.Name = "lblDislocare"
        Me.lblDislocare.Size = New System.Drawing.Size(51, 13)
        Me.lblDislocare.TabIndex = 76
        Me.lblDislocare.Text = "Dislocare"
        'frmGPSAdv
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(879, 453)
        Me.Controls.Add(Me.lblDislocare)
        Me.Controls.Add(Me.cmbDislocare)
        Me.Controls.Add(Me.txtNrVagon)
        Me.Controls.Add(Me.lblNrVagon)
        Me.Controls.Add(Me.chkRedirectData)
        Me.Controls.Add(Me.btnAlarmTextModify)
        Me.Controls.Add(Me.lblAlarmText)
        Me.Controls.Add(Me.txtAlarmText)
        Me.Controls.Add(Me.lstIOStillCondus)
        Me.Controls.Add(Me.lblStilCondus)
        Me.Controls.Add(Me.chkDifMaj)
        Me.Controls.Add(Me.lblFiltru)
        Me.Controls.Add(Me.txtFiltru)
        Me.Controls.Add(Me.cmbTipNorma)
        Me.Controls.Add(Me.lblTipNorma)
        Me.Controls.Add(Me.cmbTotalHoursIO)
        Me.Controls.Add(Me.lblFunctionareIO)
        Me.Controls.Add(Me.lblTerminalsNo)
        Me.Controls.Add(Me.cmbEngineRunIO)
        Me.Controls.Add(Me.lblEngineRunIO)
        Me.Controls.Add(Me.numIndCorTotalFuel)
        Me.Controls.Add(Me.lblIndCorTotalFuel)
        Me.Controls.Add(Me.lblNrValNorm)
        Me.Controls.Add(Me.numNrValNorm)
        Me.Controls.Add(Me.lblNumeTerminal)
        Me.Controls.Add(Me.txtNumeTerminal)
        Me.Controls.Add(Me.btnCustIOFucntion)
        Me.Controls.Add(Me.btnAddCustIOVal)
        Me.Controls.Add(Me.btnDelCustIOVal)
        Me.Controls.Add(Me.btnIOModify)
        Me.Controls.Add(Me.btnIODefault)
        Me.Controls.Add(Me.lblMathFunction)
        Me.Controls.Add(Me.lblCustIOValues)
        Me.Controls.Add(Me.lstCustIOValues)
        Me.Controls.Add(Me.txtCustIOFucntion)
        Me.Controls.Add(Me.clbIO)
        Me.Controls.Add(Me.cmbTotalFuelIO)
        Me.Controls.Add(Me.lblConsumIO)
        Me.Controls.Add(Me.cmbFuelLevelIO)
        Me.Controls.Add(Me.lblFuelLevelIO)
        Me.Controls.Add(Me.cmbOdometruIO)
        Me.Controls.Add(Me.lblOdomIO)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.lblImeiTerminal)
        Me.Controls.Add(Me.numCapTank)
        Me.Controls.Add(Me.lblCapTank)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.txtGroup)
        Me.Controls.Add(Me.cmbGroup)
        Me.Controls.Add(Me.lblConsumMediu)
        Me.Controls.Add(Me.numConsumMediu)
        Me.Controls.Add(Me.txtDriverTel)
        Me.Controls.Add(Me.lblDriverTel)
        Me.Controls.Add(Me.lblPragIgnoraDif)
        Me.Controls.Add(Me.numPragIgnoraDif)
        Me.Controls.Add(Me.lblNrValMediere)
        Me.Controls.Add(Me.numNrValMediere)
        Me.Controls.Add(Me.numIndCorRefuel)
        Me.Controls.Add(Me.lblIndCorRefuel)
        Me.Controls.Add(Me.numIndCorOdo)
        Me.Controls.Add(Me.cmbShowGroup)
        Me.Controls.Add(Me.lblShowGroup)
        Me.Controls.Add(Me.txtDriverName)
        Me.Controls.Add(Me.lblDriverName)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lblIndCorOdo)
        Me.Controls.Add(Me.numMinDist)
        Me.Controls.Add(Me.lblMinStand)
        Me.Controls.Add(Me.numMinStand)
        Me.Controls.Add(Me.lblDistance)
        Me.Controls.Add(Me.lstTerminals)
        Me.Controls.Add(Me.lblIO)
        Me.Controls.Add(Me.txtModel)
        Me.Controls.Add(Me.txtImeiTerminal)
        Me.Controls.Add(Me.btnModifyTerm)
        Me.Controls.Add(Me.btnDelTerm)
        Me.Controls.Add(Me.btnAddTerm)
        Me.Controls.Add(Me.cmbModel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(885, 470)
        Me.Name = "frmGPSAdv"
        Me.Text = "Setari Avansate"
        CType(Me.numIndCorOdo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMinDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMinStand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIndCorRefuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNrValMediere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPragIgnoraDif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConsumMediu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCapTank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNrValNorm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIndCorTotalFuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
