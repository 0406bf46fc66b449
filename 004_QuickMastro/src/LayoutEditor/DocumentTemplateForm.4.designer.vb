Namespace LayoutEditor
Partial Class DocumentTemplateForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		_components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocumentTemplateForm))
		Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Hints = New System.Windows.Forms.ToolTip(_components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdReset = New System.Windows.Forms.Button
		Me.cmdServizi4 = New System.Windows.Forms.Button
		Me.cmdCommerciale5 = New System.Windows.Forms.Button
		Me.cmdProfessionisti4 = New System.Windows.Forms.Button
		Me.cmdCommerciale1 = New System.Windows.Forms.Button
		Me.cmdCommerciale2 = New System.Windows.Forms.Button
		Me.cmdCommerciale3 = New System.Windows.Forms.Button
		Me.cmdCommerciale4 = New System.Windows.Forms.Button
		Me.cmdServizi1 = New System.Windows.Forms.Button
		Me.cmdServizi2 = New System.Windows.Forms.Button
		Me.cmdServizi3 = New System.Windows.Forms.Button
		Me.cmdProfessionisti1 = New System.Windows.Forms.Button
		Me.cmdProfessionisti2 = New System.Windows.Forms.Button
		Me.cmdProfessionisti3 = New System.Windows.Forms.Button
		Me.cmdRicevuta1 = New System.Windows.Forms.Button
		Me.cmdImportCoord = New System.Windows.Forms.Button
		Me.cmdXLS_FT = New System.Windows.Forms.Button
		Me.chkXLS_FT = New System.Windows.Forms.CheckBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdRestoreTmp = New System.Windows.Forms.Button
		Me.cmdSaveTMP = New System.Windows.Forms.Button
		Me.cmdFiltro = New System.Windows.Forms.Button
		Me.cmdNoSfondo = New System.Windows.Forms.Button
		Me.cmdNoLogo = New System.Windows.Forms.Button
		Me.cmdLoad = New System.Windows.Forms.Button
		Me.cmdSfondo = New System.Windows.Forms.Button
		Me.cmdLogo = New System.Windows.Forms.Button
		Me.cmdExport = New System.Windows.Forms.Button
		Me.cmdImport = New System.Windows.Forms.Button
		Me.cmdPaint = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.FrameBottoni = New System.Windows.Forms.GroupBox
		Me.cmdRegistro4 = New System.Windows.Forms.Button
		Me.cmdRegistro3 = New System.Windows.Forms.Button
		Me.cmdRegistro2 = New System.Windows.Forms.Button
		Me.cmdRegistro1 = New System.Windows.Forms.Button
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
		Me.FrameTab1 = New System.Windows.Forms.Panel
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.cmdAnteprima2 = New System.Windows.Forms.Button
		Me.FrameCartaIntestata = New System.Windows.Forms.GroupBox
		Me.txtTipoDocPreventivi = New mrTextbox.mrTextbox
		Me.Label2 = New System.Windows.Forms.Label
		Me.frameXLS = New System.Windows.Forms.GroupBox
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.FrameScixsaVikpida = New System.Windows.Forms.GroupBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.cmdSetLayout = New System.Windows.Forms.Button
		Me.cmbLayout = New System.Windows.Forms.ComboBox
		Me.txtTipoDocumento = New mrTextbox.mrTextbox
		Me.IniStatusLabel = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me._Label3_28 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
		Me.FrameTab2 = New System.Windows.Forms.Panel
		Me.cmdDatiAzd = New System.Windows.Forms.Button
		Me.txtIntestazione1 = New mrTextbox.mrTextbox
		Me.txtIntestazione2 = New mrTextbox.mrTextbox
		Me.txtIntestazione3 = New mrTextbox.mrTextbox
		Me.txtIntestazione4 = New mrTextbox.mrTextbox
		Me.txtIntestazione5 = New mrTextbox.mrTextbox
		Me.txtIntestazione6 = New mrTextbox.mrTextbox
		Me.txtBottom1 = New mrTextbox.mrTextbox
		Me.txtBottom2 = New mrTextbox.mrTextbox
		Me.txtBottom3 = New mrTextbox.mrTextbox
		Me._Label8_0 = New System.Windows.Forms.Label
		Me._Label8_31 = New System.Windows.Forms.Label
		Me._Label8_24 = New System.Windows.Forms.Label
		Me._SSTab1_Personalizza = New System.Windows.Forms.TabPage
		Me.FrameTab3 = New System.Windows.Forms.Panel
		Me.GroupBoxDestra = New System.Windows.Forms.GroupBox
		Me.lblNote55 = New System.Windows.Forms.Label
		Me.lblNote47 = New System.Windows.Forms.Label
		Me.FrameTipoDoc = New System.Windows.Forms.GroupBox
		Me.txtFiltroCampo = New mrTextbox.mrTextbox
		Me.cmdAggiornaRecord = New System.Windows.Forms.Button
		Me.cmdPreview = New System.Windows.Forms.Button
		Me.lblFiltroCampo = New System.Windows.Forms.Label
		Me.lblAggiusta = New System.Windows.Forms.Label
		Me.flexLayout = New UC_FLEXGRID.UC_DataGridView
		Me.OpenFileChooser = New System.Windows.Forms.OpenFileDialog
		Me.SaveFileChooser = New System.Windows.Forms.SaveFileDialog
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
		Me.Frame2.SuspendLayout()
		Me.FrameBottoni.SuspendLayout()
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me.FrameTab1.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.FrameCartaIntestata.SuspendLayout()
		Me.frameXLS.SuspendLayout()
		Me.FrameScixsaVikpida.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me.FrameTab2.SuspendLayout()
		Me._SSTab1_Personalizza.SuspendLayout()
		Me.FrameTab3.SuspendLayout()
		Me.GroupBoxDestra.SuspendLayout()
		Me.FrameTipoDoc.SuspendLayout()
		CType(Me.flexLayout, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
		Me.cmdCancel.Location = New System.Drawing.Point(15, 13)
		Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(83, 37)
		Me.cmdCancel.TabIndex = 29
		Me.cmdCancel.Text = Resources2.StringTable.GetString2(18176)
		Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdReset
		'
		Me.cmdReset.BackColor = System.Drawing.Color.White
		Me.cmdReset.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdReset.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReset.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(163606)), System.Drawing.Image)
		Me.cmdReset.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.cmdReset.Location = New System.Drawing.Point(11, 25)
		Me.cmdReset.Name = Resources2.StringTable.GetString2(163638)
		Me.cmdReset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReset.Size = New System.Drawing.Size(104, 37)
		Me.cmdReset.TabIndex = 40
		Me.cmdReset.Text = Resources2.StringTable.GetString2(163658)
		Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdReset, Resources2.StringTable.GetString2(163692))
		Me.cmdReset.UseVisualStyleBackColor = False
		'
		'cmdServizi4
		'
		Me.cmdServizi4.BackColor = System.Drawing.Color.White
		Me.cmdServizi4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdServizi4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdServizi4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdServizi4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdServizi4.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(163756)), System.Drawing.Image)
		Me.cmdServizi4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi4.Location = New System.Drawing.Point(355, 75)
		Me.cmdServizi4.Name = Resources2.StringTable.GetString2(163794)
		Me.cmdServizi4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdServizi4.Size = New System.Drawing.Size(112, 36)
		Me.cmdServizi4.TabIndex = 78
		Me.cmdServizi4.Text = Resources2.StringTable.GetString2(163820)
		Me.cmdServizi4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdServizi4, Resources2.StringTable.GetString2(163842))
		Me.cmdServizi4.UseVisualStyleBackColor = False
		Me.cmdServizi4.Visible = False
		'
		'cmdCommerciale5
		'
		Me.cmdCommerciale5.BackColor = System.Drawing.Color.White
		Me.cmdCommerciale5.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCommerciale5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCommerciale5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCommerciale5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCommerciale5.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(163908)), System.Drawing.Image)
		Me.cmdCommerciale5.Location = New System.Drawing.Point(471, 24)
		Me.cmdCommerciale5.Name = Resources2.StringTable.GetString2(163954)
		Me.cmdCommerciale5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCommerciale5.Size = New System.Drawing.Size(112, 36)
		Me.cmdCommerciale5.TabIndex = 77
		Me.cmdCommerciale5.Text = Resources2.StringTable.GetString2(163988)
		Me.cmdCommerciale5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdCommerciale5, Resources2.StringTable.GetString2(163842))
		Me.cmdCommerciale5.UseVisualStyleBackColor = False
		'
		'cmdProfessionisti4
		'
		Me.cmdProfessionisti4.BackColor = System.Drawing.Color.White
		Me.cmdProfessionisti4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdProfessionisti4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdProfessionisti4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdProfessionisti4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdProfessionisti4.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164018)), System.Drawing.Image)
		Me.cmdProfessionisti4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdProfessionisti4.Location = New System.Drawing.Point(355, 125)
		Me.cmdProfessionisti4.Name = Resources2.StringTable.GetString2(164070)
		Me.cmdProfessionisti4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdProfessionisti4.Size = New System.Drawing.Size(112, 36)
		Me.cmdProfessionisti4.TabIndex = 76
		Me.cmdProfessionisti4.Text = Resources2.StringTable.GetString2(164110)
		Me.cmdProfessionisti4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Hints.SetToolTip(Me.cmdProfessionisti4, Resources2.StringTable.GetString2(163842))
		Me.cmdProfessionisti4.UseVisualStyleBackColor = False
		Me.cmdProfessionisti4.Visible = False
		'
		'cmdCommerciale1
		'
		Me.cmdCommerciale1.BackColor = System.Drawing.Color.White
		Me.cmdCommerciale1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCommerciale1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCommerciale1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCommerciale1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCommerciale1.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164146)), System.Drawing.Image)
		Me.cmdCommerciale1.Location = New System.Drawing.Point(8, 24)
		Me.cmdCommerciale1.Name = Resources2.StringTable.GetString2(164192)
		Me.cmdCommerciale1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCommerciale1.Size = New System.Drawing.Size(112, 36)
		Me.cmdCommerciale1.TabIndex = 75
		Me.cmdCommerciale1.Text = Resources2.StringTable.GetString2(164226)
		Me.cmdCommerciale1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdCommerciale1, Resources2.StringTable.GetString2(163842))
		Me.cmdCommerciale1.UseVisualStyleBackColor = False
		'
		'cmdCommerciale2
		'
		Me.cmdCommerciale2.BackColor = System.Drawing.Color.White
		Me.cmdCommerciale2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCommerciale2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCommerciale2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCommerciale2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCommerciale2.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164256)), System.Drawing.Image)
		Me.cmdCommerciale2.Location = New System.Drawing.Point(125, 24)
		Me.cmdCommerciale2.Name = Resources2.StringTable.GetString2(164302)
		Me.cmdCommerciale2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCommerciale2.Size = New System.Drawing.Size(112, 36)
		Me.cmdCommerciale2.TabIndex = 74
		Me.cmdCommerciale2.Text = Resources2.StringTable.GetString2(164336)
		Me.cmdCommerciale2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdCommerciale2, Resources2.StringTable.GetString2(163842))
		Me.cmdCommerciale2.UseVisualStyleBackColor = False
		'
		'cmdCommerciale3
		'
		Me.cmdCommerciale3.BackColor = System.Drawing.Color.White
		Me.cmdCommerciale3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCommerciale3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCommerciale3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCommerciale3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCommerciale3.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164366)), System.Drawing.Image)
		Me.cmdCommerciale3.Location = New System.Drawing.Point(240, 24)
		Me.cmdCommerciale3.Name = Resources2.StringTable.GetString2(164412)
		Me.cmdCommerciale3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCommerciale3.Size = New System.Drawing.Size(112, 36)
		Me.cmdCommerciale3.TabIndex = 73
		Me.cmdCommerciale3.Text = Resources2.StringTable.GetString2(164446)
		Me.cmdCommerciale3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdCommerciale3, Resources2.StringTable.GetString2(163842))
		Me.cmdCommerciale3.UseVisualStyleBackColor = False
		'
		'cmdCommerciale4
		'
		Me.cmdCommerciale4.BackColor = System.Drawing.Color.White
		Me.cmdCommerciale4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCommerciale4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCommerciale4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCommerciale4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCommerciale4.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164476)), System.Drawing.Image)
		Me.cmdCommerciale4.Location = New System.Drawing.Point(355, 24)
		Me.cmdCommerciale4.Name = Resources2.StringTable.GetString2(164522)
		Me.cmdCommerciale4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCommerciale4.Size = New System.Drawing.Size(112, 36)
		Me.cmdCommerciale4.TabIndex = 72
		Me.cmdCommerciale4.Text = Resources2.StringTable.GetString2(164556)
		Me.cmdCommerciale4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdCommerciale4, Resources2.StringTable.GetString2(163842))
		Me.cmdCommerciale4.UseVisualStyleBackColor = False
		'
		'cmdServizi1
		'
		Me.cmdServizi1.BackColor = System.Drawing.Color.White
		Me.cmdServizi1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdServizi1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdServizi1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdServizi1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdServizi1.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164586)), System.Drawing.Image)
		Me.cmdServizi1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi1.Location = New System.Drawing.Point(8, 75)
		Me.cmdServizi1.Name = Resources2.StringTable.GetString2(164624)
		Me.cmdServizi1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdServizi1.Size = New System.Drawing.Size(112, 36)
		Me.cmdServizi1.TabIndex = 71
		Me.cmdServizi1.Text = Resources2.StringTable.GetString2(164650)
		Me.cmdServizi1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdServizi1, Resources2.StringTable.GetString2(163842))
		Me.cmdServizi1.UseVisualStyleBackColor = False
		'
		'cmdServizi2
		'
		Me.cmdServizi2.BackColor = System.Drawing.Color.White
		Me.cmdServizi2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdServizi2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdServizi2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdServizi2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdServizi2.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164672)), System.Drawing.Image)
		Me.cmdServizi2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi2.Location = New System.Drawing.Point(125, 75)
		Me.cmdServizi2.Name = Resources2.StringTable.GetString2(164710)
		Me.cmdServizi2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdServizi2.Size = New System.Drawing.Size(112, 36)
		Me.cmdServizi2.TabIndex = 70
		Me.cmdServizi2.Text = Resources2.StringTable.GetString2(164736)
		Me.cmdServizi2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdServizi2, Resources2.StringTable.GetString2(163842))
		Me.cmdServizi2.UseVisualStyleBackColor = False
		'
		'cmdServizi3
		'
		Me.cmdServizi3.BackColor = System.Drawing.Color.White
		Me.cmdServizi3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdServizi3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdServizi3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdServizi3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdServizi3.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164758)), System.Drawing.Image)
		Me.cmdServizi3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi3.Location = New System.Drawing.Point(240, 75)
		Me.cmdServizi3.Name = Resources2.StringTable.GetString2(164796)
		Me.cmdServizi3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdServizi3.Size = New System.Drawing.Size(112, 36)
		Me.cmdServizi3.TabIndex = 69
		Me.cmdServizi3.Text = Resources2.StringTable.GetString2(164822)
		Me.cmdServizi3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdServizi3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdServizi3, Resources2.StringTable.GetString2(163842))
		Me.cmdServizi3.UseVisualStyleBackColor = False
		Me.cmdServizi3.Visible = False
		'
		'cmdProfessionisti1
		'
		Me.cmdProfessionisti1.BackColor = System.Drawing.Color.White
		Me.cmdProfessionisti1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdProfessionisti1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdProfessionisti1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdProfessionisti1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdProfessionisti1.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164844)), System.Drawing.Image)
		Me.cmdProfessionisti1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdProfessionisti1.Location = New System.Drawing.Point(8, 125)
		Me.cmdProfessionisti1.Name = Resources2.StringTable.GetString2(164896)
		Me.cmdProfessionisti1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdProfessionisti1.Size = New System.Drawing.Size(112, 36)
		Me.cmdProfessionisti1.TabIndex = 68
		Me.cmdProfessionisti1.Text = Resources2.StringTable.GetString2(164936)
		Me.cmdProfessionisti1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdProfessionisti1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdProfessionisti1, Resources2.StringTable.GetString2(163842))
		Me.cmdProfessionisti1.UseVisualStyleBackColor = False
		'
		'cmdProfessionisti2
		'
		Me.cmdProfessionisti2.BackColor = System.Drawing.Color.White
		Me.cmdProfessionisti2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdProfessionisti2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdProfessionisti2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdProfessionisti2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdProfessionisti2.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(164972)), System.Drawing.Image)
		Me.cmdProfessionisti2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdProfessionisti2.Location = New System.Drawing.Point(125, 125)
		Me.cmdProfessionisti2.Name = Resources2.StringTable.GetString2(165024)
		Me.cmdProfessionisti2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdProfessionisti2.Size = New System.Drawing.Size(112, 36)
		Me.cmdProfessionisti2.TabIndex = 67
		Me.cmdProfessionisti2.Text = Resources2.StringTable.GetString2(165064)
		Me.cmdProfessionisti2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdProfessionisti2, Resources2.StringTable.GetString2(163842))
		Me.cmdProfessionisti2.UseVisualStyleBackColor = False
		'
		'cmdProfessionisti3
		'
		Me.cmdProfessionisti3.BackColor = System.Drawing.Color.White
		Me.cmdProfessionisti3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdProfessionisti3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdProfessionisti3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdProfessionisti3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdProfessionisti3.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(165104)), System.Drawing.Image)
		Me.cmdProfessionisti3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdProfessionisti3.Location = New System.Drawing.Point(240, 125)
		Me.cmdProfessionisti3.Name = Resources2.StringTable.GetString2(165156)
		Me.cmdProfessionisti3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdProfessionisti3.Size = New System.Drawing.Size(112, 36)
		Me.cmdProfessionisti3.TabIndex = 66
		Me.cmdProfessionisti3.Text = Resources2.StringTable.GetString2(165196)
		Me.cmdProfessionisti3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Hints.SetToolTip(Me.cmdProfessionisti3, Resources2.StringTable.GetString2(163842))
		Me.cmdProfessionisti3.UseVisualStyleBackColor = False
		'
		'cmdRicevuta1
		'
		Me.cmdRicevuta1.BackColor = System.Drawing.Color.White
		Me.cmdRicevuta1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRicevuta1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRicevuta1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRicevuta1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRicevuta1.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(165232)), System.Drawing.Image)
		Me.cmdRicevuta1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdRicevuta1.Location = New System.Drawing.Point(471, 75)
		Me.cmdRicevuta1.Name = Resources2.StringTable.GetString2(165272)
		Me.cmdRicevuta1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRicevuta1.Size = New System.Drawing.Size(112, 36)
		Me.cmdRicevuta1.TabIndex = 65
		Me.cmdRicevuta1.Text = Resources2.StringTable.GetString2(165300)
		Me.cmdRicevuta1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdRicevuta1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdRicevuta1, Resources2.StringTable.GetString2(163842))
		Me.cmdRicevuta1.UseVisualStyleBackColor = False
		'
		'cmdImportCoord
		'
		Me.cmdImportCoord.BackColor = System.Drawing.Color.White
		Me.cmdImportCoord.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdImportCoord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdImportCoord.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdImportCoord.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdImportCoord.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(165330)), System.Drawing.Image)
		Me.cmdImportCoord.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdImportCoord.Location = New System.Drawing.Point(249, 58)
		Me.cmdImportCoord.Name = Resources2.StringTable.GetString2(165374)
		Me.cmdImportCoord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdImportCoord.Size = New System.Drawing.Size(109, 34)
		Me.cmdImportCoord.TabIndex = 35
		Me.cmdImportCoord.Text = Resources2.StringTable.GetString2(165406)
		Me.cmdImportCoord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdImportCoord, Resources2.StringTable.GetString2(165464))
		Me.cmdImportCoord.UseVisualStyleBackColor = False
		'
		'cmdXLS_FT
		'
		Me.cmdXLS_FT.BackColor = System.Drawing.Color.White
		Me.cmdXLS_FT.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS_FT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXLS_FT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdXLS_FT.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS_FT.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(165672)), System.Drawing.Image)
		Me.cmdXLS_FT.Location = New System.Drawing.Point(11, 50)
		Me.cmdXLS_FT.Name = Resources2.StringTable.GetString2(165706)
		Me.cmdXLS_FT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS_FT.Size = New System.Drawing.Size(113, 44)
		Me.cmdXLS_FT.TabIndex = 14
		Me.cmdXLS_FT.Text = Resources2.StringTable.GetString2(165728)
		Me.cmdXLS_FT.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdXLS_FT, Resources2.StringTable.GetString2(165768))
		Me.cmdXLS_FT.UseVisualStyleBackColor = False
		'
		'chkXLS_FT
		'
		Me.chkXLS_FT.BackColor = System.Drawing.Color.Transparent
		Me.chkXLS_FT.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkXLS_FT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkXLS_FT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkXLS_FT.Location = New System.Drawing.Point(11, 22)
		Me.chkXLS_FT.Name = Resources2.StringTable.GetString2(165886)
		Me.chkXLS_FT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkXLS_FT.Size = New System.Drawing.Size(249, 22)
		Me.chkXLS_FT.TabIndex = 13
		Me.chkXLS_FT.Text = Resources2.StringTable.GetString2(165908)
		Hints.SetToolTip(Me.chkXLS_FT, Resources2.StringTable.GetString2(165964))
		Me.chkXLS_FT.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdOK.Location = New System.Drawing.Point(728, 232)
		Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(91, 39)
		Me.cmdOK.TabIndex = 51
		Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
		Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Hints.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdRestoreTmp
		'
		Me.cmdRestoreTmp.BackColor = System.Drawing.Color.White
		Me.cmdRestoreTmp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRestoreTmp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRestoreTmp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRestoreTmp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRestoreTmp.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(166084)), System.Drawing.Image)
		Me.cmdRestoreTmp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdRestoreTmp.Location = New System.Drawing.Point(136, 8)
		Me.cmdRestoreTmp.Name = Resources2.StringTable.GetString2(166126)
		Me.cmdRestoreTmp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRestoreTmp.Size = New System.Drawing.Size(56, 68)
		Me.cmdRestoreTmp.TabIndex = 86
		Me.cmdRestoreTmp.Text = Resources2.StringTable.GetString2(166156)
		Me.cmdRestoreTmp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdRestoreTmp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdRestoreTmp, Resources2.StringTable.GetString2(166182))
		Me.cmdRestoreTmp.UseVisualStyleBackColor = False
		'
		'cmdSaveTMP
		'
		Me.cmdSaveTMP.BackColor = System.Drawing.Color.White
		Me.cmdSaveTMP.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveTMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSaveTMP.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveTMP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveTMP.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(166276)), System.Drawing.Image)
		Me.cmdSaveTMP.Location = New System.Drawing.Point(80, 8)
		Me.cmdSaveTMP.Name = Resources2.StringTable.GetString2(166312)
		Me.cmdSaveTMP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveTMP.Size = New System.Drawing.Size(48, 68)
		Me.cmdSaveTMP.TabIndex = 85
		Me.cmdSaveTMP.Text = Resources2.StringTable.GetString2(166336)
		Me.cmdSaveTMP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdSaveTMP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdSaveTMP, Resources2.StringTable.GetString2(166356))
		Me.cmdSaveTMP.UseVisualStyleBackColor = False
		'
		'cmdFiltro
		'
		Me.cmdFiltro.BackColor = System.Drawing.Color.White
		Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFiltro.Location = New System.Drawing.Point(288, 121)
		Me.cmdFiltro.Name = Resources2.StringTable.GetString2(40818)
		Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFiltro.Size = New System.Drawing.Size(53, 23)
		Me.cmdFiltro.TabIndex = 81
		Me.cmdFiltro.Text = Resources2.StringTable.GetString2(47590)
		Hints.SetToolTip(Me.cmdFiltro, Resources2.StringTable.GetString2(166452))
		Me.cmdFiltro.UseVisualStyleBackColor = False
		'
		'cmdNoSfondo
		'
		Me.cmdNoSfondo.BackColor = System.Drawing.Color.White
		Me.cmdNoSfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNoSfondo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdNoSfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNoSfondo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNoSfondo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(166522)), System.Drawing.Image)
		Me.cmdNoSfondo.Location = New System.Drawing.Point(320, 29)
		Me.cmdNoSfondo.Name = Resources2.StringTable.GetString2(166560)
		Me.cmdNoSfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNoSfondo.Size = New System.Drawing.Size(52, 47)
		Me.cmdNoSfondo.TabIndex = 47
		Me.cmdNoSfondo.Text = Resources2.StringTable.GetString2(166586)
		Me.cmdNoSfondo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdNoSfondo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdNoSfondo, Resources2.StringTable.GetString2(166602))
		Me.cmdNoSfondo.UseVisualStyleBackColor = False
		'
		'cmdNoLogo
		'
		Me.cmdNoLogo.BackColor = System.Drawing.Color.White
		Me.cmdNoLogo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNoLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdNoLogo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNoLogo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNoLogo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(166688)), System.Drawing.Image)
		Me.cmdNoLogo.Location = New System.Drawing.Point(198, 29)
		Me.cmdNoLogo.Name = Resources2.StringTable.GetString2(166722)
		Me.cmdNoLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNoLogo.Size = New System.Drawing.Size(43, 47)
		Me.cmdNoLogo.TabIndex = 46
		Me.cmdNoLogo.Text = Resources2.StringTable.GetString2(166744)
		Me.cmdNoLogo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdNoLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdNoLogo, Resources2.StringTable.GetString2(166756))
		Me.cmdNoLogo.UseVisualStyleBackColor = False
		'
		'cmdLoad
		'
		Me.cmdLoad.BackColor = System.Drawing.Color.Honeydew
		Me.cmdLoad.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLoad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdLoad.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdLoad.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLoad.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(166816)), System.Drawing.Image)
		Me.cmdLoad.Location = New System.Drawing.Point(711, 8)
		Me.cmdLoad.Name = Resources2.StringTable.GetString2(166846)
		Me.cmdLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLoad.Size = New System.Drawing.Size(64, 68)
		Me.cmdLoad.TabIndex = 32
		Me.cmdLoad.Text = Resources2.StringTable.GetString2(166864)
		Me.cmdLoad.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdLoad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdLoad, Resources2.StringTable.GetString2(166904))
		Me.cmdLoad.UseVisualStyleBackColor = False
		'
		'cmdSfondo
		'
		Me.cmdSfondo.BackColor = System.Drawing.Color.White
		Me.cmdSfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSfondo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSfondo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSfondo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(166982)), System.Drawing.Image)
		Me.cmdSfondo.Location = New System.Drawing.Point(378, 8)
		Me.cmdSfondo.Name = Resources2.StringTable.GetString2(167016)
		Me.cmdSfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSfondo.Size = New System.Drawing.Size(61, 68)
		Me.cmdSfondo.TabIndex = 27
		Me.cmdSfondo.Text = Resources2.StringTable.GetString2(167038)
		Me.cmdSfondo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdSfondo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdSfondo, Resources2.StringTable.GetString2(167072))
		Me.cmdSfondo.UseVisualStyleBackColor = False
		'
		'cmdLogo
		'
		Me.cmdLogo.BackColor = System.Drawing.Color.White
		Me.cmdLogo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdLogo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdLogo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLogo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(167194)), System.Drawing.Image)
		Me.cmdLogo.Location = New System.Drawing.Point(247, 8)
		Me.cmdLogo.Name = Resources2.StringTable.GetString2(167224)
		Me.cmdLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLogo.Size = New System.Drawing.Size(64, 68)
		Me.cmdLogo.TabIndex = 26
		Me.cmdLogo.Text = Resources2.StringTable.GetString2(167242)
		Me.cmdLogo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdLogo, Resources2.StringTable.GetString2(165768))
		Me.cmdLogo.UseVisualStyleBackColor = False
		'
		'cmdExport
		'
		Me.cmdExport.BackColor = System.Drawing.Color.White
		Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExport.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExport.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(167288)), System.Drawing.Image)
		Me.cmdExport.Location = New System.Drawing.Point(602, 8)
		Me.cmdExport.Name = Resources2.StringTable.GetString2(167322)
		Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExport.Size = New System.Drawing.Size(96, 68)
		Me.cmdExport.TabIndex = 34
		Me.cmdExport.Text = Resources2.StringTable.GetString2(167344)
		Me.cmdExport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdExport, Resources2.StringTable.GetString2(167402))
		Me.cmdExport.UseVisualStyleBackColor = False
		'
		'cmdImport
		'
		Me.cmdImport.BackColor = System.Drawing.Color.White
		Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdImport.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdImport.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(127812)), System.Drawing.Image)
		Me.cmdImport.Location = New System.Drawing.Point(509, 8)
		Me.cmdImport.Name = Resources2.StringTable.GetString2(127846)
		Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdImport.Size = New System.Drawing.Size(87, 68)
		Me.cmdImport.TabIndex = 28
		Me.cmdImport.Text = Resources2.StringTable.GetString2(167606)
		Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdImport, Resources2.StringTable.GetString2(167658))
		Me.cmdImport.UseVisualStyleBackColor = False
		'
		'cmdPaint
		'
		Me.cmdPaint.BackColor = System.Drawing.Color.White
		Me.cmdPaint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPaint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPaint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPaint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPaint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(167880)), System.Drawing.Image)
		Me.cmdPaint.Location = New System.Drawing.Point(445, 8)
		Me.cmdPaint.Name = Resources2.StringTable.GetString2(167912)
		Me.cmdPaint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPaint.Size = New System.Drawing.Size(58, 68)
		Me.cmdPaint.TabIndex = 30
		Me.cmdPaint.Text = Resources2.StringTable.GetString2(167932)
		Me.cmdPaint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdPaint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Hints.SetToolTip(Me.cmdPaint, Resources2.StringTable.GetString2(167964))
		Me.cmdPaint.UseVisualStyleBackColor = False
		Me.cmdPaint.Visible = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(12, Byte), Integer), CType(CType(16, Byte), Integer))
		Me.Frame2.Location = New System.Drawing.Point(112, 0)
		Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(257, 69)
		Me.Frame2.TabIndex = 41
		Me.Frame2.TabStop = False
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(8, 47)
		Me.Label5.Name = Resources2.StringTable.GetString2(48104)
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(241, 17)
		Me.Label5.TabIndex = 43
		Me.Label5.Text = Resources2.StringTable.GetString2(168072)
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(11, Byte), Integer), CType(CType(14, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(3, 16)
		Me.Label4.Name = Resources2.StringTable.GetString2(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(251, 33)
		Me.Label4.TabIndex = 42
		Me.Label4.Text = Resources2.StringTable.GetString2(182284)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'FrameBottoni
		'
		Me.FrameBottoni.BackColor = System.Drawing.Color.Transparent
		Me.FrameBottoni.Controls.Add(Me.cmdRegistro4)
		Me.FrameBottoni.Controls.Add(Me.cmdRegistro3)
		Me.FrameBottoni.Controls.Add(Me.cmdRegistro2)
		Me.FrameBottoni.Controls.Add(Me.cmdRegistro1)
		Me.FrameBottoni.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameBottoni.Location = New System.Drawing.Point(383, 0)
		Me.FrameBottoni.Name = Resources2.StringTable.GetString2(68452)
		Me.FrameBottoni.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameBottoni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameBottoni.Size = New System.Drawing.Size(473, 69)
		Me.FrameBottoni.TabIndex = 2
		Me.FrameBottoni.TabStop = False
		'
		'cmdRegistro4
		'
		Me.cmdRegistro4.BackColor = System.Drawing.Color.White
		Me.cmdRegistro4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistro4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistro4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRegistro4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRegistro4.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(68756)), System.Drawing.Image)
		Me.cmdRegistro4.Location = New System.Drawing.Point(358, 13)
		Me.cmdRegistro4.Name = Resources2.StringTable.GetString2(68796)
		Me.cmdRegistro4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistro4.Size = New System.Drawing.Size(105, 37)
		Me.cmdRegistro4.TabIndex = 6
		Me.cmdRegistro4.Text = Resources2.StringTable.GetString2(68824)
		Me.cmdRegistro4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdRegistro4.UseVisualStyleBackColor = False
		'
		'cmdRegistro3
		'
		Me.cmdRegistro3.BackColor = System.Drawing.Color.White
		Me.cmdRegistro3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistro3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistro3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRegistro3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRegistro3.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(68664)), System.Drawing.Image)
		Me.cmdRegistro3.Location = New System.Drawing.Point(242, 13)
		Me.cmdRegistro3.Name = Resources2.StringTable.GetString2(68704)
		Me.cmdRegistro3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistro3.Size = New System.Drawing.Size(105, 37)
		Me.cmdRegistro3.TabIndex = 5
		Me.cmdRegistro3.Text = Resources2.StringTable.GetString2(68732)
		Me.cmdRegistro3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdRegistro3.UseVisualStyleBackColor = False
		'
		'cmdRegistro2
		'
		Me.cmdRegistro2.BackColor = System.Drawing.Color.White
		Me.cmdRegistro2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistro2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistro2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRegistro2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRegistro2.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(68572)), System.Drawing.Image)
		Me.cmdRegistro2.Location = New System.Drawing.Point(126, 13)
		Me.cmdRegistro2.Name = Resources2.StringTable.GetString2(68612)
		Me.cmdRegistro2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistro2.Size = New System.Drawing.Size(105, 37)
		Me.cmdRegistro2.TabIndex = 4
		Me.cmdRegistro2.Text = Resources2.StringTable.GetString2(68640)
		Me.cmdRegistro2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdRegistro2.UseVisualStyleBackColor = False
		'
		'cmdRegistro1
		'
		Me.cmdRegistro1.BackColor = System.Drawing.Color.White
		Me.cmdRegistro1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistro1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistro1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRegistro1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRegistro1.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(68480)), System.Drawing.Image)
		Me.cmdRegistro1.Location = New System.Drawing.Point(11, 13)
		Me.cmdRegistro1.Name = Resources2.StringTable.GetString2(68520)
		Me.cmdRegistro1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistro1.Size = New System.Drawing.Size(105, 37)
		Me.cmdRegistro1.TabIndex = 3
		Me.cmdRegistro1.Text = Resources2.StringTable.GetString2(68548)
		Me.cmdRegistro1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdRegistro1.UseVisualStyleBackColor = False
		'
		'SSTab1
		'
		Me.SSTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
		Me.SSTab1.Controls.Add(Me._SSTab1_Personalizza)
		Me.SSTab1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 30)
		Me.SSTab1.Location = New System.Drawing.Point(2, 88)
		Me.SSTab1.Name = Resources2.StringTable.GetString2(68848)
		Me.SSTab1.SelectedIndex = 0
		Me.SSTab1.Size = New System.Drawing.Size(1004, 561)
		Me.SSTab1.TabIndex = 1
		Me.SSTab1.Visible = False
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.Controls.Add(Me.FrameTab1)
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 34)
		Me._SSTab1_TabPage0.Name = Resources2.StringTable.GetString2(68864)
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(996, 523)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = Resources2.StringTable.GetString2(168194)
		'
		'FrameTab1
		'
		Me.FrameTab1.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.FrameTab1.Controls.Add(Me.Frame1)
		Me.FrameTab1.Controls.Add(Me.FrameCartaIntestata)
		Me.FrameTab1.Cursor = System.Windows.Forms.Cursors.Default
		Me.FrameTab1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FrameTab1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameTab1.Location = New System.Drawing.Point(0, 0)
		Me.FrameTab1.Name = Resources2.StringTable.GetString2(168256)
		Me.FrameTab1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameTab1.Size = New System.Drawing.Size(996, 523)
		Me.FrameTab1.TabIndex = 7
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.cmdReset)
		Me.Frame1.Controls.Add(Me.cmdAnteprima2)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(9, 445)
		Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(242, 75)
		Me.Frame1.TabIndex = 38
		Me.Frame1.TabStop = False
		'
		'cmdAnteprima2
		'
		Me.cmdAnteprima2.BackColor = System.Drawing.Color.White
		Me.cmdAnteprima2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnteprima2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnteprima2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAnteprima2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnteprima2.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(168278)), System.Drawing.Image)
		Me.cmdAnteprima2.Location = New System.Drawing.Point(126, 25)
		Me.cmdAnteprima2.Name = Resources2.StringTable.GetString2(168320)
		Me.cmdAnteprima2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnteprima2.Size = New System.Drawing.Size(106, 37)
		Me.cmdAnteprima2.TabIndex = 39
		Me.cmdAnteprima2.Text = Resources2.StringTable.GetString2(168350)
		Me.cmdAnteprima2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdAnteprima2.UseVisualStyleBackColor = False
		Me.cmdAnteprima2.Visible = False
		'
		'FrameCartaIntestata
		'
		Me.FrameCartaIntestata.BackColor = System.Drawing.Color.Transparent
		Me.FrameCartaIntestata.Controls.Add(Me.txtTipoDocPreventivi)
		Me.FrameCartaIntestata.Controls.Add(Me.Label2)
		Me.FrameCartaIntestata.Controls.Add(Me.frameXLS)
		Me.FrameCartaIntestata.Controls.Add(Me.FrameScixsaVikpida)
		Me.FrameCartaIntestata.Controls.Add(Me.cmdSetLayout)
		Me.FrameCartaIntestata.Controls.Add(Me.cmbLayout)
		Me.FrameCartaIntestata.Controls.Add(Me.txtTipoDocumento)
		Me.FrameCartaIntestata.Controls.Add(Me.IniStatusLabel)
		Me.FrameCartaIntestata.Controls.Add(Me.Label11)
		Me.FrameCartaIntestata.Controls.Add(Me.Label10)
		Me.FrameCartaIntestata.Controls.Add(Me._Label3_28)
		Me.FrameCartaIntestata.Controls.Add(Me._Label3_0)
		Me.FrameCartaIntestata.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameCartaIntestata.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameCartaIntestata.Location = New System.Drawing.Point(8, 4)
		Me.FrameCartaIntestata.Name = Resources2.StringTable.GetString2(168372)
		Me.FrameCartaIntestata.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameCartaIntestata.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameCartaIntestata.Size = New System.Drawing.Size(982, 437)
		Me.FrameCartaIntestata.TabIndex = 17
		Me.FrameCartaIntestata.TabStop = False
		Me.FrameCartaIntestata.Text = Resources2.StringTable.GetString2(168414)
		'
		'txtTipoDocPreventivi
		'
		Me.txtTipoDocPreventivi.AllowEmptyDateTextValue = False
		Me.txtTipoDocPreventivi.AllowNegative = False
		Me.txtTipoDocPreventivi.AutoTab = False
		Me.txtTipoDocPreventivi.BorderColor = System.Drawing.Color.Black
		Me.txtTipoDocPreventivi.BP = False
		Me.txtTipoDocPreventivi.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtTipoDocPreventivi.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtTipoDocPreventivi.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtTipoDocPreventivi.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtTipoDocPreventivi.CtlEnabled = True
		Me.txtTipoDocPreventivi.DecimalPlaces = 0
		Me.txtTipoDocPreventivi.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtTipoDocPreventivi.Enabled = False
		Me.txtTipoDocPreventivi.ErrorBeep = False
		Me.txtTipoDocPreventivi.Flash = False
		Me.txtTipoDocPreventivi.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtTipoDocPreventivi.IsTextToBeSelected = False
		Me.txtTipoDocPreventivi.Location = New System.Drawing.Point(40, 138)
		Me.txtTipoDocPreventivi.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtTipoDocPreventivi.MaxLength = 50
		Me.txtTipoDocPreventivi.MaxNumber = 0
		Me.txtTipoDocPreventivi.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtTipoDocPreventivi.MinNumber = 0
		Me.txtTipoDocPreventivi.mrAlignment = 0
		Me.txtTipoDocPreventivi.mrAppearance = 0
		Me.txtTipoDocPreventivi.mrBorderStyle = 2
		Me.txtTipoDocPreventivi.mrTextType = 0
		Me.txtTipoDocPreventivi.Name = Resources2.StringTable.GetString2(182326)
		Me.txtTipoDocPreventivi.NegativeAllowed = False
		Me.txtTipoDocPreventivi.NumericEmptyIsNotZero = False
		Me.txtTipoDocPreventivi.Range = False
		Me.txtTipoDocPreventivi.RangeMax = 0
		Me.txtTipoDocPreventivi.RangeMin = 0
		Me.txtTipoDocPreventivi.ReadOnly = True
		Me.txtTipoDocPreventivi.ShortcutsEnabled = False
		Me.txtTipoDocPreventivi.ShowCalendar = False
		Me.txtTipoDocPreventivi.Size = New System.Drawing.Size(281, 20)
		Me.txtTipoDocPreventivi.TabIndex = 65
		Me.txtTipoDocPreventivi.Text = Resources2.StringTable.GetString2(88944)
		Me.txtTipoDocPreventivi.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtTipoDocPreventivi.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtTipoDocPreventivi.ValidCharaters = ""
		Me.txtTipoDocPreventivi.Value = New Date(2024, 10, 2, 12, 50, 12, 728)
		Me.txtTipoDocPreventivi.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(40, 123)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(313, 14)
		Me.Label2.TabIndex = 66
		Me.Label2.Text = Resources2.StringTable.GetString2(182370)
		'
		'frameXLS
		'
		Me.frameXLS.BackColor = System.Drawing.Color.Transparent
		Me.frameXLS.Controls.Add(Me.cmdImportCoord)
		Me.frameXLS.Controls.Add(Me.cmdHelp)
		Me.frameXLS.Controls.Add(Me.cmdXLS_FT)
		Me.frameXLS.Controls.Add(Me.chkXLS_FT)
		Me.frameXLS.Controls.Add(Me.Label1)
		Me.frameXLS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameXLS.Location = New System.Drawing.Point(600, 195)
		Me.frameXLS.Name = Resources2.StringTable.GetString2(168842)
		Me.frameXLS.Padding = New System.Windows.Forms.Padding(0)
		Me.frameXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameXLS.Size = New System.Drawing.Size(382, 242)
		Me.frameXLS.TabIndex = 12
		Me.frameXLS.TabStop = False
		Me.frameXLS.Text = Resources2.StringTable.GetString2(168862)
		'
		'cmdHelp
		'
		Me.cmdHelp.BackColor = System.Drawing.Color.White
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdHelp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(168964)), System.Drawing.Image)
		Me.cmdHelp.Location = New System.Drawing.Point(137, 64)
		Me.cmdHelp.Name = Resources2.StringTable.GetString2(168994)
		Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHelp.Size = New System.Drawing.Size(33, 30)
		Me.cmdHelp.TabIndex = 15
		Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdHelp.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.0!)
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(5, 113)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(374, 48)
		Me.Label1.TabIndex = 37
		Me.Label1.Text = Resources2.StringTable.GetString2(169012)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'FrameScixsaVikpida
		'
		Me.FrameScixsaVikpida.BackColor = System.Drawing.Color.Transparent
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdServizi4)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdCommerciale5)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdProfessionisti4)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdCommerciale1)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdCommerciale2)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdCommerciale3)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdCommerciale4)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdServizi1)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdServizi2)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdServizi3)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdProfessionisti1)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdProfessionisti2)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdProfessionisti3)
		Me.FrameScixsaVikpida.Controls.Add(Me.cmdRicevuta1)
		Me.FrameScixsaVikpida.Controls.Add(Me.Label6)
		Me.FrameScixsaVikpida.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameScixsaVikpida.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameScixsaVikpida.Location = New System.Drawing.Point(1, 195)
		Me.FrameScixsaVikpida.Name = Resources2.StringTable.GetString2(168450)
		Me.FrameScixsaVikpida.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameScixsaVikpida.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameScixsaVikpida.Size = New System.Drawing.Size(600, 242)
		Me.FrameScixsaVikpida.TabIndex = 64
		Me.FrameScixsaVikpida.TabStop = False
		Me.FrameScixsaVikpida.Text = Resources2.StringTable.GetString2(168488)
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(5, 214)
		Me.Label6.Name = Resources2.StringTable.GetString2(48020)
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(587, 28)
		Me.Label6.TabIndex = 84
		Me.Label6.Text = Resources2.StringTable.GetString2(168588)
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cmdSetLayout
		'
		Me.cmdSetLayout.BackColor = System.Drawing.Color.White
		Me.cmdSetLayout.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetLayout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSetLayout.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSetLayout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSetLayout.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(168756)), System.Drawing.Image)
		Me.cmdSetLayout.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdSetLayout.Location = New System.Drawing.Point(576, 30)
		Me.cmdSetLayout.Name = Resources2.StringTable.GetString2(168796)
		Me.cmdSetLayout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetLayout.Size = New System.Drawing.Size(110, 37)
		Me.cmdSetLayout.TabIndex = 19
		Me.cmdSetLayout.Text = Resources2.StringTable.GetString2(168824)
		Me.cmdSetLayout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdSetLayout.UseVisualStyleBackColor = False
		'
		'cmbLayout
		'
		Me.cmbLayout.BackColor = System.Drawing.Color.White
		Me.cmbLayout.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLayout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmbLayout.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLayout.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLayout.Location = New System.Drawing.Point(40, 33)
		Me.cmbLayout.Name = Resources2.StringTable.GetString2(169384)
		Me.cmbLayout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLayout.Size = New System.Drawing.Size(417, 24)
		Me.cmbLayout.TabIndex = 18
		'
		'txtTipoDocumento
		'
		Me.txtTipoDocumento.AllowEmptyDateTextValue = False
		Me.txtTipoDocumento.AllowNegative = False
		Me.txtTipoDocumento.AutoTab = False
		Me.txtTipoDocumento.BorderColor = System.Drawing.Color.Black
		Me.txtTipoDocumento.BP = False
		Me.txtTipoDocumento.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtTipoDocumento.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtTipoDocumento.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtTipoDocumento.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtTipoDocumento.CtlEnabled = True
		Me.txtTipoDocumento.DecimalPlaces = 0
		Me.txtTipoDocumento.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtTipoDocumento.ErrorBeep = False
		Me.txtTipoDocumento.Flash = False
		Me.txtTipoDocumento.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtTipoDocumento.IsTextToBeSelected = False
		Me.txtTipoDocumento.Location = New System.Drawing.Point(40, 96)
		Me.txtTipoDocumento.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtTipoDocumento.MaxLength = 50
		Me.txtTipoDocumento.MaxNumber = 0
		Me.txtTipoDocumento.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtTipoDocumento.MinNumber = 0
		Me.txtTipoDocumento.mrAlignment = 0
		Me.txtTipoDocumento.mrAppearance = 0
		Me.txtTipoDocumento.mrBorderStyle = 2
		Me.txtTipoDocumento.mrTextType = 0
		Me.txtTipoDocumento.Name = Resources2.StringTable.GetString2(169406)
		Me.txtTipoDocumento.NegativeAllowed = False
		Me.txtTipoDocumento.NumericEmptyIsNotZero = False
		Me.txtTipoDocumento.Range = False
		Me.txtTipoDocumento.RangeMax = 0
		Me.txtTipoDocumento.RangeMin = 0
		Me.txtTipoDocumento.ShortcutsEnabled = False
		Me.txtTipoDocumento.ShowCalendar = False
		Me.txtTipoDocumento.Size = New System.Drawing.Size(281, 20)
		Me.txtTipoDocumento.TabIndex = 21
		Me.txtTipoDocumento.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtTipoDocumento.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtTipoDocumento.ValidCharaters = ""
		Me.txtTipoDocumento.Value = New Date(2024, 10, 2, 12, 50, 12, 746)
		Me.txtTipoDocumento.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'IniStatusLabel
		'
		Me.IniStatusLabel.BackColor = System.Drawing.Color.Transparent
		Me.IniStatusLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.IniStatusLabel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.IniStatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(13, Byte), Integer))
		Me.IniStatusLabel.Location = New System.Drawing.Point(40, 63)
		Me.IniStatusLabel.Name = Resources2.StringTable.GetString2(169442)
		Me.IniStatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.IniStatusLabel.Size = New System.Drawing.Size(505, 17)
		Me.IniStatusLabel.TabIndex = 48
		Me.IniStatusLabel.Text = Resources2.StringTable.GetString2(169460)
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(11, Byte), Integer), CType(CType(14, Byte), Integer))
		Me.Label11.Location = New System.Drawing.Point(536, 30)
		Me.Label11.Name = Resources2.StringTable.GetString2(39524)
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(37, 25)
		Me.Label11.TabIndex = 45
		Me.Label11.Text = Resources2.StringTable.GetString2(169644)
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(11, Byte), Integer), CType(CType(14, Byte), Integer))
		Me.Label10.Location = New System.Drawing.Point(0, 30)
		Me.Label10.Name = Resources2.StringTable.GetString2(27888)
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(37, 25)
		Me.Label10.TabIndex = 44
		Me.Label10.Text = Resources2.StringTable.GetString2(169656)
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label3_28
		'
		Me._Label3_28.BackColor = System.Drawing.Color.Transparent
		Me._Label3_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_28.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label3_28.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_28.Location = New System.Drawing.Point(40, 82)
		Me._Label3_28.Name = Resources2.StringTable.GetString2(169668)
		Me._Label3_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_28.Size = New System.Drawing.Size(313, 13)
		Me._Label3_28.TabIndex = 23
		Me._Label3_28.Text = Resources2.StringTable.GetString2(182454)
		'
		'_Label3_0
		'
		Me._Label3_0.BackColor = System.Drawing.Color.Transparent
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_0.Location = New System.Drawing.Point(40, 15)
		Me._Label3_0.Name = Resources2.StringTable.GetString2(169788)
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(449, 17)
		Me._Label3_0.TabIndex = 22
		Me._Label3_0.Text = Resources2.StringTable.GetString2(169810)
		'
		'_SSTab1_TabPage1
		'
		Me._SSTab1_TabPage1.Controls.Add(Me.FrameTab2)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 34)
		Me._SSTab1_TabPage1.Name = Resources2.StringTable.GetString2(75698)
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(996, 523)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = Resources2.StringTable.GetString2(169852)
		'
		'FrameTab2
		'
		Me.FrameTab2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.FrameTab2.Controls.Add(Me.cmdOK)
		Me.FrameTab2.Controls.Add(Me.cmdDatiAzd)
		Me.FrameTab2.Controls.Add(Me.txtIntestazione1)
		Me.FrameTab2.Controls.Add(Me.txtIntestazione2)
		Me.FrameTab2.Controls.Add(Me.txtIntestazione3)
		Me.FrameTab2.Controls.Add(Me.txtIntestazione4)
		Me.FrameTab2.Controls.Add(Me.txtIntestazione5)
		Me.FrameTab2.Controls.Add(Me.txtIntestazione6)
		Me.FrameTab2.Controls.Add(Me.txtBottom1)
		Me.FrameTab2.Controls.Add(Me.txtBottom2)
		Me.FrameTab2.Controls.Add(Me.txtBottom3)
		Me.FrameTab2.Controls.Add(Me._Label8_0)
		Me.FrameTab2.Controls.Add(Me._Label8_31)
		Me.FrameTab2.Controls.Add(Me._Label8_24)
		Me.FrameTab2.Cursor = System.Windows.Forms.Cursors.Default
		Me.FrameTab2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FrameTab2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameTab2.Location = New System.Drawing.Point(0, 0)
		Me.FrameTab2.Name = Resources2.StringTable.GetString2(169930)
		Me.FrameTab2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameTab2.Size = New System.Drawing.Size(996, 523)
		Me.FrameTab2.TabIndex = 49
		'
		'cmdDatiAzd
		'
		Me.cmdDatiAzd.BackColor = System.Drawing.Color.White
		Me.cmdDatiAzd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDatiAzd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdDatiAzd.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDatiAzd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDatiAzd.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(169952)), System.Drawing.Image)
		Me.cmdDatiAzd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDatiAzd.Location = New System.Drawing.Point(728, 32)
		Me.cmdDatiAzd.Name = Resources2.StringTable.GetString2(169988)
		Me.cmdDatiAzd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDatiAzd.Size = New System.Drawing.Size(134, 47)
		Me.cmdDatiAzd.TabIndex = 50
		Me.cmdDatiAzd.Text = Resources2.StringTable.GetString2(170012)
		Me.cmdDatiAzd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDatiAzd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdDatiAzd.UseVisualStyleBackColor = False
		'
		'txtIntestazione1
		'
		Me.txtIntestazione1.AllowEmptyDateTextValue = False
		Me.txtIntestazione1.AllowNegative = False
		Me.txtIntestazione1.AutoTab = False
		Me.txtIntestazione1.BorderColor = System.Drawing.Color.Black
		Me.txtIntestazione1.BP = False
		Me.txtIntestazione1.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtIntestazione1.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtIntestazione1.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtIntestazione1.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtIntestazione1.CtlEnabled = True
		Me.txtIntestazione1.DecimalPlaces = 0
		Me.txtIntestazione1.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtIntestazione1.ErrorBeep = False
		Me.txtIntestazione1.Flash = False
		Me.txtIntestazione1.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtIntestazione1.IsTextToBeSelected = False
		Me.txtIntestazione1.Location = New System.Drawing.Point(16, 32)
		Me.txtIntestazione1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione1.MaxLength = 50
		Me.txtIntestazione1.MaxNumber = 0
		Me.txtIntestazione1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione1.MinNumber = 0
		Me.txtIntestazione1.mrAlignment = 0
		Me.txtIntestazione1.mrAppearance = 0
		Me.txtIntestazione1.mrBorderStyle = 2
		Me.txtIntestazione1.mrTextType = 0
		Me.txtIntestazione1.Name = Resources2.StringTable.GetString2(170084)
		Me.txtIntestazione1.NegativeAllowed = False
		Me.txtIntestazione1.NumericEmptyIsNotZero = False
		Me.txtIntestazione1.Range = False
		Me.txtIntestazione1.RangeMax = 0
		Me.txtIntestazione1.RangeMin = 0
		Me.txtIntestazione1.ShortcutsEnabled = False
		Me.txtIntestazione1.ShowCalendar = False
		Me.txtIntestazione1.Size = New System.Drawing.Size(690, 23)
		Me.txtIntestazione1.TabIndex = 52
		Me.txtIntestazione1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtIntestazione1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtIntestazione1.ValidCharaters = ""
		Me.txtIntestazione1.Value = New Date(2024, 10, 2, 12, 50, 12, 792)
		Me.txtIntestazione1.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtIntestazione2
		'
		Me.txtIntestazione2.AllowEmptyDateTextValue = False
		Me.txtIntestazione2.AllowNegative = False
		Me.txtIntestazione2.AutoTab = False
		Me.txtIntestazione2.BorderColor = System.Drawing.Color.Black
		Me.txtIntestazione2.BP = False
		Me.txtIntestazione2.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtIntestazione2.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtIntestazione2.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtIntestazione2.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtIntestazione2.CtlEnabled = True
		Me.txtIntestazione2.DecimalPlaces = 0
		Me.txtIntestazione2.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtIntestazione2.ErrorBeep = False
		Me.txtIntestazione2.Flash = False
		Me.txtIntestazione2.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtIntestazione2.IsTextToBeSelected = False
		Me.txtIntestazione2.Location = New System.Drawing.Point(16, 56)
		Me.txtIntestazione2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione2.MaxLength = 50
		Me.txtIntestazione2.MaxNumber = 0
		Me.txtIntestazione2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione2.MinNumber = 0
		Me.txtIntestazione2.mrAlignment = 0
		Me.txtIntestazione2.mrAppearance = 0
		Me.txtIntestazione2.mrBorderStyle = 2
		Me.txtIntestazione2.mrTextType = 0
		Me.txtIntestazione2.Name = Resources2.StringTable.GetString2(170120)
		Me.txtIntestazione2.NegativeAllowed = False
		Me.txtIntestazione2.NumericEmptyIsNotZero = False
		Me.txtIntestazione2.Range = False
		Me.txtIntestazione2.RangeMax = 0
		Me.txtIntestazione2.RangeMin = 0
		Me.txtIntestazione2.ShortcutsEnabled = False
		Me.txtIntestazione2.ShowCalendar = False
		Me.txtIntestazione2.Size = New System.Drawing.Size(690, 23)
		Me.txtIntestazione2.TabIndex = 53
		Me.txtIntestazione2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtIntestazione2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtIntestazione2.ValidCharaters = ""
		Me.txtIntestazione2.Value = New Date(2024, 10, 2, 12, 50, 12, 795)
		Me.txtIntestazione2.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtIntestazione3
		'
		Me.txtIntestazione3.AllowEmptyDateTextValue = False
		Me.txtIntestazione3.AllowNegative = False
		Me.txtIntestazione3.AutoTab = False
		Me.txtIntestazione3.BorderColor = System.Drawing.Color.Black
		Me.txtIntestazione3.BP = False
		Me.txtIntestazione3.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtIntestazione3.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtIntestazione3.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtIntestazione3.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtIntestazione3.CtlEnabled = True
		Me.txtIntestazione3.DecimalPlaces = 0
		Me.txtIntestazione3.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtIntestazione3.ErrorBeep = False
		Me.txtIntestazione3.Flash = False
		Me.txtIntestazione3.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtIntestazione3.IsTextToBeSelected = False
		Me.txtIntestazione3.Location = New System.Drawing.Point(16, 80)
		Me.txtIntestazione3.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione3.MaxLength = 50
		Me.txtIntestazione3.MaxNumber = 0
		Me.txtIntestazione3.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione3.MinNumber = 0
		Me.txtIntestazione3.mrAlignment = 0
		Me.txtIntestazione3.mrAppearance = 0
		Me.txtIntestazione3.mrBorderStyle = 2
		Me.txtIntestazione3.mrTextType = 0
		Me.txtIntestazione3.Name = Resources2.StringTable.GetString2(170156)
		Me.txtIntestazione3.NegativeAllowed = False
		Me.txtIntestazione3.NumericEmptyIsNotZero = False
		Me.txtIntestazione3.Range = False
		Me.txtIntestazione3.RangeMax = 0
		Me.txtIntestazione3.RangeMin = 0
		Me.txtIntestazione3.ShortcutsEnabled = False
		Me.txtIntestazione3.ShowCalendar = False
		Me.txtIntestazione3.Size = New System.Drawing.Size(690, 23)
		Me.txtIntestazione3.TabIndex = 54
		Me.txtIntestazione3.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtIntestazione3.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtIntestazione3.ValidCharaters = ""
		Me.txtIntestazione3.Value = New Date(2024, 10, 2, 12, 50, 12, 799)
		Me.txtIntestazione3.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtIntestazione4
		'
		Me.txtIntestazione4.AllowEmptyDateTextValue = False
		Me.txtIntestazione4.AllowNegative = False
		Me.txtIntestazione4.AutoTab = False
		Me.txtIntestazione4.BorderColor = System.Drawing.Color.Black
		Me.txtIntestazione4.BP = False
		Me.txtIntestazione4.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtIntestazione4.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtIntestazione4.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtIntestazione4.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtIntestazione4.CtlEnabled = True
		Me.txtIntestazione4.DecimalPlaces = 0
		Me.txtIntestazione4.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtIntestazione4.ErrorBeep = False
		Me.txtIntestazione4.Flash = False
		Me.txtIntestazione4.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtIntestazione4.IsTextToBeSelected = False
		Me.txtIntestazione4.Location = New System.Drawing.Point(16, 104)
		Me.txtIntestazione4.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione4.MaxLength = 50
		Me.txtIntestazione4.MaxNumber = 0
		Me.txtIntestazione4.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione4.MinNumber = 0
		Me.txtIntestazione4.mrAlignment = 0
		Me.txtIntestazione4.mrAppearance = 0
		Me.txtIntestazione4.mrBorderStyle = 2
		Me.txtIntestazione4.mrTextType = 0
		Me.txtIntestazione4.Name = Resources2.StringTable.GetString2(170192)
		Me.txtIntestazione4.NegativeAllowed = False
		Me.txtIntestazione4.NumericEmptyIsNotZero = False
		Me.txtIntestazione4.Range = False
		Me.txtIntestazione4.RangeMax = 0
		Me.txtIntestazione4.RangeMin = 0
		Me.txtIntestazione4.ShortcutsEnabled = False
		Me.txtIntestazione4.ShowCalendar = False
		Me.txtIntestazione4.Size = New System.Drawing.Size(690, 23)
		Me.txtIntestazione4.TabIndex = 55
		Me.txtIntestazione4.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtIntestazione4.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtIntestazione4.ValidCharaters = ""
		Me.txtIntestazione4.Value = New Date(2024, 10, 2, 12, 50, 12, 810)
		Me.txtIntestazione4.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtIntestazione5
		'
		Me.txtIntestazione5.AllowEmptyDateTextValue = False
		Me.txtIntestazione5.AllowNegative = False
		Me.txtIntestazione5.AutoTab = False
		Me.txtIntestazione5.BorderColor = System.Drawing.Color.Black
		Me.txtIntestazione5.BP = False
		Me.txtIntestazione5.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtIntestazione5.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtIntestazione5.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtIntestazione5.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtIntestazione5.CtlEnabled = True
		Me.txtIntestazione5.DecimalPlaces = 0
		Me.txtIntestazione5.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtIntestazione5.ErrorBeep = False
		Me.txtIntestazione5.Flash = False
		Me.txtIntestazione5.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtIntestazione5.IsTextToBeSelected = False
		Me.txtIntestazione5.Location = New System.Drawing.Point(16, 128)
		Me.txtIntestazione5.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione5.MaxLength = 50
		Me.txtIntestazione5.MaxNumber = 0
		Me.txtIntestazione5.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione5.MinNumber = 0
		Me.txtIntestazione5.mrAlignment = 0
		Me.txtIntestazione5.mrAppearance = 0
		Me.txtIntestazione5.mrBorderStyle = 2
		Me.txtIntestazione5.mrTextType = 0
		Me.txtIntestazione5.Name = Resources2.StringTable.GetString2(170228)
		Me.txtIntestazione5.NegativeAllowed = False
		Me.txtIntestazione5.NumericEmptyIsNotZero = False
		Me.txtIntestazione5.Range = False
		Me.txtIntestazione5.RangeMax = 0
		Me.txtIntestazione5.RangeMin = 0
		Me.txtIntestazione5.ShortcutsEnabled = False
		Me.txtIntestazione5.ShowCalendar = False
		Me.txtIntestazione5.Size = New System.Drawing.Size(690, 23)
		Me.txtIntestazione5.TabIndex = 56
		Me.txtIntestazione5.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtIntestazione5.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtIntestazione5.ValidCharaters = ""
		Me.txtIntestazione5.Value = New Date(2024, 10, 2, 12, 50, 12, 813)
		Me.txtIntestazione5.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtIntestazione6
		'
		Me.txtIntestazione6.AllowEmptyDateTextValue = False
		Me.txtIntestazione6.AllowNegative = False
		Me.txtIntestazione6.AutoTab = False
		Me.txtIntestazione6.BorderColor = System.Drawing.Color.Black
		Me.txtIntestazione6.BP = False
		Me.txtIntestazione6.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtIntestazione6.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtIntestazione6.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtIntestazione6.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtIntestazione6.CtlEnabled = True
		Me.txtIntestazione6.DecimalPlaces = 0
		Me.txtIntestazione6.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtIntestazione6.ErrorBeep = False
		Me.txtIntestazione6.Flash = False
		Me.txtIntestazione6.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtIntestazione6.IsTextToBeSelected = False
		Me.txtIntestazione6.Location = New System.Drawing.Point(16, 152)
		Me.txtIntestazione6.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione6.MaxLength = 50
		Me.txtIntestazione6.MaxNumber = 0
		Me.txtIntestazione6.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtIntestazione6.MinNumber = 0
		Me.txtIntestazione6.mrAlignment = 0
		Me.txtIntestazione6.mrAppearance = 0
		Me.txtIntestazione6.mrBorderStyle = 2
		Me.txtIntestazione6.mrTextType = 0
		Me.txtIntestazione6.Name = Resources2.StringTable.GetString2(170264)
		Me.txtIntestazione6.NegativeAllowed = False
		Me.txtIntestazione6.NumericEmptyIsNotZero = False
		Me.txtIntestazione6.Range = False
		Me.txtIntestazione6.RangeMax = 0
		Me.txtIntestazione6.RangeMin = 0
		Me.txtIntestazione6.ShortcutsEnabled = False
		Me.txtIntestazione6.ShowCalendar = False
		Me.txtIntestazione6.Size = New System.Drawing.Size(690, 23)
		Me.txtIntestazione6.TabIndex = 57
		Me.txtIntestazione6.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtIntestazione6.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtIntestazione6.ValidCharaters = ""
		Me.txtIntestazione6.Value = New Date(2024, 10, 2, 12, 50, 12, 817)
		Me.txtIntestazione6.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtBottom1
		'
		Me.txtBottom1.AllowEmptyDateTextValue = False
		Me.txtBottom1.AllowNegative = False
		Me.txtBottom1.AutoTab = False
		Me.txtBottom1.BorderColor = System.Drawing.Color.Black
		Me.txtBottom1.BP = False
		Me.txtBottom1.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtBottom1.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtBottom1.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtBottom1.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtBottom1.CtlEnabled = True
		Me.txtBottom1.DecimalPlaces = 0
		Me.txtBottom1.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtBottom1.ErrorBeep = False
		Me.txtBottom1.Flash = False
		Me.txtBottom1.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtBottom1.IsTextToBeSelected = False
		Me.txtBottom1.Location = New System.Drawing.Point(16, 200)
		Me.txtBottom1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtBottom1.MaxLength = 50
		Me.txtBottom1.MaxNumber = 0
		Me.txtBottom1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtBottom1.MinNumber = 0
		Me.txtBottom1.mrAlignment = 0
		Me.txtBottom1.mrAppearance = 0
		Me.txtBottom1.mrBorderStyle = 2
		Me.txtBottom1.mrTextType = 0
		Me.txtBottom1.Name = Resources2.StringTable.GetString2(170300)
		Me.txtBottom1.NegativeAllowed = False
		Me.txtBottom1.NumericEmptyIsNotZero = False
		Me.txtBottom1.Range = False
		Me.txtBottom1.RangeMax = 0
		Me.txtBottom1.RangeMin = 0
		Me.txtBottom1.ShortcutsEnabled = False
		Me.txtBottom1.ShowCalendar = False
		Me.txtBottom1.Size = New System.Drawing.Size(690, 23)
		Me.txtBottom1.TabIndex = 58
		Me.txtBottom1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtBottom1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtBottom1.ValidCharaters = ""
		Me.txtBottom1.Value = New Date(2024, 10, 2, 12, 50, 12, 820)
		Me.txtBottom1.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtBottom2
		'
		Me.txtBottom2.AllowEmptyDateTextValue = False
		Me.txtBottom2.AllowNegative = False
		Me.txtBottom2.AutoTab = False
		Me.txtBottom2.BorderColor = System.Drawing.Color.Black
		Me.txtBottom2.BP = False
		Me.txtBottom2.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtBottom2.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtBottom2.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtBottom2.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtBottom2.CtlEnabled = True
		Me.txtBottom2.DecimalPlaces = 0
		Me.txtBottom2.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtBottom2.ErrorBeep = False
		Me.txtBottom2.Flash = False
		Me.txtBottom2.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtBottom2.IsTextToBeSelected = False
		Me.txtBottom2.Location = New System.Drawing.Point(16, 224)
		Me.txtBottom2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtBottom2.MaxLength = 50
		Me.txtBottom2.MaxNumber = 0
		Me.txtBottom2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtBottom2.MinNumber = 0
		Me.txtBottom2.mrAlignment = 0
		Me.txtBottom2.mrAppearance = 0
		Me.txtBottom2.mrBorderStyle = 2
		Me.txtBottom2.mrTextType = 0
		Me.txtBottom2.Name = Resources2.StringTable.GetString2(170324)
		Me.txtBottom2.NegativeAllowed = False
		Me.txtBottom2.NumericEmptyIsNotZero = False
		Me.txtBottom2.Range = False
		Me.txtBottom2.RangeMax = 0
		Me.txtBottom2.RangeMin = 0
		Me.txtBottom2.ShortcutsEnabled = False
		Me.txtBottom2.ShowCalendar = False
		Me.txtBottom2.Size = New System.Drawing.Size(690, 23)
		Me.txtBottom2.TabIndex = 59
		Me.txtBottom2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtBottom2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtBottom2.ValidCharaters = ""
		Me.txtBottom2.Value = New Date(2024, 10, 2, 12, 50, 12, 823)
		Me.txtBottom2.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'txtBottom3
		'
		Me.txtBottom3.AllowEmptyDateTextValue = False
		Me.txtBottom3.AllowNegative = False
		Me.txtBottom3.AutoTab = False
		Me.txtBottom3.BorderColor = System.Drawing.Color.Black
		Me.txtBottom3.BP = False
		Me.txtBottom3.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtBottom3.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtBottom3.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtBottom3.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtBottom3.CtlEnabled = True
		Me.txtBottom3.DecimalPlaces = 0
		Me.txtBottom3.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtBottom3.ErrorBeep = False
		Me.txtBottom3.Flash = False
		Me.txtBottom3.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtBottom3.IsTextToBeSelected = False
		Me.txtBottom3.Location = New System.Drawing.Point(16, 248)
		Me.txtBottom3.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtBottom3.MaxLength = 50
		Me.txtBottom3.MaxNumber = 0
		Me.txtBottom3.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtBottom3.MinNumber = 0
		Me.txtBottom3.mrAlignment = 0
		Me.txtBottom3.mrAppearance = 0
		Me.txtBottom3.mrBorderStyle = 2
		Me.txtBottom3.mrTextType = 0
		Me.txtBottom3.Name = Resources2.StringTable.GetString2(170348)
		Me.txtBottom3.NegativeAllowed = False
		Me.txtBottom3.NumericEmptyIsNotZero = False
		Me.txtBottom3.Range = False
		Me.txtBottom3.RangeMax = 0
		Me.txtBottom3.RangeMin = 0
		Me.txtBottom3.ShortcutsEnabled = False
		Me.txtBottom3.ShowCalendar = False
		Me.txtBottom3.Size = New System.Drawing.Size(690, 23)
		Me.txtBottom3.TabIndex = 60
		Me.txtBottom3.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtBottom3.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtBottom3.ValidCharaters = ""
		Me.txtBottom3.Value = New Date(2024, 10, 2, 12, 50, 12, 827)
		Me.txtBottom3.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'_Label8_0
		'
		Me._Label8_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label8_0.Location = New System.Drawing.Point(712, 112)
		Me._Label8_0.Name = Resources2.StringTable.GetString2(72518)
		Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_0.Size = New System.Drawing.Size(281, 57)
		Me._Label8_0.TabIndex = 63
		Me._Label8_0.Text = Resources2.StringTable.GetString2(170372)
		Me._Label8_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label8_31
		'
		Me._Label8_31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label8_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_31.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label8_31.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label8_31.Location = New System.Drawing.Point(240, 8)
		Me._Label8_31.Name = Resources2.StringTable.GetString2(170586)
		Me._Label8_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_31.Size = New System.Drawing.Size(233, 17)
		Me._Label8_31.TabIndex = 62
		Me._Label8_31.Text = Resources2.StringTable.GetString2(82572)
		Me._Label8_31.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label8_24
		'
		Me._Label8_24.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label8_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_24.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label8_24.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label8_24.Location = New System.Drawing.Point(272, 184)
		Me._Label8_24.Name = Resources2.StringTable.GetString2(170610)
		Me._Label8_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_24.Size = New System.Drawing.Size(161, 17)
		Me._Label8_24.TabIndex = 61
		Me._Label8_24.Text = Resources2.StringTable.GetString2(170634)
		Me._Label8_24.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_SSTab1_Personalizza
		'
		Me._SSTab1_Personalizza.Controls.Add(Me.FrameTab3)
		Me._SSTab1_Personalizza.Location = New System.Drawing.Point(4, 34)
		Me._SSTab1_Personalizza.Name = Resources2.StringTable.GetString2(170666)
		Me._SSTab1_Personalizza.Size = New System.Drawing.Size(996, 523)
		Me._SSTab1_Personalizza.TabIndex = 2
		Me._SSTab1_Personalizza.Text = Resources2.StringTable.GetString2(170710)
		'
		'FrameTab3
		'
		Me.FrameTab3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.FrameTab3.Controls.Add(Me.GroupBoxDestra)
		Me.FrameTab3.Controls.Add(Me.FrameTipoDoc)
		Me.FrameTab3.Controls.Add(Me.flexLayout)
		Me.FrameTab3.Cursor = System.Windows.Forms.Cursors.Default
		Me.FrameTab3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FrameTab3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameTab3.Location = New System.Drawing.Point(0, 0)
		Me.FrameTab3.Name = Resources2.StringTable.GetString2(170766)
		Me.FrameTab3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameTab3.Size = New System.Drawing.Size(996, 523)
		Me.FrameTab3.TabIndex = 8
		'
		'GroupBoxDestra
		'
		Me.GroupBoxDestra.Controls.Add(Me.lblNote55)
		Me.GroupBoxDestra.Controls.Add(Me.lblNote47)
		Me.GroupBoxDestra.Location = New System.Drawing.Point(788, 4)
		Me.GroupBoxDestra.Name = Resources2.StringTable.GetString2(170788)
		Me.GroupBoxDestra.Size = New System.Drawing.Size(206, 162)
		Me.GroupBoxDestra.TabIndex = 25
		Me.GroupBoxDestra.TabStop = False
		'
		'lblNote55
		'
		Me.lblNote55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.lblNote55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblNote55.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNote55.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNote55.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNote55.Location = New System.Drawing.Point(9, 78)
		Me.lblNote55.Name = Resources2.StringTable.GetString2(170820)
		Me.lblNote55.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNote55.Size = New System.Drawing.Size(198, 83)
		Me.lblNote55.TabIndex = 11
		Me.lblNote55.Text = Resources2.StringTable.GetString2(170842)
		Me.lblNote55.Visible = False
		'
		'lblNote47
		'
		Me.lblNote47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.lblNote47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblNote47.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNote47.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNote47.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNote47.Location = New System.Drawing.Point(9, -3)
		Me.lblNote47.Name = Resources2.StringTable.GetString2(171194)
		Me.lblNote47.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNote47.Size = New System.Drawing.Size(198, 81)
		Me.lblNote47.TabIndex = 10
		Me.lblNote47.Text = Resources2.StringTable.GetString2(171216)
		Me.lblNote47.Visible = False
		'
		'FrameTipoDoc
		'
		Me.FrameTipoDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.FrameTipoDoc.Controls.Add(Me.cmdRestoreTmp)
		Me.FrameTipoDoc.Controls.Add(Me.cmdSaveTMP)
		Me.FrameTipoDoc.Controls.Add(Me.cmdFiltro)
		Me.FrameTipoDoc.Controls.Add(Me.txtFiltroCampo)
		Me.FrameTipoDoc.Controls.Add(Me.cmdNoSfondo)
		Me.FrameTipoDoc.Controls.Add(Me.cmdNoLogo)
		Me.FrameTipoDoc.Controls.Add(Me.cmdAggiornaRecord)
		Me.FrameTipoDoc.Controls.Add(Me.cmdLoad)
		Me.FrameTipoDoc.Controls.Add(Me.cmdSfondo)
		Me.FrameTipoDoc.Controls.Add(Me.cmdLogo)
		Me.FrameTipoDoc.Controls.Add(Me.cmdPreview)
		Me.FrameTipoDoc.Controls.Add(Me.cmdExport)
		Me.FrameTipoDoc.Controls.Add(Me.cmdImport)
		Me.FrameTipoDoc.Controls.Add(Me.cmdPaint)
		Me.FrameTipoDoc.Controls.Add(Me.lblFiltroCampo)
		Me.FrameTipoDoc.Controls.Add(Me.lblAggiusta)
		Me.FrameTipoDoc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameTipoDoc.Location = New System.Drawing.Point(8, 3)
		Me.FrameTipoDoc.Name = Resources2.StringTable.GetString2(171590)
		Me.FrameTipoDoc.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameTipoDoc.Size = New System.Drawing.Size(777, 161)
		Me.FrameTipoDoc.TabIndex = 24
		Me.FrameTipoDoc.TabStop = False
		'
		'txtFiltroCampo
		'
		Me.txtFiltroCampo.AllowEmptyDateTextValue = False
		Me.txtFiltroCampo.AllowNegative = False
		Me.txtFiltroCampo.AutoTab = False
		Me.txtFiltroCampo.BorderColor = System.Drawing.Color.Black
		Me.txtFiltroCampo.BP = False
		Me.txtFiltroCampo.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtFiltroCampo.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtFiltroCampo.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtFiltroCampo.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtFiltroCampo.CtlEnabled = True
		Me.txtFiltroCampo.DecimalPlaces = 0
		Me.txtFiltroCampo.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtFiltroCampo.ErrorBeep = False
		Me.txtFiltroCampo.Flash = False
		Me.txtFiltroCampo.InputType = mrTextbox.mrTextbox._IType.All
		Me.txtFiltroCampo.IsTextToBeSelected = False
		Me.txtFiltroCampo.Location = New System.Drawing.Point(128, 121)
		Me.txtFiltroCampo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroCampo.MaxLength = 50
		Me.txtFiltroCampo.MaxNumber = 0
		Me.txtFiltroCampo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroCampo.MinNumber = 0
		Me.txtFiltroCampo.mrAlignment = 0
		Me.txtFiltroCampo.mrAppearance = 0
		Me.txtFiltroCampo.mrBorderStyle = 2
		Me.txtFiltroCampo.mrTextType = 0
		Me.txtFiltroCampo.Name = Resources2.StringTable.GetString2(171618)
		Me.txtFiltroCampo.NegativeAllowed = False
		Me.txtFiltroCampo.NumericEmptyIsNotZero = False
		Me.txtFiltroCampo.Range = False
		Me.txtFiltroCampo.RangeMax = 0
		Me.txtFiltroCampo.RangeMin = 0
		Me.txtFiltroCampo.ShortcutsEnabled = False
		Me.txtFiltroCampo.ShowCalendar = False
		Me.txtFiltroCampo.Size = New System.Drawing.Size(153, 23)
		Me.txtFiltroCampo.TabIndex = 79
		Me.txtFiltroCampo.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtFiltroCampo.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtFiltroCampo.ValidCharaters = ""
		Me.txtFiltroCampo.Value = New Date(2024, 10, 2, 12, 50, 12, 856)
		Me.txtFiltroCampo.WhatType = mrTextbox.mrTextbox.TypeOfData.TheString
		'
		'cmdAggiornaRecord
		'
		Me.cmdAggiornaRecord.BackColor = System.Drawing.Color.White
		Me.cmdAggiornaRecord.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAggiornaRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAggiornaRecord.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAggiornaRecord.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAggiornaRecord.Location = New System.Drawing.Point(389, 120)
		Me.cmdAggiornaRecord.Name = Resources2.StringTable.GetString2(171650)
		Me.cmdAggiornaRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAggiornaRecord.Size = New System.Drawing.Size(97, 37)
		Me.cmdAggiornaRecord.TabIndex = 33
		Me.cmdAggiornaRecord.Text = Resources2.StringTable.GetString2(171688)
		Me.cmdAggiornaRecord.UseVisualStyleBackColor = False
		Me.cmdAggiornaRecord.Visible = False
		'
		'cmdPreview
		'
		Me.cmdPreview.BackColor = System.Drawing.Color.White
		Me.cmdPreview.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPreview.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPreview.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPreview.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(171738)), System.Drawing.Image)
		Me.cmdPreview.Location = New System.Drawing.Point(8, 8)
		Me.cmdPreview.Name = Resources2.StringTable.GetString2(171774)
		Me.cmdPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPreview.Size = New System.Drawing.Size(67, 68)
		Me.cmdPreview.TabIndex = 25
		Me.cmdPreview.Text = Resources2.StringTable.GetString2(168350)
		Me.cmdPreview.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdPreview.UseVisualStyleBackColor = False
		'
		'lblFiltroCampo
		'
		Me.lblFiltroCampo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblFiltroCampo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFiltroCampo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFiltroCampo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFiltroCampo.Location = New System.Drawing.Point(8, 124)
		Me.lblFiltroCampo.Name = Resources2.StringTable.GetString2(172110)
		Me.lblFiltroCampo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFiltroCampo.Size = New System.Drawing.Size(121, 17)
		Me.lblFiltroCampo.TabIndex = 80
		Me.lblFiltroCampo.Text = Resources2.StringTable.GetString2(172142)
		Me.lblFiltroCampo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblAggiusta
		'
		Me.lblAggiusta.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblAggiusta.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAggiusta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAggiusta.ForeColor = System.Drawing.Color.Black
		Me.lblAggiusta.Location = New System.Drawing.Point(8, 84)
		Me.lblAggiusta.Name = Resources2.StringTable.GetString2(172192)
		Me.lblAggiusta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAggiusta.Size = New System.Drawing.Size(481, 33)
		Me.lblAggiusta.TabIndex = 31
		Me.lblAggiusta.Text = Resources2.StringTable.GetString2(172218)
		'
		'flexLayout
		'
		Me.flexLayout.AllowUserToAddRows = False
		Me.flexLayout.AllowUserToDeleteRows = False
		Me.flexLayout.AllowUserToResizeColumns = False
		Me.flexLayout.AllowUserToResizeRows = False
		Me.flexLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.flexLayout.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexLayout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexLayout.CausesValidation = False
		Me.flexLayout.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexLayout.ClipSeparators = ""
		Me.flexLayout.ColSel = 0
		Me.flexLayout.ColumCount = 0
		Me.flexLayout.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexLayout.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexLayout.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexLayout.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexLayout.EnableHeadersVisualStyles = False
		Me.flexLayout.ExtendLastCol = False
		Me.flexLayout.FixedCols = 0
		Me.flexLayout.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexLayout.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexLayout.IsNewTable = False
		Me.flexLayout.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexLayout.LeftCol = 0
		Me.flexLayout.Location = New System.Drawing.Point(8, 168)
		Me.flexLayout.Name = Resources2.StringTable.GetString2(36160)
		Me.flexLayout.NextCurrentCol = -1
		Me.flexLayout.NextCurrentRow = -1
		Me.flexLayout.OnEnterGoNextCol = True
		Me.flexLayout.Row = 0
		Me.flexLayout.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
		dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexLayout.RowHeadersDefaultCellStyle = dataGridViewCellStyle3
		Me.flexLayout.RowHeadersVisible = False
		Me.flexLayout.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexLayout.RowSel = 0
		Me.flexLayout.ScrollTrack = True
		Me.flexLayout.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexLayout.SetGridStyle = 7
		Me.flexLayout.ShowCellToolTips = False
		Me.flexLayout.Size = New System.Drawing.Size(985, 352)
		Me.flexLayout.StandardTab = True
		Me.flexLayout.StopPaint = False
		Me.flexLayout.TabIndex = 9
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 659)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
		Me.StatusBar1.TabIndex = 0
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(36248)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		Me._StatusBar1_Panel2.AutoSize = False
		Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel3
		'
		Me._StatusBar1_Panel3.AutoSize = False
		Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel4
		'
		Me._StatusBar1_Panel4.AutoSize = False
		Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(124, 22)
		Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.AutoSize = False
		Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(110, 22)
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel6
		'
		Me._StatusBar1_Panel6.AutoSize = False
		Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel7
		'
		Me._StatusBar1_Panel7.AutoSize = False
		Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'DocumentTemplateForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(1008, 681)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.FrameBottoni)
		Me.Controls.Add(Me.SSTab1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(182530)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(182568)
		Me.Frame2.ResumeLayout(False)
		Me.FrameBottoni.ResumeLayout(False)
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me.FrameTab1.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.FrameCartaIntestata.ResumeLayout(False)
		Me.FrameCartaIntestata.PerformLayout()
		Me.frameXLS.ResumeLayout(False)
		Me.FrameScixsaVikpida.ResumeLayout(False)
		Me._SSTab1_TabPage1.ResumeLayout(False)
		Me.FrameTab2.ResumeLayout(False)
		Me.FrameTab2.PerformLayout()
		Me._SSTab1_Personalizza.ResumeLayout(False)
		Me.FrameTab3.ResumeLayout(False)
		Me.GroupBoxDestra.ResumeLayout(False)
		Me.FrameTipoDoc.ResumeLayout(False)
		Me.FrameTipoDoc.PerformLayout()
		CType(Me.flexLayout, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
