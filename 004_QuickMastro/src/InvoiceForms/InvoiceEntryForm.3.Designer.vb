Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.cmdShowFTE = New System.Windows.Forms.Button
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdEraseAllegato = New System.Windows.Forms.Button
		Me.cmdShowAllegato = New System.Windows.Forms.Button
		Me.cmdAllegaIns = New System.Windows.Forms.Button
		Me.cmdNewCliente = New System.Windows.Forms.Button
		Me.cmdAddRecord = New System.Windows.Forms.Button
		Me.cmdSaveBollaCarico = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdCodeBarFile = New System.Windows.Forms.Button
		Me.cmdVebCam = New System.Windows.Forms.Button
		Me.cmdCancella = New System.Windows.Forms.Button
		Me.cmdLastConto = New System.Windows.Forms.Button
		Me.cmdAnnotazioni = New System.Windows.Forms.Button
		Me.frameTotFattura = New System.Windows.Forms.GroupBox
		Me.mskDeskOp = New mrTextbox.mrTextbox
		Me.CeeLabel2 = New System.Windows.Forms.Label
		Me.AmountBox = New mrTextbox.mrTextbox
		Me.chkIVADiCassa = New System.Windows.Forms.CheckBox
		Me.mskTotFattura = New mrTextbox.mrTextbox
		Me.mskNumFT = New mrTextbox.mrTextbox
		Me.txtRitAcconto = New mrTextbox.mrTextbox
		Me.txtAltreRitenute = New mrTextbox.mrTextbox
		Me.txtImpSoggRitenuta = New mrTextbox.mrTextbox
		Me.lblImpSoggRit = New System.Windows.Forms.Label
		Me.lblAltreRitenute = New System.Windows.Forms.Label
		Me.lblRitAcconto = New System.Windows.Forms.Label
		Me.lblNFat = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.lblTotale = New System.Windows.Forms.Label
		Me.frameAllegati = New System.Windows.Forms.GroupBox
		Me.frameClifornitore = New System.Windows.Forms.GroupBox
		Me.lblPartitaIVA = New System.Windows.Forms.Label
		Me.lblPrecFT = New System.Windows.Forms.Label
		Me.mskDeskConto = New mrTextbox.mrTextbox
		Me.mskConto = New mrTextbox.mrTextbox
		Me.lblConto = New System.Windows.Forms.Label
		Me.FrameData = New System.Windows.Forms.GroupBox
		Me.mskDataDoc = New mrTextbox.mrTextbox
		Me.mskDataReg = New mrTextbox.mrTextbox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.lblPeriodoIVA = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Label23 = New System.Windows.Forms.Label
		Me.lblTipoDoc = New System.Windows.Forms.Label
		Me.FrameNumProg = New System.Windows.Forms.GroupBox
		Me.mskProgress = New System.Windows.Forms.Label
		Me.txtTypeDoc = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.FrameDataIVA = New System.Windows.Forms.GroupBox
		Me.txtDataIVA = New mrTextbox.mrTextbox
		Me.chkEscludiCompetenza = New System.Windows.Forms.CheckBox
		Me.lblIVA = New System.Windows.Forms.Label
		Me.SSTabExtra = New System.Windows.Forms.TabControl
		Me._SSTabExtra_TabPage0 = New System.Windows.Forms.TabPage
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
		Me.frameContoIVA = New System.Windows.Forms.GroupBox
		Me.txtCodiceIVA = New mrTextbox.mrTextbox
		Me.txtDescrizioneIVA = New mrTextbox.mrTextbox
		Me.Label22 = New System.Windows.Forms.Label
		Me.lblTotImposta = New System.Windows.Forms.Label
		Me.lblTotProg = New System.Windows.Forms.Label
		Me.lblTotImponibile = New System.Windows.Forms.Label
		Me._SSTabExtra_TabPage1 = New System.Windows.Forms.TabPage
		Me.Frame8 = New System.Windows.Forms.Panel
		Me.chkRatei = New System.Windows.Forms.CheckBox
		Me.frameRatei = New System.Windows.Forms.GroupBox
		Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView
		Me.lblHelpRateo = New System.Windows.Forms.Label
		Me.frameSalva = New System.Windows.Forms.GroupBox
		Me.FrameLato = New System.Windows.Forms.GroupBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.frameElenchi = New System.Windows.Forms.GroupBox
		Me.txtAnnoFatRif = New mrTextbox.mrTextbox
		Me.lable13 = New System.Windows.Forms.Label
		Me.FrameProtIVA = New System.Windows.Forms.GroupBox
		Me.lblRegIVA = New System.Windows.Forms.Label
		Me.lblProtIVA = New System.Windows.Forms.Label
		Me.lblReg = New System.Windows.Forms.Label
		Me.lblProt = New System.Windows.Forms.Label
		Me.LabelMESSAGGIO = New System.Windows.Forms.Label
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel10 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel11 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel12 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel14 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel13 = New System.Windows.Forms.ToolStripStatusLabel
		Me.frameAvantiDietro = New System.Windows.Forms.GroupBox
		Me.btnPrecNum = New System.Windows.Forms.Button
		Me.btnNextNum = New System.Windows.Forms.Button
		Me.LabelMaxLimite = New System.Windows.Forms.Label
		Me.frameTotFattura.SuspendLayout()
		Me.frameAllegati.SuspendLayout()
		Me.frameClifornitore.SuspendLayout()
		Me.FrameData.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.FrameNumProg.SuspendLayout()
		Me.FrameDataIVA.SuspendLayout()
		Me.SSTabExtra.SuspendLayout()
		Me._SSTabExtra_TabPage0.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameContoIVA.SuspendLayout()
		Me._SSTabExtra_TabPage1.SuspendLayout()
		Me.Frame8.SuspendLayout()
		Me.frameRatei.SuspendLayout()
		CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameSalva.SuspendLayout()
		Me.FrameLato.SuspendLayout()
		Me.frameElenchi.SuspendLayout()
		Me.FrameProtIVA.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.frameAvantiDietro.SuspendLayout()
		Me.SuspendLayout()
		'cmdShowFTE
		Me.cmdShowFTE.BackColor = System.Drawing.Color.White
		Me.cmdShowFTE.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdShowFTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdShowFTE.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdShowFTE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdShowFTE.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(478730)), System.Drawing.Image)
		Me.cmdShowFTE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdShowFTE.Location = New System.Drawing.Point(81, 69)
		Me.cmdShowFTE.Margin = New System.Windows.Forms.Padding(0)
		Me.cmdShowFTE.Name = Resources2.StringTable.GetString2(478766)
		Me.cmdShowFTE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdShowFTE.Size = New System.Drawing.Size(118, 38)
		Me.cmdShowFTE.TabIndex = 232
		Me.cmdShowFTE.TabStop = False
		Me.cmdShowFTE.Text = Resources2.StringTable.GetString2(478790)
		Me.cmdShowFTE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdShowFTE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdShowFTE, Resources2.StringTable.GetString2(478842))
		Me.cmdShowFTE.UseVisualStyleBackColor = False
		Me.cmdShowFTE.Visible = False
		'cmdEraseAllegato
		Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
		Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdEraseAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdEraseAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79552)), System.Drawing.Image)
		Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdEraseAllegato.Location = New System.Drawing.Point(5, 104)
		Me.cmdEraseAllegato.Name = Resources2.StringTable.GetString2(79600)
		Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdEraseAllegato.Size = New System.Drawing.Size(65, 44)
		Me.cmdEraseAllegato.TabIndex = 26
		Me.cmdEraseAllegato.Text = Resources2.StringTable.GetString2(314646)
		Me.cmdEraseAllegato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdEraseAllegato, Resources2.StringTable.GetString2(478906))
		Me.cmdEraseAllegato.UseVisualStyleBackColor = False
		'cmdShowAllegato
		Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
		Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdShowAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdShowAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79472)), System.Drawing.Image)
		Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdShowAllegato.Location = New System.Drawing.Point(5, 60)
		Me.cmdShowAllegato.Name = Resources2.StringTable.GetString2(79518)
		Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdShowAllegato.Size = New System.Drawing.Size(65, 43)
		Me.cmdShowAllegato.TabIndex = 25
		Me.cmdShowAllegato.Text = Resources2.StringTable.GetString2(314630)
		Me.cmdShowAllegato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdShowAllegato, Resources2.StringTable.GetString2(479024))
		Me.cmdShowAllegato.UseVisualStyleBackColor = False
		'cmdAllegaIns
		Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
		Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAllegaIns.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAllegaIns.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79404)), System.Drawing.Image)
		Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdAllegaIns.Location = New System.Drawing.Point(5, 16)
		Me.cmdAllegaIns.Name = Resources2.StringTable.GetString2(79444)
		Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAllegaIns.Size = New System.Drawing.Size(65, 43)
		Me.cmdAllegaIns.TabIndex = 24
		Me.cmdAllegaIns.Text = Resources2.StringTable.GetString2(42082)
		Me.cmdAllegaIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdAllegaIns, Resources2.StringTable.GetString2(479108))
		Me.cmdAllegaIns.UseVisualStyleBackColor = False
		'cmdNewCliente
		Me.cmdNewCliente.BackColor = System.Drawing.Color.White
		Me.cmdNewCliente.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNewCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdNewCliente.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNewCliente.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(27080)), System.Drawing.Image)
		Me.cmdNewCliente.Location = New System.Drawing.Point(8, 14)
		Me.cmdNewCliente.Name = Resources2.StringTable.GetString2(27122)
		Me.cmdNewCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNewCliente.Size = New System.Drawing.Size(25, 25)
		Me.cmdNewCliente.TabIndex = 215
		Me.cmdNewCliente.TabStop = False
		Me.cmdNewCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdNewCliente, Resources2.StringTable.GetString2(479234))
		Me.cmdNewCliente.UseVisualStyleBackColor = False
		'cmdAddRecord
		Me.cmdAddRecord.BackColor = System.Drawing.Color.White
		Me.cmdAddRecord.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAddRecord.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddRecord.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAddRecord.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(314664)), System.Drawing.Image)
		Me.cmdAddRecord.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdAddRecord.Location = New System.Drawing.Point(143, 10)
		Me.cmdAddRecord.Name = Resources2.StringTable.GetString2(314704)
		Me.cmdAddRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddRecord.Size = New System.Drawing.Size(45, 42)
		Me.cmdAddRecord.TabIndex = 232
		Me.cmdAddRecord.TabStop = False
		Me.cmdAddRecord.Text = Resources2.StringTable.GetString2(387564)
		Me.cmdAddRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdAddRecord, Resources2.StringTable.GetString2(479304))
		Me.cmdAddRecord.UseVisualStyleBackColor = False
		'cmdSaveBollaCarico
		Me.cmdSaveBollaCarico.BackColor = System.Drawing.Color.White
		Me.cmdSaveBollaCarico.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveBollaCarico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSaveBollaCarico.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveBollaCarico.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveBollaCarico.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(479498)), System.Drawing.Image)
		Me.cmdSaveBollaCarico.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSaveBollaCarico.Location = New System.Drawing.Point(144, 10)
		Me.cmdSaveBollaCarico.Name = Resources2.StringTable.GetString2(479550)
		Me.cmdSaveBollaCarico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveBollaCarico.Size = New System.Drawing.Size(74, 46)
		Me.cmdSaveBollaCarico.TabIndex = 114
		Me.cmdSaveBollaCarico.Text = Resources2.StringTable.GetString2(479590)
		Me.cmdSaveBollaCarico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdSaveBollaCarico, Resources2.StringTable.GetString2(49470))
		Me.cmdSaveBollaCarico.UseVisualStyleBackColor = False
		'cmdOK
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdOK.Location = New System.Drawing.Point(71, 10)
		Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(69, 46)
		Me.cmdOK.TabIndex = 113
		Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
		Me.cmdOK.UseVisualStyleBackColor = False
		'cmdCancel
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCancel.Location = New System.Drawing.Point(7, 10)
		Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(60, 46)
		Me.cmdCancel.TabIndex = 116
		Me.cmdCancel.Text = Resources2.StringTable.GetString2(49088)
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
		Me.cmdCancel.UseVisualStyleBackColor = False
		'cmdCodeBarFile
		Me.cmdCodeBarFile.BackColor = System.Drawing.Color.White
		Me.cmdCodeBarFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCodeBarFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCodeBarFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCodeBarFile.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(479620)), System.Drawing.Image)
		Me.cmdCodeBarFile.Location = New System.Drawing.Point(49, 14)
		Me.cmdCodeBarFile.Name = Resources2.StringTable.GetString2(479664)
		Me.cmdCodeBarFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCodeBarFile.Size = New System.Drawing.Size(57, 39)
		Me.cmdCodeBarFile.TabIndex = 239
		Me.cmdCodeBarFile.TabStop = False
		Me.cmdCodeBarFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdCodeBarFile, Resources2.StringTable.GetString2(479696))
		Me.cmdCodeBarFile.UseVisualStyleBackColor = False
		Me.cmdCodeBarFile.Visible = False
		'cmdVebCam
		Me.cmdVebCam.BackColor = System.Drawing.Color.White
		Me.cmdVebCam.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdVebCam.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdVebCam.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdVebCam.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(479896)), System.Drawing.Image)
		Me.cmdVebCam.Location = New System.Drawing.Point(33, 13)
		Me.cmdVebCam.Name = Resources2.StringTable.GetString2(479930)
		Me.cmdVebCam.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdVebCam.Size = New System.Drawing.Size(57, 39)
		Me.cmdVebCam.TabIndex = 238
		Me.cmdVebCam.TabStop = False
		Me.cmdVebCam.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdVebCam, Resources2.StringTable.GetString2(479952))
		Me.cmdVebCam.UseVisualStyleBackColor = False
		Me.cmdVebCam.Visible = False
		'cmdCancella
		Me.cmdCancella.BackColor = System.Drawing.Color.White
		Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancella.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
		Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCancella.Location = New System.Drawing.Point(222, 10)
		Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
		Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancella.Size = New System.Drawing.Size(57, 46)
		Me.cmdCancella.TabIndex = 115
		Me.cmdCancella.Text = Resources2.StringTable.GetString2(32246)
		Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdCancella, Resources2.StringTable.GetString2(49470))
		Me.cmdCancella.UseVisualStyleBackColor = False
		Me.cmdCancella.Visible = False
		'cmdLastConto
		Me.cmdLastConto.BackColor = System.Drawing.Color.White
		Me.cmdLastConto.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLastConto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdLastConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdLastConto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLastConto.Location = New System.Drawing.Point(40, 13)
		Me.cmdLastConto.Name = Resources2.StringTable.GetString2(480090)
		Me.cmdLastConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLastConto.Size = New System.Drawing.Size(80, 26)
		Me.cmdLastConto.TabIndex = 235
		Me.cmdLastConto.TabStop = False
		Me.cmdLastConto.Text = Resources2.StringTable.GetString2(480118)
		Me.ToolTip1.SetToolTip(Me.cmdLastConto, Resources2.StringTable.GetString2(480146))
		Me.cmdLastConto.UseVisualStyleBackColor = False
		'cmdAnnotazioni
		Me.cmdAnnotazioni.BackColor = System.Drawing.Color.White
		Me.cmdAnnotazioni.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnotazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnotazioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAnnotazioni.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnotazioni.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(480264)), System.Drawing.Image)
		Me.cmdAnnotazioni.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdAnnotazioni.Location = New System.Drawing.Point(7, 153)
		Me.cmdAnnotazioni.Name = Resources2.StringTable.GetString2(480308)
		Me.cmdAnnotazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnotazioni.Size = New System.Drawing.Size(65, 58)
		Me.cmdAnnotazioni.TabIndex = 231
		Me.cmdAnnotazioni.TabStop = False
		Me.cmdAnnotazioni.Text = Resources2.StringTable.GetString2(480340)
		Me.cmdAnnotazioni.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdAnnotazioni.UseVisualStyleBackColor = False
		'frameTotFattura
		Me.frameTotFattura.BackColor = System.Drawing.Color.Transparent
		Me.frameTotFattura.Controls.Add(Me.mskDeskOp)
		Me.frameTotFattura.Controls.Add(Me.CeeLabel2)
		Me.frameTotFattura.Controls.Add(Me.AmountBox)
		Me.frameTotFattura.Controls.Add(Me.chkIVADiCassa)
		Me.frameTotFattura.Controls.Add(Me.mskTotFattura)
		Me.frameTotFattura.Controls.Add(Me.mskNumFT)
		Me.frameTotFattura.Controls.Add(Me.txtRitAcconto)
		Me.frameTotFattura.Controls.Add(Me.txtAltreRitenute)
		Me.frameTotFattura.Controls.Add(Me.txtImpSoggRitenuta)
		Me.frameTotFattura.Controls.Add(Me.lblImpSoggRit)
		Me.frameTotFattura.Controls.Add(Me.lblAltreRitenute)
		Me.frameTotFattura.Controls.Add(Me.lblRitAcconto)
		Me.frameTotFattura.Controls.Add(Me.lblNFat)
		Me.frameTotFattura.Controls.Add(Me.Label6)
		Me.frameTotFattura.Controls.Add(Me.lblTotale)
		Me.frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameTotFattura.Location = New System.Drawing.Point(75, 148)
		Me.frameTotFattura.Name = Resources2.StringTable.GetString2(27566)
		Me.frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
		Me.frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTotFattura.Size = New System.Drawing.Size(929, 81)
		Me.frameTotFattura.TabIndex = 6
		Me.frameTotFattura.TabStop = False
		'mskDeskOp
		Me.mskDeskOp.AllowEmptyDateTextValue = False
		Me.mskDeskOp.AllowNegative = False
		Me.mskDeskOp.AutoTab = False
		Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
		Me.mskDeskOp.BP = False
		Me.mskDeskOp.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskDeskOp.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskDeskOp.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskDeskOp.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskDeskOp.CtlEnabled = True
		Me.mskDeskOp.DecimalPlaces = 0
		Me.mskDeskOp.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskDeskOp.Enabled = False
		Me.mskDeskOp.ErrorBeep = False
		Me.mskDeskOp.Flash = False
		Me.mskDeskOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.mskDeskOp.IsTextToBeSelected = False
		Me.mskDeskOp.Location = New System.Drawing.Point(296, 11)
		Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskDeskOp.MaxLength = 50
		Me.mskDeskOp.MaxNumber = 0
		Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskDeskOp.MinNumber = 0
		Me.mskDeskOp.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskDeskOp.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskDeskOp.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskDeskOp.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.mskDeskOp.Name = Resources2.StringTable.GetString2(315730)
		Me.mskDeskOp.NegativeAllowed = False
		Me.mskDeskOp.NumericEmptyIsNotZero = False
		Me.mskDeskOp.Range = False
		Me.mskDeskOp.RangeMax = 0
		Me.mskDeskOp.RangeMin = 0
		Me.mskDeskOp.ReadOnly = True
		Me.mskDeskOp.ShortcutsEnabled = False
		Me.mskDeskOp.ShowCalendar = False
		Me.mskDeskOp.Size = New System.Drawing.Size(445, 22)
		Me.mskDeskOp.TabIndex = 8
		Me.mskDeskOp.TabStop = False
		Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.mskDeskOp.ValidCharaters = ""
		Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 38, 8, 613)
		Me.mskDeskOp.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'CeeLabel2
		Me.CeeLabel2.BackColor = System.Drawing.Color.Transparent
		Me.CeeLabel2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CeeLabel2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CeeLabel2.ForeColor = System.Drawing.Color.Black
		Me.CeeLabel2.Location = New System.Drawing.Point(749, 7)
		Me.CeeLabel2.Name = Resources2.StringTable.GetString2(27268)
		Me.CeeLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CeeLabel2.Size = New System.Drawing.Size(128, 29)
		Me.CeeLabel2.TabIndex = 95
		Me.CeeLabel2.Text = Resources2.StringTable.GetString2(27284)
		Me.CeeLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'AmountBox
		Me.AmountBox.AllowEmptyDateTextValue = False
		Me.AmountBox.AllowNegative = False
		Me.AmountBox.AutoTab = True
		Me.AmountBox.BorderColor = System.Drawing.Color.Black
		Me.AmountBox.BP = False
		Me.AmountBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.AmountBox.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.AmountBox.CMcut = Resources2.StringTable.GetString2(17832)
		Me.AmountBox.CMdel = Resources2.StringTable.GetString2(17842)
		Me.AmountBox.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.AmountBox.CtlEnabled = True
		Me.AmountBox.DecimalPlaces = 0
		Me.AmountBox.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.AmountBox.ErrorBeep = False
		Me.AmountBox.Flash = False
		Me.AmountBox.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AmountBox.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.AmountBox.IsTextToBeSelected = False
		Me.AmountBox.Location = New System.Drawing.Point(881, 8)
		Me.AmountBox.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.AmountBox.MaxLength = 1
		Me.AmountBox.MaxNumber = 0
		Me.AmountBox.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.AmountBox.MinNumber = 0
		Me.AmountBox.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.AmountBox.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.AmountBox.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.AmountBox.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.AmountBox.Name = Resources2.StringTable.GetString2(27252)
		Me.AmountBox.NegativeAllowed = False
		Me.AmountBox.NumericEmptyIsNotZero = False
		Me.AmountBox.Range = False
		Me.AmountBox.RangeMax = 0
		Me.AmountBox.RangeMin = 0
		Me.AmountBox.ShortcutsEnabled = False
		Me.AmountBox.ShowCalendar = False
		Me.AmountBox.Size = New System.Drawing.Size(25, 22)
		Me.AmountBox.TabIndex = 9
		Me.AmountBox.TabStop = False
		Me.AmountBox.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.AmountBox.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.AmountBox.ValidCharaters = ""
		Me.AmountBox.Value = New Date(2024, 7, 10, 17, 38, 8, 620)
		Me.AmountBox.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'chkIVADiCassa
		Me.chkIVADiCassa.BackColor = System.Drawing.Color.Transparent
		Me.chkIVADiCassa.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkIVADiCassa.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIVADiCassa.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIVADiCassa.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkIVADiCassa.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkIVADiCassa.Location = New System.Drawing.Point(717, 34)
		Me.chkIVADiCassa.Name = Resources2.StringTable.GetString2(480370)
		Me.chkIVADiCassa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIVADiCassa.Size = New System.Drawing.Size(189, 15)
		Me.chkIVADiCassa.TabIndex = 213
		Me.chkIVADiCassa.Text = Resources2.StringTable.GetString2(480400)
		Me.chkIVADiCassa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkIVADiCassa.UseVisualStyleBackColor = False
		'mskTotFattura
		Me.mskTotFattura.AllowEmptyDateTextValue = False
		Me.mskTotFattura.AllowNegative = True
		Me.mskTotFattura.AutoTab = False
		Me.mskTotFattura.BorderColor = System.Drawing.Color.Black
		Me.mskTotFattura.BP = False
		Me.mskTotFattura.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskTotFattura.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskTotFattura.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskTotFattura.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskTotFattura.CtlEnabled = True
		Me.mskTotFattura.DecimalPlaces = 2
		Me.mskTotFattura.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskTotFattura.ErrorBeep = False
		Me.mskTotFattura.Flash = False
		Me.mskTotFattura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskTotFattura.InputType = mrTextbox.mrTextbox._IType.tpValuta
		Me.mskTotFattura.IsTextToBeSelected = True
		Me.mskTotFattura.Location = New System.Drawing.Point(786, 51)
		Me.mskTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskTotFattura.MaxLength = 50
		Me.mskTotFattura.MaxNumber = 0
		Me.mskTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskTotFattura.MinNumber = 0
		Me.mskTotFattura.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskTotFattura.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskTotFattura.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskTotFattura.mrTextType = mrTextbox.mrTextbox._TextType.Currency_Type
		Me.mskTotFattura.Name = Resources2.StringTable.GetString2(480448)
		Me.mskTotFattura.NegativeAllowed = True
		Me.mskTotFattura.NumericEmptyIsNotZero = False
		Me.mskTotFattura.Range = False
		Me.mskTotFattura.RangeMax = 0
		Me.mskTotFattura.RangeMin = 0
		Me.mskTotFattura.ShortcutsEnabled = False
		Me.mskTotFattura.ShowCalendar = False
		Me.mskTotFattura.Size = New System.Drawing.Size(120, 25)
		Me.mskTotFattura.TabIndex = 13
		Me.mskTotFattura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.mskTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.Point_
		Me.mskTotFattura.ValidCharaters = ""
		Me.mskTotFattura.Value = New Date(2024, 7, 10, 17, 38, 8, 636)
		Me.mskTotFattura.WhatType = mrTextbox.mrTextbox._TypeOf.Decimal_Placed
		'mskNumFT
		Me.mskNumFT.AllowEmptyDateTextValue = False
		Me.mskNumFT.AllowNegative = False
		Me.mskNumFT.AutoTab = False
		Me.mskNumFT.BorderColor = System.Drawing.Color.Black
		Me.mskNumFT.BP = False
		Me.mskNumFT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.mskNumFT.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskNumFT.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskNumFT.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskNumFT.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskNumFT.CtlEnabled = True
		Me.mskNumFT.DecimalPlaces = 0
		Me.mskNumFT.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskNumFT.ErrorBeep = False
		Me.mskNumFT.Flash = False
		Me.mskNumFT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskNumFT.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.mskNumFT.IsTextToBeSelected = True
		Me.mskNumFT.Location = New System.Drawing.Point(85, 11)
		Me.mskNumFT.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskNumFT.MaxLength = 50
		Me.mskNumFT.MaxNumber = 0
		Me.mskNumFT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskNumFT.MinNumber = 0
		Me.mskNumFT.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskNumFT.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskNumFT.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskNumFT.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.mskNumFT.Name = Resources2.StringTable.GetString2(480478)
		Me.mskNumFT.NegativeAllowed = False
		Me.mskNumFT.NumericEmptyIsNotZero = False
		Me.mskNumFT.Range = False
		Me.mskNumFT.RangeMax = 0
		Me.mskNumFT.RangeMin = 0
		Me.mskNumFT.ShortcutsEnabled = False
		Me.mskNumFT.ShowCalendar = False
		Me.mskNumFT.Size = New System.Drawing.Size(137, 22)
		Me.mskNumFT.TabIndex = 7
		Me.mskNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.mskNumFT.ValidCharaters = ""
		Me.mskNumFT.Value = New Date(2024, 7, 10, 17, 38, 8, 643)
		Me.mskNumFT.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'txtRitAcconto
		Me.txtRitAcconto.AllowEmptyDateTextValue = False
		Me.txtRitAcconto.AllowNegative = False
		Me.txtRitAcconto.AutoTab = False
		Me.txtRitAcconto.BorderColor = System.Drawing.Color.Black
		Me.txtRitAcconto.BP = False
		Me.txtRitAcconto.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtRitAcconto.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtRitAcconto.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtRitAcconto.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtRitAcconto.CtlEnabled = True
		Me.txtRitAcconto.DecimalPlaces = 0
		Me.txtRitAcconto.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtRitAcconto.ErrorBeep = False
		Me.txtRitAcconto.Flash = False
		Me.txtRitAcconto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRitAcconto.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.txtRitAcconto.IsTextToBeSelected = True
		Me.txtRitAcconto.Location = New System.Drawing.Point(269, 51)
		Me.txtRitAcconto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtRitAcconto.MaxLength = 50
		Me.txtRitAcconto.MaxNumber = 0
		Me.txtRitAcconto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtRitAcconto.MinNumber = 0
		Me.txtRitAcconto.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtRitAcconto.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtRitAcconto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtRitAcconto.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.txtRitAcconto.Name = Resources2.StringTable.GetString2(480498)
		Me.txtRitAcconto.NegativeAllowed = False
		Me.txtRitAcconto.NumericEmptyIsNotZero = False
		Me.txtRitAcconto.Range = False
		Me.txtRitAcconto.RangeMax = 0
		Me.txtRitAcconto.RangeMin = 0
		Me.txtRitAcconto.ShortcutsEnabled = False
		Me.txtRitAcconto.ShowCalendar = False
		Me.txtRitAcconto.Size = New System.Drawing.Size(92, 25)
		Me.txtRitAcconto.TabIndex = 11
		Me.txtRitAcconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtRitAcconto.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtRitAcconto.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtRitAcconto.ValidCharaters = ""
		Me.txtRitAcconto.Value = New Date(2024, 7, 10, 17, 38, 8, 649)
		Me.txtRitAcconto.Visible = False
		Me.txtRitAcconto.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'txtAltreRitenute
		Me.txtAltreRitenute.AllowEmptyDateTextValue = False
		Me.txtAltreRitenute.AllowNegative = False
		Me.txtAltreRitenute.AutoTab = False
		Me.txtAltreRitenute.BorderColor = System.Drawing.Color.Black
		Me.txtAltreRitenute.BP = False
		Me.txtAltreRitenute.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAltreRitenute.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAltreRitenute.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAltreRitenute.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAltreRitenute.CtlEnabled = True
		Me.txtAltreRitenute.DecimalPlaces = 0
		Me.txtAltreRitenute.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAltreRitenute.ErrorBeep = False
		Me.txtAltreRitenute.Flash = False
		Me.txtAltreRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAltreRitenute.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.txtAltreRitenute.IsTextToBeSelected = True
		Me.txtAltreRitenute.Location = New System.Drawing.Point(484, 51)
		Me.txtAltreRitenute.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtAltreRitenute.MaxLength = 50
		Me.txtAltreRitenute.MaxNumber = 0
		Me.txtAltreRitenute.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtAltreRitenute.MinNumber = 0
		Me.txtAltreRitenute.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtAltreRitenute.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtAltreRitenute.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtAltreRitenute.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.txtAltreRitenute.Name = Resources2.StringTable.GetString2(480528)
		Me.txtAltreRitenute.NegativeAllowed = False
		Me.txtAltreRitenute.NumericEmptyIsNotZero = False
		Me.txtAltreRitenute.Range = False
		Me.txtAltreRitenute.RangeMax = 0
		Me.txtAltreRitenute.RangeMin = 0
		Me.txtAltreRitenute.ShortcutsEnabled = False
		Me.txtAltreRitenute.ShowCalendar = False
		Me.txtAltreRitenute.Size = New System.Drawing.Size(84, 25)
		Me.txtAltreRitenute.TabIndex = 12
		Me.txtAltreRitenute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtAltreRitenute.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtAltreRitenute.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtAltreRitenute.ValidCharaters = ""
		Me.txtAltreRitenute.Value = New Date(2024, 7, 10, 17, 38, 8, 653)
		Me.txtAltreRitenute.Visible = False
		Me.txtAltreRitenute.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'txtImpSoggRitenuta
		Me.txtImpSoggRitenuta.AllowEmptyDateTextValue = False
		Me.txtImpSoggRitenuta.AllowNegative = False
		Me.txtImpSoggRitenuta.AutoTab = False
		Me.txtImpSoggRitenuta.BorderColor = System.Drawing.Color.Black
		Me.txtImpSoggRitenuta.BP = False
		Me.txtImpSoggRitenuta.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtImpSoggRitenuta.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtImpSoggRitenuta.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtImpSoggRitenuta.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtImpSoggRitenuta.CtlEnabled = True
		Me.txtImpSoggRitenuta.DecimalPlaces = 0
		Me.txtImpSoggRitenuta.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtImpSoggRitenuta.ErrorBeep = False
		Me.txtImpSoggRitenuta.Flash = False
		Me.txtImpSoggRitenuta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtImpSoggRitenuta.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.txtImpSoggRitenuta.IsTextToBeSelected = True
		Me.txtImpSoggRitenuta.Location = New System.Drawing.Point(96, 51)
		Me.txtImpSoggRitenuta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtImpSoggRitenuta.MaxLength = 50
		Me.txtImpSoggRitenuta.MaxNumber = 0
		Me.txtImpSoggRitenuta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtImpSoggRitenuta.MinNumber = 0
		Me.txtImpSoggRitenuta.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtImpSoggRitenuta.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtImpSoggRitenuta.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtImpSoggRitenuta.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.txtImpSoggRitenuta.Name = Resources2.StringTable.GetString2(480564)
		Me.txtImpSoggRitenuta.NegativeAllowed = False
		Me.txtImpSoggRitenuta.NumericEmptyIsNotZero = False
		Me.txtImpSoggRitenuta.Range = False
		Me.txtImpSoggRitenuta.RangeMax = 0
		Me.txtImpSoggRitenuta.RangeMin = 0
		Me.txtImpSoggRitenuta.ShortcutsEnabled = False
		Me.txtImpSoggRitenuta.ShowCalendar = False
		Me.txtImpSoggRitenuta.Size = New System.Drawing.Size(90, 25)
		Me.txtImpSoggRitenuta.TabIndex = 10
		Me.txtImpSoggRitenuta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtImpSoggRitenuta.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtImpSoggRitenuta.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtImpSoggRitenuta.ValidCharaters = ""
		Me.txtImpSoggRitenuta.Value = New Date(2024, 7, 10, 17, 38, 8, 657)
		Me.txtImpSoggRitenuta.Visible = False
		Me.txtImpSoggRitenuta.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'lblImpSoggRit
		Me.lblImpSoggRit.BackColor = System.Drawing.Color.Transparent
		Me.lblImpSoggRit.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImpSoggRit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblImpSoggRit.ForeColor = System.Drawing.Color.Black
		Me.lblImpSoggRit.Location = New System.Drawing.Point(4, 47)
		Me.lblImpSoggRit.Name = Resources2.StringTable.GetString2(480604)
		Me.lblImpSoggRit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImpSoggRit.Size = New System.Drawing.Size(89, 29)
		Me.lblImpSoggRit.TabIndex = 234
		Me.lblImpSoggRit.Text = Resources2.StringTable.GetString2(480634)
		Me.lblImpSoggRit.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblImpSoggRit.Visible = False
		'lblAltreRitenute
		Me.lblAltreRitenute.BackColor = System.Drawing.Color.Transparent
		Me.lblAltreRitenute.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAltreRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAltreRitenute.ForeColor = System.Drawing.Color.Black
		Me.lblAltreRitenute.Location = New System.Drawing.Point(363, 47)
		Me.lblAltreRitenute.Name = Resources2.StringTable.GetString2(480688)
		Me.lblAltreRitenute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAltreRitenute.Size = New System.Drawing.Size(119, 30)
		Me.lblAltreRitenute.TabIndex = 209
		Me.lblAltreRitenute.Text = Resources2.StringTable.GetString2(480724)
		Me.lblAltreRitenute.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblAltreRitenute.Visible = False
		'lblRitAcconto
		Me.lblRitAcconto.BackColor = System.Drawing.Color.Transparent
		Me.lblRitAcconto.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRitAcconto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRitAcconto.ForeColor = System.Drawing.Color.Black
		Me.lblRitAcconto.Location = New System.Drawing.Point(187, 47)
		Me.lblRitAcconto.Name = Resources2.StringTable.GetString2(480784)
		Me.lblRitAcconto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRitAcconto.Size = New System.Drawing.Size(81, 30)
		Me.lblRitAcconto.TabIndex = 106
		Me.lblRitAcconto.Text = Resources2.StringTable.GetString2(480814)
		Me.lblRitAcconto.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblRitAcconto.Visible = False
		'lblNFat
		Me.lblNFat.BackColor = System.Drawing.Color.Transparent
		Me.lblNFat.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNFat.ForeColor = System.Drawing.Color.Black
		Me.lblNFat.Location = New System.Drawing.Point(4, 16)
		Me.lblNFat.Name = Resources2.StringTable.GetString2(480856)
		Me.lblNFat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNFat.Size = New System.Drawing.Size(84, 17)
		Me.lblNFat.TabIndex = 91
		Me.lblNFat.Text = Resources2.StringTable.GetString2(480874)
		Me.lblNFat.TextAlign = System.Drawing.ContentAlignment.TopRight
		'Label6
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(220, 15)
		Me.Label6.Name = Resources2.StringTable.GetString2(48020)
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(74, 18)
		Me.Label6.TabIndex = 90
		Me.Label6.Text = Resources2.StringTable.GetString2(232066)
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'lblTotale
		Me.lblTotale.BackColor = System.Drawing.Color.Transparent
		Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotale.ForeColor = System.Drawing.Color.Black
		Me.lblTotale.Location = New System.Drawing.Point(660, 59)
		Me.lblTotale.Name = Resources2.StringTable.GetString2(27804)
		Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotale.Size = New System.Drawing.Size(123, 17)
		Me.lblTotale.TabIndex = 89
		Me.lblTotale.Text = Resources2.StringTable.GetString2(27826)
		Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'frameAllegati
		Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
		Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
		Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
		Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
		Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameAllegati.Location = New System.Drawing.Point(1, 231)
		Me.frameAllegati.Name = Resources2.StringTable.GetString2(82346)
		Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
		Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameAllegati.Size = New System.Drawing.Size(75, 152)
		Me.frameAllegati.TabIndex = 23
		Me.frameAllegati.TabStop = False
		Me.frameAllegati.Text = Resources2.StringTable.GetString2(82376)
		'frameClifornitore
		Me.frameClifornitore.BackColor = System.Drawing.Color.Transparent
		Me.frameClifornitore.Controls.Add(Me.lblPartitaIVA)
		Me.frameClifornitore.Controls.Add(Me.lblPrecFT)
		Me.frameClifornitore.Controls.Add(Me.cmdLastConto)
		Me.frameClifornitore.Controls.Add(Me.cmdNewCliente)
		Me.frameClifornitore.Controls.Add(Me.mskDeskConto)
		Me.frameClifornitore.Controls.Add(Me.mskConto)
		Me.frameClifornitore.Controls.Add(Me.lblConto)
		Me.frameClifornitore.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameClifornitore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.frameClifornitore.Location = New System.Drawing.Point(269, 94)
		Me.frameClifornitore.Name = Resources2.StringTable.GetString2(57954)
		Me.frameClifornitore.Padding = New System.Windows.Forms.Padding(0)
		Me.frameClifornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameClifornitore.Size = New System.Drawing.Size(649, 61)
		Me.frameClifornitore.TabIndex = 4
		Me.frameClifornitore.TabStop = False
		Me.frameClifornitore.Text = Resources2.StringTable.GetString2(266954)
		'lblPartitaIVA
		Me.lblPartitaIVA.BackColor = System.Drawing.Color.Transparent
		Me.lblPartitaIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPartitaIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPartitaIVA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPartitaIVA.Location = New System.Drawing.Point(259, 40)
		Me.lblPartitaIVA.Name = Resources2.StringTable.GetString2(480902)
		Me.lblPartitaIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPartitaIVA.Size = New System.Drawing.Size(381, 16)
		Me.lblPartitaIVA.TabIndex = 197
		Me.lblPartitaIVA.Text = Resources2.StringTable.GetString2(27430)
		'lblPrecFT
		Me.lblPrecFT.BackColor = System.Drawing.Color.Transparent
		Me.lblPrecFT.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPrecFT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPrecFT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblPrecFT.Location = New System.Drawing.Point(4, 41)
		Me.lblPrecFT.Name = Resources2.StringTable.GetString2(480932)
		Me.lblPrecFT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPrecFT.Size = New System.Drawing.Size(254, 15)
		Me.lblPrecFT.TabIndex = 230
		Me.lblPrecFT.Text = Resources2.StringTable.GetString2(90112)
		Me.lblPrecFT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'mskDeskConto
		Me.mskDeskConto.AllowEmptyDateTextValue = False
		Me.mskDeskConto.AllowNegative = False
		Me.mskDeskConto.AutoTab = False
		Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
		Me.mskDeskConto.BP = False
		Me.mskDeskConto.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskDeskConto.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskDeskConto.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskDeskConto.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskDeskConto.CtlEnabled = True
		Me.mskDeskConto.DecimalPlaces = 0
		Me.mskDeskConto.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskDeskConto.Enabled = False
		Me.mskDeskConto.ErrorBeep = False
		Me.mskDeskConto.Flash = False
		Me.mskDeskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.mskDeskConto.IsTextToBeSelected = False
		Me.mskDeskConto.Location = New System.Drawing.Point(258, 15)
		Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskDeskConto.MaxLength = 50
		Me.mskDeskConto.MaxNumber = 0
		Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskDeskConto.MinNumber = 0
		Me.mskDeskConto.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskDeskConto.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskDeskConto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskDeskConto.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.mskDeskConto.Name = Resources2.StringTable.GetString2(27224)
		Me.mskDeskConto.NegativeAllowed = False
		Me.mskDeskConto.NumericEmptyIsNotZero = False
		Me.mskDeskConto.Range = False
		Me.mskDeskConto.RangeMax = 0
		Me.mskDeskConto.RangeMin = 0
		Me.mskDeskConto.ShortcutsEnabled = False
		Me.mskDeskConto.ShowCalendar = False
		Me.mskDeskConto.Size = New System.Drawing.Size(385, 22)
		Me.mskDeskConto.TabIndex = 78
		Me.mskDeskConto.TabStop = False
		Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.mskDeskConto.ValidCharaters = ""
		Me.mskDeskConto.Value = New Date(2024, 7, 10, 17, 38, 8, 680)
		Me.mskDeskConto.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'mskConto
		Me.mskConto.AllowEmptyDateTextValue = False
		Me.mskConto.AllowNegative = False
		Me.mskConto.AutoTab = False
		Me.mskConto.BorderColor = System.Drawing.Color.Black
		Me.mskConto.BP = False
		Me.mskConto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.mskConto.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskConto.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskConto.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskConto.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskConto.CtlEnabled = True
		Me.mskConto.DecimalPlaces = 0
		Me.mskConto.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskConto.ErrorBeep = False
		Me.mskConto.Flash = False
		Me.mskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskConto.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.mskConto.IsTextToBeSelected = False
		Me.mskConto.Location = New System.Drawing.Point(184, 15)
		Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MaxLength = 50
		Me.mskConto.MaxNumber = 0
		Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MinNumber = 0
		Me.mskConto.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskConto.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskConto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskConto.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.mskConto.Name = Resources2.StringTable.GetString2(203246)
		Me.mskConto.NegativeAllowed = False
		Me.mskConto.NumericEmptyIsNotZero = False
		Me.mskConto.Range = False
		Me.mskConto.RangeMax = 0
		Me.mskConto.RangeMin = 0
		Me.mskConto.ShortcutsEnabled = False
		Me.mskConto.ShowCalendar = False
		Me.mskConto.Size = New System.Drawing.Size(68, 22)
		Me.mskConto.TabIndex = 5
		Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.mskConto.ValidCharaters = ""
		Me.mskConto.Value = New Date(2024, 7, 10, 17, 38, 8, 684)
		Me.mskConto.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'lblConto
		Me.lblConto.BackColor = System.Drawing.Color.Transparent
		Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblConto.ForeColor = System.Drawing.Color.Black
		Me.lblConto.Location = New System.Drawing.Point(124, 18)
		Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
		Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblConto.Size = New System.Drawing.Size(59, 17)
		Me.lblConto.TabIndex = 79
		Me.lblConto.Text = Resources2.StringTable.GetString2(101536)
		Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
		'FrameData
		Me.FrameData.BackColor = System.Drawing.Color.Transparent
		Me.FrameData.Controls.Add(Me.mskDataDoc)
		Me.FrameData.Controls.Add(Me.mskDataReg)
		Me.FrameData.Controls.Add(Me.Label3)
		Me.FrameData.Controls.Add(Me.Label4)
		Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameData.Location = New System.Drawing.Point(624, 0)
		Me.FrameData.Name = Resources2.StringTable.GetString2(295410)
		Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameData.Size = New System.Drawing.Size(381, 46)
		Me.FrameData.TabIndex = 80
		Me.FrameData.TabStop = False
		'mskDataDoc
		Me.mskDataDoc.AllowEmptyDateTextValue = False
		Me.mskDataDoc.AllowNegative = False
		Me.mskDataDoc.AutoTab = False
		Me.mskDataDoc.BorderColor = System.Drawing.Color.Black
		Me.mskDataDoc.BP = True
		Me.mskDataDoc.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskDataDoc.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskDataDoc.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskDataDoc.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskDataDoc.CtlEnabled = True
		Me.mskDataDoc.DecimalPlaces = 0
		Me.mskDataDoc.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskDataDoc.ErrorBeep = True
		Me.mskDataDoc.Flash = False
		Me.mskDataDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.tpData
		Me.mskDataDoc.IsTextToBeSelected = True
		Me.mskDataDoc.Location = New System.Drawing.Point(285, 14)
		Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskDataDoc.MaxLength = 10
		Me.mskDataDoc.MaxNumber = 0
		Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskDataDoc.MinNumber = 0
		Me.mskDataDoc.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskDataDoc.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskDataDoc.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskDataDoc.mrTextType = mrTextbox.mrTextbox._TextType.Date_Range_Type
		Me.mskDataDoc.Name = Resources2.StringTable.GetString2(315016)
		Me.mskDataDoc.NegativeAllowed = False
		Me.mskDataDoc.NumericEmptyIsNotZero = False
		Me.mskDataDoc.Range = False
		Me.mskDataDoc.RangeMax = 0
		Me.mskDataDoc.RangeMin = 0
		Me.mskDataDoc.ShortcutsEnabled = False
		Me.mskDataDoc.ShowCalendar = True
		Me.mskDataDoc.Size = New System.Drawing.Size(93, 22)
		Me.mskDataDoc.TabIndex = 1
		Me.mskDataDoc.Text = Resources2.StringTable.GetString2(315040)
		Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.mskDataDoc.ValidCharaters = ""
		Me.mskDataDoc.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
		Me.mskDataDoc.WhatType = mrTextbox.mrTextbox._TypeOf.isDate
		'mskDataReg
		Me.mskDataReg.AllowEmptyDateTextValue = False
		Me.mskDataReg.AllowNegative = False
		Me.mskDataReg.AutoTab = False
		Me.mskDataReg.BorderColor = System.Drawing.Color.Black
		Me.mskDataReg.BP = True
		Me.mskDataReg.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskDataReg.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskDataReg.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskDataReg.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskDataReg.CtlEnabled = True
		Me.mskDataReg.DecimalPlaces = 0
		Me.mskDataReg.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskDataReg.ErrorBeep = True
		Me.mskDataReg.Flash = False
		Me.mskDataReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.tpData
		Me.mskDataReg.IsTextToBeSelected = True
		Me.mskDataReg.Location = New System.Drawing.Point(103, 14)
		Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskDataReg.MaxLength = 10
		Me.mskDataReg.MaxNumber = 0
		Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskDataReg.MinNumber = 0
		Me.mskDataReg.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.mskDataReg.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.mskDataReg.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.mskDataReg.mrTextType = mrTextbox.mrTextbox._TextType.Date_Range_Type
		Me.mskDataReg.Name = Resources2.StringTable.GetString2(285560)
		Me.mskDataReg.NegativeAllowed = False
		Me.mskDataReg.NumericEmptyIsNotZero = False
		Me.mskDataReg.Range = False
		Me.mskDataReg.RangeMax = 0
		Me.mskDataReg.RangeMin = 0
		Me.mskDataReg.ShortcutsEnabled = False
		Me.mskDataReg.ShowCalendar = True
		Me.mskDataReg.Size = New System.Drawing.Size(94, 22)
		Me.mskDataReg.TabIndex = 0
		Me.mskDataReg.Text = Resources2.StringTable.GetString2(315040)
		Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.mskDataReg.ValidCharaters = ""
		Me.mskDataReg.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
		Me.mskDataReg.WhatType = mrTextbox.mrTextbox._TypeOf.isDate
		'Label3
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.ImageAlign = System.Drawing.ContentAlignment.BottomRight
		Me.Label3.Location = New System.Drawing.Point(3, 17)
		Me.Label3.Name = Resources2.StringTable.GetString2(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(100, 17)
		Me.Label3.TabIndex = 82
		Me.Label3.Text = Resources2.StringTable.GetString2(258342)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'Label4
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.ImageAlign = System.Drawing.ContentAlignment.BottomRight
		Me.Label4.Location = New System.Drawing.Point(182, 17)
		Me.Label4.Name = Resources2.StringTable.GetString2(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(106, 17)
		Me.Label4.TabIndex = 81
		Me.Label4.Text = Resources2.StringTable.GetString2(315064)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'Frame5
		Me.Frame5.BackColor = System.Drawing.Color.Transparent
		Me.Frame5.Controls.Add(Me.lblPeriodoIVA)
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(473, 0)
		Me.Frame5.Name = Resources2.StringTable.GetString2(73950)
		Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(152, 46)
		Me.Frame5.TabIndex = 98
		Me.Frame5.TabStop = False
		Me.Frame5.Text = Resources2.StringTable.GetString2(480954)
		'lblPeriodoIVA
		Me.lblPeriodoIVA.BackColor = System.Drawing.Color.Transparent
		Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPeriodoIVA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPeriodoIVA.Location = New System.Drawing.Point(4, 19)
		Me.lblPeriodoIVA.Name = Resources2.StringTable.GetString2(480980)
		Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPeriodoIVA.Size = New System.Drawing.Size(144, 17)
		Me.lblPeriodoIVA.TabIndex = 99
		Me.lblPeriodoIVA.Text = Resources2.StringTable.GetString2(421288)
		Me.lblPeriodoIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'Frame2
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.Label23)
		Me.Frame2.Controls.Add(Me.lblTipoDoc)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(473, 38)
		Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(257, 64)
		Me.Frame2.TabIndex = 96
		Me.Frame2.TabStop = False
		'Label23
		Me.Label23.BackColor = System.Drawing.Color.Transparent
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.ForeColor = System.Drawing.Color.Black
		Me.Label23.Location = New System.Drawing.Point(5, 29)
		Me.Label23.Name = Resources2.StringTable.GetString2(41268)
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(244, 31)
		Me.Label23.TabIndex = 219
		Me.Label23.Text = Resources2.StringTable.GetString2(481010)
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'lblTipoDoc
		Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
		Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTipoDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTipoDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblTipoDoc.Location = New System.Drawing.Point(3, 9)
		Me.lblTipoDoc.Name = Resources2.StringTable.GetString2(315098)
		Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTipoDoc.Size = New System.Drawing.Size(249, 19)
		Me.lblTipoDoc.TabIndex = 97
		Me.lblTipoDoc.Text = Resources2.StringTable.GetString2(481130)
		Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'FrameNumProg
		Me.FrameNumProg.BackColor = System.Drawing.Color.Transparent
		Me.FrameNumProg.Controls.Add(Me.cmdAddRecord)
		Me.FrameNumProg.Controls.Add(Me.mskProgress)
		Me.FrameNumProg.Controls.Add(Me.txtTypeDoc)
		Me.FrameNumProg.Controls.Add(Me.Label1)
		Me.FrameNumProg.Controls.Add(Me.Label2)
		Me.FrameNumProg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameNumProg.Location = New System.Drawing.Point(283, 0)
		Me.FrameNumProg.Name = Resources2.StringTable.GetString2(314746)
		Me.FrameNumProg.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameNumProg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameNumProg.Size = New System.Drawing.Size(191, 57)
		Me.FrameNumProg.TabIndex = 71
		Me.FrameNumProg.TabStop = False
		'mskProgress
		Me.mskProgress.BackColor = System.Drawing.Color.Transparent
		Me.mskProgress.Cursor = System.Windows.Forms.Cursors.Default
		Me.mskProgress.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.mskProgress.Location = New System.Drawing.Point(76, 10)
		Me.mskProgress.Name = Resources2.StringTable.GetString2(314990)
		Me.mskProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.mskProgress.Size = New System.Drawing.Size(70, 22)
		Me.mskProgress.TabIndex = 93
		Me.mskProgress.Text = Resources2.StringTable.GetString2(103462)
		Me.mskProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'txtTypeDoc
		Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
		Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtTypeDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTypeDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.txtTypeDoc.Location = New System.Drawing.Point(83, 34)
		Me.txtTypeDoc.Name = Resources2.StringTable.GetString2(314966)
		Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTypeDoc.Size = New System.Drawing.Size(57, 19)
		Me.txtTypeDoc.TabIndex = 92
		Me.txtTypeDoc.Text = Resources2.StringTable.GetString2(59224)
		Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'Label1
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(4, 13)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(79, 17)
		Me.Label1.TabIndex = 75
		Me.Label1.Text = Resources2.StringTable.GetString2(314886)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'Label2
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(4, 35)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(73, 16)
		Me.Label2.TabIndex = 74
		Me.Label2.Text = Resources2.StringTable.GetString2(481166)
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'FrameDataIVA
		Me.FrameDataIVA.BackColor = System.Drawing.Color.Transparent
		Me.FrameDataIVA.Controls.Add(Me.txtDataIVA)
		Me.FrameDataIVA.Controls.Add(Me.chkEscludiCompetenza)
		Me.FrameDataIVA.Controls.Add(Me.lblIVA)
		Me.FrameDataIVA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameDataIVA.Location = New System.Drawing.Point(728, 32)
		Me.FrameDataIVA.Name = Resources2.StringTable.GetString2(481196)
		Me.FrameDataIVA.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameDataIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameDataIVA.Size = New System.Drawing.Size(276, 70)
		Me.FrameDataIVA.TabIndex = 2
		Me.FrameDataIVA.TabStop = False
		'txtDataIVA
		Me.txtDataIVA.AllowEmptyDateTextValue = False
		Me.txtDataIVA.AllowNegative = False
		Me.txtDataIVA.AutoTab = False
		Me.txtDataIVA.BorderColor = System.Drawing.Color.Black
		Me.txtDataIVA.BP = True
		Me.txtDataIVA.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDataIVA.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDataIVA.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDataIVA.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDataIVA.CtlEnabled = True
		Me.txtDataIVA.DecimalPlaces = 0
		Me.txtDataIVA.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDataIVA.ErrorBeep = True
		Me.txtDataIVA.Flash = False
		Me.txtDataIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDataIVA.InputType = mrTextbox.mrTextbox._IType.tpData
		Me.txtDataIVA.IsTextToBeSelected = True
		Me.txtDataIVA.Location = New System.Drawing.Point(181, 18)
		Me.txtDataIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDataIVA.MaxLength = 10
		Me.txtDataIVA.MaxNumber = 0
		Me.txtDataIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDataIVA.MinNumber = 0
		Me.txtDataIVA.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtDataIVA.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtDataIVA.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtDataIVA.mrTextType = mrTextbox.mrTextbox._TextType.Date_Range_Type
		Me.txtDataIVA.Name = Resources2.StringTable.GetString2(481224)
		Me.txtDataIVA.NegativeAllowed = False
		Me.txtDataIVA.NumericEmptyIsNotZero = False
		Me.txtDataIVA.Range = False
		Me.txtDataIVA.RangeMax = 0
		Me.txtDataIVA.RangeMin = 0
		Me.txtDataIVA.ShortcutsEnabled = False
		Me.txtDataIVA.ShowCalendar = True
		Me.txtDataIVA.Size = New System.Drawing.Size(93, 22)
		Me.txtDataIVA.TabIndex = 3
		Me.txtDataIVA.Text = Resources2.StringTable.GetString2(315040)
		Me.txtDataIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtDataIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtDataIVA.ValidCharaters = ""
		Me.txtDataIVA.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
		Me.txtDataIVA.WhatType = mrTextbox.mrTextbox._TypeOf.isDate
		'chkEscludiCompetenza
		Me.chkEscludiCompetenza.BackColor = System.Drawing.Color.Transparent
		Me.chkEscludiCompetenza.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkEscludiCompetenza.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEscludiCompetenza.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkEscludiCompetenza.Location = New System.Drawing.Point(13, 45)
		Me.chkEscludiCompetenza.Name = Resources2.StringTable.GetString2(481248)
		Me.chkEscludiCompetenza.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEscludiCompetenza.Size = New System.Drawing.Size(254, 21)
		Me.chkEscludiCompetenza.TabIndex = 236
		Me.chkEscludiCompetenza.TabStop = False
		Me.chkEscludiCompetenza.Text = Resources2.StringTable.GetString2(481292)
		Me.chkEscludiCompetenza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkEscludiCompetenza.UseVisualStyleBackColor = False
		'lblIVA
		Me.lblIVA.BackColor = System.Drawing.Color.Transparent
		Me.lblIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblIVA.ForeColor = System.Drawing.Color.Black
		Me.lblIVA.ImageAlign = System.Drawing.ContentAlignment.BottomRight
		Me.lblIVA.Location = New System.Drawing.Point(70, 23)
		Me.lblIVA.Name = Resources2.StringTable.GetString2(27860)
		Me.lblIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblIVA.Size = New System.Drawing.Size(112, 15)
		Me.lblIVA.TabIndex = 94
		Me.lblIVA.Text = Resources2.StringTable.GetString2(481362)
		Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'SSTabExtra
		Me.SSTabExtra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.SSTabExtra.Controls.Add(Me._SSTabExtra_TabPage0)
		Me.SSTabExtra.Controls.Add(Me._SSTabExtra_TabPage1)
		Me.SSTabExtra.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTabExtra.ItemSize = New System.Drawing.Size(100, 24)
		Me.SSTabExtra.Location = New System.Drawing.Point(74, 230)
		Me.SSTabExtra.Name = Resources2.StringTable.GetString2(481396)
		Me.SSTabExtra.SelectedIndex = 0
		Me.SSTabExtra.Size = New System.Drawing.Size(931, 341)
		Me.SSTabExtra.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
		Me.SSTabExtra.TabIndex = 14
		Me.SSTabExtra.TabStop = False
		'_SSTabExtra_TabPage0
		Me._SSTabExtra_TabPage0.Controls.Add(Me.FlexConti)
		Me._SSTabExtra_TabPage0.Controls.Add(Me.frameContoIVA)
		Me._SSTabExtra_TabPage0.Location = New System.Drawing.Point(4, 28)
		Me._SSTabExtra_TabPage0.Name = Resources2.StringTable.GetString2(481420)
		Me._SSTabExtra_TabPage0.Size = New System.Drawing.Size(923, 309)
		Me._SSTabExtra_TabPage0.TabIndex = 0
		Me._SSTabExtra_TabPage0.Text = Resources2.StringTable.GetString2(481464)
		'FlexConti
		Me.FlexConti.AllowUserToAddRows = False
		Me.FlexConti.AllowUserToDeleteRows = False
		Me.FlexConti.AllowUserToResizeColumns = False
		Me.FlexConti.AllowUserToResizeRows = False
		Me.FlexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexConti.CausesValidation = False
		Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexConti.ClipSeparators = ""
		Me.FlexConti.ColSel = 0
		Me.FlexConti.ColumCount = 0
		Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FlexConti.DateFormat = Resources2.StringTable.GetString2(99166)
		Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
		DataGridViewCellStyle4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Khaki
		DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
		DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle4
		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexConti.EnableHeadersVisualStyles = False
		Me.FlexConti.ExtendLastCol = False
		Me.FlexConti.FixedCols = 0
		Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexConti.IsNewTable = False
		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexConti.LeftCol = 0
		Me.FlexConti.Location = New System.Drawing.Point(3, 5)
		Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(918, 256)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 15
		'frameContoIVA
		Me.frameContoIVA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frameContoIVA.Controls.Add(Me.txtCodiceIVA)
		Me.frameContoIVA.Controls.Add(Me.txtDescrizioneIVA)
		Me.frameContoIVA.Controls.Add(Me.Label22)
		Me.frameContoIVA.Controls.Add(Me.lblTotImposta)
		Me.frameContoIVA.Controls.Add(Me.lblTotProg)
		Me.frameContoIVA.Controls.Add(Me.lblTotImponibile)
		Me.frameContoIVA.Location = New System.Drawing.Point(4, 258)
		Me.frameContoIVA.Name = Resources2.StringTable.GetString2(481496)
		Me.frameContoIVA.Size = New System.Drawing.Size(900, 47)
		Me.frameContoIVA.TabIndex = 20
		Me.frameContoIVA.TabStop = False
		'txtCodiceIVA
		Me.txtCodiceIVA.AllowEmptyDateTextValue = False
		Me.txtCodiceIVA.AllowNegative = False
		Me.txtCodiceIVA.AutoTab = False
		Me.txtCodiceIVA.BorderColor = System.Drawing.Color.Black
		Me.txtCodiceIVA.BP = False
		Me.txtCodiceIVA.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtCodiceIVA.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtCodiceIVA.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtCodiceIVA.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtCodiceIVA.CtlEnabled = True
		Me.txtCodiceIVA.DecimalPlaces = 0
		Me.txtCodiceIVA.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtCodiceIVA.ErrorBeep = False
		Me.txtCodiceIVA.Flash = False
		Me.txtCodiceIVA.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.txtCodiceIVA.IsTextToBeSelected = False
		Me.txtCodiceIVA.Location = New System.Drawing.Point(7, 23)
		Me.txtCodiceIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodiceIVA.MaxLength = 50
		Me.txtCodiceIVA.MaxNumber = 0
		Me.txtCodiceIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodiceIVA.MinNumber = 0
		Me.txtCodiceIVA.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtCodiceIVA.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtCodiceIVA.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtCodiceIVA.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.txtCodiceIVA.Name = Resources2.StringTable.GetString2(481526)
		Me.txtCodiceIVA.NegativeAllowed = False
		Me.txtCodiceIVA.NumericEmptyIsNotZero = False
		Me.txtCodiceIVA.Range = False
		Me.txtCodiceIVA.RangeMax = 0
		Me.txtCodiceIVA.RangeMin = 0
		Me.txtCodiceIVA.ShortcutsEnabled = False
		Me.txtCodiceIVA.ShowCalendar = False
		Me.txtCodiceIVA.Size = New System.Drawing.Size(66, 21)
		Me.txtCodiceIVA.TabIndex = 21
		Me.txtCodiceIVA.TabStop = False
		Me.txtCodiceIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtCodiceIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtCodiceIVA.ValidCharaters = ""
		Me.txtCodiceIVA.Value = New Date(2024, 7, 10, 17, 38, 8, 768)
		Me.txtCodiceIVA.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'txtDescrizioneIVA
		Me.txtDescrizioneIVA.AllowEmptyDateTextValue = False
		Me.txtDescrizioneIVA.AllowNegative = False
		Me.txtDescrizioneIVA.AutoTab = False
		Me.txtDescrizioneIVA.BorderColor = System.Drawing.Color.Black
		Me.txtDescrizioneIVA.BP = False
		Me.txtDescrizioneIVA.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDescrizioneIVA.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDescrizioneIVA.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDescrizioneIVA.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDescrizioneIVA.CtlEnabled = True
		Me.txtDescrizioneIVA.DecimalPlaces = 0
		Me.txtDescrizioneIVA.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDescrizioneIVA.Enabled = False
		Me.txtDescrizioneIVA.ErrorBeep = False
		Me.txtDescrizioneIVA.Flash = False
		Me.txtDescrizioneIVA.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.txtDescrizioneIVA.IsTextToBeSelected = False
		Me.txtDescrizioneIVA.Location = New System.Drawing.Point(79, 23)
		Me.txtDescrizioneIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDescrizioneIVA.MaxLength = 50
		Me.txtDescrizioneIVA.MaxNumber = 0
		Me.txtDescrizioneIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDescrizioneIVA.MinNumber = 0
		Me.txtDescrizioneIVA.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtDescrizioneIVA.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtDescrizioneIVA.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtDescrizioneIVA.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.txtDescrizioneIVA.Name = Resources2.StringTable.GetString2(481554)
		Me.txtDescrizioneIVA.NegativeAllowed = False
		Me.txtDescrizioneIVA.NumericEmptyIsNotZero = False
		Me.txtDescrizioneIVA.Range = False
		Me.txtDescrizioneIVA.RangeMax = 0
		Me.txtDescrizioneIVA.RangeMin = 0
		Me.txtDescrizioneIVA.ShortcutsEnabled = False
		Me.txtDescrizioneIVA.ShowCalendar = False
		Me.txtDescrizioneIVA.Size = New System.Drawing.Size(282, 21)
		Me.txtDescrizioneIVA.TabIndex = 22
		Me.txtDescrizioneIVA.TabStop = False
		Me.txtDescrizioneIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtDescrizioneIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtDescrizioneIVA.ValidCharaters = ""
		Me.txtDescrizioneIVA.Value = New Date(2024, 7, 10, 17, 38, 8, 773)
		Me.txtDescrizioneIVA.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'Label22
		Me.Label22.BackColor = System.Drawing.Color.Transparent
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.Location = New System.Drawing.Point(2, 7)
		Me.Label22.Name = Resources2.StringTable.GetString2(41156)
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(72, 14)
		Me.Label22.TabIndex = 221
		Me.Label22.Text = Resources2.StringTable.GetString2(481592)
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'lblTotImposta
		Me.lblTotImposta.BackColor = System.Drawing.Color.WhiteSmoke
		Me.lblTotImposta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotImposta.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotImposta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.lblTotImposta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotImposta.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotImposta.Location = New System.Drawing.Point(572, 11)
		Me.lblTotImposta.Name = Resources2.StringTable.GetString2(316416)
		Me.lblTotImposta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotImposta.Size = New System.Drawing.Size(89, 17)
		Me.lblTotImposta.TabIndex = 222
		Me.lblTotImposta.Text = Resources2.StringTable.GetString2(31134)
		Me.lblTotImposta.TextAlign = System.Drawing.ContentAlignment.TopRight
		'lblTotProg
		Me.lblTotProg.BackColor = System.Drawing.Color.WhiteSmoke
		Me.lblTotProg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotProg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotProg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.lblTotProg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotProg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotProg.Location = New System.Drawing.Point(774, 11)
		Me.lblTotProg.Name = Resources2.StringTable.GetString2(481614)
		Me.lblTotProg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotProg.Size = New System.Drawing.Size(110, 17)
		Me.lblTotProg.TabIndex = 224
		Me.lblTotProg.Text = Resources2.StringTable.GetString2(31134)
		Me.lblTotProg.TextAlign = System.Drawing.ContentAlignment.TopRight
		'lblTotImponibile
		Me.lblTotImponibile.BackColor = System.Drawing.Color.WhiteSmoke
		Me.lblTotImponibile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotImponibile.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotImponibile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.lblTotImponibile.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotImponibile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotImponibile.Location = New System.Drawing.Point(401, 11)
		Me.lblTotImponibile.Name = Resources2.StringTable.GetString2(481638)
		Me.lblTotImponibile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotImponibile.Size = New System.Drawing.Size(105, 17)
		Me.lblTotImponibile.TabIndex = 223
		Me.lblTotImponibile.Text = Resources2.StringTable.GetString2(31134)
		Me.lblTotImponibile.TextAlign = System.Drawing.ContentAlignment.TopRight
		'_SSTabExtra_TabPage1
		Me._SSTabExtra_TabPage1.Controls.Add(Me.Frame8)
		Me._SSTabExtra_TabPage1.Location = New System.Drawing.Point(4, 28)
		Me._SSTabExtra_TabPage1.Name = Resources2.StringTable.GetString2(481674)
		Me._SSTabExtra_TabPage1.Size = New System.Drawing.Size(923, 309)
		Me._SSTabExtra_TabPage1.TabIndex = 1
		Me._SSTabExtra_TabPage1.Text = Resources2.StringTable.GetString2(316162)
		'Frame8
		Me.Frame8.BackColor = System.Drawing.Color.Transparent
		Me.Frame8.Controls.Add(Me.chkRatei)
		Me.Frame8.Controls.Add(Me.frameRatei)
		Me.Frame8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame8.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame8.Location = New System.Drawing.Point(0, 0)
		Me.Frame8.Name = Resources2.StringTable.GetString2(74580)
		Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame8.Size = New System.Drawing.Size(923, 309)
		Me.Frame8.TabIndex = 124
		'chkRatei
		Me.chkRatei.BackColor = System.Drawing.Color.Transparent
		Me.chkRatei.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRatei.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRatei.Location = New System.Drawing.Point(8, 5)
		Me.chkRatei.Name = Resources2.StringTable.GetString2(481718)
		Me.chkRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRatei.Size = New System.Drawing.Size(177, 17)
		Me.chkRatei.TabIndex = 196
		Me.chkRatei.Text = Resources2.StringTable.GetString2(316162)
		Me.chkRatei.UseVisualStyleBackColor = False
		'frameRatei
		Me.frameRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.frameRatei.BackColor = System.Drawing.Color.Transparent
		Me.frameRatei.Controls.Add(Me.FlexRatei)
		Me.frameRatei.Controls.Add(Me.lblHelpRateo)
		Me.frameRatei.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameRatei.Location = New System.Drawing.Point(2, 16)
		Me.frameRatei.Name = Resources2.StringTable.GetString2(316182)
		Me.frameRatei.Padding = New System.Windows.Forms.Padding(0)
		Me.frameRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameRatei.Size = New System.Drawing.Size(919, 292)
		Me.frameRatei.TabIndex = 125
		Me.frameRatei.TabStop = False
		'FlexRatei
		Me.FlexRatei.AllowUserToAddRows = False
		Me.FlexRatei.AllowUserToDeleteRows = False
		Me.FlexRatei.AllowUserToResizeColumns = False
		Me.FlexRatei.AllowUserToResizeRows = False
		Me.FlexRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexRatei.CausesValidation = False
		Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexRatei.ClipSeparators = ""
		Me.FlexRatei.ColSel = 0
		Me.FlexRatei.ColumCount = 0
		Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FlexRatei.DateFormat = Resources2.StringTable.GetString2(99166)
		Me.FlexRatei.DecimalSeparator = Resources2.StringTable.GetString2(584)
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
		DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.FlexRatei.DefaultCellStyle = DataGridViewCellStyle1
		Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexRatei.EnableHeadersVisualStyles = False
		Me.FlexRatei.ExtendLastCol = False
		Me.FlexRatei.FixedCols = 0
		Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexRatei.IsNewTable = False
		Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexRatei.LeftCol = 0
		Me.FlexRatei.Location = New System.Drawing.Point(3, 12)
		Me.FlexRatei.Name = Resources2.StringTable.GetString2(316272)
		Me.FlexRatei.NextCurrentCol = -1
		Me.FlexRatei.NextCurrentRow = -1
		Me.FlexRatei.OnEnterGoNextCol = True
		Me.FlexRatei.Row = 0
		Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.FlexRatei.RowHeadersVisible = False
		Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexRatei.RowSel = 0
		Me.FlexRatei.ScrollTrack = True
		Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexRatei.SetGridStyle = 7
		Me.FlexRatei.ShowCellToolTips = False
		Me.FlexRatei.Size = New System.Drawing.Size(913, 250)
		Me.FlexRatei.StandardTab = True
		Me.FlexRatei.StopPaint = False
		Me.FlexRatei.TabIndex = 208
		'lblHelpRateo
		Me.lblHelpRateo.BackColor = System.Drawing.Color.Transparent
		Me.lblHelpRateo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelpRateo.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.lblHelpRateo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHelpRateo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblHelpRateo.Location = New System.Drawing.Point(0, 264)
		Me.lblHelpRateo.Name = Resources2.StringTable.GetString2(316206)
		Me.lblHelpRateo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelpRateo.Size = New System.Drawing.Size(919, 28)
		Me.lblHelpRateo.TabIndex = 150
		Me.lblHelpRateo.Text = resources.GetString(Resources2.StringTable.GetString2(316234))
		'frameSalva
		Me.frameSalva.BackColor = System.Drawing.Color.Transparent
		Me.frameSalva.Controls.Add(Me.cmdCancel)
		Me.frameSalva.Controls.Add(Me.cmdCancella)
		Me.frameSalva.Controls.Add(Me.cmdSaveBollaCarico)
		Me.frameSalva.Controls.Add(Me.cmdOK)
		Me.frameSalva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameSalva.Location = New System.Drawing.Point(1, 0)
		Me.frameSalva.Name = Resources2.StringTable.GetString2(481738)
		Me.frameSalva.Padding = New System.Windows.Forms.Padding(0)
		Me.frameSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameSalva.Size = New System.Drawing.Size(283, 66)
		Me.frameSalva.TabIndex = 111
		Me.frameSalva.TabStop = False
		'FrameLato
		Me.FrameLato.BackColor = System.Drawing.Color.Transparent
		Me.FrameLato.Controls.Add(Me.cmdAnnotazioni)
		Me.FrameLato.Controls.Add(Me.Label14)
		Me.FrameLato.Controls.Add(Me.Label13)
		Me.FrameLato.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameLato.Location = New System.Drawing.Point(1, 376)
		Me.FrameLato.Name = Resources2.StringTable.GetString2(481762)
		Me.FrameLato.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameLato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameLato.Size = New System.Drawing.Size(75, 216)
		Me.FrameLato.TabIndex = 103
		Me.FrameLato.TabStop = False
		'Label14
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(1, 67)
		Me.Label14.Name = Resources2.StringTable.GetString2(27446)
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(73, 95)
		Me.Label14.TabIndex = 105
		Me.Label14.Text = Resources2.StringTable.GetString2(481784)
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'Label13
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.Color.Black
		Me.Label13.Location = New System.Drawing.Point(3, 10)
		Me.Label13.Name = Resources2.StringTable.GetString2(27412)
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(68, 56)
		Me.Label13.TabIndex = 104
		Me.Label13.Text = Resources2.StringTable.GetString2(481938)
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'frameElenchi
		Me.frameElenchi.BackColor = System.Drawing.Color.Transparent
		Me.frameElenchi.Controls.Add(Me.txtAnnoFatRif)
		Me.frameElenchi.Controls.Add(Me.lable13)
		Me.frameElenchi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameElenchi.Location = New System.Drawing.Point(917, 94)
		Me.frameElenchi.Name = Resources2.StringTable.GetString2(482052)
		Me.frameElenchi.Padding = New System.Windows.Forms.Padding(0)
		Me.frameElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameElenchi.Size = New System.Drawing.Size(87, 61)
		Me.frameElenchi.TabIndex = 100
		Me.frameElenchi.TabStop = False
		Me.frameElenchi.Visible = False
		'txtAnnoFatRif
		Me.txtAnnoFatRif.AllowEmptyDateTextValue = False
		Me.txtAnnoFatRif.AllowNegative = False
		Me.txtAnnoFatRif.AutoTab = False
		Me.txtAnnoFatRif.BorderColor = System.Drawing.Color.Black
		Me.txtAnnoFatRif.BP = False
		Me.txtAnnoFatRif.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAnnoFatRif.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAnnoFatRif.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAnnoFatRif.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAnnoFatRif.CtlEnabled = True
		Me.txtAnnoFatRif.DecimalPlaces = 0
		Me.txtAnnoFatRif.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAnnoFatRif.ErrorBeep = False
		Me.txtAnnoFatRif.Flash = False
		Me.txtAnnoFatRif.InputType = mrTextbox.mrTextbox._IType.tpTesto
		Me.txtAnnoFatRif.IsTextToBeSelected = False
		Me.txtAnnoFatRif.Location = New System.Drawing.Point(23, 35)
		Me.txtAnnoFatRif.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtAnnoFatRif.MaxLength = 4
		Me.txtAnnoFatRif.MaxNumber = 0
		Me.txtAnnoFatRif.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtAnnoFatRif.MinNumber = 0
		Me.txtAnnoFatRif.mrAlignment = mrTextbox.mrTextbox._Align.sxAlign
		Me.txtAnnoFatRif.mrAppearance = mrTextbox.mrTextbox._Appearance.F3D
		Me.txtAnnoFatRif.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
		Me.txtAnnoFatRif.mrTextType = mrTextbox.mrTextbox._TextType.String_Type
		Me.txtAnnoFatRif.Name = Resources2.StringTable.GetString2(482080)
		Me.txtAnnoFatRif.NegativeAllowed = False
		Me.txtAnnoFatRif.NumericEmptyIsNotZero = False
		Me.txtAnnoFatRif.Range = False
		Me.txtAnnoFatRif.RangeMax = 0
		Me.txtAnnoFatRif.RangeMin = 0
		Me.txtAnnoFatRif.ShortcutsEnabled = False
		Me.txtAnnoFatRif.ShowCalendar = False
		Me.txtAnnoFatRif.Size = New System.Drawing.Size(43, 20)
		Me.txtAnnoFatRif.TabIndex = 102
		Me.txtAnnoFatRif.TabStop = False
		Me.txtAnnoFatRif.TriangleColor = mrTextbox.mrTextbox._TriColor.T_black
		Me.txtAnnoFatRif.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Down_Corner
		Me.txtAnnoFatRif.ValidCharaters = ""
		Me.txtAnnoFatRif.Value = New Date(2024, 7, 10, 17, 38, 8, 831)
		Me.txtAnnoFatRif.WhatType = mrTextbox.mrTextbox._TypeOf.isNumber
		'lable13
		Me.lable13.BackColor = System.Drawing.Color.Transparent
		Me.lable13.Cursor = System.Windows.Forms.Cursors.Default
		Me.lable13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lable13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lable13.Location = New System.Drawing.Point(4, 9)
		Me.lable13.Name = Resources2.StringTable.GetString2(482110)
		Me.lable13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lable13.Size = New System.Drawing.Size(79, 31)
		Me.lable13.TabIndex = 101
		Me.lable13.Text = Resources2.StringTable.GetString2(482128)
		Me.lable13.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'FrameProtIVA
		Me.FrameProtIVA.BackColor = System.Drawing.Color.Transparent
		Me.FrameProtIVA.Controls.Add(Me.lblRegIVA)
		Me.FrameProtIVA.Controls.Add(Me.lblProtIVA)
		Me.FrameProtIVA.Controls.Add(Me.cmdCodeBarFile)
		Me.FrameProtIVA.Controls.Add(Me.cmdVebCam)
		Me.FrameProtIVA.Controls.Add(Me.lblReg)
		Me.FrameProtIVA.Controls.Add(Me.lblProt)
		Me.FrameProtIVA.ForeColor = System.Drawing.Color.Black
		Me.FrameProtIVA.Location = New System.Drawing.Point(283, 47)
		Me.FrameProtIVA.Name = Resources2.StringTable.GetString2(482194)
		Me.FrameProtIVA.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameProtIVA.Size = New System.Drawing.Size(191, 55)
		Me.FrameProtIVA.TabIndex = 83
		Me.FrameProtIVA.TabStop = False
		'lblRegIVA
		Me.lblRegIVA.BackColor = System.Drawing.Color.Transparent
		Me.lblRegIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRegIVA.ForeColor = System.Drawing.Color.Black
		Me.lblRegIVA.Location = New System.Drawing.Point(96, 12)
		Me.lblRegIVA.Name = Resources2.StringTable.GetString2(482222)
		Me.lblRegIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRegIVA.Size = New System.Drawing.Size(82, 13)
		Me.lblRegIVA.TabIndex = 87
		Me.lblRegIVA.Text = Resources2.StringTable.GetString2(486)
		Me.lblRegIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblRegIVA.Visible = False
		'lblProtIVA
		Me.lblProtIVA.BackColor = System.Drawing.Color.Transparent
		Me.lblProtIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProtIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProtIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblProtIVA.Location = New System.Drawing.Point(94, 23)
		Me.lblProtIVA.Name = Resources2.StringTable.GetString2(482244)
		Me.lblProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProtIVA.Size = New System.Drawing.Size(90, 25)
		Me.lblProtIVA.TabIndex = 84
		Me.lblProtIVA.Text = Resources2.StringTable.GetString2(894)
		'lblReg
		Me.lblReg.BackColor = System.Drawing.Color.Transparent
		Me.lblReg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblReg.ForeColor = System.Drawing.Color.Black
		Me.lblReg.Location = New System.Drawing.Point(8, 12)
		Me.lblReg.Name = Resources2.StringTable.GetString2(482268)
		Me.lblReg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblReg.Size = New System.Drawing.Size(81, 17)
		Me.lblReg.TabIndex = 86
		Me.lblReg.Text = Resources2.StringTable.GetString2(482284)
		Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblReg.Visible = False
		'lblProt
		Me.lblProt.BackColor = System.Drawing.Color.Transparent
		Me.lblProt.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProt.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProt.ForeColor = System.Drawing.Color.Black
		Me.lblProt.Location = New System.Drawing.Point(8, 33)
		Me.lblProt.Name = Resources2.StringTable.GetString2(482320)
		Me.lblProt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProt.Size = New System.Drawing.Size(81, 17)
		Me.lblProt.TabIndex = 85
		Me.lblProt.Text = Resources2.StringTable.GetString2(482338)
		Me.lblProt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'LabelMESSAGGIO
		Me.LabelMESSAGGIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.LabelMESSAGGIO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LabelMESSAGGIO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabelMESSAGGIO.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelMESSAGGIO.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelMESSAGGIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.LabelMESSAGGIO.Location = New System.Drawing.Point(74, 573)
		Me.LabelMESSAGGIO.Name = Resources2.StringTable.GetString2(482372)
		Me.LabelMESSAGGIO.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelMESSAGGIO.Size = New System.Drawing.Size(931, 20)
		Me.LabelMESSAGGIO.TabIndex = 237
		Me.LabelMESSAGGIO.Text = Resources2.StringTable.GetString2(53912)
		Me.LabelMESSAGGIO.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.LabelMESSAGGIO.Visible = False
		'StatusBar1
		Me.StatusBar1.AutoSize = False
		Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.GripMargin = New System.Windows.Forms.Padding(1)
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel14, Me._StatusBar1_Panel13})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 597)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 238
		'_StatusBar1_Panel1
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(77, 20)
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(317038)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel2
		Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel2.Spring = True
		Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel3
		Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel3.Spring = True
		Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel4
		Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel4.Spring = True
		Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel5
		Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel5.Spring = True
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel6
		Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel6.Spring = True
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel7
		Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel7.Spring = True
		Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel8
		Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
		Me._StatusBar1_Panel8.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel8.Spring = True
		Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel9
		Me._StatusBar1_Panel9.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
		Me._StatusBar1_Panel9.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel9.Spring = True
		Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel10
		Me._StatusBar1_Panel10.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel10.Name = Resources2.StringTable.GetString2(58728)
		Me._StatusBar1_Panel10.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel10.Spring = True
		Me._StatusBar1_Panel10.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel11
		Me._StatusBar1_Panel11.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel11.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel11.Name = Resources2.StringTable.GetString2(58770)
		Me._StatusBar1_Panel11.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel11.Spring = True
		Me._StatusBar1_Panel11.Text = Resources2.StringTable.GetString2(151964)
		Me._StatusBar1_Panel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'_StatusBar1_Panel12
		Me._StatusBar1_Panel12.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel12.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel12.Name = Resources2.StringTable.GetString2(58812)
		Me._StatusBar1_Panel12.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel12.Spring = True
		Me._StatusBar1_Panel12.Text = Resources2.StringTable.GetString2(151964)
		'_StatusBar1_Panel14
		Me._StatusBar1_Panel14.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel14.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel14.Name = Resources2.StringTable.GetString2(317134)
		Me._StatusBar1_Panel14.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel14.Spring = True
		Me._StatusBar1_Panel14.Text = Resources2.StringTable.GetString2(151964)
		'_StatusBar1_Panel13
		Me._StatusBar1_Panel13.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel13.Margin = New System.Windows.Forms.Padding(1)
		Me._StatusBar1_Panel13.Name = Resources2.StringTable.GetString2(317092)
		Me._StatusBar1_Panel13.Size = New System.Drawing.Size(68, 20)
		Me._StatusBar1_Panel13.Spring = True
		'frameAvantiDietro
		Me.frameAvantiDietro.BackColor = System.Drawing.Color.Transparent
		Me.frameAvantiDietro.Controls.Add(Me.btnPrecNum)
		Me.frameAvantiDietro.Controls.Add(Me.btnNextNum)
		Me.frameAvantiDietro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameAvantiDietro.Location = New System.Drawing.Point(1, 58)
		Me.frameAvantiDietro.Name = Resources2.StringTable.GetString2(317176)
		Me.frameAvantiDietro.Padding = New System.Windows.Forms.Padding(0)
		Me.frameAvantiDietro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameAvantiDietro.Size = New System.Drawing.Size(75, 98)
		Me.frameAvantiDietro.TabIndex = 502
		Me.frameAvantiDietro.TabStop = False
		Me.frameAvantiDietro.Visible = False
		'btnPrecNum
		Me.btnPrecNum.BackColor = System.Drawing.Color.White
		Me.btnPrecNum.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnPrecNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.btnPrecNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnPrecNum.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnPrecNum.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnPrecNum.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(317214)), System.Drawing.Image)
		Me.btnPrecNum.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.btnPrecNum.Location = New System.Drawing.Point(6, 11)
		Me.btnPrecNum.Name = Resources2.StringTable.GetString2(317250)
		Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnPrecNum.Size = New System.Drawing.Size(64, 37)
		Me.btnPrecNum.TabIndex = 41
		Me.btnPrecNum.TabStop = False
		Me.btnPrecNum.Text = Resources2.StringTable.GetString2(894)
		Me.btnPrecNum.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnPrecNum.UseVisualStyleBackColor = False
		'btnNextNum
		Me.btnNextNum.BackColor = System.Drawing.Color.White
		Me.btnNextNum.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnNextNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.btnNextNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnNextNum.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnNextNum.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnNextNum.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(317274)), System.Drawing.Image)
		Me.btnNextNum.ImageAlign = System.Drawing.ContentAlignment.TopRight
		Me.btnNextNum.Location = New System.Drawing.Point(6, 54)
		Me.btnNextNum.Name = Resources2.StringTable.GetString2(317310)
		Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnNextNum.Size = New System.Drawing.Size(64, 37)
		Me.btnNextNum.TabIndex = 42
		Me.btnNextNum.TabStop = False
		Me.btnNextNum.Text = Resources2.StringTable.GetString2(894)
		Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
		Me.btnNextNum.UseVisualStyleBackColor = False
		'LabelMaxLimite
		Me.LabelMaxLimite.BackColor = System.Drawing.Color.Transparent
		Me.LabelMaxLimite.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelMaxLimite.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelMaxLimite.ForeColor = System.Drawing.Color.Black
		Me.LabelMaxLimite.Location = New System.Drawing.Point(615, 237)
		Me.LabelMaxLimite.Name = Resources2.StringTable.GetString2(482404)
		Me.LabelMaxLimite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelMaxLimite.Size = New System.Drawing.Size(385, 15)
		Me.LabelMaxLimite.TabIndex = 503
		Me.LabelMaxLimite.Text = Resources2.StringTable.GetString2(482436)
		Me.LabelMaxLimite.TextAlign = System.Drawing.ContentAlignment.TopRight
		'InvoiceEntryForm
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(1008, 619)
		Me.Controls.Add(Me.LabelMaxLimite)
		Me.Controls.Add(Me.frameClifornitore)
		Me.Controls.Add(Me.FrameNumProg)
		Me.Controls.Add(Me.FrameProtIVA)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.FrameData)
		Me.Controls.Add(Me.FrameDataIVA)
		Me.Controls.Add(Me.frameAllegati)
		Me.Controls.Add(Me.cmdShowFTE)
		Me.Controls.Add(Me.frameAvantiDietro)
		Me.Controls.Add(Me.frameElenchi)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.frameSalva)
		Me.Controls.Add(Me.frameTotFattura)
		Me.Controls.Add(Me.Frame5)
		Me.Controls.Add(Me.SSTabExtra)
		Me.Controls.Add(Me.FrameLato)
		Me.Controls.Add(Me.LabelMESSAGGIO)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(-5, 14)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(482550)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(482572)
		Me.frameTotFattura.ResumeLayout(False)
		Me.frameTotFattura.PerformLayout()
		Me.frameAllegati.ResumeLayout(False)
		Me.frameClifornitore.ResumeLayout(False)
		Me.frameClifornitore.PerformLayout()
		Me.FrameData.ResumeLayout(False)
		Me.FrameData.PerformLayout()
		Me.Frame5.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.FrameNumProg.ResumeLayout(False)
		Me.FrameDataIVA.ResumeLayout(False)
		Me.FrameDataIVA.PerformLayout()
		Me.SSTabExtra.ResumeLayout(False)
		Me._SSTabExtra_TabPage0.ResumeLayout(False)
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frameContoIVA.ResumeLayout(False)
		Me.frameContoIVA.PerformLayout()
		Me._SSTabExtra_TabPage1.ResumeLayout(False)
		Me.Frame8.ResumeLayout(False)
		Me.frameRatei.ResumeLayout(False)
		CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frameSalva.ResumeLayout(False)
		Me.FrameLato.ResumeLayout(False)
		Me.frameElenchi.ResumeLayout(False)
		Me.frameElenchi.PerformLayout()
		Me.FrameProtIVA.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.frameAvantiDietro.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
End Namespace
