Namespace VatRegisters2
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		_components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()

		ToolTip1 = New System.Windows.Forms.ToolTip(_components)
		cmdPrint = New System.Windows.Forms.Button()
		cmdAnnulla = New System.Windows.Forms.Button()
		chkNascondiImporti = New System.Windows.Forms.CheckBox()
		FrameOption = New System.Windows.Forms.GroupBox()
		chkBolleNO_ADD = New System.Windows.Forms.CheckBox()
		chkBolleNO_DS = New System.Windows.Forms.CheckBox()
		cmdApplica = New System.Windows.Forms.Button()
		chkShowCodConto = New System.Windows.Forms.CheckBox()
		chkRaggruppaArt = New System.Windows.Forms.CheckBox()
		chkLotti = New System.Windows.Forms.CheckBox()
		chkOrdiniConv = New System.Windows.Forms.CheckBox()
		chkOrdini = New System.Windows.Forms.CheckBox()
		chkTuttiRegistri = New System.Windows.Forms.CheckBox()
		chkEsclude = New System.Windows.Forms.CheckBox()
		cmbGruppo = New System.Windows.Forms.ComboBox()
		chkConvertiti = New System.Windows.Forms.CheckBox()
		chkOrdinaData = New System.Windows.Forms.CheckBox()
		chkBolleCarico = New System.Windows.Forms.CheckBox()
		ChkFatture = New System.Windows.Forms.CheckBox()
		chkDDT = New System.Windows.Forms.CheckBox()
		_OptRegNum_3 = New System.Windows.Forms.RadioButton()
		_OptRegNum_2 = New System.Windows.Forms.RadioButton()
		_OptRegNum_1 = New System.Windows.Forms.RadioButton()
		_OptRegNum_0 = New System.Windows.Forms.RadioButton()
		mskData2 = New mrTextbox.mrTextbox()
		mskData1 = New mrTextbox.mrTextbox()
		txtCodArticolo = New mrTextbox.mrTextbox()
		txtDeskArticolo = New mrTextbox.mrTextbox()
		txtRicerca = New mrTextbox.mrTextbox()
		txtCliente = New mrTextbox.mrTextbox()
		mskDeskConto = New mrTextbox.mrTextbox()
		lblConto = New System.Windows.Forms.Label()
		Label5 = New System.Windows.Forms.Label()
		Label3 = New System.Windows.Forms.Label()
		Label4 = New System.Windows.Forms.Label()
		Label2 = New System.Windows.Forms.Label()
		Label1 = New System.Windows.Forms.Label()
		ssTabRegIVA = New System.Windows.Forms.TabControl()
		_ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
		gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
		_saveDialog = New System.Windows.Forms.SaveFileDialog()
		StatusBar1 = New System.Windows.Forms.StatusStrip()
		_StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		_StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
		cmdXLS = New System.Windows.Forms.Button()
		FrameOption.SuspendLayout()
		ssTabRegIVA.SuspendLayout()
		_ssTabRegIVA_TabPage0.SuspendLayout()
		CType(gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
		StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdPrint
		'
		cmdPrint.BackColor = System.Drawing.Color.White
		cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
		cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdPrint.Location = New System.Drawing.Point(12, 50)
		cmdPrint.Name = Resources2.StringTable.GetString2(41942)
		cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdPrint.Size = New System.Drawing.Size(85, 37)
		cmdPrint.TabIndex = 12
		cmdPrint.Text = Resources2.StringTable.GetString2(925118)
		cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		ToolTip1.SetToolTip(cmdPrint, Resources2.StringTable.GetString2(53262))
		cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdAnnulla
		'
		cmdAnnulla.BackColor = System.Drawing.Color.White
		cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		cmdAnnulla.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		cmdAnnulla.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(63306)), System.Drawing.Image)
		cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdAnnulla.Location = New System.Drawing.Point(12, 8)
		cmdAnnulla.Name = Resources2.StringTable.GetString2(63342)
		cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdAnnulla.Size = New System.Drawing.Size(85, 33)
		cmdAnnulla.TabIndex = 11
		cmdAnnulla.Text = Resources2.StringTable.GetString2(284226)
		cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		ToolTip1.SetToolTip(cmdAnnulla, Resources2.StringTable.GetString2(39746))
		cmdAnnulla.UseVisualStyleBackColor = False
		'
		'chkNascondiImporti
		'
		chkNascondiImporti.BackColor = System.Drawing.Color.Transparent
		chkNascondiImporti.Cursor = System.Windows.Forms.Cursors.Default
		chkNascondiImporti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkNascondiImporti.ForeColor = System.Drawing.SystemColors.ControlText
		chkNascondiImporti.Location = New System.Drawing.Point(10, 150)
		chkNascondiImporti.Name = Resources2.StringTable.GetString2(925138)
		chkNascondiImporti.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkNascondiImporti.Size = New System.Drawing.Size(160, 21)
		chkNascondiImporti.TabIndex = 35
		chkNascondiImporti.Text = Resources2.StringTable.GetString2(925178)
		chkNascondiImporti.UseVisualStyleBackColor = False
		'
		'FrameOption
		'
		FrameOption.BackColor = System.Drawing.Color.Transparent
		FrameOption.Controls.Add(chkBolleNO_ADD)
		FrameOption.Controls.Add(chkBolleNO_DS)
		FrameOption.Controls.Add(cmdApplica)
		FrameOption.Controls.Add(chkShowCodConto)
		FrameOption.Controls.Add(chkRaggruppaArt)
		FrameOption.Controls.Add(chkLotti)
		FrameOption.Controls.Add(chkOrdiniConv)
		FrameOption.Controls.Add(chkOrdini)
		FrameOption.Controls.Add(chkTuttiRegistri)
		FrameOption.Controls.Add(chkEsclude)
		FrameOption.Controls.Add(cmbGruppo)
		FrameOption.Controls.Add(chkConvertiti)
		FrameOption.Controls.Add(chkOrdinaData)
		FrameOption.Controls.Add(chkBolleCarico)
		FrameOption.Controls.Add(ChkFatture)
		FrameOption.Controls.Add(chkDDT)
		FrameOption.Controls.Add(_OptRegNum_3)
		FrameOption.Controls.Add(_OptRegNum_2)
		FrameOption.Controls.Add(_OptRegNum_1)
		FrameOption.Controls.Add(_OptRegNum_0)
		FrameOption.Controls.Add(mskData2)
		FrameOption.Controls.Add(mskData1)
		FrameOption.Controls.Add(txtCodArticolo)
		FrameOption.Controls.Add(txtDeskArticolo)
		FrameOption.Controls.Add(txtRicerca)
		FrameOption.Controls.Add(txtCliente)
		FrameOption.Controls.Add(mskDeskConto)
		FrameOption.Controls.Add(lblConto)
		FrameOption.Controls.Add(Label5)
		FrameOption.Controls.Add(Label3)
		FrameOption.Controls.Add(Label4)
		FrameOption.Controls.Add(Label2)
		FrameOption.Controls.Add(Label1)
		FrameOption.ForeColor = System.Drawing.SystemColors.ControlText
		FrameOption.Location = New System.Drawing.Point(184, 0)
		FrameOption.Name = Resources2.StringTable.GetString2(114186)
		FrameOption.Padding = New System.Windows.Forms.Padding(0)
		FrameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
		FrameOption.Size = New System.Drawing.Size(721, 174)
		FrameOption.TabIndex = 16
		FrameOption.TabStop = False
		FrameOption.Text = Resources2.StringTable.GetString2(114212)
		'
		'chkBolleNO_ADD
		'
		chkBolleNO_ADD.BackColor = System.Drawing.Color.Transparent
		chkBolleNO_ADD.Cursor = System.Windows.Forms.Cursors.Default
		chkBolleNO_ADD.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkBolleNO_ADD.ForeColor = System.Drawing.SystemColors.ControlText
		chkBolleNO_ADD.Location = New System.Drawing.Point(344, 121)
		chkBolleNO_ADD.Name = Resources2.StringTable.GetString2(914938)
		chkBolleNO_ADD.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkBolleNO_ADD.Size = New System.Drawing.Size(87, 15)
		chkBolleNO_ADD.TabIndex = 41
		chkBolleNO_ADD.Text = Resources2.StringTable.GetString2(914970)
		chkBolleNO_ADD.UseVisualStyleBackColor = False
		'
		'chkBolleNO_DS
		'
		chkBolleNO_DS.BackColor = System.Drawing.Color.Transparent
		chkBolleNO_DS.Cursor = System.Windows.Forms.Cursors.Default
		chkBolleNO_DS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkBolleNO_DS.ForeColor = System.Drawing.SystemColors.ControlText
		chkBolleNO_DS.Location = New System.Drawing.Point(256, 121)
		chkBolleNO_DS.Name = Resources2.StringTable.GetString2(914996)
		chkBolleNO_DS.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkBolleNO_DS.Size = New System.Drawing.Size(81, 15)
		chkBolleNO_DS.TabIndex = 40
		chkBolleNO_DS.Text = Resources2.StringTable.GetString2(915026)
		chkBolleNO_DS.UseVisualStyleBackColor = False
		'
		'cmdApplica
		'
		cmdApplica.BackColor = System.Drawing.Color.White
		cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
		cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		cmdApplica.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
		cmdApplica.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(114268)), System.Drawing.Image)
		cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdApplica.Location = New System.Drawing.Point(642, 135)
		cmdApplica.Name = Resources2.StringTable.GetString2(114304)
		cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdApplica.Size = New System.Drawing.Size(73, 33)
		cmdApplica.TabIndex = 6
		cmdApplica.Text = Resources2.StringTable.GetString2(47590)
		cmdApplica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		cmdApplica.UseVisualStyleBackColor = False
		'
		'chkShowCodConto
		'
		chkShowCodConto.BackColor = System.Drawing.Color.Transparent
		chkShowCodConto.Checked = True
		chkShowCodConto.CheckState = System.Windows.Forms.CheckState.Checked
		chkShowCodConto.Cursor = System.Windows.Forms.Cursors.Default
		chkShowCodConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkShowCodConto.ForeColor = System.Drawing.SystemColors.ControlText
		chkShowCodConto.Location = New System.Drawing.Point(432, 137)
		chkShowCodConto.Name = Resources2.StringTable.GetString2(775698)
		chkShowCodConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkShowCodConto.Size = New System.Drawing.Size(209, 15)
		chkShowCodConto.TabIndex = 36
		chkShowCodConto.Text = Resources2.StringTable.GetString2(925232)
		chkShowCodConto.UseVisualStyleBackColor = False
		'
		'chkRaggruppaArt
		'
		chkRaggruppaArt.BackColor = System.Drawing.Color.Transparent
		chkRaggruppaArt.Cursor = System.Windows.Forms.Cursors.Default
		chkRaggruppaArt.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkRaggruppaArt.ForeColor = System.Drawing.SystemColors.ControlText
		chkRaggruppaArt.Location = New System.Drawing.Point(432, 153)
		chkRaggruppaArt.Name = Resources2.StringTable.GetString2(915050)
		chkRaggruppaArt.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkRaggruppaArt.Size = New System.Drawing.Size(185, 17)
		chkRaggruppaArt.TabIndex = 34
		chkRaggruppaArt.Text = Resources2.StringTable.GetString2(915084)
		chkRaggruppaArt.UseVisualStyleBackColor = False
		'
		'chkLotti
		'
		chkLotti.BackColor = System.Drawing.Color.Transparent
		chkLotti.Cursor = System.Windows.Forms.Cursors.Default
		chkLotti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkLotti.ForeColor = System.Drawing.SystemColors.ControlText
		chkLotti.Location = New System.Drawing.Point(432, 121)
		chkLotti.Name = Resources2.StringTable.GetString2(915134)
		chkLotti.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkLotti.Size = New System.Drawing.Size(105, 15)
		chkLotti.TabIndex = 33
		chkLotti.Text = Resources2.StringTable.GetString2(915154)
		chkLotti.UseVisualStyleBackColor = False
		'
		'chkOrdiniConv
		'
		chkOrdiniConv.BackColor = System.Drawing.Color.Transparent
		chkOrdiniConv.Cursor = System.Windows.Forms.Cursors.Default
		chkOrdiniConv.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkOrdiniConv.ForeColor = System.Drawing.SystemColors.ControlText
		chkOrdiniConv.Location = New System.Drawing.Point(152, 137)
		chkOrdiniConv.Name = Resources2.StringTable.GetString2(925304)
		chkOrdiniConv.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkOrdiniConv.Size = New System.Drawing.Size(281, 16)
		chkOrdiniConv.TabIndex = 30
		chkOrdiniConv.Text = Resources2.StringTable.GetString2(925334)
		chkOrdiniConv.UseVisualStyleBackColor = False
		'
		'chkOrdini
		'
		chkOrdini.BackColor = System.Drawing.Color.Transparent
		chkOrdini.Cursor = System.Windows.Forms.Cursors.Default
		chkOrdini.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkOrdini.ForeColor = System.Drawing.SystemColors.ControlText
		chkOrdini.Location = New System.Drawing.Point(16, 121)
		chkOrdini.Name = Resources2.StringTable.GetString2(925444)
		chkOrdini.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkOrdini.Size = New System.Drawing.Size(89, 15)
		chkOrdini.TabIndex = 29
		chkOrdini.Text = Resources2.StringTable.GetString2(925466)
		chkOrdini.UseVisualStyleBackColor = False
		'
		'chkTuttiRegistri
		'
		chkTuttiRegistri.BackColor = System.Drawing.Color.Transparent
		chkTuttiRegistri.Cursor = System.Windows.Forms.Cursors.Default
		chkTuttiRegistri.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkTuttiRegistri.ForeColor = System.Drawing.SystemColors.ControlText
		chkTuttiRegistri.Location = New System.Drawing.Point(616, 8)
		chkTuttiRegistri.Name = Resources2.StringTable.GetString2(40598)
		chkTuttiRegistri.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkTuttiRegistri.Size = New System.Drawing.Size(97, 17)
		chkTuttiRegistri.TabIndex = 28
		chkTuttiRegistri.Text = Resources2.StringTable.GetString2(114328)
		chkTuttiRegistri.UseVisualStyleBackColor = False
		'
		'chkEsclude
		'
		chkEsclude.BackColor = System.Drawing.Color.Transparent
		chkEsclude.Cursor = System.Windows.Forms.Cursors.Default
		chkEsclude.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkEsclude.ForeColor = System.Drawing.SystemColors.ControlText
		chkEsclude.Location = New System.Drawing.Point(288, 50)
		chkEsclude.Name = Resources2.StringTable.GetString2(114364)
		chkEsclude.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkEsclude.Size = New System.Drawing.Size(209, 17)
		chkEsclude.TabIndex = 27
		chkEsclude.Text = Resources2.StringTable.GetString2(114388)
		chkEsclude.UseVisualStyleBackColor = False
		'
		'cmbGruppo
		'
		cmbGruppo.BackColor = System.Drawing.Color.White
		cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
		cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
		cmbGruppo.Location = New System.Drawing.Point(96, 48)
		cmbGruppo.Name = Resources2.StringTable.GetString2(40840)
		cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmbGruppo.Size = New System.Drawing.Size(169, 21)
		cmbGruppo.Sorted = True
		cmbGruppo.TabIndex = 3
		'
		'chkConvertiti
		'
		chkConvertiti.BackColor = System.Drawing.Color.Transparent
		chkConvertiti.Cursor = System.Windows.Forms.Cursors.Default
		chkConvertiti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkConvertiti.ForeColor = System.Drawing.SystemColors.ControlText
		chkConvertiti.Location = New System.Drawing.Point(152, 153)
		chkConvertiti.Name = Resources2.StringTable.GetString2(217678)
		chkConvertiti.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkConvertiti.Size = New System.Drawing.Size(257, 16)
		chkConvertiti.TabIndex = 25
		chkConvertiti.Text = Resources2.StringTable.GetString2(925498)
		chkConvertiti.UseVisualStyleBackColor = False
		'
		'chkOrdinaData
		'
		chkOrdinaData.BackColor = System.Drawing.Color.Transparent
		chkOrdinaData.Checked = True
		chkOrdinaData.CheckState = System.Windows.Forms.CheckState.Checked
		chkOrdinaData.Cursor = System.Windows.Forms.Cursors.Default
		chkOrdinaData.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkOrdinaData.ForeColor = System.Drawing.SystemColors.ControlText
		chkOrdinaData.Location = New System.Drawing.Point(256, 16)
		chkOrdinaData.Name = Resources2.StringTable.GetString2(217796)
		chkOrdinaData.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkOrdinaData.Size = New System.Drawing.Size(170, 17)
		chkOrdinaData.TabIndex = 24
		chkOrdinaData.Text = Resources2.StringTable.GetString2(925590)
		chkOrdinaData.UseVisualStyleBackColor = False
		'
		'chkBolleCarico
		'
		chkBolleCarico.BackColor = System.Drawing.Color.Transparent
		chkBolleCarico.Checked = True
		chkBolleCarico.CheckState = System.Windows.Forms.CheckState.Checked
		chkBolleCarico.Cursor = System.Windows.Forms.Cursors.Default
		chkBolleCarico.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkBolleCarico.ForeColor = System.Drawing.SystemColors.ControlText
		chkBolleCarico.Location = New System.Drawing.Point(152, 121)
		chkBolleCarico.Name = Resources2.StringTable.GetString2(915192)
		chkBolleCarico.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkBolleCarico.Size = New System.Drawing.Size(97, 15)
		chkBolleCarico.TabIndex = 23
		chkBolleCarico.Text = Resources2.StringTable.GetString2(915224)
		chkBolleCarico.UseVisualStyleBackColor = False
		'
		'ChkFatture
		'
		ChkFatture.BackColor = System.Drawing.Color.Transparent
		ChkFatture.Cursor = System.Windows.Forms.Cursors.Default
		ChkFatture.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		ChkFatture.ForeColor = System.Drawing.SystemColors.ControlText
		ChkFatture.Location = New System.Drawing.Point(16, 153)
		ChkFatture.Name = Resources2.StringTable.GetString2(915258)
		ChkFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
		ChkFatture.Size = New System.Drawing.Size(137, 15)
		ChkFatture.TabIndex = 22
		ChkFatture.Text = Resources2.StringTable.GetString2(271740)
		ChkFatture.UseVisualStyleBackColor = False
		'
		'chkDDT
		'
		chkDDT.BackColor = System.Drawing.Color.Transparent
		chkDDT.Cursor = System.Windows.Forms.Cursors.Default
		chkDDT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkDDT.ForeColor = System.Drawing.SystemColors.ControlText
		chkDDT.Location = New System.Drawing.Point(16, 137)
		chkDDT.Name = Resources2.StringTable.GetString2(925644)
		chkDDT.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkDDT.Size = New System.Drawing.Size(137, 15)
		chkDDT.TabIndex = 21
		chkDDT.Text = Resources2.StringTable.GetString2(925660)
		chkDDT.UseVisualStyleBackColor = False
		'
		'_OptRegNum_3
		'
		_OptRegNum_3.BackColor = System.Drawing.Color.Transparent
		_OptRegNum_3.Cursor = System.Windows.Forms.Cursors.Default
		_OptRegNum_3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_OptRegNum_3.ForeColor = System.Drawing.SystemColors.ControlText
		_OptRegNum_3.Location = New System.Drawing.Point(521, 24)
		_OptRegNum_3.Name = Resources2.StringTable.GetString2(114620)
		_OptRegNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		_OptRegNum_3.Size = New System.Drawing.Size(84, 17)
		_OptRegNum_3.TabIndex = 10
		_OptRegNum_3.TabStop = True
		_OptRegNum_3.Text = Resources2.StringTable.GetString2(114648)
		_OptRegNum_3.UseVisualStyleBackColor = False
		'
		'_OptRegNum_2
		'
		_OptRegNum_2.BackColor = System.Drawing.Color.Transparent
		_OptRegNum_2.Cursor = System.Windows.Forms.Cursors.Default
		_OptRegNum_2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_OptRegNum_2.ForeColor = System.Drawing.SystemColors.ControlText
		_OptRegNum_2.Location = New System.Drawing.Point(521, 8)
		_OptRegNum_2.Name = Resources2.StringTable.GetString2(114568)
		_OptRegNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		_OptRegNum_2.Size = New System.Drawing.Size(84, 17)
		_OptRegNum_2.TabIndex = 9
		_OptRegNum_2.TabStop = True
		_OptRegNum_2.Text = Resources2.StringTable.GetString2(114596)
		_OptRegNum_2.UseVisualStyleBackColor = False
		'
		'_OptRegNum_1
		'
		_OptRegNum_1.BackColor = System.Drawing.Color.Transparent
		_OptRegNum_1.Cursor = System.Windows.Forms.Cursors.Default
		_OptRegNum_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_OptRegNum_1.ForeColor = System.Drawing.SystemColors.ControlText
		_OptRegNum_1.Location = New System.Drawing.Point(432, 24)
		_OptRegNum_1.Name = Resources2.StringTable.GetString2(114516)
		_OptRegNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		_OptRegNum_1.Size = New System.Drawing.Size(81, 17)
		_OptRegNum_1.TabIndex = 8
		_OptRegNum_1.TabStop = True
		_OptRegNum_1.Text = Resources2.StringTable.GetString2(114544)
		_OptRegNum_1.UseVisualStyleBackColor = False
		'
		'_OptRegNum_0
		'
		_OptRegNum_0.BackColor = System.Drawing.Color.Transparent
		_OptRegNum_0.Checked = True
		_OptRegNum_0.Cursor = System.Windows.Forms.Cursors.Default
		_OptRegNum_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_OptRegNum_0.ForeColor = System.Drawing.SystemColors.ControlText
		_OptRegNum_0.Location = New System.Drawing.Point(432, 8)
		_OptRegNum_0.Name = Resources2.StringTable.GetString2(114464)
		_OptRegNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_OptRegNum_0.Size = New System.Drawing.Size(81, 17)
		_OptRegNum_0.TabIndex = 7
		_OptRegNum_0.TabStop = True
		_OptRegNum_0.Text = Resources2.StringTable.GetString2(114492)
		_OptRegNum_0.UseVisualStyleBackColor = False
		'
		'mskData2
		'
		mskData2.AllowEmptyDateTextValue = False
		mskData2.AllowNegative = False
		mskData2.AutoTab = False
		mskData2.BorderColor = System.Drawing.Color.Black
		mskData2.BP = False
		mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
		mskData2.CMcut = Resources2.StringTable.GetString2(17832)
		mskData2.CMdel = Resources2.StringTable.GetString2(17842)
		mskData2.CMpaste = Resources2.StringTable.GetString2(17852)
		mskData2.CtlEnabled = True
		mskData2.DecimalPlaces = 0
		mskData2.DecimalSign = Resources2.StringTable.GetString2(584)
		mskData2.ErrorBeep = False
		mskData2.Flash = False
		mskData2.InputType = mrTextbox.mrTextbox._IType.TxData
		mskData2.IsTextToBeSelected = False
		mskData2.Location = New System.Drawing.Point(176, 16)
		mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		mskData2.MaxLength = 50
		mskData2.MaxNumber = CType(0, Long)
		mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		mskData2.MinNumber = CType(0, Long)
		mskData2.mrAlignment = 0
		mskData2.mrAppearance = 0
		mskData2.mrBorderStyle = 2
		mskData2.mrTextType = 0
		mskData2.Name = Resources2.StringTable.GetString2(50154)
		mskData2.NegativeAllowed = False
		mskData2.NumericEmptyIsNotZero = False
		mskData2.Range = False
		mskData2.RangeMax = 0R
		mskData2.RangeMin = 0R
		mskData2.ShortcutsEnabled = False
		mskData2.ShowCalendar = False
		mskData2.Size = New System.Drawing.Size(65, 20)
		mskData2.TabIndex = 2
		mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		mskData2.ValidCharaters = ""
		mskData2.Value = New Date(2024, 9, 25, 8, 52, 44, 236)
		mskData2.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'mskData1
		'
		mskData1.AllowEmptyDateTextValue = False
		mskData1.AllowNegative = False
		mskData1.AutoTab = False
		mskData1.BorderColor = System.Drawing.Color.Black
		mskData1.BP = False
		mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
		mskData1.CMcut = Resources2.StringTable.GetString2(17832)
		mskData1.CMdel = Resources2.StringTable.GetString2(17842)
		mskData1.CMpaste = Resources2.StringTable.GetString2(17852)
		mskData1.CtlEnabled = True
		mskData1.DecimalPlaces = 0
		mskData1.DecimalSign = Resources2.StringTable.GetString2(584)
		mskData1.ErrorBeep = False
		mskData1.Flash = False
		mskData1.InputType = mrTextbox.mrTextbox._IType.TxData
		mskData1.IsTextToBeSelected = False
		mskData1.Location = New System.Drawing.Point(88, 16)
		mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		mskData1.MaxLength = 50
		mskData1.MaxNumber = CType(0, Long)
		mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		mskData1.MinNumber = CType(0, Long)
		mskData1.mrAlignment = 0
		mskData1.mrAppearance = 0
		mskData1.mrBorderStyle = 2
		mskData1.mrTextType = 0
		mskData1.Name = Resources2.StringTable.GetString2(50228)
		mskData1.NegativeAllowed = False
		mskData1.NumericEmptyIsNotZero = False
		mskData1.Range = False
		mskData1.RangeMax = 0R
		mskData1.RangeMin = 0R
		mskData1.ShortcutsEnabled = False
		mskData1.ShowCalendar = False
		mskData1.Size = New System.Drawing.Size(65, 20)
		mskData1.TabIndex = 1
		mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		mskData1.ValidCharaters = ""
		mskData1.Value = New Date(2024, 9, 25, 8, 52, 44, 240)
		mskData1.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'txtCodArticolo
		'
		txtCodArticolo.AllowEmptyDateTextValue = False
		txtCodArticolo.AllowNegative = False
		txtCodArticolo.AutoTab = False
		txtCodArticolo.BorderColor = System.Drawing.Color.Black
		txtCodArticolo.BP = False
		txtCodArticolo.CMcopy = Resources2.StringTable.GetString2(17820)
		txtCodArticolo.CMcut = Resources2.StringTable.GetString2(17832)
		txtCodArticolo.CMdel = Resources2.StringTable.GetString2(17842)
		txtCodArticolo.CMpaste = Resources2.StringTable.GetString2(17852)
		txtCodArticolo.CtlEnabled = True
		txtCodArticolo.DecimalPlaces = 0
		txtCodArticolo.DecimalSign = Resources2.StringTable.GetString2(584)
		txtCodArticolo.ErrorBeep = False
		txtCodArticolo.Flash = False
		txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.TxData
		txtCodArticolo.IsTextToBeSelected = False
		txtCodArticolo.Location = New System.Drawing.Point(96, 72)
		txtCodArticolo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		txtCodArticolo.MaxLength = 50
		txtCodArticolo.MaxNumber = CType(0, Long)
		txtCodArticolo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		txtCodArticolo.MinNumber = CType(0, Long)
		txtCodArticolo.mrAlignment = 0
		txtCodArticolo.mrAppearance = 0
		txtCodArticolo.mrBorderStyle = 2
		txtCodArticolo.mrTextType = 0
		txtCodArticolo.Name = Resources2.StringTable.GetString2(39838)
		txtCodArticolo.NegativeAllowed = False
		txtCodArticolo.NumericEmptyIsNotZero = False
		txtCodArticolo.Range = False
		txtCodArticolo.RangeMax = 0R
		txtCodArticolo.RangeMin = 0R
		txtCodArticolo.ShortcutsEnabled = False
		txtCodArticolo.ShowCalendar = False
		txtCodArticolo.Size = New System.Drawing.Size(114, 20)
		txtCodArticolo.TabIndex = 4
		txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		txtCodArticolo.ValidCharaters = ""
		txtCodArticolo.Value = New Date(2024, 9, 25, 8, 52, 44, 244)
		txtCodArticolo.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'txtDeskArticolo
		'
		txtDeskArticolo.AllowEmptyDateTextValue = False
		txtDeskArticolo.AllowNegative = False
		txtDeskArticolo.AutoTab = False
		txtDeskArticolo.BorderColor = System.Drawing.Color.Black
		txtDeskArticolo.BP = False
		txtDeskArticolo.CMcopy = Resources2.StringTable.GetString2(17820)
		txtDeskArticolo.CMcut = Resources2.StringTable.GetString2(17832)
		txtDeskArticolo.CMdel = Resources2.StringTable.GetString2(17842)
		txtDeskArticolo.CMpaste = Resources2.StringTable.GetString2(17852)
		txtDeskArticolo.CtlEnabled = True
		txtDeskArticolo.DecimalPlaces = 0
		txtDeskArticolo.DecimalSign = Resources2.StringTable.GetString2(584)
		txtDeskArticolo.Enabled = False
		txtDeskArticolo.ErrorBeep = False
		txtDeskArticolo.Flash = False
		txtDeskArticolo.InputType = mrTextbox.mrTextbox._IType.TxData
		txtDeskArticolo.IsTextToBeSelected = False
		txtDeskArticolo.Location = New System.Drawing.Point(208, 72)
		txtDeskArticolo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		txtDeskArticolo.MaxLength = 50
		txtDeskArticolo.MaxNumber = CType(0, Long)
		txtDeskArticolo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		txtDeskArticolo.MinNumber = CType(0, Long)
		txtDeskArticolo.mrAlignment = 0
		txtDeskArticolo.mrAppearance = 0
		txtDeskArticolo.mrBorderStyle = 2
		txtDeskArticolo.mrTextType = 0
		txtDeskArticolo.Name = Resources2.StringTable.GetString2(65588)
		txtDeskArticolo.NegativeAllowed = False
		txtDeskArticolo.NumericEmptyIsNotZero = False
		txtDeskArticolo.Range = False
		txtDeskArticolo.RangeMax = 0R
		txtDeskArticolo.RangeMin = 0R
		txtDeskArticolo.ReadOnly = True
		txtDeskArticolo.ShortcutsEnabled = False
		txtDeskArticolo.ShowCalendar = False
		txtDeskArticolo.Size = New System.Drawing.Size(265, 20)
		txtDeskArticolo.TabIndex = 5
		txtDeskArticolo.TabStop = False
		txtDeskArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		txtDeskArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		txtDeskArticolo.ValidCharaters = ""
		txtDeskArticolo.Value = New Date(2024, 9, 25, 8, 52, 44, 249)
		txtDeskArticolo.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'txtRicerca
		'
		txtRicerca.AllowEmptyDateTextValue = False
		txtRicerca.AllowNegative = False
		txtRicerca.AutoTab = False
		txtRicerca.BorderColor = System.Drawing.Color.Black
		txtRicerca.BP = False
		txtRicerca.CMcopy = Resources2.StringTable.GetString2(17820)
		txtRicerca.CMcut = Resources2.StringTable.GetString2(17832)
		txtRicerca.CMdel = Resources2.StringTable.GetString2(17842)
		txtRicerca.CMpaste = Resources2.StringTable.GetString2(17852)
		txtRicerca.CtlEnabled = True
		txtRicerca.DecimalPlaces = 0
		txtRicerca.DecimalSign = Resources2.StringTable.GetString2(584)
		txtRicerca.ErrorBeep = False
		txtRicerca.Flash = False
		txtRicerca.InputType = mrTextbox.mrTextbox._IType.TxData
		txtRicerca.IsTextToBeSelected = False
		txtRicerca.Location = New System.Drawing.Point(600, 72)
		txtRicerca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		txtRicerca.MaxLength = 50
		txtRicerca.MaxNumber = CType(0, Long)
		txtRicerca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		txtRicerca.MinNumber = CType(0, Long)
		txtRicerca.mrAlignment = 0
		txtRicerca.mrAppearance = 0
		txtRicerca.mrBorderStyle = 2
		txtRicerca.mrTextType = 0
		txtRicerca.Name = Resources2.StringTable.GetString2(925706)
		txtRicerca.NegativeAllowed = False
		txtRicerca.NumericEmptyIsNotZero = False
		txtRicerca.Range = False
		txtRicerca.RangeMax = 0R
		txtRicerca.RangeMin = 0R
		txtRicerca.ShortcutsEnabled = False
		txtRicerca.ShowCalendar = False
		txtRicerca.Size = New System.Drawing.Size(113, 20)
		txtRicerca.TabIndex = 31
		txtRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		txtRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		txtRicerca.ValidCharaters = ""
		txtRicerca.Value = New Date(2024, 9, 25, 8, 52, 44, 252)
		txtRicerca.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'txtCliente
		'
		txtCliente.AllowEmptyDateTextValue = False
		txtCliente.AllowNegative = False
		txtCliente.AutoTab = False
		txtCliente.BorderColor = System.Drawing.Color.Black
		txtCliente.BP = False
		txtCliente.CMcopy = Resources2.StringTable.GetString2(17820)
		txtCliente.CMcut = Resources2.StringTable.GetString2(17832)
		txtCliente.CMdel = Resources2.StringTable.GetString2(17842)
		txtCliente.CMpaste = Resources2.StringTable.GetString2(17852)
		txtCliente.CtlEnabled = True
		txtCliente.DecimalPlaces = 0
		txtCliente.DecimalSign = Resources2.StringTable.GetString2(584)
		txtCliente.ErrorBeep = False
		txtCliente.Flash = False
		txtCliente.InputType = mrTextbox.mrTextbox._IType.TxData
		txtCliente.IsTextToBeSelected = False
		txtCliente.Location = New System.Drawing.Point(96, 96)
		txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		txtCliente.MaxLength = 50
		txtCliente.MaxNumber = CType(0, Long)
		txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		txtCliente.MinNumber = CType(0, Long)
		txtCliente.mrAlignment = 0
		txtCliente.mrAppearance = 0
		txtCliente.mrBorderStyle = 2
		txtCliente.mrTextType = 0
		txtCliente.Name = Resources2.StringTable.GetString2(27152)
		txtCliente.NegativeAllowed = False
		txtCliente.NumericEmptyIsNotZero = False
		txtCliente.Range = False
		txtCliente.RangeMax = 0R
		txtCliente.RangeMin = 0R
		txtCliente.ShortcutsEnabled = False
		txtCliente.ShowCalendar = False
		txtCliente.Size = New System.Drawing.Size(70, 20)
		txtCliente.TabIndex = 37
		txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		txtCliente.ValidCharaters = ""
		txtCliente.Value = New Date(2024, 9, 25, 8, 52, 44, 256)
		txtCliente.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'mskDeskConto
		'
		mskDeskConto.AllowEmptyDateTextValue = False
		mskDeskConto.AllowNegative = False
		mskDeskConto.AutoTab = False
		mskDeskConto.BorderColor = System.Drawing.Color.Black
		mskDeskConto.BP = False
		mskDeskConto.CMcopy = Resources2.StringTable.GetString2(17820)
		mskDeskConto.CMcut = Resources2.StringTable.GetString2(17832)
		mskDeskConto.CMdel = Resources2.StringTable.GetString2(17842)
		mskDeskConto.CMpaste = Resources2.StringTable.GetString2(17852)
		mskDeskConto.CtlEnabled = True
		mskDeskConto.DecimalPlaces = 0
		mskDeskConto.DecimalSign = Resources2.StringTable.GetString2(584)
		mskDeskConto.ErrorBeep = False
		mskDeskConto.Flash = False
		mskDeskConto.InputType = mrTextbox.mrTextbox._IType.TxData
		mskDeskConto.IsTextToBeSelected = False
		mskDeskConto.Location = New System.Drawing.Point(168, 96)
		mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		mskDeskConto.MaxLength = 50
		mskDeskConto.MaxNumber = CType(0, Long)
		mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		mskDeskConto.MinNumber = CType(0, Long)
		mskDeskConto.mrAlignment = 0
		mskDeskConto.mrAppearance = 0
		mskDeskConto.mrBorderStyle = 2
		mskDeskConto.mrTextType = 0
		mskDeskConto.Name = Resources2.StringTable.GetString2(27224)
		mskDeskConto.NegativeAllowed = False
		mskDeskConto.NumericEmptyIsNotZero = False
		mskDeskConto.Range = False
		mskDeskConto.RangeMax = 0R
		mskDeskConto.RangeMin = 0R
		mskDeskConto.ShortcutsEnabled = False
		mskDeskConto.ShowCalendar = False
		mskDeskConto.Size = New System.Drawing.Size(305, 20)
		mskDeskConto.TabIndex = 38
		mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Full
		mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		mskDeskConto.ValidCharaters = ""
		mskDeskConto.Value = New Date(2024, 9, 25, 8, 52, 44, 261)
		mskDeskConto.WhatType = mrTextbox.mrTextbox._WhatType.All
		'
		'lblConto
		'
		lblConto.BackColor = System.Drawing.Color.Transparent
		lblConto.Cursor = System.Windows.Forms.Cursors.Default
		lblConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lblConto.ForeColor = System.Drawing.Color.Black
		lblConto.Location = New System.Drawing.Point(24, 101)
		lblConto.Name = Resources2.StringTable.GetString2(27372)
		lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblConto.Size = New System.Drawing.Size(65, 17)
		lblConto.TabIndex = 39
		lblConto.Text = Resources2.StringTable.GetString2(27392)
		lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label5
		'
		Label5.BackColor = System.Drawing.Color.Transparent
		Label5.Cursor = System.Windows.Forms.Cursors.Default
		Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Label5.Location = New System.Drawing.Point(488, 77)
		Label5.Name = Resources2.StringTable.GetString2(48104)
		Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label5.Size = New System.Drawing.Size(105, 17)
		Label5.TabIndex = 32
		Label5.Text = Resources2.StringTable.GetString2(925730)
		Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Label3.BackColor = System.Drawing.Color.Transparent
		Label3.Cursor = System.Windows.Forms.Cursors.Default
		Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Label3.Location = New System.Drawing.Point(8, 56)
		Label3.Name = Resources2.StringTable.GetString2(40018)
		Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label3.Size = New System.Drawing.Size(81, 17)
		Label3.TabIndex = 26
		Label3.Text = Resources2.StringTable.GetString2(115062)
		Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Label4.BackColor = System.Drawing.Color.Transparent
		Label4.Cursor = System.Windows.Forms.Cursors.Default
		Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Label4.Location = New System.Drawing.Point(16, 80)
		Label4.Name = Resources2.StringTable.GetString2(26920)
		Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label4.Size = New System.Drawing.Size(73, 17)
		Label4.TabIndex = 20
		Label4.Text = Resources2.StringTable.GetString2(115094)
		Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Label2.BackColor = System.Drawing.Color.Transparent
		Label2.Cursor = System.Windows.Forms.Cursors.Default
		Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Label2.Location = New System.Drawing.Point(160, 23)
		Label2.Name = Resources2.StringTable.GetString2(27502)
		Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label2.Size = New System.Drawing.Size(17, 17)
		Label2.TabIndex = 18
		Label2.Text = Resources2.StringTable.GetString2(115124)
		'
		'Label1
		'
		Label1.BackColor = System.Drawing.Color.Transparent
		Label1.Cursor = System.Windows.Forms.Cursors.Default
		Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Label1.Location = New System.Drawing.Point(8, 23)
		Label1.Name = Resources2.StringTable.GetString2(26440)
		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label1.Size = New System.Drawing.Size(73, 17)
		Label1.TabIndex = 17
		Label1.Text = Resources2.StringTable.GetString2(115134)
		Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'ssTabRegIVA
		'
		ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		ssTabRegIVA.Controls.Add(_ssTabRegIVA_TabPage0)
		ssTabRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 24)
		ssTabRegIVA.Location = New System.Drawing.Point(4, 180)
		ssTabRegIVA.Name = Resources2.StringTable.GetString2(115160)
		ssTabRegIVA.SelectedIndex = 0
		ssTabRegIVA.Size = New System.Drawing.Size(901, 343)
		ssTabRegIVA.TabIndex = 14
		'
		'_ssTabRegIVA_TabPage0
		'
		_ssTabRegIVA_TabPage0.Controls.Add(gridRegIVA)
		_ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 28)
		_ssTabRegIVA_TabPage0.Name = Resources2.StringTable.GetString2(115186)
		_ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(893, 311)
		_ssTabRegIVA_TabPage0.TabIndex = 0
		_ssTabRegIVA_TabPage0.Text = Resources2.StringTable.GetString2(925770)
		'
		'gridRegIVA
		'
		gridRegIVA.AllowUserToAddRows = False
		gridRegIVA.AllowUserToDeleteRows = False
		gridRegIVA.AllowUserToResizeColumns = False
		gridRegIVA.AllowUserToResizeRows = False
		gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
		gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		gridRegIVA.CausesValidation = False
		gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		gridRegIVA.ClipSeparators = ""
		gridRegIVA.ColSel = 0
		gridRegIVA.ColumCount = 0
		gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		gridRegIVA.DateFormat = Resources2.StringTable.GetString2(1114)
		gridRegIVA.DecimalSeparator = Resources2.StringTable.GetString2(584)
		gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
		gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		gridRegIVA.EnableHeadersVisualStyles = False
		gridRegIVA.ExtendLastCol = False
		gridRegIVA.FixedCols = 0
		gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
		gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
		gridRegIVA.IsNewTable = False
		gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
		gridRegIVA.LeftCol = 0
		gridRegIVA.Location = New System.Drawing.Point(0, 0)
		gridRegIVA.Name = Resources2.StringTable.GetString2(122164)
		gridRegIVA.NextCurrentCol = -1
		gridRegIVA.NextCurrentRow = -1
		gridRegIVA.OnEnterGoNextCol = True
		gridRegIVA.Row = 0
		gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
		gridRegIVA.RowHeadersVisible = False
		gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		gridRegIVA.RowSel = 0
		gridRegIVA.ScrollTrack = True
		gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		gridRegIVA.SetGridStyle = CType(7, Short)
		gridRegIVA.ShowCellToolTips = False
		gridRegIVA.Size = New System.Drawing.Size(893, 311)
		gridRegIVA.StandardTab = True
		gridRegIVA.StopPaint = False
		gridRegIVA.TabIndex = 0
		'
		'StatusBar1
		'
		StatusBar1.BackColor = System.Drawing.Color.Transparent
		StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {_StatusBar1_Panel1, _StatusBar1_Panel2, _StatusBar1_Panel3, _StatusBar1_Panel4, _StatusBar1_Panel5, _StatusBar1_Panel6, _StatusBar1_Panel7, _StatusBar1_Panel8})
		StatusBar1.Location = New System.Drawing.Point(0, 533)
		StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		StatusBar1.Size = New System.Drawing.Size(911, 22)
		StatusBar1.SizingGrip = False
		StatusBar1.TabIndex = 15
		'
		'_StatusBar1_Panel1
		'
		_StatusBar1_Panel1.AutoSize = False
		_StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		_StatusBar1_Panel1.Size = New System.Drawing.Size(75, 22)
		_StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
		_StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		_StatusBar1_Panel2.AutoSize = False
		_StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
		_StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
		_StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel3
		'
		_StatusBar1_Panel3.AutoSize = False
		_StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
		_StatusBar1_Panel3.Size = New System.Drawing.Size(81, 22)
		_StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(115406)
		_StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel4
		'
		_StatusBar1_Panel4.AutoSize = False
		_StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
		_StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
		_StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel5
		'
		_StatusBar1_Panel5.AutoSize = False
		_StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
		_StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
		_StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel6
		'
		_StatusBar1_Panel6.AutoSize = False
		_StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
		_StatusBar1_Panel6.Size = New System.Drawing.Size(54, 22)
		_StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel7
		'
		_StatusBar1_Panel7.AutoSize = False
		_StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
		_StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
		_StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel8
		'
		_StatusBar1_Panel8.AutoSize = False
		_StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
		_StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		_StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		_StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
		_StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
		_StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
		_StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmdXLS
		'
		cmdXLS.BackColor = System.Drawing.Color.White
		cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		cmdXLS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
		cmdXLS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdXLS.Location = New System.Drawing.Point(12, 95)
		cmdXLS.Name = Resources2.StringTable.GetString2(32360)
		cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdXLS.Size = New System.Drawing.Size(85, 41)
		cmdXLS.TabIndex = 59
		cmdXLS.Text = Resources2.StringTable.GetString2(925836)
		cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		cmdXLS.UseVisualStyleBackColor = False
		'
		'VatRegisterForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(911, 555)
		Me.Controls.Add(cmdXLS)
		Me.Controls.Add(cmdPrint)
		Me.Controls.Add(chkNascondiImporti)
		Me.Controls.Add(FrameOption)
		Me.Controls.Add(cmdAnnulla)
		Me.Controls.Add(ssTabRegIVA)
		Me.Controls.Add(StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(925858)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = Resources2.StringTable.GetString2(925900)
		FrameOption.ResumeLayout(False)
		FrameOption.PerformLayout()
		ssTabRegIVA.ResumeLayout(False)
		_ssTabRegIVA_TabPage0.ResumeLayout(False)
		CType(gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
		StatusBar1.ResumeLayout(False)
		StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
