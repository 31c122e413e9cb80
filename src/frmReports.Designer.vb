Partial Class frmReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        Me.dgvRep = New System.Windows.Forms.DataGridView
        Me.ContextMenuReports = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiDateBrute = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDb1H = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDB2H = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDB6H = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDBZS = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiClipboardSQL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCC1H = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCC2H = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCC6H = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCCZS = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTraseuCursa = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTraseuZiua = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDateBrute24 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiIncarcaDateBruteCursa = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiClipboardSQL24 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSQLEditareInreg = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCursaFAZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataStart = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataStartR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataStartH = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataEndR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataEndH = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataEndDB = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataEndFP = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSetDataEndFAZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiStergeCursa = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiStergeZiua = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMutaCursa = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFortareMotorPornit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFortareMotorOprit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCorectieDate = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCorectieLipsaDate = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNormalizareDate = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNormalizarePozitii24 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCorectieOdometru = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCorectieTotalFuel = New System.Windows.Forms.ToolStripMenuItem
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnPrintPreview = New System.Windows.Forms.Button
        Me.chkAllowEditCell = New System.Windows.Forms.CheckBox
        Me.btnDelTrip = New System.Windows.Forms.Button
        Me.chkAllowModifyTrip = New System.Windows.Forms.CheckBox
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.btnFont = New System.Windows.Forms.Button
        Me.chkTimpDecimal = New System.Windows.Forms.CheckBox
        Me.btnCloseCauta = New System.Windows.Forms.Button
        Me.lblCauta = New System.Windows.Forms.Label
        Me.txtCauta = New System.Windows.Forms.TextBox
        Me.btnStartCauta = New System.Windows.Forms.Button
        Me.btnCautare = New System.Windows.Forms.Button
        Me.btnSaveData = New System.Windows.Forms.Button
        CType(Me.dgvRep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvRep
        '
        Me.dgvRep.AllowUserToAddRows = False
        Me.dgvRep.AllowUserToDeleteRows = False
        Me.dgvRep.AllowUserToResizeColumns = False
        Me.dgvRep.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dgvRep.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvRep.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvRep.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.dgvRep.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dgvRep.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvRep.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dgvRep.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvRep.ColumnHeadersVisible = False
        Me.dgvRep.ContextMenuStrip = Me.ContextMenuReports
        Me.dgvRep.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.dgvRep.GridColor = System.Drawing.Color.Black
        Me.dgvRep.Location = New System.Drawing.Point(0, 0)
        Me.dgvRep.MultiSelect = False
        Me.dgvRep.Name = "dgvRep"
        Me.dgvRep.ReadOnly = True
        Me.dgvRep.RowHeadersVisible = False
        Me.dgvRep.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvRep.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvRep.ShowRowErrors = False
        Me.dgvRep.Size = New System.Drawing.Size(835, 516)
        Me.dgvRep.StandardTab = True
        Me.dgvRep.TabIndex = 0
        '
        'ContextMenuReports
        '
        Me.ContextMenuReports.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDateBrute, Me.tsmiClipboardSQL, Me.tsmiTraseuCursa, Me.tsmiTraseuZiua, Me.tsmiDateBrute24, Me.tsmiIncarcaDateBruteCursa, Me.tsmiClipboardSQL24, Me.tsmiSQLEditareInreg, Me.tsmiCursaFAZ, Me.tsmiSetDataStart, Me.tsmiSetDataEnd, Me.tsmiStergeCursa, Me.tsmiStergeZiua, Me.tsmiMutaCursa, Me.tsmiFortareMotorPornit, Me.tsmiFortareMotorOprit, Me.tsmiCorectieDate})
        Me.ContextMenuReports.Name = "ContextMenuReports"
        Me.ContextMenuReports.Size = New System.Drawing.Size(215, 378)
        '
        'tsmiDateBrute
        '
        Me.tsmiDateBrute.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDb1H, Me.tsmiDB2H, Me.tsmiDB6H, Me.tsmiDBZS})
        Me.tsmiDateBrute.Name = "tsmiDateBrute"
        Me.tsmiDateBrute.Size = New System.Drawing.Size(214, 22)
        Me.tsmiDateBrute.Text = "Incarca Date Brute"
        '
        'tsmiDb1H
        '
        Me.tsmiDb1H.Name = "tsmiDb1H"
        Me.tsmiDb1H.Size = New System.Drawing.Size(147, 22)
        Me.tsmiDb1H.Text = "± 1 Ora"
        '
        'tsmiDB2H
        '
        Me.tsmiDB2H.Name = "tsmiDB2H"
        Me.tsmiDB2H.Size = New System.Drawing.Size(147, 22)
        Me.tsmiDB2H.Text = "± 2 Ore"
        '
        'tsmiDB6H
        '
        Me.tsmiDB6H.Name = "tsmiDB6H"
        Me.tsmiDB6H.Size = New System.Drawing.Size(147, 22)
        Me.tsmiDB6H.Text = "± 6 Ore"
        '
        'tsmiDBZS
        '
        Me.tsmiDBZS.Name = "tsmiDBZS"
        Me.tsmiDBZS.Size = New System.Drawing.Size(147, 22)
        Me.tsmiDBZS.Text = "Ziua Selectata"
        '
        'tsmiClipboardSQL
        '
        Me.tsmiClipboardSQL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCC1H, Me.tsmiCC2H, Me.tsmiCC6H, Me.tsmiCCZS})
        Me.tsmiClipboardSQL.Name = "tsmiClipboardSQL"
        Me.tsmiClipboardSQL.Size = New System.Drawing.Size(214, 22)
        Me.tsmiClipboardSQL.Text = "Copiere Clipboard SQL"
        '
        'tsmiCC1H
        '
        Me.tsmiCC1H.Name = "tsmiCC1H"
        Me.tsmiCC1H.Size = New System.Drawing.Size(147, 22)
        Me.tsmiCC1H.Text = "± 1 Ora"
        '
        'tsmiCC2H
        '
        Me.tsmiCC2H.Name = "tsmiCC2H"
        Me.tsmiCC2H.Size = New System.Drawing.Size(147, 22)
        Me.tsmiCC2H.Text = "± 2 Ore"
        '
        'tsmiCC6H
        '
        Me.tsmiCC6H.Name = "tsmiCC6H"
        Me.tsmiCC6H.Size = New System.Drawing.Size(147, 22)
        Me.tsmiCC6H.Text = "± 6 Ore"
        '
        'tsmiCCZS
        '
        Me.tsmiCCZS.Name = "tsmiCCZS"
        Me.tsmiCCZS.Size = New System.Drawing.Size(147, 22)
        Me.tsmiCCZS.Text = "Ziua Selectata"
        '
        'tsmiTraseuCursa
        '
        Me.tsmiTraseuCursa.Name = "tsmiTraseuCursa"
        Me.tsmiTraseuCursa.Size = New System.Drawing.Size(214, 22)
        Me.tsmiTraseuCursa.Text = "Afiseaza Traseul Cursei"
        '
        'tsmiTraseuZiua
        '
        Me.tsmiTraseuZiua.Name = "tsmiTraseuZiua"
        Me.tsmiTraseuZiua.Size = New System.Drawing.Size(214, 22)
        Me.tsmiTraseuZiua.Text = "Afiseaza Traseul Zilei"
        '
        'tsmiDateBrute24
        '
        Me.tsmiDateBrute24.Name = "tsmiDateBrute24"
        Me.tsmiDateBrute24.Size = New System.Drawing.Size(214, 22)
        Me.tsmiDateBrute24.Text = "Incarca Date Brute 24H"
        '
        'tsmiIncarcaDateBruteCursa
        '
        Me.tsmiIncarcaDateBruteCursa.Name = "tsmiIncarcaDateBruteCursa"
        Me.tsmiIncarcaDateBruteCursa.Size = New System.Drawing.Size(214, 22)
        Me.tsmiIncarcaDateBruteCursa.Text = "Incarca Date Brute Cursa"
        '
        'tsmiClipboardSQL24
        '
        Me.tsmiClipboardSQL24.Name = "tsmiClipboardSQL24"
        Me.tsmiClipboardSQL24.Size = New System.Drawing.Size(214, 22)
        Me.tsmiClipboardSQL24.Text = "Copiere Clipboad SQL 24H"
        '
        'tsmiSQLEditareInreg
        '
        Me.tsmiSQLEditareInreg.Name = "tsmiSQLEditareInreg"
        Me.tsmiSQLEditareInreg.Size = New System.Drawing.Size(214, 22)
        Me.tsmiSQLEditareInreg.Text = "SQL Editare Inregistrare"
        '
        'tsmiCursaFAZ
        '
        Me.tsmiCursaFAZ.Name = "tsmiCursaFAZ"
        Me.tsmiCursaFAZ.Size = New System.Drawing.Size(214, 22)
        Me.tsmiCursaFAZ.Text = "Incarca Cursa in FAZ"
        '
        'tsmiSetDataStart
        '
        Me.tsmiSetDataStart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSetDataStartR, Me.tsmiSetDataStartH})
        Me.tsmiSetDataStart.Name = "tsmiSetDataStart"
        Me.tsmiSetDataStart.Size = New System.Drawing.Size(214, 22)
        Me.tsmiSetDataStart.Text = "Setare Data Inceput"
        '
        'tsmiSetDataStartR
        '
        Me.tsmiSetDataStartR.Name = "tsmiSetDataStartR"
        Me.tsmiSetDataStartR.Size = New System.Drawing.Size(121, 22)
        Me.tsmiSetDataStartR.Text = "Rapoarte"
        '
        'tsmiSetDataStartH
        '
        Me.tsmiSetDataStartH.Name = "tsmiSetDataStartH"
        Me.tsmiSetDataStartH.Size = New System.Drawing.Size(121, 22)
        Me.tsmiSetDataStartH.Text = "Traseu"
        '
        'tsmiSetDataEnd
        '
        Me.tsmiSetDataEnd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSetDataEndR, Me.tsmiSetDataEndH, Me.tsmiSetDataEndDB, Me.tsmiSetDataEndFP, Me.tsmiSetDataEndFAZ})
        Me.tsmiSetDataEnd.Name = "tsmiSetDataEnd"
        Me.tsmiSetDataEnd.Size = New System.Drawing.Size(214, 22)
        Me.tsmiSetDataEnd.Text = "Setare Data Sfarsit"
        '
        'tsmiSetDataEndR
        '
        Me.tsmiSetDataEndR.Name = "tsmiSetDataEndR"
        Me.tsmiSetDataEndR.Size = New System.Drawing.Size(160, 22)
        Me.tsmiSetDataEndR.Text = "Rapoarte"
        '
        'tsmiSetDataEndH
        '
        Me.tsmiSetDataEndH.Name = "tsmiSetDataEndH"
        Me.tsmiSetDataEndH.Size = New System.Drawing.Size(160, 22)
        Me.tsmiSetDataEndH.Text = "Traseu"
        '
        'tsmiSetDataEndDB
        '
        Me.tsmiSetDataEndDB.Name = "tsmiSetDataEndDB"
        Me.tsmiSetDataEndDB.Size = New System.Drawing.Size(160, 22)
        Me.tsmiSetDataEndDB.Text = "Date Brute"
        '
        'tsmiSetDataEndFP
        '
        Me.tsmiSetDataEndFP.Name = "tsmiSetDataEndFP"
        Me.tsmiSetDataEndFP.Size = New System.Drawing.Size(160, 22)
        Me.tsmiSetDataEndFP.Text = "Foaie de parcurs"
        '
        'tsmiSetDataEndFAZ
        '
        Me.tsmiSetDataEndFAZ.Name = "tsmiSetDataEndFAZ"
        Me.tsmiSetDataEndFAZ.Size = New System.Drawing.Size(160, 22)
        Me.tsmiSetDataEndFAZ.Text = "FAZ"
        '
        'tsmiStergeCursa
        '
        Me.tsmiStergeCursa.Name = "tsmiStergeCursa"
        Me.tsmiStergeCursa.Size = New System.Drawing.Size(214, 22)
        Me.tsmiStergeCursa.Text = "Sterge Cursa"
        '
        'tsmiStergeZiua
        '
        Me.tsmiStergeZiua.Name = "tsmiStergeZiua"
        Me.tsmiStergeZiua.Size = New System.Drawing.Size(214, 22)
        Me.tsmiStergeZiua.Text = "Sterge Ziua"
        '
        'tsmiMutaCursa
        '
        Me.tsmiMutaCursa.Name = "tsmiMutaCursa"
        Me.tsmiMutaCursa.Size = New System.Drawing.Size(214, 22)
        Me.tsmiMutaCursa.Text = "Mutare/Copiere Cursa"
        '
        'tsmiFortareMotorPornit
        '
        Me.tsmiFortareMotorPornit.Name = "tsmiFortareMotorPornit"
        Me.tsmiFortareMotorPornit.Size = New System.Drawing.Size(214, 22)
        Me.tsmiFortareMotorPornit.Text = "Fortare Motor Pornit"
        '
        'tsmiFortareMotorOprit
        '
        Me.tsmiFortareMotorOprit.Name = "tsmiFortareMotorOprit"
        Me.tsmiFortareMotorOprit.Size = New System.Drawing.Size(214, 22)
        Me.tsmiFortareMotorOprit.Text = "Fortare Motor Oprit"
        '
        'tsmiCorectieDate
        '
        Me.tsmiCorectieDate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCorectieLipsaDate, Me.tsmiNormalizareDate, Me.tsmiNormalizarePozitii24, Me.tsmiCorectieOdometru, Me.tsmiCorectieTotalFuel})
        Me.tsmiCorectieDate.Name = "tsmiCorectieDate"
        Me.tsmiCorectieDate.Size = New System.Drawing.Size(214, 22)
        Me.tsmiCorectieDate.Text = "Corectie Date"
        '
        'tsmiCorectieLipsaDate
        '
        Me.tsmiCorectieLipsaDate.Name = "tsmiCorectieLipsaDate"
        Me.tsmiCorectieLipsaDate.Size = New System.Drawing.Size(188, 22)
        Me.tsmiCorectieLipsaDate.Text = "Corectie Lipsa Date"
        '
        'tsmiNormalizareDate
        '
        Me.tsmiNormalizareDate.Name = "tsmiNormalizareDate"
        Me.tsmiNormalizareDate.Size = New System.Drawing.Size(188, 22)
        Me.tsmiNormalizareDate.Text = "Normalizare Date"
        '
        'tsmiNormalizarePozitii24
        '
        Me.tsmiNormalizarePozitii24.Name = "tsmiNormalizarePozitii24"
        Me.tsmiNormalizarePozitii24.Size = New System.Drawing.Size(188, 22)
        Me.tsmiNormalizarePozitii24.Text = "Normalizare Pozitii 24"
        '
        'tsmiCorectieOdometru
        '
        Me.tsmiCorectieOdometru.Name = "tsmiCorectieOdometru"
        Me.tsmiCorectieOdometru.Size = New System.Drawing.Size(188, 22)
        Me.tsmiCorectieOdometru.Text = "Corectie Odometru"
        '
        'tsmiCorectieTotalFuel
        '
        Me.tsmiCorectieTotalFuel.Name = "tsmiCorectieTotalFuel"
        Me.tsmiCorectieTotalFuel.Size = New System.Drawing.Size(188, 22)
        Me.tsmiCorectieTotalFuel.Text = "Corectie TotalFuel"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(759, 525)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 24)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "&Iesire"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(688, 525)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(65, 24)
        Me.btnExport.TabIndex = 13
        Me.btnExport.Text = "E&xport"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(617, 525)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(65, 24)
        Me.btnPrint.TabIndex = 12
        Me.btnPrint.Text = "Ti&parire"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintPreview.Location = New System.Drawing.Point(546, 525)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(65, 24)
        Me.btnPrintPreview.TabIndex = 11
        Me.btnPrintPreview.Text = "Pre&vizual."
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'chkAllowEditCell
        '
        Me.chkAllowEditCell.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllowEditCell.AutoSize = True
        Me.chkAllowEditCell.Location = New System.Drawing.Point(12, 530)
        Me.chkAllowEditCell.Name = "chkAllowEditCell"
        Me.chkAllowEditCell.Size = New System.Drawing.Size(100, 17)
        Me.chkAllowEditCell.TabIndex = 5
        Me.chkAllowEditCell.Text = "&Editare Campuri"
        Me.chkAllowEditCell.UseVisualStyleBackColor = True
        '
        'btnDelTrip
        '
        Me.btnDelTrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelTrip.Enabled = False
        Me.btnDelTrip.Location = New System.Drawing.Point(215, 525)
        Me.btnDelTrip.Name = "btnDelTrip"
        Me.btnDelTrip.Size = New System.Drawing.Size(95, 24)
        Me.btnDelTrip.TabIndex = 8
        Me.btnDelTrip.Text = "Combina C&ursele"
        Me.btnDelTrip.UseVisualStyleBackColor = True
        Me.btnDelTrip.Visible = False
        '
        'chkAllowModifyTrip
        '
        Me.chkAllowModifyTrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllowModifyTrip.AutoSize = True
        Me.chkAllowModifyTrip.Location = New System.Drawing.Point(109, 530)
        Me.chkAllowModifyTrip.Name = "chkAllowModifyTrip"
        Me.chkAllowModifyTrip.Size = New System.Drawing.Size(106, 17)
        Me.chkAllowModifyTrip.TabIndex = 6
        Me.chkAllowModifyTrip.Text = "Co&mbinare Curse"
        Me.chkAllowModifyTrip.UseVisualStyleBackColor = True
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 250
        '
        'btnFont
        '
        Me.btnFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFont.Location = New System.Drawing.Point(404, 525)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(65, 24)
        Me.btnFont.TabIndex = 9
        Me.btnFont.Text = "&Font"
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'chkTimpDecimal
        '
        Me.chkTimpDecimal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkTimpDecimal.AutoSize = True
        Me.chkTimpDecimal.Enabled = False
        Me.chkTimpDecimal.Location = New System.Drawing.Point(220, 530)
        Me.chkTimpDecimal.Name = "chkTimpDecimal"
        Me.chkTimpDecimal.Size = New System.Drawing.Size(90, 17)
        Me.chkTimpDecimal.TabIndex = 7
        Me.chkTimpDecimal.Text = "Timp &Decimal"
        Me.chkTimpDecimal.UseVisualStyleBackColor = True
        Me.chkTimpDecimal.Visible = False
        '
        'btnCloseCauta
        '
        Me.btnCloseCauta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloseCauta.FlatAppearance.BorderSize = 0
        Me.btnCloseCauta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseCauta.Location = New System.Drawing.Point(9, 494)
        Me.btnCloseCauta.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCloseCauta.Name = "btnCloseCauta"
        Me.btnCloseCauta.Size = New System.Drawing.Size(23, 19)
        Me.btnCloseCauta.TabIndex = 1
        Me.btnCloseCauta.Text = "X"
        Me.btnCloseCauta.UseVisualStyleBackColor = True
        Me.btnCloseCauta.Visible = False
        '
        'lblCauta
        '
        Me.lblCauta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCauta.AutoSize = True
        Me.lblCauta.Location = New System.Drawing.Point(35, 497)
        Me.lblCauta.Name = "lblCauta"
        Me.lblCauta.Size = New System.Drawing.Size(68, 13)
        Me.lblCauta.TabIndex = 2
        Me.lblCauta.Text = "Text de gasit"
        Me.lblCauta.Visible = False
        '
        'txtCauta
        '
        Me.txtCauta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCauta.Location = New System.Drawing.Point(109, 493)
        Me.txtCauta.Name = "txtCauta"
        Me.txtCauta.Size = New System.Drawing.Size(201, 20)
        Me.txtCauta.TabIndex = 3
        Me.txtCauta.Visible = False
        '
        'btnStartCauta
        '
        Me.btnStartCauta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartCauta.Enabled = False
        Me.btnStartCauta.Location = New System.Drawing.Point(327, 491)
        Me.btnStartCauta.Name = "btnStartCauta"
        Me.btnStartCauta.Size = New System.Drawing.Size(65, 25)
        Me.btnStartCauta.TabIndex = 4
        Me.btnStartCauta.Text = "Cauta"
        Me.btnStartCauta.UseVisualStyleBackColor = True
        Me.btnStartCauta.Visible = False
        '
        'btnCautare
        '
        Me.btnCautare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCautare.Location = New System.Drawing.Point(475, 525)
        Me.btnCautare.Name = "btnCautare"
        Me.btnCautare.Size = New System.Drawing.Size(65, 24)
        Me.btnCautare.TabIndex = 10
        Me.btnCautare.Text = "&Cautare"
        Me.btnCautare.UseVisualStyleBackColor = True
        '
        'btnSaveData
        '
        Me.btnSaveData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveData.Location = New System.Drawing.Point(316, 525)
        Me.btnSaveData.Name = "btnSaveData"
        Me.btnSaveData.Size = New System.Drawing.Size(82, 24)
        Me.btnSaveData.TabIndex = 15
        Me.btnSaveData.Text = "&Salvare Date"
        Me.btnSaveData.UseVisualStyleBackColor = True
        Me.btnSaveData.Visible = False
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 561)
        Me.Controls.Add(Me.btnSaveData)
        Me.Controls.Add(Me.btnCautare)
        Me.Controls.Add(Me.btnStartCauta)
        Me.Controls.Add(Me.txtCauta)
        Me.Controls.Add(Me.lblCauta)
        Me.Controls.Add(Me.btnCloseCauta)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.chkAllowModifyTrip)
        Me.Controls.Add(Me.chkAllowEditCell)
        Me.Controls.Add(Me.btnDelTrip)
        Me.Controls.Add(Me.dgvRep)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chkTimpDecimal)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 400)
        Me.Name = "frmReports"
        Me.Text = "Rapoarte"
        CType(Me.dgvRep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuReports.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvRep As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button


End Class
