Partial Class frmCodUIT
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCodUIT))
        Me.dgvUIT = New System.Windows.Forms.DataGridView()
        Me.coldgvUITId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITCodUIT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITCUI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITNrVeh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITNrRem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITTransName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITDeclName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITIdTerm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITIncarcat = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.coldgvUITDateInc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITDateDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITAdrInc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITTipInc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITCondInc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITDescarcat = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.coldgvUITAdrDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITTipDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITCondDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITAdrIncAlt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvUITAdrDescAlt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldgvGeneratAuto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.coldgvUITDeclCUI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dt = New System.Data.DataTable()
        Me.chkIncarcat = New System.Windows.Forms.CheckBox()
        Me.txtAdrIncarcare = New System.Windows.Forms.TextBox()
        Me.dtpDataIncarcare = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbTipInc = New System.Windows.Forms.ComboBox()
        Me.chkDescarcat = New System.Windows.Forms.CheckBox()
        Me.dtpDataDescarcare = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAdrDescarcare = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblCondDesc = New System.Windows.Forms.Label()
        Me.cmbTipDesc = New System.Windows.Forms.ComboBox()
        Me.txtCondInc = New System.Windows.Forms.TextBox()
        Me.txtCondDesc = New System.Windows.Forms.TextBox()
        Me.btnModify = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.chkExpiredUIT = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNumeDeclarant = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtNumeTransportator = New System.Windows.Forms.TextBox()
        Me.cmbNrVeh = New System.Windows.Forms.ComboBox()
        Me.txtCUITransportator = New System.Windows.Forms.TextBox()
        Me.txtCodUIT = New System.Windows.Forms.TextBox()
        Me.lblCodUIT = New System.Windows.Forms.Label()
        Me.lblCUI = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbNrRemorca = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblCondInc = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnMapInc = New System.Windows.Forms.Button()
        Me.cmbCatPDIInc = New System.Windows.Forms.ComboBox()
        Me.dtpDataIncCond = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtAdrIncarcareMoreInfo = New System.Windows.Forms.TextBox()
        Me.cmbPDIInc = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnMapDesc = New System.Windows.Forms.Button()
        Me.cmbCatPDIDesc = New System.Windows.Forms.ComboBox()
        Me.dtpDataDescCond = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtAdrDescarcareMoreInfo = New System.Windows.Forms.TextBox()
        Me.cmbPDIDesc = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTextToFind = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbColToFind = New System.Windows.Forms.ComboBox()
        Me.btnCauta = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkExactPhrase = New System.Windows.Forms.CheckBox()
        Me.rbtOr = New System.Windows.Forms.RadioButton()
        Me.rbtAnd = New System.Windows.Forms.RadioButton()
        Me.btnFilter = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTextToFilter = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbColToFilter = New System.Windows.Forms.ComboBox()
        Me.btnDelFilter = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgvUIT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvUIT
        '
        Me.dgvUIT.AllowUserToAddRows = False
        Me.dgvUIT.AllowUserToDeleteRows = False
        Me.dgvUIT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvUIT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUIT.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.coldgvUITId, Me.coldgvUITCodUIT, Me.coldgvUITCUI, Me.coldgvUITNrVeh, Me.coldgvUITNrRem, Me.coldgvUITTransName, Me.coldgvUITDeclName, Me.coldgvUITIdTerm, Me.coldgvUITIncarcat, Me.coldgvUITDateInc, Me.coldgvUITDateDesc, Me.coldgvUITAdrInc, Me.coldgvUITTipInc, Me.coldgvUITCondInc, Me.coldgvUITDescarcat, Me.coldgvUITAdrDesc, Me.coldgvUITTipDesc, Me.coldgvUITCondDesc, Me.coldgvUITAdrIncAlt, Me.coldgvUITAdrDescAlt, Me.coldgvGeneratAuto, Me.coldgvUITDeclCUI})
        Me.dgvUIT.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvUIT.Location = New System.Drawing.Point(0, 0)
        Me.dgvUIT.Name = "dgvUIT"
        Me.dgvUIT.ReadOnly = True
        Me.dgvUIT.RowHeadersWidth = 25
        Me.dgvUIT.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUIT.Size = New System.Drawing.Size(1128, 218)
        Me.dgvUIT.TabIndex = 0
        '
        'coldgvUITId
        '
        Me.coldgvUITId.DataPropertyName = "id"
        Me.coldgvUITId.HeaderText = "Id Cod UIT"
        Me.coldgvUITId.MaxInputLength = 15
        Me.coldgvUITId.MinimumWidth = 3
        Me.coldgvUITId.Name = "coldgvUITId"
        Me.coldgvUITId.ReadOnly = True
        Me.coldgvUITId.Visible = False
        Me.coldgvUITId.Width = 3
        '
        'coldgvUITCodUIT
        '
        Me.coldgvUITCodUIT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITCodUIT.DataPropertyName = "uit_code"
        Me.coldgvUITCodUIT.HeaderText = "Cod UIT"
        Me.coldgvUITCodUIT.MaxInputLength = 20
        Me.coldgvUITCodUIT.MinimumWidth = 75
        Me.coldgvUITCodUIT.Name = "coldgvUITCodUIT"
        Me.coldgvUITCodUIT.ReadOnly = True
        Me.coldgvUITCodUIT.Width = 75
        '
        'coldgvUITCUI
        '
        Me.coldgvUITCUI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITCUI.DataPropertyName = "tr_cod"
        Me.coldgvUITCUI.HeaderText = "CUI"
        Me.coldgvUITCUI.MaxInputLength = 14
        Me.coldgvUITCUI.MinimumWidth = 50
        Me.coldgvUITCUI.Name = "coldgvUITCUI"
        Me.coldgvUITCUI.ReadOnly = True
        Me.coldgvUITCUI.Width = 50
        '
        'coldgvUITNrVeh
        '
        Me.coldgvUITNrVeh.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.coldgvUITNrVeh.DataPropertyName = "nr_veh"
        Me.coldgvUITNrVeh.HeaderText = "Numar Vehicul"
        Me.coldgvUITNrVeh.MaxInputLength = 10
        Me.coldgvUITNrVeh.MinimumWidth = 55
        Me.coldgvUITNrVeh.Name = "coldgvUITNrVeh"
        Me.coldgvUITNrVeh.ReadOnly = True
        Me.coldgvUITNrVeh.Width = 55
        '
        'coldgvUITNrRem
        '
        Me.coldgvUITNrRem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITNrRem.DataPropertyName = "nr_rem1"
        Me.coldgvUITNrRem.HeaderText = "Numar Remorca"
        Me.coldgvUITNrRem.MaxInputLength = 10
        Me.coldgvUITNrRem.MinimumWidth = 55
        Me.coldgvUITNrRem.Name = "coldgvUITNrRem"
        Me.coldgvUITNrRem.ReadOnly = True
        Me.coldgvUITNrRem.Width = 55
        '
        'coldgvUITTransName
        '
        Me.coldgvUITTransName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITTransName.DataPropertyName = "tr_den"
        Me.coldgvUITTransName.HeaderText = "Transportator"
        Me.coldgvUITTransName.MaxInputLength = 200
        Me.coldgvUITTransName.MinimumWidth = 50
        Me.coldgvUITTransName.Name = "coldgvUITTransName"
        Me.coldgvUITTransName.ReadOnly = True
        Me.coldgvUITTransName.Width = 50
        '
        'coldgvUITDeclName
        '
        Me.coldgvUITDeclName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITDeclName.DataPropertyName = "den_decl"
        Me.coldgvUITDeclName.HeaderText = "Denumire Declarant"
        Me.coldgvUITDeclName.MaxInputLength = 200
        Me.coldgvUITDeclName.MinimumWidth = 50
        Me.coldgvUITDeclName.Name = "coldgvUITDeclName"
        Me.coldgvUITDeclName.ReadOnly = True
        Me.coldgvUITDeclName.Width = 50
        '
        'coldgvUITIdTerm
        '
        Me.coldgvUITIdTerm.DataPropertyName = "id_term"
        Me.coldgvUITIdTerm.HeaderText = "Id Terminal"
        Me.coldgvUITIdTerm.Name = "coldgvUITIdTerm"
        Me.coldgvUITIdTerm.ReadOnly = True
        Me.coldgvUITIdTerm.Visible = False
        '
        'coldgvUITIncarcat
        '
        Me.coldgvUITIncarcat.DataPropertyName = "incarcat"
        Me.coldgvUITIncarcat.HeaderText = "Incarcat"
        Me.coldgvUITIncarcat.Name = "coldgvUITIncarcat"
        Me.coldgvUITIncarcat.ReadOnly = True
        Me.coldgvUITIncarcat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.coldgvUITIncarcat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.coldgvUITIncarcat.Width = 50
        '
        'coldgvUITDateInc
        '
        Me.coldgvUITDateInc.DataPropertyName = "data_transp"
        Me.coldgvUITDateInc.HeaderText = "Data Incarcare"
        Me.coldgvUITDateInc.Name = "coldgvUITDateInc"
        Me.coldgvUITDateInc.ReadOnly = True
        Me.coldgvUITDateInc.Width = 65
        '
        'coldgvUITDateDesc
        '
        Me.coldgvUITDateDesc.DataPropertyName = "data_exp_uit"
        Me.coldgvUITDateDesc.HeaderText = "Data Descarcare"
        Me.coldgvUITDateDesc.Name = "coldgvUITDateDesc"
        Me.coldgvUITDateDesc.ReadOnly = True
        Me.coldgvUITDateDesc.Width = 65
        '
        'coldgvUITAdrInc
        '
        Me.coldgvUITAdrInc.DataPropertyName = "loc_start"
        Me.coldgvUITAdrInc.HeaderText = "Adresa Incarcare"
        Me.coldgvUITAdrInc.Name = "coldgvUITAdrInc"
        Me.coldgvUITAdrInc.ReadOnly = True
        Me.coldgvUITAdrInc.Width = 200
        '
        'coldgvUITTipInc
        '
        Me.coldgvUITTipInc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITTipInc.DataPropertyName = "tip_incarcare"
        Me.coldgvUITTipInc.HeaderText = "Validare Incarcare"
        Me.coldgvUITTipInc.MaxInputLength = 25
        Me.coldgvUITTipInc.MinimumWidth = 50
        Me.coldgvUITTipInc.Name = "coldgvUITTipInc"
        Me.coldgvUITTipInc.ReadOnly = True
        Me.coldgvUITTipInc.Width = 50
        '
        'coldgvUITCondInc
        '
        Me.coldgvUITCondInc.DataPropertyName = "cond_incarcare"
        Me.coldgvUITCondInc.HeaderText = "Conditii Incarcare"
        Me.coldgvUITCondInc.MaxInputLength = 200
        Me.coldgvUITCondInc.Name = "coldgvUITCondInc"
        Me.coldgvUITCondInc.ReadOnly = True
        '
        'coldgvUITDescarcat
        '
        Me.coldgvUITDescarcat.DataPropertyName = "realizat"
        Me.coldgvUITDescarcat.HeaderText = "Descarcat"
        Me.coldgvUITDescarcat.Name = "coldgvUITDescarcat"
        Me.coldgvUITDescarcat.ReadOnly = True
        Me.coldgvUITDescarcat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.coldgvUITDescarcat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.coldgvUITDescarcat.Width = 50
        '
        'coldgvUITAdrDesc
        '
        Me.coldgvUITAdrDesc.DataPropertyName = "loc_final"
        Me.coldgvUITAdrDesc.HeaderText = "Adresa Descarcare"
        Me.coldgvUITAdrDesc.MinimumWidth = 20
        Me.coldgvUITAdrDesc.Name = "coldgvUITAdrDesc"
        Me.coldgvUITAdrDesc.ReadOnly = True
        Me.coldgvUITAdrDesc.Width = 200
        '
        'coldgvUITTipDesc
        '
        Me.coldgvUITTipDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.coldgvUITTipDesc.DataPropertyName = "tip_realizare"
        Me.coldgvUITTipDesc.HeaderText = "Validare Descarcare"
        Me.coldgvUITTipDesc.MaxInputLength = 25
        Me.coldgvUITTipDesc.MinimumWidth = 50
        Me.coldgvUITTipDesc.Name = "coldgvUITTipDesc"
        Me.coldgvUITTipDesc.ReadOnly = True
        Me.coldgvUITTipDesc.Width = 50
        '
        'coldgvUITCondDesc
        '
        Me.coldgvUITCondDesc.DataPropertyName = "cond_realizare"
        Me.coldgvUITCondDesc.HeaderText = "Conditii Descarcare"
        Me.coldgvUITCondDesc.MaxInputLength = 100
        Me.coldgvUITCondDesc.Name = "coldgvUITCondDesc"
        Me.coldgvUITCondDesc.ReadOnly = True
        '
        'coldgvUITAdrIncAlt
        '
        Me.coldgvUITAdrIncAlt.DataPropertyName = "loc_start_alt"
        Me.coldgvUITAdrIncAlt.HeaderText = "Adr.Inc.Explicatii"
        Me.coldgvUITAdrIncAlt.Name = "coldgvUITAdrIncAlt"
        Me.coldgvUITAdrIncAlt.ReadOnly = True
        '
        'coldgvUITAdrDescAlt
        '
        Me.coldgvUITAdrDescAlt.DataPropertyName = "loc_final_alt"
        Me.coldgvUITAdrDescAlt.HeaderText = "Adr.Desc.Explicatii"
        Me.coldgvUITAdrDescAlt.MaxInputLength = 200
        Me.coldgvUITAdrDescAlt.Name = "coldgvUITAdrDescAlt"
        Me.coldgvUITAdrDescAlt.ReadOnly = True
        '
        'coldgvGeneratAuto
        '
        Me.coldgvGeneratAuto.DataPropertyName = "generat_auto"
        Me.coldgvGeneratAuto.HeaderText = "Automat"
        Me.coldgvGeneratAuto.Name = "coldgvGeneratAuto"
        Me.coldgvGeneratAuto.ReadOnly = True
        Me.coldgvGeneratAuto.Visible = False
        '
        'coldgvUITDeclCUI
        '
        Me.coldgvUITDeclCUI.DataPropertyName = "cod_decl"
        Me.coldgvUITDeclCUI.HeaderText = "CUI Declarant"
        Me.coldgvUITDeclCUI.Name = "coldgvUITDeclCUI"
        Me.coldgvUITDeclCUI.ReadOnly = True
        Me.coldgvUITDeclCUI.Visible = False
        '
        'dt
        '
        Me.dt.TableName = "UIT Codes"
        '
        'chkIncarcat
        '
        Me.chkIncarcat.AutoSize = True
        Me.chkIncarcat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkIncarcat.Location = New System.Drawing.Point(11, 21)
        Me.chkIncarcat.Name = "chkIncarcat"
        Me.chkIncarcat.Size = New System.Drawing.Size(50, 31)
        Me.chkIncarcat.TabIndex = 0
        Me.chkIncarcat.Text = "Incarcat"
        Me.chkIncarcat.UseVisualStyleBackColor = True
        '
        'txtAdrIncarcare
        '
        Me.txtAdrIncarcare.Location = New System.Drawing.Point(182, 37)
        Me.txtAdrIncarcare.Name = "txtAdrIncarcare"
        Me.txtAdrIncarcare.Size = New System.Drawing.Size(211, 20)
        Me.txtAdrIncarcare.TabIndex = 4
        '
        'dtpDataIncarcare
        '
        Me.dtpDataIncarcare.CustomFormat = "dd.MM.yyyy"
        Me.dtpDataIncarcare.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataIncarcare.Location = New System.Drawing.Point(72, 37)
        Me.dtpDataIncarcare.Name = "dtpDataIncarcare"
        Me.dtpDataIncarcare.Size = New System.Drawing.Size(104, 20)
        Me.dtpDataIncarcare.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(72, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Data Max Descarcare"
        '
        'cmbTipInc
        '
        Me.cmbTipInc.AutoCompleteCustomSource.AddRange(New String() {"Fara Validare Automata", "La Data Incarcarii", "La Data de", "La PDI", "La Locatie", "La Adresa de Incarcare"})
        Me.cmbTipInc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTipInc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipInc.Items.AddRange(New Object() {"Fara Validare Automata", "La Data Incarcarii", "La Data de", "La PDI", "La Locatie", "La Adresa de Incarcare"})
        Me.cmbTipInc.Location = New System.Drawing.Point(399, 37)
        Me.cmbTipInc.Name = "cmbTipInc"
        Me.cmbTipInc.Size = New System.Drawing.Size(116, 21)
        Me.cmbTipInc.TabIndex = 7
        '
        'chkDescarcat
        '
        Me.chkDescarcat.AutoSize = True
        Me.chkDescarcat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDescarcat.Location = New System.Drawing.Point(11, 19)
        Me.chkDescarcat.Name = "chkDescarcat"
        Me.chkDescarcat.Size = New System.Drawing.Size(60, 31)
        Me.chkDescarcat.TabIndex = 0
        Me.chkDescarcat.Text = "Descarcat"
        Me.chkDescarcat.UseVisualStyleBackColor = True
        '
        'dtpDataDescarcare
        '
        Me.dtpDataDescarcare.CustomFormat = "dd.MM.yyyy"
        Me.dtpDataDescarcare.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataDescarcare.Location = New System.Drawing.Point(72, 36)
        Me.dtpDataDescarcare.Name = "dtpDataDescarcare"
        Me.dtpDataDescarcare.Size = New System.Drawing.Size(104, 20)
        Me.dtpDataDescarcare.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(182, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Adresa Descarcare"
        '
        'txtAdrDescarcare
        '
        Me.txtAdrDescarcare.Location = New System.Drawing.Point(182, 35)
        Me.txtAdrDescarcare.Name = "txtAdrDescarcare"
        Me.txtAdrDescarcare.Size = New System.Drawing.Size(211, 20)
        Me.txtAdrDescarcare.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(399, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Validare Descarcare"
        '
        'lblCondDesc
        '
        Me.lblCondDesc.AutoSize = True
        Me.lblCondDesc.Location = New System.Drawing.Point(521, 19)
        Me.lblCondDesc.Name = "lblCondDesc"
        Me.lblCondDesc.Size = New System.Drawing.Size(99, 13)
        Me.lblCondDesc.TabIndex = 12
        Me.lblCondDesc.Text = "Conditii Descarcare"
        Me.lblCondDesc.Visible = False
        '
        'cmbTipDesc
        '
        Me.cmbTipDesc.AutoCompleteCustomSource.AddRange(New String() {"Fara Validare Automata", "La Data Expirarii", "La Cod Nou", "Ziua Urmatoare Incarcarii", "La Data de", "La PDI", "La Locatie", "La Adresa de Descarcare"})
        Me.cmbTipDesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTipDesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipDesc.FormattingEnabled = True
        Me.cmbTipDesc.Items.AddRange(New Object() {"Fara Validare Automata", "La Data Expirarii Codului", "Ziua Urmatoare Incarcarii", "La Data de", "La Cod Nou", "La PDI", "La Locatie", "La Adresa de Descarcare"})
        Me.cmbTipDesc.Location = New System.Drawing.Point(399, 35)
        Me.cmbTipDesc.Name = "cmbTipDesc"
        Me.cmbTipDesc.Size = New System.Drawing.Size(116, 21)
        Me.cmbTipDesc.TabIndex = 7
        '
        'txtCondInc
        '
        Me.txtCondInc.Location = New System.Drawing.Point(521, 37)
        Me.txtCondInc.Name = "txtCondInc"
        Me.txtCondInc.ReadOnly = True
        Me.txtCondInc.Size = New System.Drawing.Size(194, 20)
        Me.txtCondInc.TabIndex = 12
        Me.txtCondInc.Visible = False
        '
        'txtCondDesc
        '
        Me.txtCondDesc.Location = New System.Drawing.Point(521, 35)
        Me.txtCondDesc.Name = "txtCondDesc"
        Me.txtCondDesc.ReadOnly = True
        Me.txtCondDesc.Size = New System.Drawing.Size(194, 20)
        Me.txtCondDesc.TabIndex = 12
        Me.txtCondDesc.Visible = False
        '
        'btnModify
        '
        Me.btnModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnModify.Location = New System.Drawing.Point(31, 521)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(75, 27)
        Me.btnModify.TabIndex = 6
        Me.btnModify.Text = "Modifica"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(120, 521)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 27)
        Me.btnAdd.TabIndex = 7
        Me.btnAdd.Text = "Adauga"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(507, 521)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(110, 27)
        Me.btnRefresh.TabIndex = 9
        Me.btnRefresh.Text = "Reincarca date"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'chkExpiredUIT
        '
        Me.chkExpiredUIT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExpiredUIT.AutoSize = True
        Me.chkExpiredUIT.Location = New System.Drawing.Point(623, 526)
        Me.chkExpiredUIT.Name = "chkExpiredUIT"
        Me.chkExpiredUIT.Size = New System.Drawing.Size(158, 17)
        Me.chkExpiredUIT.TabIndex = 10
        Me.chkExpiredUIT.Text = "Incarca Coduri UIT realizate"
        Me.chkExpiredUIT.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtNumeDeclarant)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtNumeTransportator)
        Me.GroupBox1.Controls.Add(Me.cmbNrVeh)
        Me.GroupBox1.Controls.Add(Me.txtCUITransportator)
        Me.GroupBox1.Controls.Add(Me.txtCodUIT)
        Me.GroupBox1.Controls.Add(Me.lblCodUIT)
        Me.GroupBox1.Controls.Add(Me.lblCUI)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cmbNrRemorca)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 224)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(794, 73)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informatii Cod UIT si Vehicul"
        '
        'txtNumeDeclarant
        '
        Me.txtNumeDeclarant.Location = New System.Drawing.Point(616, 36)
        Me.txtNumeDeclarant.Name = "txtNumeDeclarant"
        Me.txtNumeDeclarant.Size = New System.Drawing.Size(166, 20)
        Me.txtNumeDeclarant.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(616, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(101, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Declarant Transport"
        '
        'txtNumeTransportator
        '
        Me.txtNumeTransportator.Location = New System.Drawing.Point(449, 35)
        Me.txtNumeTransportator.Name = "txtNumeTransportator"
        Me.txtNumeTransportator.Size = New System.Drawing.Size(161, 20)
        Me.txtNumeTransportator.TabIndex = 9
        '
        'cmbNrVeh
        '
        Me.cmbNrVeh.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbNrVeh.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbNrVeh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNrVeh.FormattingEnabled = True
        Me.cmbNrVeh.Location = New System.Drawing.Point(125, 35)
        Me.cmbNrVeh.Name = "cmbNrVeh"
        Me.cmbNrVeh.Size = New System.Drawing.Size(102, 21)
        Me.cmbNrVeh.TabIndex = 3
        '
        'txtCUITransportator
        '
        Me.txtCUITransportator.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtCUITransportator.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCUITransportator.Location = New System.Drawing.Point(341, 35)
        Me.txtCUITransportator.Name = "txtCUITransportator"
        Me.txtCUITransportator.Size = New System.Drawing.Size(102, 20)
        Me.txtCUITransportator.TabIndex = 7
        '
        'txtCodUIT
        '
        Me.txtCodUIT.Location = New System.Drawing.Point(6, 35)
        Me.txtCodUIT.MaxLength = 20
        Me.txtCodUIT.Name = "txtCodUIT"
        Me.txtCodUIT.Size = New System.Drawing.Size(113, 20)
        Me.txtCodUIT.TabIndex = 1
        '
        'lblCodUIT
        '
        Me.lblCodUIT.AutoSize = True
        Me.lblCodUIT.Location = New System.Drawing.Point(6, 19)
        Me.lblCodUIT.Name = "lblCodUIT"
        Me.lblCodUIT.Size = New System.Drawing.Size(47, 13)
        Me.lblCodUIT.TabIndex = 0
        Me.lblCodUIT.Text = "Cod UIT"
        '
        'lblCUI
        '
        Me.lblCUI.AutoSize = True
        Me.lblCUI.Location = New System.Drawing.Point(341, 19)
        Me.lblCUI.Name = "lblCUI"
        Me.lblCUI.Size = New System.Drawing.Size(91, 13)
        Me.lblCUI.TabIndex = 6
        Me.lblCUI.Text = "CUI Transportator"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(468, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(118, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Denumire Transportator"
        '
        'cmbNrRemorca
        '
        Me.cmbNrRemorca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbNrRemorca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbNrRemorca.FormattingEnabled = True
        Me.cmbNrRemorca.Location = New System.Drawing.Point(233, 35)
        Me.cmbNrRemorca.Name = "cmbNrRemorca"
        Me.cmbNrRemorca.Size = New System.Drawing.Size(102, 21)
        Me.cmbNrRemorca.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(125, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Numar Vehicul"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(233, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Remorca"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(399, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Validare Incarcare"
        '
        'lblCondInc
        '
        Me.lblCondInc.AutoSize = True
        Me.lblCondInc.Location = New System.Drawing.Point(521, 20)
        Me.lblCondInc.Name = "lblCondInc"
        Me.lblCondInc.Size = New System.Drawing.Size(89, 13)
        Me.lblCondInc.TabIndex = 8
        Me.lblCondInc.Text = "Conditii Incarcare"
        Me.lblCondInc.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(182, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Adresa Incarcare"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(72, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Data Incarcare"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnMapInc)
        Me.GroupBox2.Controls.Add(Me.cmbCatPDIInc)
        Me.GroupBox2.Controls.Add(Me.dtpDataIncCond)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtAdrIncarcareMoreInfo)
        Me.GroupBox2.Controls.Add(Me.chkIncarcat)
        Me.GroupBox2.Controls.Add(Me.txtAdrIncarcare)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.dtpDataIncarcare)
        Me.GroupBox2.Controls.Add(Me.cmbTipInc)
        Me.GroupBox2.Controls.Add(Me.lblCondInc)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmbPDIInc)
        Me.GroupBox2.Controls.Add(Me.txtCondInc)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 303)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(794, 100)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Informatii Incarcare"
        '
        'btnMapInc
        '
        Me.btnMapInc.Location = New System.Drawing.Point(399, 64)
        Me.btnMapInc.Name = "btnMapInc"
        Me.btnMapInc.Size = New System.Drawing.Size(116, 21)
        Me.btnMapInc.TabIndex = 12
        Me.btnMapInc.Text = "Vizualizare pe Harta"
        Me.btnMapInc.UseVisualStyleBackColor = True
        Me.btnMapInc.Visible = False
        '
        'cmbCatPDIInc
        '
        Me.cmbCatPDIInc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCatPDIInc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCatPDIInc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCatPDIInc.FormattingEnabled = True
        Me.cmbCatPDIInc.Location = New System.Drawing.Point(521, 37)
        Me.cmbCatPDIInc.Name = "cmbCatPDIInc"
        Me.cmbCatPDIInc.Size = New System.Drawing.Size(84, 21)
        Me.cmbCatPDIInc.TabIndex = 9
        Me.cmbCatPDIInc.Visible = False
        '
        'dtpDataIncCond
        '
        Me.dtpDataIncCond.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpDataIncCond.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataIncCond.Location = New System.Drawing.Point(521, 37)
        Me.dtpDataIncCond.Name = "dtpDataIncCond"
        Me.dtpDataIncCond.Size = New System.Drawing.Size(130, 20)
        Me.dtpDataIncCond.TabIndex = 10
        Me.dtpDataIncCond.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(57, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(116, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Adresa - informatii extra"
        '
        'txtAdrIncarcareMoreInfo
        '
        Me.txtAdrIncarcareMoreInfo.Location = New System.Drawing.Point(182, 64)
        Me.txtAdrIncarcareMoreInfo.Name = "txtAdrIncarcareMoreInfo"
        Me.txtAdrIncarcareMoreInfo.Size = New System.Drawing.Size(211, 20)
        Me.txtAdrIncarcareMoreInfo.TabIndex = 5
        '
        'cmbPDIInc
        '
        Me.cmbPDIInc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPDIInc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPDIInc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDIInc.FormattingEnabled = True
        Me.cmbPDIInc.Location = New System.Drawing.Point(616, 36)
        Me.cmbPDIInc.Name = "cmbPDIInc"
        Me.cmbPDIInc.Size = New System.Drawing.Size(167, 21)
        Me.cmbPDIInc.TabIndex = 11
        Me.cmbPDIInc.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.btnMapDesc)
        Me.GroupBox3.Controls.Add(Me.cmbCatPDIDesc)
        Me.GroupBox3.Controls.Add(Me.dtpDataDescCond)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txtAdrDescarcareMoreInfo)
        Me.GroupBox3.Controls.Add(Me.dtpDataDescarcare)
        Me.GroupBox3.Controls.Add(Me.chkDescarcat)
        Me.GroupBox3.Controls.Add(Me.txtAdrDescarcare)
        Me.GroupBox3.Controls.Add(Me.cmbTipDesc)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblCondDesc)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.cmbPDIDesc)
        Me.GroupBox3.Controls.Add(Me.txtCondDesc)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 409)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(794, 99)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Informatii Descarcare"
        '
        'btnMapDesc
        '
        Me.btnMapDesc.Location = New System.Drawing.Point(399, 61)
        Me.btnMapDesc.Name = "btnMapDesc"
        Me.btnMapDesc.Size = New System.Drawing.Size(116, 21)
        Me.btnMapDesc.TabIndex = 13
        Me.btnMapDesc.Text = "Vizualizare pe Harta"
        Me.btnMapDesc.UseVisualStyleBackColor = True
        Me.btnMapDesc.Visible = False
        '
        'cmbCatPDIDesc
        '
        Me.cmbCatPDIDesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCatPDIDesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCatPDIDesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCatPDIDesc.FormattingEnabled = True
        Me.cmbCatPDIDesc.Location = New System.Drawing.Point(521, 35)
        Me.cmbCatPDIDesc.Name = "cmbCatPDIDesc"
        Me.cmbCatPDIDesc.Size = New System.Drawing.Size(84, 21)
        Me.cmbCatPDIDesc.TabIndex = 9
        Me.cmbCatPDIDesc.Visible = False
        '
        'dtpDataDescCond
        '
        Me.dtpDataDescCond.CustomFormat = "dd.MM.yyyy HH:mm"
        Me.dtpDataDescCond.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDataDescCond.Location = New System.Drawing.Point(521, 35)
        Me.dtpDataDescCond.Name = "dtpDataDescCond"
        Me.dtpDataDescCond.Size = New System.Drawing.Size(130, 20)
        Me.dtpDataDescCond.TabIndex = 10
        Me.dtpDataDescCond.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(57, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(116, 13)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Adresa - informatii extra"
        '
        'txtAdrDescarcareMoreInfo
        '
        Me.txtAdrDescarcareMoreInfo.Location = New System.Drawing.Point(182, 62)
        Me.txtAdrDescarcareMoreInfo.Name = "txtAdrDescarcareMoreInfo"
        Me.txtAdrDescarcareMoreInfo.Size = New System.Drawing.Size(211, 20)
        Me.txtAdrDescarcareMoreInfo.TabIndex = 5
        '
        'cmbPDIDesc
        '
        Me.cmbPDIDesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPDIDesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPDIDesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDIDesc.FormattingEnabled = True
        Me.cmbPDIDesc.Location = New System.Drawing.Point(616, 35)
        Me.cmbPDIDesc.Name = "cmbPDIDesc"
        Me.cmbPDIDesc.Size = New System.Drawing.Size(167, 21)
        Me.cmbPDIDesc.TabIndex = 11
        Me.cmbPDIDesc.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.txtTextToFind)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.cmbColToFind)
        Me.GroupBox4.Controls.Add(Me.btnCauta)
        Me.GroupBox4.Location = New System.Drawing.Point(968, 224)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(150, 160)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Cautare"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Text de cautat"
        '
        'txtTextToFind
        '
        Me.txtTextToFind.Location = New System.Drawing.Point(10, 88)
        Me.txtTextToFind.Name = "txtTextToFind"
        Me.txtTextToFind.Size = New System.Drawing.Size(130, 20)
        Me.txtTextToFind.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Coloane"
        '
        'cmbColToFind
        '
        Me.cmbColToFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbColToFind.FormattingEnabled = True
        Me.cmbColToFind.Items.AddRange(New Object() {"<Toate>"})
        Me.cmbColToFind.Location = New System.Drawing.Point(10, 39)
        Me.cmbColToFind.Name = "cmbColToFind"
        Me.cmbColToFind.Size = New System.Drawing.Size(130, 21)
        Me.cmbColToFind.TabIndex = 1
        '
        'btnCauta
        '
        Me.btnCauta.Enabled = False
        Me.btnCauta.Location = New System.Drawing.Point(65, 116)
        Me.btnCauta.Name = "btnCauta"
        Me.btnCauta.Size = New System.Drawing.Size(75, 27)
        Me.btnCauta.TabIndex = 4
        Me.btnCauta.Text = "Cauta"
        Me.btnCauta.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(998, 522)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(110, 27)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "Iesire"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(209, 521)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 27)
        Me.btnDelete.TabIndex = 8
        Me.btnDelete.Text = "Sterge"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.chkExactPhrase)
        Me.GroupBox5.Controls.Add(Me.rbtOr)
        Me.GroupBox5.Controls.Add(Me.rbtAnd)
        Me.GroupBox5.Controls.Add(Me.btnFilter)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.txtTextToFilter)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.cmbColToFilter)
        Me.GroupBox5.Controls.Add(Me.btnDelFilter)
        Me.GroupBox5.Location = New System.Drawing.Point(812, 224)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(150, 284)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Filtrare"
        '
        'chkExactPhrase
        '
        Me.chkExactPhrase.AutoSize = True
        Me.chkExactPhrase.Location = New System.Drawing.Point(28, 184)
        Me.chkExactPhrase.Name = "chkExactPhrase"
        Me.chkExactPhrase.Size = New System.Drawing.Size(88, 17)
        Me.chkExactPhrase.TabIndex = 8
        Me.chkExactPhrase.Text = "Fraza Exacta"
        Me.chkExactPhrase.UseVisualStyleBackColor = True
        '
        'rbtOr
        '
        Me.rbtOr.AutoSize = True
        Me.rbtOr.Location = New System.Drawing.Point(29, 152)
        Me.rbtOr.Name = "rbtOr"
        Me.rbtOr.Size = New System.Drawing.Size(92, 17)
        Me.rbtOr.TabIndex = 5
        Me.rbtOr.TabStop = True
        Me.rbtOr.Text = "Conditie 'SAU'"
        Me.rbtOr.UseVisualStyleBackColor = True
        '
        'rbtAnd
        '
        Me.rbtAnd.AutoSize = True
        Me.rbtAnd.Location = New System.Drawing.Point(29, 122)
        Me.rbtAnd.Name = "rbtAnd"
        Me.rbtAnd.Size = New System.Drawing.Size(80, 17)
        Me.rbtAnd.TabIndex = 4
        Me.rbtAnd.TabStop = True
        Me.rbtAnd.Text = "Conditie 'SI'"
        Me.rbtAnd.UseVisualStyleBackColor = True
        '
        'btnFilter
        '
        Me.btnFilter.Enabled = False
        Me.btnFilter.Location = New System.Drawing.Point(10, 207)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(130, 27)
        Me.btnFilter.TabIndex = 6
        Me.btnFilter.Text = "Filtrare Coloane"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 70)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Text de filtrat"
        '
        'txtTextToFilter
        '
        Me.txtTextToFilter.Location = New System.Drawing.Point(10, 88)
        Me.txtTextToFilter.Name = "txtTextToFilter"
        Me.txtTextToFilter.Size = New System.Drawing.Size(130, 20)
        Me.txtTextToFilter.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Coloane"
        '
        'cmbColToFilter
        '
        Me.cmbColToFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbColToFilter.FormattingEnabled = True
        Me.cmbColToFilter.Items.AddRange(New Object() {"<Toate>"})
        Me.cmbColToFilter.Location = New System.Drawing.Point(10, 39)
        Me.cmbColToFilter.Name = "cmbColToFilter"
        Me.cmbColToFilter.Size = New System.Drawing.Size(130, 21)
        Me.cmbColToFilter.TabIndex = 1
        '
        'btnDelFilter
        '
        Me.btnDelFilter.Enabled = False
        Me.btnDelFilter.Location = New System.Drawing.Point(10, 245)
        Me.btnDelFilter.Name = "btnDelFilter"
        Me.btnDelFilter.Size = New System.Drawing.Size(130, 27)
        Me.btnDelFilter.TabIndex = 7
        Me.btnDelFilter.Text = "Stergere Filtrare"
        Me.btnDelFilter.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 180000
        '
        'frmCodUIT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 561)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkExpiredUIT)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnModify)
        Me.Controls.Add(Me.dgvUIT)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1146, 600)
        Me.Name = "frmCodUIT"
        Me.Text = "Administrare Coduri UIT"
        CType(Me.dgvUIT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
