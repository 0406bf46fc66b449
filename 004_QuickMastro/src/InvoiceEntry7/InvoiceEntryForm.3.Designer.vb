Namespace InvoiceEntry7
	Partial Friend Class InvoiceEntryForm
		Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "
		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()>
		Private Sub InitializeComponent()
			Me.Components = New System.ComponentModel.Container
			Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
			Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
			Me.HelpTips = New System.Windows.Forms.ToolTip(Me.Components)
			Me.cmdCancel = New System.Windows.Forms.Button
			Me.cmdOK = New System.Windows.Forms.Button
			Me.cmdCancella = New System.Windows.Forms.Button
			Me.cmdEraseAllegato = New System.Windows.Forms.Button
			Me.cmdShowAllegato = New System.Windows.Forms.Button
			Me.cmdAllegaIns = New System.Windows.Forms.Button
			Me.btnTotaleDinamico = New System.Windows.Forms.Button
			Me.FrameGC = New System.Windows.Forms.GroupBox
			Me.FlexGC = New UC_FLEXGRID.UC_DataGridView
			Me.FrameFV = New System.Windows.Forms.GroupBox
			Me.txtCodIVAVEN = New mrTextbox.mrTextbox
			Me.Label7 = New System.Windows.Forms.Label
			Me.txtDeskIVAVEN = New mrTextbox.mrTextbox
			Me.FlexFV = New UC_FLEXGRID.UC_DataGridView
			Me.txtDeskCliente = New mrTextbox.mrTextbox
			Me.txtCodCliente = New mrTextbox.mrTextbox
			Me.txtDeskFV = New mrTextbox.mrTextbox
			Me.txtTotMaskFV = New mrTextbox.mrTextbox
			Me.Label28 = New System.Windows.Forms.Label
			Me.Label26 = New System.Windows.Forms.Label
			Me.Label13 = New System.Windows.Forms.Label
			Me.cmdHelp = New System.Windows.Forms.Button
			Me.FrameFA = New System.Windows.Forms.GroupBox
			Me.mskTotFattura = New mrTextbox.mrTextbox
			Me.lblNumInv = New System.Windows.Forms.Label
			Me.txtDeskIVAACQ = New mrTextbox.mrTextbox
			Me.lblPartitaIVA = New System.Windows.Forms.Label
			Me.TabControl1 = New System.Windows.Forms.TabControl
			Me.TabPage1 = New System.Windows.Forms.TabPage
			Me.FlexFA = New UC_FLEXGRID.UC_DataGridView
			Me.TabPage2 = New System.Windows.Forms.TabPage
			Me.chkRatei = New System.Windows.Forms.CheckBox
			Me.frameRatei = New System.Windows.Forms.GroupBox
			Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView
			Me.lblHelpRateo = New System.Windows.Forms.Label
			Me.lblTotale = New System.Windows.Forms.Label
			Me.mskNumFT = New mrTextbox.mrTextbox
			Me.mskDeskConto = New mrTextbox.mrTextbox
			Me.mskConto = New mrTextbox.mrTextbox
			Me.mskDeskOp = New mrTextbox.mrTextbox
			Me.Label6 = New System.Windows.Forms.Label
			Me.lblNFat = New System.Windows.Forms.Label
			Me.lblConto = New System.Windows.Forms.Label
			Me.frameElenchi = New System.Windows.Forms.GroupBox
			Me.txtAnnoFatRif = New mrTextbox.mrTextbox
			Me.lable13 = New System.Windows.Forms.Label
			Me.Frame5 = New System.Windows.Forms.GroupBox
			Me.lblPeriodoIVA = New System.Windows.Forms.Label
			Me.Frame2 = New System.Windows.Forms.GroupBox
			Me.lblTipoDoc = New System.Windows.Forms.Label
			Me.FrameProtIVA = New System.Windows.Forms.GroupBox
			Me.lblProtIVA_1 = New System.Windows.Forms.Label
			Me.lblProtIVA_0 = New System.Windows.Forms.Label
			Me.lblRegIVA_1 = New System.Windows.Forms.Label
			Me.lblRegIVA_0 = New System.Windows.Forms.Label
			Me.lblReg = New System.Windows.Forms.Label
			Me.lblProt = New System.Windows.Forms.Label
			Me.FrameData = New System.Windows.Forms.GroupBox
			Me.Label3 = New System.Windows.Forms.Label
			Me.txtDataIVA = New mrTextbox.mrTextbox
			Me.mskDataDoc = New mrTextbox.mrTextbox
			Me.mskDataReg = New mrTextbox.mrTextbox
			Me.lblIVA = New System.Windows.Forms.Label
			Me.Label4 = New System.Windows.Forms.Label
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
			Me._StatusBar1_Panel13 = New System.Windows.Forms.ToolStripStatusLabel
			Me._StatusBar1_Panel14 = New System.Windows.Forms.ToolStripStatusLabel
			Me.Frame1 = New System.Windows.Forms.GroupBox
			Me.txtTypeDoc = New System.Windows.Forms.Label
			Me.Label2 = New System.Windows.Forms.Label
			Me.ProgressLabel22 = New System.Windows.Forms.Label
			Me.ProgressLabel12 = New System.Windows.Forms.Label
			Me.ProgressLabel0 = New System.Windows.Forms.Label
			Me.Label1 = New System.Windows.Forms.Label
			Me.GB_Salva = New System.Windows.Forms.GroupBox
			Me.cmdMastrino = New System.Windows.Forms.Button
			Me.frameAllegati = New System.Windows.Forms.GroupBox
			Me.frameAvantiDietro = New System.Windows.Forms.GroupBox
			Me.btnPrecNum = New System.Windows.Forms.Button
			Me.btnNextNum = New System.Windows.Forms.Button
			Me.txtCodIVAACQ = New mrTextbox.mrTextbox
			Me.Label5 = New System.Windows.Forms.Label
			Me.FrameGC.SuspendLayout()
			CType(Me.FlexGC, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.FrameFV.SuspendLayout()
			CType(Me.FlexFV, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.FrameFA.SuspendLayout()
			Me.TabControl1.SuspendLayout()
			Me.TabPage1.SuspendLayout()
			CType(Me.FlexFA, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.TabPage2.SuspendLayout()
			Me.frameRatei.SuspendLayout()
			CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.frameElenchi.SuspendLayout()
			Me.Frame5.SuspendLayout()
			Me.Frame2.SuspendLayout()
			Me.FrameProtIVA.SuspendLayout()
			Me.FrameData.SuspendLayout()
			Me.StatusBar1.SuspendLayout()
			Me.Frame1.SuspendLayout()
			Me.GB_Salva.SuspendLayout()
			Me.frameAllegati.SuspendLayout()
			Me.frameAvantiDietro.SuspendLayout()
			Me.SuspendLayout()
			'
			'cmdCancel
			'
			Me.cmdCancel.BackColor = System.Drawing.Color.White
			Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
			Me.cmdCancel.Location = New System.Drawing.Point(8, 10)
			Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
			Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdCancel.Size = New System.Drawing.Size(85, 35)
			Me.cmdCancel.TabIndex = 501
			Me.cmdCancel.Text = Resources2.StringTable.GetString2(49088)
			Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.HelpTips.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
			Me.cmdCancel.UseVisualStyleBackColor = False
			'
			'cmdOK
			'
			Me.cmdOK.BackColor = System.Drawing.Color.White
			Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
			Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.cmdOK.Location = New System.Drawing.Point(99, 10)
			Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
			Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdOK.Size = New System.Drawing.Size(80, 35)
			Me.cmdOK.TabIndex = 500
			Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
			Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.HelpTips.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
			Me.cmdOK.UseVisualStyleBackColor = False
			'
			'cmdCancella
			'
			Me.cmdCancella.BackColor = System.Drawing.Color.White
			Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdCancella.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
			Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.cmdCancella.Location = New System.Drawing.Point(104, 47)
			Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
			Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdCancella.Size = New System.Drawing.Size(75, 32)
			Me.cmdCancella.TabIndex = 502
			Me.cmdCancella.Text = Resources2.StringTable.GetString2(32246)
			Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.HelpTips.SetToolTip(Me.cmdCancella, Resources2.StringTable.GetString2(49470))
			Me.cmdCancella.UseVisualStyleBackColor = False
			Me.cmdCancella.Visible = False
			'
			'cmdEraseAllegato
			'
			Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
			Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdEraseAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdEraseAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79552)), System.Drawing.Image)
			Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.cmdEraseAllegato.Location = New System.Drawing.Point(8, 105)
			Me.cmdEraseAllegato.Name = Resources2.StringTable.GetString2(79600)
			Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdEraseAllegato.Size = New System.Drawing.Size(76, 42)
			Me.cmdEraseAllegato.TabIndex = 26
			Me.cmdEraseAllegato.TabStop = False
			Me.cmdEraseAllegato.Text = Resources2.StringTable.GetString2(314646)
			Me.cmdEraseAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.HelpTips.SetToolTip(Me.cmdEraseAllegato, Resources2.StringTable.GetString2(478906))
			Me.cmdEraseAllegato.UseVisualStyleBackColor = False
			'
			'cmdShowAllegato
			'
			Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
			Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdShowAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdShowAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79472)), System.Drawing.Image)
			Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.cmdShowAllegato.Location = New System.Drawing.Point(8, 60)
			Me.cmdShowAllegato.Name = Resources2.StringTable.GetString2(79518)
			Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdShowAllegato.Size = New System.Drawing.Size(76, 42)
			Me.cmdShowAllegato.TabIndex = 25
			Me.cmdShowAllegato.TabStop = False
			Me.cmdShowAllegato.Text = Resources2.StringTable.GetString2(314630)
			Me.cmdShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.HelpTips.SetToolTip(Me.cmdShowAllegato, Resources2.StringTable.GetString2(479024))
			Me.cmdShowAllegato.UseVisualStyleBackColor = False
			'
			'cmdAllegaIns
			'
			Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
			Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdAllegaIns.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdAllegaIns.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79404)), System.Drawing.Image)
			Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.cmdAllegaIns.Location = New System.Drawing.Point(8, 15)
			Me.cmdAllegaIns.Name = Resources2.StringTable.GetString2(79444)
			Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdAllegaIns.Size = New System.Drawing.Size(76, 42)
			Me.cmdAllegaIns.TabIndex = 24
			Me.cmdAllegaIns.TabStop = False
			Me.cmdAllegaIns.Text = Resources2.StringTable.GetString2(42082)
			Me.cmdAllegaIns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.HelpTips.SetToolTip(Me.cmdAllegaIns, Resources2.StringTable.GetString2(479108))
			Me.cmdAllegaIns.UseVisualStyleBackColor = False
			'
			'btnTotaleDinamico
			'
			Me.btnTotaleDinamico.BackColor = System.Drawing.Color.WhiteSmoke
			Me.btnTotaleDinamico.Cursor = System.Windows.Forms.Cursors.Default
			Me.btnTotaleDinamico.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
			Me.btnTotaleDinamico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.btnTotaleDinamico.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.btnTotaleDinamico.ForeColor = System.Drawing.Color.DimGray
			Me.btnTotaleDinamico.ImageAlign = System.Drawing.ContentAlignment.TopCenter
			Me.btnTotaleDinamico.Location = New System.Drawing.Point(813, 62)
			Me.btnTotaleDinamico.Margin = New System.Windows.Forms.Padding(0)
			Me.btnTotaleDinamico.Name = Resources2.StringTable.GetString2(494554)
			Me.btnTotaleDinamico.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.btnTotaleDinamico.Size = New System.Drawing.Size(90, 22)
			Me.btnTotaleDinamico.TabIndex = 199
			Me.btnTotaleDinamico.TabStop = False
			Me.btnTotaleDinamico.Text = Resources2.StringTable.GetString2(494316)
			Me.btnTotaleDinamico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.btnTotaleDinamico.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
			Me.btnTotaleDinamico.UseVisualStyleBackColor = False
			'
			'FrameGC
			'
			Me.FrameGC.BackColor = System.Drawing.Color.Transparent
			Me.FrameGC.Controls.Add(Me.FlexGC)
			Me.FrameGC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.FrameGC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.FrameGC.Location = New System.Drawing.Point(0, 517)
			Me.FrameGC.Name = Resources2.StringTable.GetString2(498772)
			Me.FrameGC.Padding = New System.Windows.Forms.Padding(0)
			Me.FrameGC.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.FrameGC.Size = New System.Drawing.Size(825, 119)
			Me.FrameGC.TabIndex = 400
			Me.FrameGC.TabStop = False
			Me.FrameGC.Text = Resources2.StringTable.GetString2(506932)
			'
			'FlexGC
			'
			Me.FlexGC.AllowUserToAddRows = False
			Me.FlexGC.AllowUserToDeleteRows = False
			Me.FlexGC.AllowUserToResizeColumns = False
			Me.FlexGC.AllowUserToResizeRows = False
			Me.FlexGC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			            Or System.Windows.Forms.AnchorStyles.Left) _
			            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.FlexGC.BackColorFixed = System.Drawing.SystemColors.Control
			Me.FlexGC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Me.FlexGC.CausesValidation = False
			Me.FlexGC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
			Me.FlexGC.ClipSeparators = ""
			Me.FlexGC.ColSel = 0
			Me.FlexGC.ColumCount = 0
			Me.FlexGC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			Me.FlexGC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
			Me.FlexGC.DateFormat = Resources2.StringTable.GetString2(99166)
			Me.FlexGC.DecimalSeparator = Resources2.StringTable.GetString2(584)
			DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
			DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
			DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
			DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
			Me.FlexGC.DefaultCellStyle = DataGridViewCellStyle1
			Me.FlexGC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			Me.FlexGC.EnableHeadersVisualStyles = False
			Me.FlexGC.ExtendLastCol = False
			Me.FlexGC.FixedCols = 0
			Me.FlexGC.ForeColorFixed = System.Drawing.SystemColors.Control
			Me.FlexGC.GrigliaColor = System.Drawing.Color.WhiteSmoke
			Me.FlexGC.IsNewTable = False
			Me.FlexGC.IsOnHeaderClick_AvvisoRiordina = False
			Me.FlexGC.LeftCol = 0
			Me.FlexGC.Location = New System.Drawing.Point(12, 16)
			Me.FlexGC.Name = Resources2.StringTable.GetString2(498838)
			Me.FlexGC.NextCurrentCol = -1
			Me.FlexGC.NextCurrentRow = -1
			Me.FlexGC.OnEnterGoNextCol = True
			Me.FlexGC.Row = 0
			Me.FlexGC.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
			DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
			DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
			Me.FlexGC.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
			Me.FlexGC.RowHeadersVisible = False
			Me.FlexGC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
			Me.FlexGC.RowSel = 0
			Me.FlexGC.ScrollTrack = True
			Me.FlexGC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
			Me.FlexGC.SetGridStyle = 7
			Me.FlexGC.ShowCellToolTips = False
			Me.FlexGC.Size = New System.Drawing.Size(808, 96)
			Me.FlexGC.StandardTab = True
			Me.FlexGC.StopPaint = False
			Me.FlexGC.TabIndex = 16
			'
			'FrameFV
			'
			Me.FrameFV.BackColor = System.Drawing.Color.Transparent
			Me.FrameFV.Controls.Add(Me.txtCodIVAVEN)
			Me.FrameFV.Controls.Add(Me.Label7)
			Me.FrameFV.Controls.Add(Me.txtDeskIVAVEN)
			Me.FrameFV.Controls.Add(Me.FlexFV)
			Me.FrameFV.Controls.Add(Me.txtDeskCliente)
			Me.FrameFV.Controls.Add(Me.txtCodCliente)
			Me.FrameFV.Controls.Add(Me.txtDeskFV)
			Me.FrameFV.Controls.Add(Me.txtTotMaskFV)
			Me.FrameFV.Controls.Add(Me.Label28)
			Me.FrameFV.Controls.Add(Me.Label26)
			Me.FrameFV.Controls.Add(Me.Label13)
			Me.FrameFV.Controls.Add(Me.cmdHelp)
			Me.FrameFV.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.FrameFV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.FrameFV.Location = New System.Drawing.Point(0, 338)
			Me.FrameFV.Name = Resources2.StringTable.GetString2(498854)
			Me.FrameFV.Padding = New System.Windows.Forms.Padding(0)
			Me.FrameFV.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.FrameFV.Size = New System.Drawing.Size(1001, 177)
			Me.FrameFV.TabIndex = 300
			Me.FrameFV.TabStop = False
			Me.FrameFV.Text = Resources2.StringTable.GetString2(507004)
			'
			'txtCodIVAVEN
			'
			Me.txtCodIVAVEN.AllowEmptyDateTextValue = False
			Me.txtCodIVAVEN.AllowNegative = False
			Me.txtCodIVAVEN.AutoTab = False
			Me.txtCodIVAVEN.BackColor = System.Drawing.Color.White
			Me.txtCodIVAVEN.BorderColor = System.Drawing.Color.Black
			Me.txtCodIVAVEN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Me.txtCodIVAVEN.BP = False
			Me.txtCodIVAVEN.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtCodIVAVEN.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtCodIVAVEN.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtCodIVAVEN.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtCodIVAVEN.CtlEnabled = True
			Me.txtCodIVAVEN.DecimalPlaces = 0
			Me.txtCodIVAVEN.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtCodIVAVEN.ErrorBeep = False
			Me.txtCodIVAVEN.Flash = False
			Me.txtCodIVAVEN.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtCodIVAVEN.HideSelection = False
			Me.txtCodIVAVEN.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtCodIVAVEN.IsTextToBeSelected = False
			Me.txtCodIVAVEN.Location = New System.Drawing.Point(482, 37)
			Me.txtCodIVAVEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtCodIVAVEN.MaxLength = 7
			Me.txtCodIVAVEN.MaxNumber = CType(0, Long)
			Me.txtCodIVAVEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtCodIVAVEN.MinNumber = CType(0, Long)
			Me.txtCodIVAVEN.mrAlignment = 0
			Me.txtCodIVAVEN.mrAppearance = 0
			Me.txtCodIVAVEN.mrBorderStyle = 1
			Me.txtCodIVAVEN.mrTextType = 0
			Me.txtCodIVAVEN.Name = Resources2.StringTable.GetString2(499496)
			Me.txtCodIVAVEN.NegativeAllowed = False
			Me.txtCodIVAVEN.NumericEmptyIsNotZero = False
			Me.txtCodIVAVEN.Range = False
			Me.txtCodIVAVEN.RangeMax = 0R
			Me.txtCodIVAVEN.RangeMin = 0R
			Me.txtCodIVAVEN.ShortcutsEnabled = False
			Me.txtCodIVAVEN.ShowCalendar = False
			Me.txtCodIVAVEN.Size = New System.Drawing.Size(67, 20)
			Me.txtCodIVAVEN.TabIndex = 511
			Me.txtCodIVAVEN.TabStop = False
			Me.txtCodIVAVEN.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtCodIVAVEN.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtCodIVAVEN.ValidCharaters = ""
			Me.txtCodIVAVEN.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
			Me.txtCodIVAVEN.WhatType = 0
			'
			'Label7
			'
			Me.Label7.BackColor = System.Drawing.Color.Transparent
			Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label7.ForeColor = System.Drawing.Color.Black
			Me.Label7.Location = New System.Drawing.Point(414, 41)
			Me.Label7.Name = Resources2.StringTable.GetString2(39706)
			Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label7.Size = New System.Drawing.Size(67, 15)
			Me.Label7.TabIndex = 512
			Me.Label7.Text = Resources2.StringTable.GetString2(493716)
			Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			'
			'txtDeskIVAVEN
			'
			Me.txtDeskIVAVEN.AllowEmptyDateTextValue = False
			Me.txtDeskIVAVEN.AllowNegative = False
			Me.txtDeskIVAVEN.AutoTab = False
			Me.txtDeskIVAVEN.BorderColor = System.Drawing.Color.Black
			Me.txtDeskIVAVEN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Me.txtDeskIVAVEN.BP = False
			Me.txtDeskIVAVEN.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtDeskIVAVEN.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtDeskIVAVEN.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtDeskIVAVEN.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtDeskIVAVEN.CtlEnabled = True
			Me.txtDeskIVAVEN.DecimalPlaces = 0
			Me.txtDeskIVAVEN.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtDeskIVAVEN.Enabled = False
			Me.txtDeskIVAVEN.ErrorBeep = False
			Me.txtDeskIVAVEN.Flash = False
			Me.txtDeskIVAVEN.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtDeskIVAVEN.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtDeskIVAVEN.IsTextToBeSelected = False
			Me.txtDeskIVAVEN.Location = New System.Drawing.Point(550, 37)
			Me.txtDeskIVAVEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtDeskIVAVEN.MaxLength = 50
			Me.txtDeskIVAVEN.MaxNumber = CType(0, Long)
			Me.txtDeskIVAVEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtDeskIVAVEN.MinNumber = CType(0, Long)
			Me.txtDeskIVAVEN.mrAlignment = 0
			Me.txtDeskIVAVEN.mrAppearance = 0
			Me.txtDeskIVAVEN.mrBorderStyle = 1
			Me.txtDeskIVAVEN.mrTextType = 0
			Me.txtDeskIVAVEN.Name = Resources2.StringTable.GetString2(499466)
			Me.txtDeskIVAVEN.NegativeAllowed = False
			Me.txtDeskIVAVEN.NumericEmptyIsNotZero = False
			Me.txtDeskIVAVEN.Range = False
			Me.txtDeskIVAVEN.RangeMax = 0R
			Me.txtDeskIVAVEN.RangeMin = 0R
			Me.txtDeskIVAVEN.ReadOnly = True
			Me.txtDeskIVAVEN.ShortcutsEnabled = False
			Me.txtDeskIVAVEN.ShowCalendar = False
			Me.txtDeskIVAVEN.Size = New System.Drawing.Size(230, 20)
			Me.txtDeskIVAVEN.TabIndex = 510
			Me.txtDeskIVAVEN.TabStop = False
			Me.txtDeskIVAVEN.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtDeskIVAVEN.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtDeskIVAVEN.ValidCharaters = ""
			Me.txtDeskIVAVEN.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
			Me.txtDeskIVAVEN.WhatType = 0
			'
			'FlexFV
			'
			Me.FlexFV.AllowUserToAddRows = False
			Me.FlexFV.AllowUserToDeleteRows = False
			Me.FlexFV.AllowUserToResizeColumns = False
			Me.FlexFV.AllowUserToResizeRows = False
			Me.FlexFV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			            Or System.Windows.Forms.AnchorStyles.Left) _
			            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.FlexFV.BackColorFixed = System.Drawing.SystemColors.Control
			Me.FlexFV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Me.FlexFV.CausesValidation = False
			Me.FlexFV.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
			Me.FlexFV.ClipSeparators = ""
			Me.FlexFV.ColSel = 0
			Me.FlexFV.ColumCount = 0
			Me.FlexFV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			Me.FlexFV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
			Me.FlexFV.DateFormat = Resources2.StringTable.GetString2(99166)
			Me.FlexFV.DecimalSeparator = Resources2.StringTable.GetString2(584)
			DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
			DataGridViewCellStyle4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Khaki
			DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
			DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
			Me.FlexFV.DefaultCellStyle = DataGridViewCellStyle4
			Me.FlexFV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			Me.FlexFV.EnableHeadersVisualStyles = False
			Me.FlexFV.ExtendLastCol = False
			Me.FlexFV.FixedCols = 0
			Me.FlexFV.ForeColorFixed = System.Drawing.SystemColors.Control
			Me.FlexFV.GrigliaColor = System.Drawing.Color.WhiteSmoke
			Me.FlexFV.IsNewTable = False
			Me.FlexFV.IsOnHeaderClick_AvvisoRiordina = False
			Me.FlexFV.LeftCol = 0
			Me.FlexFV.Location = New System.Drawing.Point(12, 62)
			Me.FlexFV.Name = Resources2.StringTable.GetString2(498956)
			Me.FlexFV.NextCurrentCol = -1
			Me.FlexFV.NextCurrentRow = -1
			Me.FlexFV.OnEnterGoNextCol = True
			Me.FlexFV.Row = 0
			Me.FlexFV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
			DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
			DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
			Me.FlexFV.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
			Me.FlexFV.RowHeadersVisible = False
			Me.FlexFV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
			Me.FlexFV.RowSel = 0
			Me.FlexFV.ScrollTrack = True
			Me.FlexFV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
			Me.FlexFV.SetGridStyle = 7
			Me.FlexFV.ShowCellToolTips = False
			Me.FlexFV.Size = New System.Drawing.Size(908, 109)
			Me.FlexFV.StandardTab = True
			Me.FlexFV.StopPaint = False
			Me.FlexFV.TabIndex = 14
			'
			'txtDeskCliente
			'
			Me.txtDeskCliente.AllowEmptyDateTextValue = False
			Me.txtDeskCliente.AllowNegative = False
			Me.txtDeskCliente.AutoTab = False
			Me.txtDeskCliente.BorderColor = System.Drawing.Color.Black
			Me.txtDeskCliente.BP = False
			Me.txtDeskCliente.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtDeskCliente.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtDeskCliente.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtDeskCliente.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtDeskCliente.CtlEnabled = True
			Me.txtDeskCliente.DecimalPlaces = 0
			Me.txtDeskCliente.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtDeskCliente.Enabled = False
			Me.txtDeskCliente.ErrorBeep = False
			Me.txtDeskCliente.Flash = False
			Me.txtDeskCliente.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtDeskCliente.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtDeskCliente.IsTextToBeSelected = False
			Me.txtDeskCliente.Location = New System.Drawing.Point(133, 14)
			Me.txtDeskCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtDeskCliente.MaxLength = 50
			Me.txtDeskCliente.MaxNumber = CType(0, Long)
			Me.txtDeskCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtDeskCliente.MinNumber = CType(0, Long)
			Me.txtDeskCliente.mrAlignment = 0
			Me.txtDeskCliente.mrAppearance = 0
			Me.txtDeskCliente.mrBorderStyle = 2
			Me.txtDeskCliente.mrTextType = 0
			Me.txtDeskCliente.Name = Resources2.StringTable.GetString2(206716)
			Me.txtDeskCliente.NegativeAllowed = False
			Me.txtDeskCliente.NumericEmptyIsNotZero = False
			Me.txtDeskCliente.Range = False
			Me.txtDeskCliente.RangeMax = 0R
			Me.txtDeskCliente.RangeMin = 0R
			Me.txtDeskCliente.ReadOnly = True
			Me.txtDeskCliente.ShortcutsEnabled = False
			Me.txtDeskCliente.ShowCalendar = False
			Me.txtDeskCliente.Size = New System.Drawing.Size(225, 21)
			Me.txtDeskCliente.TabIndex = 11
			Me.txtDeskCliente.TabStop = False
			Me.txtDeskCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtDeskCliente.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtDeskCliente.ValidCharaters = ""
			Me.txtDeskCliente.Value = New Date(2024, 7, 10, 17, 44, 22, 970)
			Me.txtDeskCliente.WhatType = 0
			'
			'txtCodCliente
			'
			Me.txtCodCliente.AllowEmptyDateTextValue = False
			Me.txtCodCliente.AllowNegative = False
			Me.txtCodCliente.AutoTab = False
			Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
			Me.txtCodCliente.BP = False
			Me.txtCodCliente.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtCodCliente.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtCodCliente.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtCodCliente.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtCodCliente.CtlEnabled = True
			Me.txtCodCliente.DecimalPlaces = 0
			Me.txtCodCliente.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtCodCliente.Enabled = False
			Me.txtCodCliente.ErrorBeep = False
			Me.txtCodCliente.Flash = False
			Me.txtCodCliente.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtCodCliente.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtCodCliente.IsTextToBeSelected = False
			Me.txtCodCliente.Location = New System.Drawing.Point(72, 14)
			Me.txtCodCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtCodCliente.MaxLength = 7
			Me.txtCodCliente.MaxNumber = CType(0, Long)
			Me.txtCodCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtCodCliente.MinNumber = CType(0, Long)
			Me.txtCodCliente.mrAlignment = 0
			Me.txtCodCliente.mrAppearance = 0
			Me.txtCodCliente.mrBorderStyle = 2
			Me.txtCodCliente.mrTextType = 0
			Me.txtCodCliente.Name = Resources2.StringTable.GetString2(191386)
			Me.txtCodCliente.NegativeAllowed = False
			Me.txtCodCliente.NumericEmptyIsNotZero = False
			Me.txtCodCliente.Range = False
			Me.txtCodCliente.RangeMax = 0R
			Me.txtCodCliente.RangeMin = 0R
			Me.txtCodCliente.ShortcutsEnabled = False
			Me.txtCodCliente.ShowCalendar = False
			Me.txtCodCliente.Size = New System.Drawing.Size(58, 21)
			Me.txtCodCliente.TabIndex = 10
			Me.txtCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtCodCliente.ValidCharaters = ""
			Me.txtCodCliente.Value = New Date(2024, 7, 10, 17, 44, 22, 975)
			Me.txtCodCliente.WhatType = 0
			'
			'txtDeskFV
			'
			Me.txtDeskFV.AllowEmptyDateTextValue = False
			Me.txtDeskFV.AllowNegative = False
			Me.txtDeskFV.AutoTab = False
			Me.txtDeskFV.BorderColor = System.Drawing.Color.Black
			Me.txtDeskFV.BP = False
			Me.txtDeskFV.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtDeskFV.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtDeskFV.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtDeskFV.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtDeskFV.CtlEnabled = True
			Me.txtDeskFV.DecimalPlaces = 0
			Me.txtDeskFV.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtDeskFV.Enabled = False
			Me.txtDeskFV.ErrorBeep = False
			Me.txtDeskFV.Flash = False
			Me.txtDeskFV.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtDeskFV.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtDeskFV.IsTextToBeSelected = False
			Me.txtDeskFV.Location = New System.Drawing.Point(444, 14)
			Me.txtDeskFV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtDeskFV.MaxLength = 50
			Me.txtDeskFV.MaxNumber = CType(0, Long)
			Me.txtDeskFV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtDeskFV.MinNumber = CType(0, Long)
			Me.txtDeskFV.mrAlignment = 0
			Me.txtDeskFV.mrAppearance = 0
			Me.txtDeskFV.mrBorderStyle = 2
			Me.txtDeskFV.mrTextType = 0
			Me.txtDeskFV.Name = Resources2.StringTable.GetString2(498934)
			Me.txtDeskFV.NegativeAllowed = False
			Me.txtDeskFV.NumericEmptyIsNotZero = False
			Me.txtDeskFV.Range = False
			Me.txtDeskFV.RangeMax = 0R
			Me.txtDeskFV.RangeMin = 0R
			Me.txtDeskFV.ShortcutsEnabled = False
			Me.txtDeskFV.ShowCalendar = False
			Me.txtDeskFV.Size = New System.Drawing.Size(336, 21)
			Me.txtDeskFV.TabIndex = 12
			Me.txtDeskFV.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtDeskFV.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtDeskFV.ValidCharaters = ""
			Me.txtDeskFV.Value = New Date(2024, 7, 10, 17, 44, 22, 981)
			Me.txtDeskFV.WhatType = 0
			'
			'txtTotMaskFV
			'
			Me.txtTotMaskFV.AllowEmptyDateTextValue = False
			Me.txtTotMaskFV.AllowNegative = False
			Me.txtTotMaskFV.AutoTab = False
			Me.txtTotMaskFV.BorderColor = System.Drawing.Color.Black
			Me.txtTotMaskFV.BP = False
			Me.txtTotMaskFV.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtTotMaskFV.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtTotMaskFV.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtTotMaskFV.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtTotMaskFV.CtlEnabled = True
			Me.txtTotMaskFV.DecimalPlaces = 0
			Me.txtTotMaskFV.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtTotMaskFV.Enabled = False
			Me.txtTotMaskFV.ErrorBeep = False
			Me.txtTotMaskFV.Flash = False
			Me.txtTotMaskFV.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtTotMaskFV.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtTotMaskFV.IsTextToBeSelected = False
			Me.txtTotMaskFV.Location = New System.Drawing.Point(891, 14)
			Me.txtTotMaskFV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtTotMaskFV.MaxLength = 50
			Me.txtTotMaskFV.MaxNumber = CType(0, Long)
			Me.txtTotMaskFV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtTotMaskFV.MinNumber = CType(0, Long)
			Me.txtTotMaskFV.mrAlignment = 0
			Me.txtTotMaskFV.mrAppearance = 0
			Me.txtTotMaskFV.mrBorderStyle = 2
			Me.txtTotMaskFV.mrTextType = 0
			Me.txtTotMaskFV.Name = Resources2.StringTable.GetString2(501662)
			Me.txtTotMaskFV.NegativeAllowed = False
			Me.txtTotMaskFV.NumericEmptyIsNotZero = False
			Me.txtTotMaskFV.Range = False
			Me.txtTotMaskFV.RangeMax = 0R
			Me.txtTotMaskFV.RangeMin = 0R
			Me.txtTotMaskFV.ShortcutsEnabled = False
			Me.txtTotMaskFV.ShowCalendar = False
			Me.txtTotMaskFV.Size = New System.Drawing.Size(105, 21)
			Me.txtTotMaskFV.TabIndex = 13
			Me.txtTotMaskFV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
			Me.txtTotMaskFV.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtTotMaskFV.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtTotMaskFV.ValidCharaters = ""
			Me.txtTotMaskFV.Value = New Date(2024, 7, 10, 17, 44, 22, 985)
			Me.txtTotMaskFV.WhatType = 0
			'
			'Label28
			'
			Me.Label28.BackColor = System.Drawing.Color.Transparent
			Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label28.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label28.ForeColor = System.Drawing.Color.Black
			Me.Label28.Location = New System.Drawing.Point(799, 19)
			Me.Label28.Name = Resources2.StringTable.GetString2(64462)
			Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label28.Size = New System.Drawing.Size(89, 14)
			Me.Label28.TabIndex = 160
			Me.Label28.Text = Resources2.StringTable.GetString2(494038)
			Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'Label26
			'
			Me.Label26.BackColor = System.Drawing.Color.Transparent
			Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label26.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label26.ForeColor = System.Drawing.Color.Black
			Me.Label26.Location = New System.Drawing.Point(368, 17)
			Me.Label26.Name = Resources2.StringTable.GetString2(70052)
			Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label26.Size = New System.Drawing.Size(73, 17)
			Me.Label26.TabIndex = 151
			Me.Label26.Text = Resources2.StringTable.GetString2(232066)
			Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'Label13
			'
			Me.Label13.BackColor = System.Drawing.Color.Transparent
			Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label13.ForeColor = System.Drawing.Color.Black
			Me.Label13.Location = New System.Drawing.Point(7, 19)
			Me.Label13.Name = Resources2.StringTable.GetString2(27412)
			Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label13.Size = New System.Drawing.Size(61, 13)
			Me.Label13.TabIndex = 128
			Me.Label13.Text = Resources2.StringTable.GetString2(27392)
			Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'cmdHelp
			'
			Me.cmdHelp.BackColor = System.Drawing.Color.White
			Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdHelp.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(168964)), System.Drawing.Image)
			Me.cmdHelp.Location = New System.Drawing.Point(965, 62)
			Me.cmdHelp.Name = Resources2.StringTable.GetString2(168994)
			Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdHelp.Size = New System.Drawing.Size(27, 27)
			Me.cmdHelp.TabIndex = 152
			Me.cmdHelp.TabStop = False
			Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
			Me.cmdHelp.UseVisualStyleBackColor = False
			'
			'FrameFA
			'
			Me.FrameFA.BackColor = System.Drawing.Color.Transparent
			Me.FrameFA.Controls.Add(Me.mskTotFattura)
			Me.FrameFA.Controls.Add(Me.lblNumInv)
			Me.FrameFA.Controls.Add(Me.txtDeskIVAACQ)
			Me.FrameFA.Controls.Add(Me.btnTotaleDinamico)
			Me.FrameFA.Controls.Add(Me.lblPartitaIVA)
			Me.FrameFA.Controls.Add(Me.TabControl1)
			Me.FrameFA.Controls.Add(Me.lblTotale)
			Me.FrameFA.Controls.Add(Me.mskNumFT)
			Me.FrameFA.Controls.Add(Me.mskDeskConto)
			Me.FrameFA.Controls.Add(Me.mskConto)
			Me.FrameFA.Controls.Add(Me.mskDeskOp)
			Me.FrameFA.Controls.Add(Me.Label6)
			Me.FrameFA.Controls.Add(Me.lblNFat)
			Me.FrameFA.Controls.Add(Me.lblConto)
			Me.FrameFA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.FrameFA.ForeColor = System.Drawing.Color.DimGray
			Me.FrameFA.Location = New System.Drawing.Point(93, 79)
			Me.FrameFA.Name = Resources2.StringTable.GetString2(494476)
			Me.FrameFA.Padding = New System.Windows.Forms.Padding(0)
			Me.FrameFA.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.FrameFA.Size = New System.Drawing.Size(909, 253)
			Me.FrameFA.TabIndex = 3
			Me.FrameFA.TabStop = False
			Me.FrameFA.Text = Resources2.StringTable.GetString2(498992)
			'
			'mskTotFattura
			'
			Me.mskTotFattura.AllowEmptyDateTextValue = False
			Me.mskTotFattura.AllowNegative = True
			Me.mskTotFattura.AutoTab = False
			Me.mskTotFattura.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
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
			Me.mskTotFattura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskTotFattura.InputType = mrTextbox.mrTextbox._IType.itCurrency
			Me.mskTotFattura.IsTextToBeSelected = True
			Me.mskTotFattura.Location = New System.Drawing.Point(798, 39)
			Me.mskTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskTotFattura.MaxLength = 50
			Me.mskTotFattura.MaxNumber = CType(0, Long)
			Me.mskTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskTotFattura.MinNumber = CType(0, Long)
			Me.mskTotFattura.mrAlignment = 0
			Me.mskTotFattura.mrAppearance = 0
			Me.mskTotFattura.mrBorderStyle = 2
			Me.mskTotFattura.mrTextType = 1
			Me.mskTotFattura.Name = Resources2.StringTable.GetString2(480448)
			Me.mskTotFattura.NegativeAllowed = True
			Me.mskTotFattura.NumericEmptyIsNotZero = False
			Me.mskTotFattura.Range = False
			Me.mskTotFattura.RangeMax = 0R
			Me.mskTotFattura.RangeMin = 0R
			Me.mskTotFattura.ShortcutsEnabled = False
			Me.mskTotFattura.ShowCalendar = False
			Me.mskTotFattura.Size = New System.Drawing.Size(105, 22)
			Me.mskTotFattura.TabIndex = 7
			Me.mskTotFattura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
			Me.mskTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskTotFattura.ValidCharaters = ""
			Me.mskTotFattura.Value = New Date(2024, 7, 10, 17, 44, 23, 69)
			Me.mskTotFattura.WhatType = 1
			'
			'lblNumInv
			'
			Me.lblNumInv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.lblNumInv.BackColor = System.Drawing.Color.Transparent
			Me.lblNumInv.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblNumInv.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblNumInv.ForeColor = System.Drawing.Color.Black
			Me.lblNumInv.Location = New System.Drawing.Point(767, 10)
			Me.lblNumInv.Name = Resources2.StringTable.GetString2(507110)
			Me.lblNumInv.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblNumInv.Size = New System.Drawing.Size(138, 28)
			Me.lblNumInv.TabIndex = 200
			Me.lblNumInv.Text = Resources2.StringTable.GetString2(507132)
			'
			'txtDeskIVAACQ
			'
			Me.txtDeskIVAACQ.AllowEmptyDateTextValue = False
			Me.txtDeskIVAACQ.AllowNegative = False
			Me.txtDeskIVAACQ.AutoTab = False
			Me.txtDeskIVAACQ.BorderColor = System.Drawing.Color.Black
			Me.txtDeskIVAACQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Me.txtDeskIVAACQ.BP = False
			Me.txtDeskIVAACQ.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtDeskIVAACQ.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtDeskIVAACQ.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtDeskIVAACQ.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtDeskIVAACQ.CtlEnabled = True
			Me.txtDeskIVAACQ.DecimalPlaces = 0
			Me.txtDeskIVAACQ.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtDeskIVAACQ.Enabled = False
			Me.txtDeskIVAACQ.ErrorBeep = False
			Me.txtDeskIVAACQ.Flash = False
			Me.txtDeskIVAACQ.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtDeskIVAACQ.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtDeskIVAACQ.IsTextToBeSelected = False
			Me.txtDeskIVAACQ.Location = New System.Drawing.Point(457, 62)
			Me.txtDeskIVAACQ.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtDeskIVAACQ.MaxLength = 50
			Me.txtDeskIVAACQ.MaxNumber = CType(0, Long)
			Me.txtDeskIVAACQ.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtDeskIVAACQ.MinNumber = CType(0, Long)
			Me.txtDeskIVAACQ.mrAlignment = 0
			Me.txtDeskIVAACQ.mrAppearance = 0
			Me.txtDeskIVAACQ.mrBorderStyle = 1
			Me.txtDeskIVAACQ.mrTextType = 0
			Me.txtDeskIVAACQ.Name = Resources2.StringTable.GetString2(495358)
			Me.txtDeskIVAACQ.NegativeAllowed = False
			Me.txtDeskIVAACQ.NumericEmptyIsNotZero = False
			Me.txtDeskIVAACQ.Range = False
			Me.txtDeskIVAACQ.RangeMax = 0R
			Me.txtDeskIVAACQ.RangeMin = 0R
			Me.txtDeskIVAACQ.ReadOnly = True
			Me.txtDeskIVAACQ.ShortcutsEnabled = False
			Me.txtDeskIVAACQ.ShowCalendar = False
			Me.txtDeskIVAACQ.Size = New System.Drawing.Size(230, 20)
			Me.txtDeskIVAACQ.TabIndex = 9
			Me.txtDeskIVAACQ.TabStop = False
			Me.txtDeskIVAACQ.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtDeskIVAACQ.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtDeskIVAACQ.ValidCharaters = ""
			Me.txtDeskIVAACQ.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
			Me.txtDeskIVAACQ.WhatType = 0
			'
			'lblPartitaIVA
			'
			Me.lblPartitaIVA.BackColor = System.Drawing.Color.Transparent
			Me.lblPartitaIVA.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblPartitaIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.lblPartitaIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblPartitaIVA.ForeColor = System.Drawing.SystemColors.ControlText
			Me.lblPartitaIVA.Location = New System.Drawing.Point(468, 9)
			Me.lblPartitaIVA.Name = Resources2.StringTable.GetString2(480902)
			Me.lblPartitaIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblPartitaIVA.Size = New System.Drawing.Size(290, 27)
			Me.lblPartitaIVA.TabIndex = 198
			Me.lblPartitaIVA.Text = Resources2.StringTable.GetString2(27430)
			'
			'TabControl1
			'
			Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			            Or System.Windows.Forms.AnchorStyles.Left) _
			            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.TabControl1.Controls.Add(Me.TabPage1)
			Me.TabControl1.Controls.Add(Me.TabPage2)
			Me.TabControl1.Location = New System.Drawing.Point(5, 63)
			Me.TabControl1.Name = Resources2.StringTable.GetString2(18192)
			Me.TabControl1.SelectedIndex = 0
			Me.TabControl1.Size = New System.Drawing.Size(903, 183)
			Me.TabControl1.TabIndex = 8
			Me.TabControl1.TabStop = False
			'
			'TabPage1
			'
			Me.TabPage1.Controls.Add(Me.FlexFA)
			Me.TabPage1.Location = New System.Drawing.Point(4, 23)
			Me.TabPage1.Name = Resources2.StringTable.GetString2(18218)
			Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
			Me.TabPage1.Size = New System.Drawing.Size(895, 156)
			Me.TabPage1.TabIndex = 0
			Me.TabPage1.Text = Resources2.StringTable.GetString2(494592)
			Me.TabPage1.UseVisualStyleBackColor = True
			'
			'FlexFA
			'
			Me.FlexFA.AllowUserToAddRows = False
			Me.FlexFA.AllowUserToDeleteRows = False
			Me.FlexFA.AllowUserToResizeColumns = False
			Me.FlexFA.AllowUserToResizeRows = False
			Me.FlexFA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
			Me.FlexFA.BackColorFixed = System.Drawing.SystemColors.Control
			Me.FlexFA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Me.FlexFA.CausesValidation = False
			Me.FlexFA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
			Me.FlexFA.ClipSeparators = ""
			Me.FlexFA.ColSel = 0
			Me.FlexFA.ColumCount = 0
			Me.FlexFA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
			DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
			DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
			Me.FlexFA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
			Me.FlexFA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
			Me.FlexFA.DateFormat = Resources2.StringTable.GetString2(99166)
			Me.FlexFA.DecimalSeparator = Resources2.StringTable.GetString2(584)
			DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle7.BackColor = System.Drawing.Color.WhiteSmoke
			DataGridViewCellStyle7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle7.ForeColor = System.Drawing.Color.DimGray
			DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Khaki
			DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
			DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
			Me.FlexFA.DefaultCellStyle = DataGridViewCellStyle7
			Me.FlexFA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			Me.FlexFA.EnableHeadersVisualStyles = False
			Me.FlexFA.ExtendLastCol = False
			Me.FlexFA.FixedCols = 0
			Me.FlexFA.ForeColorFixed = System.Drawing.SystemColors.Control
			Me.FlexFA.GrigliaColor = System.Drawing.Color.WhiteSmoke
			Me.FlexFA.IsNewTable = False
			Me.FlexFA.IsOnHeaderClick_AvvisoRiordina = False
			Me.FlexFA.LeftCol = 0
			Me.FlexFA.Location = New System.Drawing.Point(3, 3)
			Me.FlexFA.Name = Resources2.StringTable.GetString2(494632)
			Me.FlexFA.NextCurrentCol = -1
			Me.FlexFA.NextCurrentRow = -1
			Me.FlexFA.OnEnterGoNextCol = True
			Me.FlexFA.Row = 0
			Me.FlexFA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle8.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
			DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
			DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
			Me.FlexFA.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
			Me.FlexFA.RowHeadersVisible = False
			Me.FlexFA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
			Me.FlexFA.RowSel = 0
			Me.FlexFA.ScrollTrack = True
			Me.FlexFA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
			Me.FlexFA.SetGridStyle = 7
			Me.FlexFA.ShowCellToolTips = False
			Me.FlexFA.Size = New System.Drawing.Size(889, 151)
			Me.FlexFA.StandardTab = True
			Me.FlexFA.StopPaint = False
			Me.FlexFA.TabIndex = 8
			'
			'TabPage2
			'
			Me.TabPage2.Controls.Add(Me.chkRatei)
			Me.TabPage2.Controls.Add(Me.frameRatei)
			Me.TabPage2.Location = New System.Drawing.Point(4, 23)
			Me.TabPage2.Name = Resources2.StringTable.GetString2(18260)
			Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
			Me.TabPage2.Size = New System.Drawing.Size(895, 156)
			Me.TabPage2.TabIndex = 1
			Me.TabPage2.Text = Resources2.StringTable.GetString2(494648)
			Me.TabPage2.UseVisualStyleBackColor = True
			'
			'chkRatei
			'
			Me.chkRatei.BackColor = System.Drawing.Color.Transparent
			Me.chkRatei.Cursor = System.Windows.Forms.Cursors.Default
			Me.chkRatei.ForeColor = System.Drawing.SystemColors.WindowText
			Me.chkRatei.Location = New System.Drawing.Point(14, 1)
			Me.chkRatei.Name = Resources2.StringTable.GetString2(481718)
			Me.chkRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.chkRatei.Size = New System.Drawing.Size(177, 18)
			Me.chkRatei.TabIndex = 209
			Me.chkRatei.Text = Resources2.StringTable.GetString2(316162)
			Me.chkRatei.UseVisualStyleBackColor = False
			'
			'frameRatei
			'
			Me.frameRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			            Or System.Windows.Forms.AnchorStyles.Left) _
			            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.frameRatei.BackColor = System.Drawing.Color.Transparent
			Me.frameRatei.Controls.Add(Me.FlexRatei)
			Me.frameRatei.Controls.Add(Me.lblHelpRateo)
			Me.frameRatei.ForeColor = System.Drawing.SystemColors.ControlText
			Me.frameRatei.Location = New System.Drawing.Point(3, 13)
			Me.frameRatei.Name = Resources2.StringTable.GetString2(316182)
			Me.frameRatei.Padding = New System.Windows.Forms.Padding(0)
			Me.frameRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.frameRatei.Size = New System.Drawing.Size(889, 157)
			Me.frameRatei.TabIndex = 210
			Me.frameRatei.TabStop = False
			'
			'FlexRatei
			'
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
			Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
			Me.FlexRatei.DateFormat = Resources2.StringTable.GetString2(99166)
			Me.FlexRatei.DecimalSeparator = Resources2.StringTable.GetString2(584)
			DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle9.BackColor = System.Drawing.Color.Gainsboro
			DataGridViewCellStyle9.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
			DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Khaki
			DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
			DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
			Me.FlexRatei.DefaultCellStyle = DataGridViewCellStyle9
			Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			Me.FlexRatei.EnableHeadersVisualStyles = False
			Me.FlexRatei.ExtendLastCol = False
			Me.FlexRatei.FixedCols = 0
			Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
			Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
			Me.FlexRatei.IsNewTable = False
			Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
			Me.FlexRatei.LeftCol = 0
			Me.FlexRatei.Location = New System.Drawing.Point(0, 9)
			Me.FlexRatei.Name = Resources2.StringTable.GetString2(316272)
			Me.FlexRatei.NextCurrentCol = -1
			Me.FlexRatei.NextCurrentRow = -1
			Me.FlexRatei.OnEnterGoNextCol = True
			Me.FlexRatei.Row = 0
			Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
			DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.Control
			DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
			DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
			DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
			Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
			Me.FlexRatei.RowHeadersVisible = False
			Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
			Me.FlexRatei.RowSel = 0
			Me.FlexRatei.ScrollTrack = True
			Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
			Me.FlexRatei.SetGridStyle = 7
			Me.FlexRatei.ShowCellToolTips = False
			Me.FlexRatei.Size = New System.Drawing.Size(889, 131)
			Me.FlexRatei.StandardTab = True
			Me.FlexRatei.StopPaint = False
			Me.FlexRatei.TabIndex = 208
			'
			'lblHelpRateo
			'
			Me.lblHelpRateo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
			            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.lblHelpRateo.BackColor = System.Drawing.Color.Transparent
			Me.lblHelpRateo.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblHelpRateo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblHelpRateo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.lblHelpRateo.Location = New System.Drawing.Point(1, 143)
			Me.lblHelpRateo.Name = Resources2.StringTable.GetString2(316206)
			Me.lblHelpRateo.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblHelpRateo.Size = New System.Drawing.Size(885, 13)
			Me.lblHelpRateo.TabIndex = 150
			Me.lblHelpRateo.Text = resources.GetString(Resources2.StringTable.GetString2(316234))
			'
			'lblTotale
			'
			Me.lblTotale.BackColor = System.Drawing.Color.Transparent
			Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblTotale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblTotale.ForeColor = System.Drawing.Color.Black
			Me.lblTotale.Location = New System.Drawing.Point(705, 44)
			Me.lblTotale.Name = Resources2.StringTable.GetString2(27804)
			Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblTotale.Size = New System.Drawing.Size(89, 13)
			Me.lblTotale.TabIndex = 146
			Me.lblTotale.Text = Resources2.StringTable.GetString2(494038)
			Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'mskNumFT
			'
			Me.mskNumFT.AllowEmptyDateTextValue = False
			Me.mskNumFT.AllowNegative = False
			Me.mskNumFT.AutoTab = False
			Me.mskNumFT.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
			Me.mskNumFT.BorderColor = System.Drawing.Color.Black
			Me.mskNumFT.BP = False
			Me.mskNumFT.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.mskNumFT.CMcut = Resources2.StringTable.GetString2(17832)
			Me.mskNumFT.CMdel = Resources2.StringTable.GetString2(17842)
			Me.mskNumFT.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.mskNumFT.CtlEnabled = True
			Me.mskNumFT.DecimalPlaces = 0
			Me.mskNumFT.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.mskNumFT.ErrorBeep = False
			Me.mskNumFT.Flash = False
			Me.mskNumFT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskNumFT.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.mskNumFT.IsTextToBeSelected = True
			Me.mskNumFT.Location = New System.Drawing.Point(80, 39)
			Me.mskNumFT.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskNumFT.MaxLength = 50
			Me.mskNumFT.MaxNumber = CType(0, Long)
			Me.mskNumFT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskNumFT.MinNumber = CType(0, Long)
			Me.mskNumFT.mrAlignment = 0
			Me.mskNumFT.mrAppearance = 0
			Me.mskNumFT.mrBorderStyle = 2
			Me.mskNumFT.mrTextType = 0
			Me.mskNumFT.Name = Resources2.StringTable.GetString2(480478)
			Me.mskNumFT.NegativeAllowed = False
			Me.mskNumFT.NumericEmptyIsNotZero = False
			Me.mskNumFT.Range = False
			Me.mskNumFT.RangeMax = 0R
			Me.mskNumFT.RangeMin = 0R
			Me.mskNumFT.ShortcutsEnabled = False
			Me.mskNumFT.ShowCalendar = False
			Me.mskNumFT.Size = New System.Drawing.Size(105, 21)
			Me.mskNumFT.TabIndex = 5
			Me.mskNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskNumFT.ValidCharaters = ""
			Me.mskNumFT.Value = New Date(2024, 7, 10, 17, 44, 23, 51)
			Me.mskNumFT.WhatType = 0
			'
			'mskDeskConto
			'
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
			Me.mskDeskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.mskDeskConto.IsTextToBeSelected = False
			Me.mskDeskConto.Location = New System.Drawing.Point(148, 16)
			Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskDeskConto.MaxLength = 50
			Me.mskDeskConto.MaxNumber = CType(0, Long)
			Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskDeskConto.MinNumber = CType(0, Long)
			Me.mskDeskConto.mrAlignment = 0
			Me.mskDeskConto.mrAppearance = 0
			Me.mskDeskConto.mrBorderStyle = 2
			Me.mskDeskConto.mrTextType = 0
			Me.mskDeskConto.Name = Resources2.StringTable.GetString2(27224)
			Me.mskDeskConto.NegativeAllowed = False
			Me.mskDeskConto.NumericEmptyIsNotZero = False
			Me.mskDeskConto.Range = False
			Me.mskDeskConto.RangeMax = 0R
			Me.mskDeskConto.RangeMin = 0R
			Me.mskDeskConto.ReadOnly = True
			Me.mskDeskConto.ShortcutsEnabled = False
			Me.mskDeskConto.ShowCalendar = False
			Me.mskDeskConto.Size = New System.Drawing.Size(318, 21)
			Me.mskDeskConto.TabIndex = 4
			Me.mskDeskConto.TabStop = False
			Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskDeskConto.ValidCharaters = ""
			Me.mskDeskConto.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
			Me.mskDeskConto.WhatType = 0
			'
			'mskConto
			'
			Me.mskConto.AllowEmptyDateTextValue = False
			Me.mskConto.AllowNegative = False
			Me.mskConto.AutoTab = False
			Me.mskConto.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
			Me.mskConto.BorderColor = System.Drawing.Color.Black
			Me.mskConto.BP = False
			Me.mskConto.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.mskConto.CMcut = Resources2.StringTable.GetString2(17832)
			Me.mskConto.CMdel = Resources2.StringTable.GetString2(17842)
			Me.mskConto.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.mskConto.CtlEnabled = True
			Me.mskConto.DecimalPlaces = 0
			Me.mskConto.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.mskConto.ErrorBeep = False
			Me.mskConto.Flash = False
			Me.mskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskConto.HideSelection = False
			Me.mskConto.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.mskConto.IsTextToBeSelected = False
			Me.mskConto.Location = New System.Drawing.Point(80, 16)
			Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskConto.MaxLength = 7
			Me.mskConto.MaxNumber = CType(0, Long)
			Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskConto.MinNumber = CType(0, Long)
			Me.mskConto.mrAlignment = 0
			Me.mskConto.mrAppearance = 0
			Me.mskConto.mrBorderStyle = 2
			Me.mskConto.mrTextType = 0
			Me.mskConto.Name = Resources2.StringTable.GetString2(203246)
			Me.mskConto.NegativeAllowed = False
			Me.mskConto.NumericEmptyIsNotZero = False
			Me.mskConto.Range = False
			Me.mskConto.RangeMax = 0R
			Me.mskConto.RangeMin = 0R
			Me.mskConto.ShortcutsEnabled = False
			Me.mskConto.ShowCalendar = False
			Me.mskConto.Size = New System.Drawing.Size(67, 21)
			Me.mskConto.TabIndex = 3
			Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskConto.ValidCharaters = ""
			Me.mskConto.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
			Me.mskConto.WhatType = 0
			'
			'mskDeskOp
			'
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
			Me.mskDeskOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.mskDeskOp.IsTextToBeSelected = False
			Me.mskDeskOp.Location = New System.Drawing.Point(272, 39)
			Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskDeskOp.MaxLength = 50
			Me.mskDeskOp.MaxNumber = CType(0, Long)
			Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskDeskOp.MinNumber = CType(0, Long)
			Me.mskDeskOp.mrAlignment = 0
			Me.mskDeskOp.mrAppearance = 0
			Me.mskDeskOp.mrBorderStyle = 2
			Me.mskDeskOp.mrTextType = 0
			Me.mskDeskOp.Name = Resources2.StringTable.GetString2(315730)
			Me.mskDeskOp.NegativeAllowed = False
			Me.mskDeskOp.NumericEmptyIsNotZero = False
			Me.mskDeskOp.Range = False
			Me.mskDeskOp.RangeMax = 0R
			Me.mskDeskOp.RangeMin = 0R
			Me.mskDeskOp.ReadOnly = True
			Me.mskDeskOp.ShortcutsEnabled = False
			Me.mskDeskOp.ShowCalendar = False
			Me.mskDeskOp.Size = New System.Drawing.Size(415, 21)
			Me.mskDeskOp.TabIndex = 6
			Me.mskDeskOp.TabStop = False
			Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskDeskOp.ValidCharaters = ""
			Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 44, 23, 73)
			Me.mskDeskOp.WhatType = 0
			'
			'Label6
			'
			Me.Label6.BackColor = System.Drawing.Color.Transparent
			Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label6.ForeColor = System.Drawing.Color.Black
			Me.Label6.Location = New System.Drawing.Point(184, 44)
			Me.Label6.Name = Resources2.StringTable.GetString2(48020)
			Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label6.Size = New System.Drawing.Size(85, 13)
			Me.Label6.TabIndex = 145
			Me.Label6.Text = Resources2.StringTable.GetString2(232066)
			Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'lblNFat
			'
			Me.lblNFat.BackColor = System.Drawing.Color.Transparent
			Me.lblNFat.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblNFat.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblNFat.ForeColor = System.Drawing.Color.Black
			Me.lblNFat.Location = New System.Drawing.Point(19, 42)
			Me.lblNFat.Name = Resources2.StringTable.GetString2(480856)
			Me.lblNFat.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblNFat.Size = New System.Drawing.Size(60, 15)
			Me.lblNFat.TabIndex = 144
			Me.lblNFat.Text = Resources2.StringTable.GetString2(494730)
			Me.lblNFat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			'
			'lblConto
			'
			Me.lblConto.BackColor = System.Drawing.Color.Transparent
			Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblConto.ForeColor = System.Drawing.Color.Black
			Me.lblConto.Location = New System.Drawing.Point(12, 20)
			Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
			Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblConto.Size = New System.Drawing.Size(67, 15)
			Me.lblConto.TabIndex = 143
			Me.lblConto.Text = Resources2.StringTable.GetString2(59020)
			Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			'
			'frameElenchi
			'
			Me.frameElenchi.BackColor = System.Drawing.Color.Transparent
			Me.frameElenchi.Controls.Add(Me.txtAnnoFatRif)
			Me.frameElenchi.Controls.Add(Me.lable13)
			Me.frameElenchi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.frameElenchi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.frameElenchi.Location = New System.Drawing.Point(807, 37)
			Me.frameElenchi.Name = Resources2.StringTable.GetString2(482052)
			Me.frameElenchi.Padding = New System.Windows.Forms.Padding(0)
			Me.frameElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.frameElenchi.Size = New System.Drawing.Size(195, 50)
			Me.frameElenchi.TabIndex = 124
			Me.frameElenchi.TabStop = False
			Me.frameElenchi.Visible = False
			'
			'txtAnnoFatRif
			'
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
			Me.txtAnnoFatRif.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtAnnoFatRif.IsTextToBeSelected = False
			Me.txtAnnoFatRif.Location = New System.Drawing.Point(147, 19)
			Me.txtAnnoFatRif.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtAnnoFatRif.MaxLength = 50
			Me.txtAnnoFatRif.MaxNumber = CType(0, Long)
			Me.txtAnnoFatRif.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtAnnoFatRif.MinNumber = CType(0, Long)
			Me.txtAnnoFatRif.mrAlignment = 0
			Me.txtAnnoFatRif.mrAppearance = 0
			Me.txtAnnoFatRif.mrBorderStyle = 2
			Me.txtAnnoFatRif.mrTextType = 0
			Me.txtAnnoFatRif.Name = Resources2.StringTable.GetString2(482080)
			Me.txtAnnoFatRif.NegativeAllowed = False
			Me.txtAnnoFatRif.NumericEmptyIsNotZero = False
			Me.txtAnnoFatRif.Range = False
			Me.txtAnnoFatRif.RangeMax = 0R
			Me.txtAnnoFatRif.RangeMin = 0R
			Me.txtAnnoFatRif.ShortcutsEnabled = False
			Me.txtAnnoFatRif.ShowCalendar = False
			Me.txtAnnoFatRif.Size = New System.Drawing.Size(42, 20)
			Me.txtAnnoFatRif.TabIndex = 126
			Me.txtAnnoFatRif.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtAnnoFatRif.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtAnnoFatRif.ValidCharaters = ""
			Me.txtAnnoFatRif.Value = New Date(2024, 7, 10, 17, 44, 23, 89)
			Me.txtAnnoFatRif.WhatType = 0
			'
			'lable13
			'
			Me.lable13.BackColor = System.Drawing.Color.Transparent
			Me.lable13.Cursor = System.Windows.Forms.Cursors.Default
			Me.lable13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lable13.ForeColor = System.Drawing.SystemColors.ControlText
			Me.lable13.Location = New System.Drawing.Point(4, 23)
			Me.lable13.Name = Resources2.StringTable.GetString2(482110)
			Me.lable13.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lable13.Size = New System.Drawing.Size(142, 17)
			Me.lable13.TabIndex = 125
			Me.lable13.Text = Resources2.StringTable.GetString2(494752)
			Me.lable13.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'Frame5
			'
			Me.Frame5.BackColor = System.Drawing.Color.Transparent
			Me.Frame5.Controls.Add(Me.lblPeriodoIVA)
			Me.Frame5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Frame5.ForeColor = System.Drawing.Color.DimGray
			Me.Frame5.Location = New System.Drawing.Point(644, 37)
			Me.Frame5.Name = Resources2.StringTable.GetString2(73950)
			Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
			Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Frame5.Size = New System.Drawing.Size(164, 50)
			Me.Frame5.TabIndex = 122
			Me.Frame5.TabStop = False
			Me.Frame5.Text = Resources2.StringTable.GetString2(480954)
			'
			'lblPeriodoIVA
			'
			Me.lblPeriodoIVA.BackColor = System.Drawing.Color.Transparent
			Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblPeriodoIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblPeriodoIVA.ForeColor = System.Drawing.Color.Black
			Me.lblPeriodoIVA.Location = New System.Drawing.Point(8, 21)
			Me.lblPeriodoIVA.Name = Resources2.StringTable.GetString2(480980)
			Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblPeriodoIVA.Size = New System.Drawing.Size(156, 18)
			Me.lblPeriodoIVA.TabIndex = 123
			Me.lblPeriodoIVA.Text = Resources2.StringTable.GetString2(421288)
			'
			'Frame2
			'
			Me.Frame2.BackColor = System.Drawing.Color.Transparent
			Me.Frame2.Controls.Add(Me.lblTipoDoc)
			Me.Frame2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
			Me.Frame2.Location = New System.Drawing.Point(644, 0)
			Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
			Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
			Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Frame2.Size = New System.Drawing.Size(358, 45)
			Me.Frame2.TabIndex = 120
			Me.Frame2.TabStop = False
			'
			'lblTipoDoc
			'
			Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
			Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblTipoDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblTipoDoc.ForeColor = System.Drawing.Color.Black
			Me.lblTipoDoc.Location = New System.Drawing.Point(8, 15)
			Me.lblTipoDoc.Name = Resources2.StringTable.GetString2(315098)
			Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblTipoDoc.Size = New System.Drawing.Size(342, 25)
			Me.lblTipoDoc.TabIndex = 121
			Me.lblTipoDoc.Text = Resources2.StringTable.GetString2(507190)
			Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
			'
			'FrameProtIVA
			'
			Me.FrameProtIVA.BackColor = System.Drawing.Color.Transparent
			Me.FrameProtIVA.Controls.Add(Me.lblProtIVA_1)
			Me.FrameProtIVA.Controls.Add(Me.lblProtIVA_0)
			Me.FrameProtIVA.Controls.Add(Me.lblRegIVA_1)
			Me.FrameProtIVA.Controls.Add(Me.lblRegIVA_0)
			Me.FrameProtIVA.Controls.Add(Me.lblReg)
			Me.FrameProtIVA.Controls.Add(Me.lblProt)
			Me.FrameProtIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
			Me.FrameProtIVA.Location = New System.Drawing.Point(391, 38)
			Me.FrameProtIVA.Name = Resources2.StringTable.GetString2(482194)
			Me.FrameProtIVA.Padding = New System.Windows.Forms.Padding(0)
			Me.FrameProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.FrameProtIVA.Size = New System.Drawing.Size(255, 49)
			Me.FrameProtIVA.TabIndex = 106
			Me.FrameProtIVA.TabStop = False
			'
			'lblProtIVA_1
			'
			Me.lblProtIVA_1.BackColor = System.Drawing.Color.Transparent
			Me.lblProtIVA_1.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblProtIVA_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblProtIVA_1.ForeColor = System.Drawing.Color.Black
			Me.lblProtIVA_1.Location = New System.Drawing.Point(182, 29)
			Me.lblProtIVA_1.Name = Resources2.StringTable.GetString2(494952)
			Me.lblProtIVA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblProtIVA_1.Size = New System.Drawing.Size(58, 13)
			Me.lblProtIVA_1.TabIndex = 149
			Me.lblProtIVA_1.Text = Resources2.StringTable.GetString2(103462)
			Me.lblProtIVA_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'lblProtIVA_0
			'
			Me.lblProtIVA_0.BackColor = System.Drawing.Color.Transparent
			Me.lblProtIVA_0.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblProtIVA_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblProtIVA_0.ForeColor = System.Drawing.Color.Black
			Me.lblProtIVA_0.Location = New System.Drawing.Point(118, 29)
			Me.lblProtIVA_0.Name = Resources2.StringTable.GetString2(494980)
			Me.lblProtIVA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblProtIVA_0.Size = New System.Drawing.Size(58, 13)
			Me.lblProtIVA_0.TabIndex = 107
			Me.lblProtIVA_0.Text = Resources2.StringTable.GetString2(103462)
			Me.lblProtIVA_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'lblRegIVA_1
			'
			Me.lblRegIVA_1.BackColor = System.Drawing.Color.Transparent
			Me.lblRegIVA_1.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblRegIVA_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblRegIVA_1.ForeColor = System.Drawing.Color.Black
			Me.lblRegIVA_1.Location = New System.Drawing.Point(182, 8)
			Me.lblRegIVA_1.Name = Resources2.StringTable.GetString2(495008)
			Me.lblRegIVA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblRegIVA_1.Size = New System.Drawing.Size(58, 18)
			Me.lblRegIVA_1.TabIndex = 150
			Me.lblRegIVA_1.Text = Resources2.StringTable.GetString2(103462)
			Me.lblRegIVA_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.lblRegIVA_1.Visible = False
			'
			'lblRegIVA_0
			'
			Me.lblRegIVA_0.BackColor = System.Drawing.Color.Transparent
			Me.lblRegIVA_0.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblRegIVA_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblRegIVA_0.ForeColor = System.Drawing.Color.Black
			Me.lblRegIVA_0.Location = New System.Drawing.Point(118, 10)
			Me.lblRegIVA_0.Name = Resources2.StringTable.GetString2(495034)
			Me.lblRegIVA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblRegIVA_0.Size = New System.Drawing.Size(58, 15)
			Me.lblRegIVA_0.TabIndex = 110
			Me.lblRegIVA_0.Text = Resources2.StringTable.GetString2(103462)
			Me.lblRegIVA_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.lblRegIVA_0.Visible = False
			'
			'lblReg
			'
			Me.lblReg.BackColor = System.Drawing.Color.Transparent
			Me.lblReg.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblReg.ForeColor = System.Drawing.Color.Black
			Me.lblReg.Location = New System.Drawing.Point(5, 7)
			Me.lblReg.Name = Resources2.StringTable.GetString2(482268)
			Me.lblReg.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblReg.Size = New System.Drawing.Size(100, 18)
			Me.lblReg.TabIndex = 109
			Me.lblReg.Text = Resources2.StringTable.GetString2(482284)
			Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.lblReg.Visible = False
			'
			'lblProt
			'
			Me.lblProt.BackColor = System.Drawing.Color.Transparent
			Me.lblProt.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblProt.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblProt.ForeColor = System.Drawing.Color.Black
			Me.lblProt.Location = New System.Drawing.Point(5, 27)
			Me.lblProt.Name = Resources2.StringTable.GetString2(482320)
			Me.lblProt.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblProt.Size = New System.Drawing.Size(100, 17)
			Me.lblProt.TabIndex = 108
			Me.lblProt.Text = Resources2.StringTable.GetString2(482338)
			Me.lblProt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			'
			'FrameData
			'
			Me.FrameData.BackColor = System.Drawing.Color.Transparent
			Me.FrameData.Controls.Add(Me.Label3)
			Me.FrameData.Controls.Add(Me.txtDataIVA)
			Me.FrameData.Controls.Add(Me.mskDataDoc)
			Me.FrameData.Controls.Add(Me.mskDataReg)
			Me.FrameData.Controls.Add(Me.lblIVA)
			Me.FrameData.Controls.Add(Me.Label4)
			Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
			Me.FrameData.Location = New System.Drawing.Point(184, 0)
			Me.FrameData.Name = Resources2.StringTable.GetString2(295410)
			Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
			Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.FrameData.Size = New System.Drawing.Size(208, 87)
			Me.FrameData.TabIndex = 0
			Me.FrameData.TabStop = False
			'
			'Label3
			'
			Me.Label3.BackColor = System.Drawing.Color.Transparent
			Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label3.ForeColor = System.Drawing.Color.Black
			Me.Label3.Location = New System.Drawing.Point(0, 15)
			Me.Label3.Name = Resources2.StringTable.GetString2(40018)
			Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label3.Size = New System.Drawing.Size(104, 18)
			Me.Label3.TabIndex = 105
			Me.Label3.Text = Resources2.StringTable.GetString2(258342)
			Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'txtDataIVA
			'
			Me.txtDataIVA.AllowEmptyDateTextValue = False
			Me.txtDataIVA.AllowNegative = False
			Me.txtDataIVA.AutoTab = False
			Me.txtDataIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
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
			Me.txtDataIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtDataIVA.InputType = mrTextbox.mrTextbox._IType.itDate
			Me.txtDataIVA.IsTextToBeSelected = True
			Me.txtDataIVA.Location = New System.Drawing.Point(108, 57)
			Me.txtDataIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtDataIVA.MaxLength = 10
			Me.txtDataIVA.MaxNumber = CType(0, Long)
			Me.txtDataIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtDataIVA.MinNumber = CType(0, Long)
			Me.txtDataIVA.mrAlignment = 0
			Me.txtDataIVA.mrAppearance = 0
			Me.txtDataIVA.mrBorderStyle = 2
			Me.txtDataIVA.mrTextType = 2
			Me.txtDataIVA.Name = Resources2.StringTable.GetString2(481224)
			Me.txtDataIVA.NegativeAllowed = False
			Me.txtDataIVA.NumericEmptyIsNotZero = False
			Me.txtDataIVA.Range = False
			Me.txtDataIVA.RangeMax = 0R
			Me.txtDataIVA.RangeMin = 0R
			Me.txtDataIVA.ShortcutsEnabled = False
			Me.txtDataIVA.ShowCalendar = True
			Me.txtDataIVA.Size = New System.Drawing.Size(94, 21)
			Me.txtDataIVA.TabIndex = 2
			Me.txtDataIVA.Text = Resources2.StringTable.GetString2(493878)
			Me.txtDataIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtDataIVA.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtDataIVA.ValidCharaters = ""
			Me.txtDataIVA.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
			Me.txtDataIVA.WhatType = 2
			'
			'mskDataDoc
			'
			Me.mskDataDoc.AllowEmptyDateTextValue = False
			Me.mskDataDoc.AllowNegative = False
			Me.mskDataDoc.AutoTab = False
			Me.mskDataDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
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
			Me.mskDataDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.itDate
			Me.mskDataDoc.IsTextToBeSelected = True
			Me.mskDataDoc.Location = New System.Drawing.Point(108, 34)
			Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskDataDoc.MaxLength = 10
			Me.mskDataDoc.MaxNumber = CType(0, Long)
			Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskDataDoc.MinNumber = CType(0, Long)
			Me.mskDataDoc.mrAlignment = 0
			Me.mskDataDoc.mrAppearance = 0
			Me.mskDataDoc.mrBorderStyle = 2
			Me.mskDataDoc.mrTextType = 2
			Me.mskDataDoc.Name = Resources2.StringTable.GetString2(315016)
			Me.mskDataDoc.NegativeAllowed = False
			Me.mskDataDoc.NumericEmptyIsNotZero = False
			Me.mskDataDoc.Range = False
			Me.mskDataDoc.RangeMax = 0R
			Me.mskDataDoc.RangeMin = 0R
			Me.mskDataDoc.ShortcutsEnabled = False
			Me.mskDataDoc.ShowCalendar = True
			Me.mskDataDoc.Size = New System.Drawing.Size(94, 21)
			Me.mskDataDoc.TabIndex = 1
			Me.mskDataDoc.Text = Resources2.StringTable.GetString2(493878)
			Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskDataDoc.ValidCharaters = ""
			Me.mskDataDoc.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
			Me.mskDataDoc.WhatType = 2
			'
			'mskDataReg
			'
			Me.mskDataReg.AllowEmptyDateTextValue = False
			Me.mskDataReg.AllowNegative = False
			Me.mskDataReg.AutoTab = False
			Me.mskDataReg.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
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
			Me.mskDataReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.itDate
			Me.mskDataReg.IsTextToBeSelected = True
			Me.mskDataReg.Location = New System.Drawing.Point(108, 10)
			Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.mskDataReg.MaxLength = 10
			Me.mskDataReg.MaxNumber = CType(0, Long)
			Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.mskDataReg.MinNumber = CType(0, Long)
			Me.mskDataReg.mrAlignment = 0
			Me.mskDataReg.mrAppearance = 0
			Me.mskDataReg.mrBorderStyle = 2
			Me.mskDataReg.mrTextType = 2
			Me.mskDataReg.Name = Resources2.StringTable.GetString2(285560)
			Me.mskDataReg.NegativeAllowed = False
			Me.mskDataReg.NumericEmptyIsNotZero = False
			Me.mskDataReg.Range = False
			Me.mskDataReg.RangeMax = 0R
			Me.mskDataReg.RangeMin = 0R
			Me.mskDataReg.ShortcutsEnabled = False
			Me.mskDataReg.ShowCalendar = True
			Me.mskDataReg.Size = New System.Drawing.Size(94, 21)
			Me.mskDataReg.TabIndex = 0
			Me.mskDataReg.Text = Resources2.StringTable.GetString2(493878)
			Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.mskDataReg.ValidCharaters = ""
			Me.mskDataReg.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
			Me.mskDataReg.WhatType = 2
			'
			'lblIVA
			'
			Me.lblIVA.BackColor = System.Drawing.Color.Transparent
			Me.lblIVA.Cursor = System.Windows.Forms.Cursors.Default
			Me.lblIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblIVA.ForeColor = System.Drawing.Color.Black
			Me.lblIVA.Location = New System.Drawing.Point(0, 62)
			Me.lblIVA.Name = Resources2.StringTable.GetString2(27860)
			Me.lblIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.lblIVA.Size = New System.Drawing.Size(103, 18)
			Me.lblIVA.TabIndex = 142
			Me.lblIVA.Text = Resources2.StringTable.GetString2(507262)
			Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'Label4
			'
			Me.Label4.BackColor = System.Drawing.Color.Transparent
			Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label4.ForeColor = System.Drawing.Color.Black
			Me.Label4.Location = New System.Drawing.Point(2, 39)
			Me.Label4.Name = Resources2.StringTable.GetString2(26920)
			Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label4.Size = New System.Drawing.Size(101, 18)
			Me.Label4.TabIndex = 104
			Me.Label4.Text = Resources2.StringTable.GetString2(315064)
			Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
			'
			'StatusBar1
			'
			Me.StatusBar1.AutoSize = False
			Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
			Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel13, Me._StatusBar1_Panel14})
			Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
			Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
			Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
			Me.StatusBar1.TabIndex = 98
			'
			'_StatusBar1_Panel1
			'
			Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
			Me._StatusBar1_Panel1.Size = New System.Drawing.Size(77, 22)
			Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(317038)
			Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel2
			'
			Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
			Me._StatusBar1_Panel2.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel3
			'
			Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
			Me._StatusBar1_Panel3.Size = New System.Drawing.Size(14, 22)
			Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(480)
			Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel4
			'
			Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
			Me._StatusBar1_Panel4.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel5
			'
			Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
			Me._StatusBar1_Panel5.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel6
			'
			Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
			Me._StatusBar1_Panel6.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel7
			'
			Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
			Me._StatusBar1_Panel7.Size = New System.Drawing.Size(38, 22)
			Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(317070)
			Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel8
			'
			Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
			Me._StatusBar1_Panel8.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel9
			'
			Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
			Me._StatusBar1_Panel9.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel10
			'
			Me._StatusBar1_Panel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel10.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel10.Name = Resources2.StringTable.GetString2(58728)
			Me._StatusBar1_Panel10.Size = New System.Drawing.Size(38, 22)
			Me._StatusBar1_Panel10.Text = Resources2.StringTable.GetString2(317070)
			Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel11
			'
			Me._StatusBar1_Panel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel11.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel11.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel11.Name = Resources2.StringTable.GetString2(58770)
			Me._StatusBar1_Panel11.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel11.Text = Resources2.StringTable.GetString2(226520)
			Me._StatusBar1_Panel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'_StatusBar1_Panel12
			'
			Me._StatusBar1_Panel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel12.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel12.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel12.Name = Resources2.StringTable.GetString2(58812)
			Me._StatusBar1_Panel12.Size = New System.Drawing.Size(35, 22)
			Me._StatusBar1_Panel12.Text = Resources2.StringTable.GetString2(226520)
			'
			'_StatusBar1_Panel13
			'
			Me._StatusBar1_Panel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel13.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel13.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel13.Name = Resources2.StringTable.GetString2(317092)
			Me._StatusBar1_Panel13.Size = New System.Drawing.Size(4, 22)
			'
			'_StatusBar1_Panel14
			'
			Me._StatusBar1_Panel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
			Me._StatusBar1_Panel14.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
			Me._StatusBar1_Panel14.Margin = New System.Windows.Forms.Padding(0)
			Me._StatusBar1_Panel14.Name = Resources2.StringTable.GetString2(317134)
			Me._StatusBar1_Panel14.Size = New System.Drawing.Size(14, 22)
			Me._StatusBar1_Panel14.Text = Resources2.StringTable.GetString2(480)
			'
			'Frame1
			'
			Me.Frame1.BackColor = System.Drawing.Color.Transparent
			Me.Frame1.Controls.Add(Me.txtTypeDoc)
			Me.Frame1.Controls.Add(Me.Label2)
			Me.Frame1.Controls.Add(Me.ProgressLabel22)
			Me.Frame1.Controls.Add(Me.ProgressLabel12)
			Me.Frame1.Controls.Add(Me.ProgressLabel0)
			Me.Frame1.Controls.Add(Me.Label1)
			Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
			Me.Frame1.Location = New System.Drawing.Point(391, 0)
			Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
			Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
			Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Frame1.Size = New System.Drawing.Size(255, 45)
			Me.Frame1.TabIndex = 99
			Me.Frame1.TabStop = False
			'
			'txtTypeDoc
			'
			Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
			Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
			Me.txtTypeDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtTypeDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.txtTypeDoc.Location = New System.Drawing.Point(112, 25)
			Me.txtTypeDoc.Name = Resources2.StringTable.GetString2(314966)
			Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.txtTypeDoc.Size = New System.Drawing.Size(74, 14)
			Me.txtTypeDoc.TabIndex = 111
			Me.txtTypeDoc.Text = Resources2.StringTable.GetString2(59224)
			Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'Label2
			'
			Me.Label2.BackColor = System.Drawing.Color.Transparent
			Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label2.ForeColor = System.Drawing.Color.Black
			Me.Label2.Location = New System.Drawing.Point(3, 25)
			Me.Label2.Name = Resources2.StringTable.GetString2(27502)
			Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label2.Size = New System.Drawing.Size(110, 14)
			Me.Label2.TabIndex = 100
			Me.Label2.Text = Resources2.StringTable.GetString2(495180)
			Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'ProgressLabel22
			'
			Me.ProgressLabel22.BackColor = System.Drawing.Color.Transparent
			Me.ProgressLabel22.Cursor = System.Windows.Forms.Cursors.Default
			Me.ProgressLabel22.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.ProgressLabel22.ForeColor = System.Drawing.Color.Black
			Me.ProgressLabel22.Location = New System.Drawing.Point(195, 8)
			Me.ProgressLabel22.Name = Resources2.StringTable.GetString2(495216)
			Me.ProgressLabel22.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.ProgressLabel22.Size = New System.Drawing.Size(56, 17)
			Me.ProgressLabel22.TabIndex = 148
			Me.ProgressLabel22.Text = Resources2.StringTable.GetString2(103462)
			Me.ProgressLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'ProgressLabel12
			'
			Me.ProgressLabel12.BackColor = System.Drawing.Color.Transparent
			Me.ProgressLabel12.Cursor = System.Windows.Forms.Cursors.Default
			Me.ProgressLabel12.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.ProgressLabel12.ForeColor = System.Drawing.Color.Black
			Me.ProgressLabel12.Location = New System.Drawing.Point(145, 8)
			Me.ProgressLabel12.Name = Resources2.StringTable.GetString2(495246)
			Me.ProgressLabel12.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.ProgressLabel12.Size = New System.Drawing.Size(55, 17)
			Me.ProgressLabel12.TabIndex = 147
			Me.ProgressLabel12.Text = Resources2.StringTable.GetString2(103462)
			Me.ProgressLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'ProgressLabel0
			'
			Me.ProgressLabel0.BackColor = System.Drawing.Color.Transparent
			Me.ProgressLabel0.Cursor = System.Windows.Forms.Cursors.Default
			Me.ProgressLabel0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.ProgressLabel0.ForeColor = System.Drawing.Color.Black
			Me.ProgressLabel0.Location = New System.Drawing.Point(91, 7)
			Me.ProgressLabel0.Name = Resources2.StringTable.GetString2(495276)
			Me.ProgressLabel0.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.ProgressLabel0.Size = New System.Drawing.Size(56, 18)
			Me.ProgressLabel0.TabIndex = 112
			Me.ProgressLabel0.Text = Resources2.StringTable.GetString2(103462)
			Me.ProgressLabel0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'Label1
			'
			Me.Label1.BackColor = System.Drawing.Color.Transparent
			Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label1.ForeColor = System.Drawing.Color.Black
			Me.Label1.Location = New System.Drawing.Point(5, 7)
			Me.Label1.Name = Resources2.StringTable.GetString2(26440)
			Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label1.Size = New System.Drawing.Size(100, 18)
			Me.Label1.TabIndex = 101
			Me.Label1.Text = Resources2.StringTable.GetString2(495306)
			Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			'
			'GB_Salva
			'
			Me.GB_Salva.Controls.Add(Me.cmdMastrino)
			Me.GB_Salva.Controls.Add(Me.cmdOK)
			Me.GB_Salva.Controls.Add(Me.cmdCancel)
			Me.GB_Salva.Controls.Add(Me.cmdCancella)
			Me.GB_Salva.Location = New System.Drawing.Point(2, 0)
			Me.GB_Salva.Name = Resources2.StringTable.GetString2(495338)
			Me.GB_Salva.Size = New System.Drawing.Size(185, 87)
			Me.GB_Salva.TabIndex = 400
			Me.GB_Salva.TabStop = False
			'
			'cmdMastrino
			'
			Me.cmdMastrino.BackColor = System.Drawing.Color.White
			Me.cmdMastrino.Cursor = System.Windows.Forms.Cursors.Default
			Me.cmdMastrino.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.cmdMastrino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.cmdMastrino.ForeColor = System.Drawing.SystemColors.ControlText
			Me.cmdMastrino.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(507286)), System.Drawing.Image)
			Me.cmdMastrino.ImageAlign = System.Drawing.ContentAlignment.TopLeft
			Me.cmdMastrino.Location = New System.Drawing.Point(8, 47)
			Me.cmdMastrino.Name = Resources2.StringTable.GetString2(507324)
			Me.cmdMastrino.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.cmdMastrino.Size = New System.Drawing.Size(85, 32)
			Me.cmdMastrino.TabIndex = 508
			Me.cmdMastrino.TabStop = False
			Me.cmdMastrino.Text = Resources2.StringTable.GetString2(507350)
			Me.cmdMastrino.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.cmdMastrino.UseVisualStyleBackColor = False
			'
			'frameAllegati
			'
			Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
			Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
			Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
			Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
			Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
			Me.frameAllegati.Location = New System.Drawing.Point(1, 171)
			Me.frameAllegati.Name = Resources2.StringTable.GetString2(82346)
			Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
			Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.frameAllegati.Size = New System.Drawing.Size(92, 150)
			Me.frameAllegati.TabIndex = 504
			Me.frameAllegati.TabStop = False
			Me.frameAllegati.Text = Resources2.StringTable.GetString2(82376)
			'
			'frameAvantiDietro
			'
			Me.frameAvantiDietro.BackColor = System.Drawing.Color.Transparent
			Me.frameAvantiDietro.Controls.Add(Me.btnPrecNum)
			Me.frameAvantiDietro.Controls.Add(Me.btnNextNum)
			Me.frameAvantiDietro.ForeColor = System.Drawing.SystemColors.ControlText
			Me.frameAvantiDietro.Location = New System.Drawing.Point(1, 79)
			Me.frameAvantiDietro.Name = Resources2.StringTable.GetString2(317176)
			Me.frameAvantiDietro.Padding = New System.Windows.Forms.Padding(0)
			Me.frameAvantiDietro.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.frameAvantiDietro.Size = New System.Drawing.Size(93, 86)
			Me.frameAvantiDietro.TabIndex = 507
			Me.frameAvantiDietro.TabStop = False
			Me.frameAvantiDietro.Visible = False
			'
			'btnPrecNum
			'
			Me.btnPrecNum.BackColor = System.Drawing.Color.White
			Me.btnPrecNum.Cursor = System.Windows.Forms.Cursors.Default
			Me.btnPrecNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.btnPrecNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.btnPrecNum.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.btnPrecNum.ForeColor = System.Drawing.SystemColors.ControlText
			Me.btnPrecNum.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(317214)), System.Drawing.Image)
			Me.btnPrecNum.ImageAlign = System.Drawing.ContentAlignment.TopLeft
			Me.btnPrecNum.Location = New System.Drawing.Point(9, 11)
			Me.btnPrecNum.Name = Resources2.StringTable.GetString2(317250)
			Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.btnPrecNum.Size = New System.Drawing.Size(74, 35)
			Me.btnPrecNum.TabIndex = 41
			Me.btnPrecNum.Text = Resources2.StringTable.GetString2(502732)
			Me.btnPrecNum.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			Me.btnPrecNum.UseVisualStyleBackColor = False
			'
			'btnNextNum
			'
			Me.btnNextNum.BackColor = System.Drawing.Color.White
			Me.btnNextNum.Cursor = System.Windows.Forms.Cursors.Default
			Me.btnNextNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.btnNextNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.btnNextNum.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.btnNextNum.ForeColor = System.Drawing.SystemColors.ControlText
			Me.btnNextNum.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(317274)), System.Drawing.Image)
			Me.btnNextNum.ImageAlign = System.Drawing.ContentAlignment.TopRight
			Me.btnNextNum.Location = New System.Drawing.Point(9, 47)
			Me.btnNextNum.Name = Resources2.StringTable.GetString2(317310)
			Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.btnNextNum.Size = New System.Drawing.Size(74, 35)
			Me.btnNextNum.TabIndex = 42
			Me.btnNextNum.Text = Resources2.StringTable.GetString2(894)
			Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
			Me.btnNextNum.UseVisualStyleBackColor = False
			'
			'txtCodIVAACQ
			'
			Me.txtCodIVAACQ.AllowEmptyDateTextValue = False
			Me.txtCodIVAACQ.AllowNegative = False
			Me.txtCodIVAACQ.AutoTab = False
			Me.txtCodIVAACQ.BackColor = System.Drawing.Color.White
			Me.txtCodIVAACQ.BorderColor = System.Drawing.Color.Black
			Me.txtCodIVAACQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Me.txtCodIVAACQ.BP = False
			Me.txtCodIVAACQ.CMcopy = Resources2.StringTable.GetString2(17820)
			Me.txtCodIVAACQ.CMcut = Resources2.StringTable.GetString2(17832)
			Me.txtCodIVAACQ.CMdel = Resources2.StringTable.GetString2(17842)
			Me.txtCodIVAACQ.CMpaste = Resources2.StringTable.GetString2(17852)
			Me.txtCodIVAACQ.CtlEnabled = True
			Me.txtCodIVAACQ.DecimalPlaces = 0
			Me.txtCodIVAACQ.DecimalSign = Resources2.StringTable.GetString2(584)
			Me.txtCodIVAACQ.ErrorBeep = False
			Me.txtCodIVAACQ.Flash = False
			Me.txtCodIVAACQ.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.txtCodIVAACQ.HideSelection = False
			Me.txtCodIVAACQ.InputType = mrTextbox.mrTextbox._IType.itNumeric
			Me.txtCodIVAACQ.IsTextToBeSelected = False
			Me.txtCodIVAACQ.Location = New System.Drawing.Point(482, 141)
			Me.txtCodIVAACQ.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
			Me.txtCodIVAACQ.MaxLength = 7
			Me.txtCodIVAACQ.MaxNumber = CType(0, Long)
			Me.txtCodIVAACQ.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
			Me.txtCodIVAACQ.MinNumber = CType(0, Long)
			Me.txtCodIVAACQ.mrAlignment = 0
			Me.txtCodIVAACQ.mrAppearance = 0
			Me.txtCodIVAACQ.mrBorderStyle = 1
			Me.txtCodIVAACQ.mrTextType = 0
			Me.txtCodIVAACQ.Name = Resources2.StringTable.GetString2(495388)
			Me.txtCodIVAACQ.NegativeAllowed = False
			Me.txtCodIVAACQ.NumericEmptyIsNotZero = False
			Me.txtCodIVAACQ.Range = False
			Me.txtCodIVAACQ.RangeMax = 0R
			Me.txtCodIVAACQ.RangeMin = 0R
			Me.txtCodIVAACQ.ShortcutsEnabled = False
			Me.txtCodIVAACQ.ShowCalendar = False
			Me.txtCodIVAACQ.Size = New System.Drawing.Size(67, 20)
			Me.txtCodIVAACQ.TabIndex = 508
			Me.txtCodIVAACQ.TabStop = False
			Me.txtCodIVAACQ.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
			Me.txtCodIVAACQ.TriPosition = mrTextbox.mrTextbox._TriPos.tpLeft
			Me.txtCodIVAACQ.ValidCharaters = ""
			Me.txtCodIVAACQ.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
			Me.txtCodIVAACQ.WhatType = 0
			'
			'Label5
			'
			Me.Label5.BackColor = System.Drawing.Color.Transparent
			Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
			Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label5.ForeColor = System.Drawing.Color.Black
			Me.Label5.Location = New System.Drawing.Point(414, 145)
			Me.Label5.Name = Resources2.StringTable.GetString2(48104)
			Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.Label5.Size = New System.Drawing.Size(67, 15)
			Me.Label5.TabIndex = 509
			Me.Label5.Text = Resources2.StringTable.GetString2(493716)
			Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			'
			'InvoiceEntryForm
			'
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
			Me.BackColor = System.Drawing.Color.Silver
			Me.CancelButton = Me.cmdCancel
			Me.ClientSize = New System.Drawing.Size(1004, 661)
			Me.Controls.Add(Me.txtCodIVAACQ)
			Me.Controls.Add(Me.Label5)
			Me.Controls.Add(Me.FrameFA)
			Me.Controls.Add(Me.frameAvantiDietro)
			Me.Controls.Add(Me.frameAllegati)
			Me.Controls.Add(Me.GB_Salva)
			Me.Controls.Add(Me.frameElenchi)
			Me.Controls.Add(Me.Frame5)
			Me.Controls.Add(Me.Frame2)
			Me.Controls.Add(Me.Frame1)
			Me.Controls.Add(Me.FrameProtIVA)
			Me.Controls.Add(Me.FrameData)
			Me.Controls.Add(Me.FrameGC)
			Me.Controls.Add(Me.FrameFV)
			Me.Controls.Add(Me.StatusBar1)
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Me.DoubleBuffered = True
			Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
			Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
			Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
			Me.KeyPreview = True
			Me.Location = New System.Drawing.Point(-94, 98)
			Me.MaximizeBox = False
			Me.MinimizeBox = False
			Me.Name = Resources2.StringTable.GetString2(507370)
			Me.RightToLeft = System.Windows.Forms.RightToLeft.No
			Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
			Me.Text = Resources2.StringTable.GetString2(507396)
			Me.FrameGC.ResumeLayout(False)
			CType(Me.FlexGC, System.ComponentModel.ISupportInitialize).EndInit()
			Me.FrameFV.ResumeLayout(False)
			Me.FrameFV.PerformLayout()
			CType(Me.FlexFV, System.ComponentModel.ISupportInitialize).EndInit()
			Me.FrameFA.ResumeLayout(False)
			Me.FrameFA.PerformLayout()
			Me.TabControl1.ResumeLayout(False)
			Me.TabPage1.ResumeLayout(False)
			CType(Me.FlexFA, System.ComponentModel.ISupportInitialize).EndInit()
			Me.TabPage2.ResumeLayout(False)
			Me.frameRatei.ResumeLayout(False)
			CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
			Me.frameElenchi.ResumeLayout(False)
			Me.frameElenchi.PerformLayout()
			Me.Frame5.ResumeLayout(False)
			Me.Frame2.ResumeLayout(False)
			Me.FrameProtIVA.ResumeLayout(False)
			Me.FrameData.ResumeLayout(False)
			Me.FrameData.PerformLayout()
			Me.StatusBar1.ResumeLayout(False)
			Me.StatusBar1.PerformLayout()
			Me.Frame1.ResumeLayout(False)
			Me.GB_Salva.ResumeLayout(False)
			Me.frameAllegati.ResumeLayout(False)
			Me.frameAvantiDietro.ResumeLayout(False)
			Me.ResumeLayout(False)
			Me.PerformLayout()

		End Sub
#End Region

	End Class
End Namespace
