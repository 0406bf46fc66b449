Namespace AccountImport
Partial Class ImportForm
	Inherits System.Windows.Forms.Form
#Region " componenti di Windows Form Designer "
    Friend WithEvents StatusBar1 As StatusStrip
    Friend WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents cmdImport As System.Windows.Forms.Button
	Public WithEvents cmdPercorsoConti As System.Windows.Forms.Button
	Public WithEvents cmdPercorsoFatture As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents lblHelp2 As System.Windows.Forms.Label
	Public WithEvents flexConti As UC_FLEXGRID.UC_DataGridView
	Public WithEvents txtPercorsoConti As mrTextbox.mrTextbox
	Public WithEvents txtPercorsoFatture As mrTextbox.mrTextbox
	Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents _components As System.ComponentModel.IContainer
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
	Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog

	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.frmBilancio = New System.Windows.Forms.GroupBox()
		Me.cmdImport = New System.Windows.Forms.Button()
		Me.cmdPercorsoConti = New System.Windows.Forms.Button()
		Me.cmdPercorsoFatture = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.cmbRegistro = New System.Windows.Forms.ComboBox()
		Me.frameHelp = New System.Windows.Forms.GroupBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblHelp2 = New System.Windows.Forms.Label()
		Me.lblHelp = New System.Windows.Forms.Label()
		Me.flexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.txtPercorsoConti = New mrTextbox.mrTextbox()
		Me.txtPercorsoFatture = New mrTextbox.mrTextbox()
		Me.flexFatture = New UC_FLEXGRID.UC_DataGridView()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.imageContiOK = New System.Windows.Forms.PictureBox()
		Me.ImageFattureOK = New System.Windows.Forms.PictureBox()
		Me.imageContiError = New System.Windows.Forms.PictureBox()
		Me.imageFattureError = New System.Windows.Forms.PictureBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
		Me.frameBarradistato = New System.Windows.Forms.GroupBox()
		Me.ProgressBar = New System.Windows.Forms.ProgressBar()
		Me.labeltop = New System.Windows.Forms.Label()
		Me.labelfondo = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.frmBilancio.SuspendLayout()
		Me.frameHelp.SuspendLayout()
		CType(Me.flexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ImageFattureOK, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imageFattureError, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameBarradistato.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'frmBilancio
		'
		Me.frmBilancio.BackColor = System.Drawing.Color.Transparent
		Me.frmBilancio.Controls.Add(Me.cmdImport)
		Me.frmBilancio.Controls.Add(Me.cmdPercorsoConti)
		Me.frmBilancio.Controls.Add(Me.cmdPercorsoFatture)
		Me.frmBilancio.Controls.Add(Me.cmdExit)
		Me.frmBilancio.Controls.Add(Me.cmbRegistro)
		Me.frmBilancio.Controls.Add(Me.frameHelp)
		Me.frmBilancio.Controls.Add(Me.flexConti)
		Me.frmBilancio.Controls.Add(Me.txtPercorsoConti)
		Me.frmBilancio.Controls.Add(Me.txtPercorsoFatture)
		Me.frmBilancio.Controls.Add(Me.flexFatture)
		Me.frmBilancio.Controls.Add(Me.Label1)
		Me.frmBilancio.Controls.Add(Me.Label2)
		Me.frmBilancio.Controls.Add(Me.imageContiOK)
		Me.frmBilancio.Controls.Add(Me.ImageFattureOK)
		Me.frmBilancio.Controls.Add(Me.imageContiError)
		Me.frmBilancio.Controls.Add(Me.imageFattureError)
		Me.frmBilancio.Controls.Add(Me.Label3)
		Me.frmBilancio.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frmBilancio.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
		Me.frmBilancio.Location = New System.Drawing.Point(8, 42)
		Me.frmBilancio.Name = Resources2.StringTable.GetString2(127746)
		Me.frmBilancio.Padding = New System.Windows.Forms.Padding(0)
		Me.frmBilancio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmBilancio.Size = New System.Drawing.Size(758, 201)
		Me.frmBilancio.TabIndex = 5
		Me.frmBilancio.TabStop = False
		Me.frmBilancio.Text = Resources2.StringTable.GetString2(127772)
		'
		'cmdImport
		'
		Me.cmdImport.BackColor = System.Drawing.Color.White
		Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdImport.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(127812)), System.Drawing.Image)
		Me.cmdImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdImport.Location = New System.Drawing.Point(613, 148)
		Me.cmdImport.Name = Resources2.StringTable.GetString2(127846)
		Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdImport.Size = New System.Drawing.Size(133, 42)
		Me.cmdImport.TabIndex = 15
		Me.cmdImport.Text = Resources2.StringTable.GetString2(127868)
		Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdImport.UseVisualStyleBackColor = False
		'
		'cmdPercorsoConti
		'
		Me.cmdPercorsoConti.BackColor = System.Drawing.Color.White
		Me.cmdPercorsoConti.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPercorsoConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPercorsoConti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPercorsoConti.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPercorsoConti.Location = New System.Drawing.Point(568, 16)
		Me.cmdPercorsoConti.Name = Resources2.StringTable.GetString2(127896)
		Me.cmdPercorsoConti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPercorsoConti.Size = New System.Drawing.Size(27, 21)
		Me.cmdPercorsoConti.TabIndex = 13
		Me.cmdPercorsoConti.Text = Resources2.StringTable.GetString2(118616)
		Me.cmdPercorsoConti.UseVisualStyleBackColor = False
		'
		'cmdPercorsoFatture
		'
		Me.cmdPercorsoFatture.BackColor = System.Drawing.Color.White
		Me.cmdPercorsoFatture.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPercorsoFatture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPercorsoFatture.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPercorsoFatture.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPercorsoFatture.Location = New System.Drawing.Point(568, 47)
		Me.cmdPercorsoFatture.Name = Resources2.StringTable.GetString2(127932)
		Me.cmdPercorsoFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPercorsoFatture.Size = New System.Drawing.Size(27, 22)
		Me.cmdPercorsoFatture.TabIndex = 12
		Me.cmdPercorsoFatture.Text = Resources2.StringTable.GetString2(118616)
		Me.cmdPercorsoFatture.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.Location = New System.Drawing.Point(657, 92)
		Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(89, 42)
		Me.cmdExit.TabIndex = 11
		Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmbRegistro
		'
		Me.cmbRegistro.BackColor = System.Drawing.SystemColors.Window
		Me.cmbRegistro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbRegistro.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbRegistro.Location = New System.Drawing.Point(192, 80)
		Me.cmbRegistro.Name = Resources2.StringTable.GetString2(127972)
		Me.cmbRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbRegistro.Size = New System.Drawing.Size(41, 21)
		Me.cmbRegistro.TabIndex = 9
		Me.cmbRegistro.Text = Resources2.StringTable.GetString2(72018)
		'
		'frameHelp
		'
		Me.frameHelp.BackColor = System.Drawing.Color.Transparent
		Me.frameHelp.Controls.Add(Me.Label4)
		Me.frameHelp.Controls.Add(Me.lblHelp2)
		Me.frameHelp.Controls.Add(Me.lblHelp)
		Me.frameHelp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameHelp.ForeColor = System.Drawing.Color.Black
		Me.frameHelp.Location = New System.Drawing.Point(7, 112)
		Me.frameHelp.Name = Resources2.StringTable.GetString2(127998)
		Me.frameHelp.Padding = New System.Windows.Forms.Padding(0)
		Me.frameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameHelp.Size = New System.Drawing.Size(593, 89)
		Me.frameHelp.TabIndex = 6
		Me.frameHelp.TabStop = False
		Me.frameHelp.Text = Resources2.StringTable.GetString2(128020)
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(8, 64)
		Me.Label4.Name = Resources2.StringTable.GetString2(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(577, 17)
		Me.Label4.TabIndex = 21
		Me.Label4.Text = Resources2.StringTable.GetString2(128036)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblHelp2
		'
		Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp2.ForeColor = System.Drawing.Color.Black
		Me.lblHelp2.Location = New System.Drawing.Point(8, 40)
		Me.lblHelp2.Name = Resources2.StringTable.GetString2(128176)
		Me.lblHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp2.Size = New System.Drawing.Size(577, 17)
		Me.lblHelp2.TabIndex = 8
		Me.lblHelp2.Text = Resources2.StringTable.GetString2(128196)
		Me.lblHelp2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblHelp
		'
		Me.lblHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp.ForeColor = System.Drawing.Color.Black
		Me.lblHelp.Location = New System.Drawing.Point(8, 16)
		Me.lblHelp.Name = Resources2.StringTable.GetString2(128402)
		Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp.Size = New System.Drawing.Size(577, 17)
		Me.lblHelp.TabIndex = 7
		Me.lblHelp.Text = Resources2.StringTable.GetString2(128420)
		Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'flexConti
		'
		Me.flexConti.AllowUserToAddRows = False
		Me.flexConti.AllowUserToDeleteRows = False
		Me.flexConti.AllowUserToResizeColumns = False
		Me.flexConti.AllowUserToResizeRows = False
		Me.flexConti.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexConti.CausesValidation = False
		Me.flexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexConti.ClipSeparators = ""
		Me.flexConti.ColSel = 0
		Me.flexConti.ColumCount = 0
		Me.flexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
		Me.flexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexConti.EnableHeadersVisualStyles = False
		Me.flexConti.ExtendLastCol = False
		Me.flexConti.FixedCols = 0
		Me.flexConti.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexConti.IsNewTable = False
		Me.flexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexConti.LeftCol = 0
		Me.flexConti.Location = New System.Drawing.Point(624, 80)
		Me.flexConti.Name = Resources2.StringTable.GetString2(128646)
		Me.flexConti.NextCurrentCol = -1
		Me.flexConti.NextCurrentRow = -1
		Me.flexConti.OnEnterGoNextCol = True
		Me.flexConti.Row = 0
		Me.flexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
		Me.flexConti.RowHeadersVisible = False
		Me.flexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexConti.RowSel = 0
		Me.flexConti.ScrollTrack = True
		Me.flexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexConti.SetGridStyle = 7
		Me.flexConti.ShowCellToolTips = False
		Me.flexConti.Size = New System.Drawing.Size(89, 33)
		Me.flexConti.StandardTab = True
		Me.flexConti.StopPaint = False
		Me.flexConti.TabIndex = 10
		Me.flexConti.Visible = False
		'
		'txtPercorsoConti
		'
		Me.txtPercorsoConti.AllowNegative = False
		Me.txtPercorsoConti.AutoTab = False
		Me.txtPercorsoConti.BorderColor = System.Drawing.Color.Black
		Me.txtPercorsoConti.BP = False
		Me.txtPercorsoConti.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtPercorsoConti.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtPercorsoConti.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtPercorsoConti.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtPercorsoConti.CtlEnabled = True
		Me.txtPercorsoConti.DecimalPlaces = 0
		Me.txtPercorsoConti.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtPercorsoConti.ErrorBeep = False
		Me.txtPercorsoConti.Flash = False
		Me.txtPercorsoConti.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtPercorsoConti.IsTextToBeSelected = False
		Me.txtPercorsoConti.Location = New System.Drawing.Point(192, 16)
		Me.txtPercorsoConti.MaxLength = 50
		Me.txtPercorsoConti.MaxNumber = 0L
		Me.txtPercorsoConti.MinNumber = 0L
		Me.txtPercorsoConti.mrAlignment = 0
		Me.txtPercorsoConti.mrAppearance = 0
		Me.txtPercorsoConti.mrBorderStyle = 2
		Me.txtPercorsoConti.mrTextType = 0
		Me.txtPercorsoConti.Name = Resources2.StringTable.GetString2(128668)
		Me.txtPercorsoConti.NegativeAllowed = False
		Me.txtPercorsoConti.Range = False
		Me.txtPercorsoConti.RangeMax = 0R
		Me.txtPercorsoConti.RangeMin = 0R
		Me.txtPercorsoConti.ShortcutsEnabled = False
		Me.txtPercorsoConti.Size = New System.Drawing.Size(369, 21)
		Me.txtPercorsoConti.TabIndex = 14
		Me.txtPercorsoConti.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.txtPercorsoConti.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.txtPercorsoConti.WhatType = 0
		'
		'txtPercorsoFatture
		'
		Me.txtPercorsoFatture.AllowNegative = False
		Me.txtPercorsoFatture.AutoTab = False
		Me.txtPercorsoFatture.BorderColor = System.Drawing.Color.Black
		Me.txtPercorsoFatture.BP = False
		Me.txtPercorsoFatture.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtPercorsoFatture.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtPercorsoFatture.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtPercorsoFatture.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtPercorsoFatture.CtlEnabled = True
		Me.txtPercorsoFatture.DecimalPlaces = 0
		Me.txtPercorsoFatture.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtPercorsoFatture.ErrorBeep = False
		Me.txtPercorsoFatture.Flash = False
		Me.txtPercorsoFatture.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtPercorsoFatture.IsTextToBeSelected = False
		Me.txtPercorsoFatture.Location = New System.Drawing.Point(192, 48)
		Me.txtPercorsoFatture.MaxLength = 50
		Me.txtPercorsoFatture.MaxNumber = 0L
		Me.txtPercorsoFatture.MinNumber = 0L
		Me.txtPercorsoFatture.mrAlignment = 0
		Me.txtPercorsoFatture.mrAppearance = 0
		Me.txtPercorsoFatture.mrBorderStyle = 2
		Me.txtPercorsoFatture.mrTextType = 0
		Me.txtPercorsoFatture.Name = Resources2.StringTable.GetString2(128704)
		Me.txtPercorsoFatture.NegativeAllowed = False
		Me.txtPercorsoFatture.Range = False
		Me.txtPercorsoFatture.RangeMax = 0R
		Me.txtPercorsoFatture.RangeMin = 0R
		Me.txtPercorsoFatture.ShortcutsEnabled = False
		Me.txtPercorsoFatture.Size = New System.Drawing.Size(369, 21)
		Me.txtPercorsoFatture.TabIndex = 16
		Me.txtPercorsoFatture.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.txtPercorsoFatture.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.txtPercorsoFatture.WhatType = 0
		'
		'flexFatture
		'
		Me.flexFatture.AllowUserToAddRows = False
		Me.flexFatture.AllowUserToDeleteRows = False
		Me.flexFatture.AllowUserToResizeColumns = False
		Me.flexFatture.AllowUserToResizeRows = False
		Me.flexFatture.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexFatture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexFatture.CausesValidation = False
		Me.flexFatture.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexFatture.ClipSeparators = ""
		Me.flexFatture.ColSel = 0
		Me.flexFatture.ColumCount = 0
		Me.flexFatture.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
		Me.flexFatture.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexFatture.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexFatture.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexFatture.EnableHeadersVisualStyles = False
		Me.flexFatture.ExtendLastCol = False
		Me.flexFatture.FixedCols = 0
		Me.flexFatture.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexFatture.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexFatture.IsNewTable = False
		Me.flexFatture.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexFatture.LeftCol = 0
		Me.flexFatture.Location = New System.Drawing.Point(616, 128)
		Me.flexFatture.Name = Resources2.StringTable.GetString2(26644)
		Me.flexFatture.NextCurrentCol = -1
		Me.flexFatture.NextCurrentRow = -1
		Me.flexFatture.OnEnterGoNextCol = True
		Me.flexFatture.Row = 0
		Me.flexFatture.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
		Me.flexFatture.RowHeadersVisible = False
		Me.flexFatture.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexFatture.RowSel = 0
		Me.flexFatture.ScrollTrack = True
		Me.flexFatture.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexFatture.SetGridStyle = 7
		Me.flexFatture.ShowCellToolTips = False
		Me.flexFatture.Size = New System.Drawing.Size(49, 65)
		Me.flexFatture.StandardTab = True
		Me.flexFatture.StopPaint = False
		Me.flexFatture.TabIndex = 17
		Me.flexFatture.Visible = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(8, 20)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(159, 17)
		Me.Label1.TabIndex = 20
		Me.Label1.Text = Resources2.StringTable.GetString2(128744)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(8, 52)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(158, 17)
		Me.Label2.TabIndex = 19
		Me.Label2.Text = Resources2.StringTable.GetString2(128796)
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'imageContiOK
		'
		Me.imageContiOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.imageContiOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(128852)), System.Drawing.Image)
		Me.imageContiOK.Location = New System.Drawing.Point(168, 13)
		Me.imageContiOK.Name = Resources2.StringTable.GetString2(128892)
		Me.imageContiOK.Size = New System.Drawing.Size(24, 24)
		Me.imageContiOK.TabIndex = 21
		Me.imageContiOK.TabStop = False
		'
		'ImageFattureOK
		'
		Me.ImageFattureOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.ImageFattureOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(128920)), System.Drawing.Image)
		Me.ImageFattureOK.Location = New System.Drawing.Point(168, 45)
		Me.ImageFattureOK.Name = Resources2.StringTable.GetString2(128964)
		Me.ImageFattureOK.Size = New System.Drawing.Size(24, 24)
		Me.ImageFattureOK.TabIndex = 22
		Me.ImageFattureOK.TabStop = False
		'
		'imageContiError
		'
		Me.imageContiError.Cursor = System.Windows.Forms.Cursors.Default
		Me.imageContiError.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(128996)), System.Drawing.Image)
		Me.imageContiError.Location = New System.Drawing.Point(168, 15)
		Me.imageContiError.Name = Resources2.StringTable.GetString2(129042)
		Me.imageContiError.Size = New System.Drawing.Size(24, 24)
		Me.imageContiError.TabIndex = 23
		Me.imageContiError.TabStop = False
		'
		'imageFattureError
		'
		Me.imageFattureError.Cursor = System.Windows.Forms.Cursors.Default
		Me.imageFattureError.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(129076)), System.Drawing.Image)
		Me.imageFattureError.Location = New System.Drawing.Point(168, 47)
		Me.imageFattureError.Name = Resources2.StringTable.GetString2(129126)
		Me.imageFattureError.Size = New System.Drawing.Size(24, 24)
		Me.imageFattureError.TabIndex = 24
		Me.imageFattureError.TabStop = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(8, 84)
		Me.Label3.Name = Resources2.StringTable.GetString2(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(181, 17)
		Me.Label3.TabIndex = 18
		Me.Label3.Text = Resources2.StringTable.GetString2(129164)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'frameBarradistato
		'
		Me.frameBarradistato.BackColor = System.Drawing.Color.Transparent
		Me.frameBarradistato.Controls.Add(Me.ProgressBar)
		Me.frameBarradistato.Controls.Add(Me.labeltop)
		Me.frameBarradistato.Controls.Add(Me.labelfondo)
		Me.frameBarradistato.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameBarradistato.Location = New System.Drawing.Point(21, 250)
		Me.frameBarradistato.Name = Resources2.StringTable.GetString2(129228)
		Me.frameBarradistato.Padding = New System.Windows.Forms.Padding(0)
		Me.frameBarradistato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameBarradistato.Size = New System.Drawing.Size(733, 89)
		Me.frameBarradistato.TabIndex = 1
		Me.frameBarradistato.TabStop = False
		Me.frameBarradistato.Visible = False
		'
		'ProgressBar
		'
		Me.ProgressBar.Location = New System.Drawing.Point(16, 34)
		Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
		Me.ProgressBar.Size = New System.Drawing.Size(697, 27)
		Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
		Me.ProgressBar.TabIndex = 2
		Me.ProgressBar.Value = 100
		'
		'labeltop
		'
		Me.labeltop.BackColor = System.Drawing.Color.Transparent
		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
		Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labeltop.ForeColor = System.Drawing.Color.Black
		Me.labeltop.Location = New System.Drawing.Point(16, 14)
		Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labeltop.Size = New System.Drawing.Size(353, 17)
		Me.labeltop.TabIndex = 4
		Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
		'
		'labelfondo
		'
		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelfondo.ForeColor = System.Drawing.Color.Black
		Me.labelfondo.Location = New System.Drawing.Point(16, 66)
		Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelfondo.Size = New System.Drawing.Size(689, 17)
		Me.labelfondo.TabIndex = 3
		Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 359)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(773, 22)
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
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(129266)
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
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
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
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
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
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.Label5.Location = New System.Drawing.Point(8, 8)
		Me.Label5.Name = Resources2.StringTable.GetString2(48104)
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(737, 25)
		Me.Label5.TabIndex = 22
		Me.Label5.Text = Resources2.StringTable.GetString2(129296)
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'ImportForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(773, 381)
		Me.Controls.Add(Me.frmBilancio)
		Me.Controls.Add(Me.frameBarradistato)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.Label5)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(129364)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(129400)
		Me.frmBilancio.ResumeLayout(False)
		Me.frmBilancio.PerformLayout()
		Me.frameHelp.ResumeLayout(False)
		CType(Me.flexConti, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ImageFattureOK, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imageFattureError, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frameBarradistato.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
End Namespace
