Namespace TaxCalculator
Partial Class TaxCalculatorForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeControls()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxCalculatorForm))
		Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdExit = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.chkCalcoli2011 = New System.Windows.Forms.CheckBox
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.frameHelp = New System.Windows.Forms.GroupBox
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.SaveXlsDialog = New System.Windows.Forms.SaveFileDialog
		Me.cmdXLS = New System.Windows.Forms.Button
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.SSTab = New System.Windows.Forms.TabControl
		Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage
		Me.FlexBilancio = New UC_FLEXGRID.UC_DataGridView
		Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage
		Me.frameImposte = New System.Windows.Forms.Panel
		Me.FlexImposte = New UC_FLEXGRID.UC_DataGridView
		Me._SSTab_TabPage2 = New System.Windows.Forms.TabPage
		Me.frameFiscale = New System.Windows.Forms.Panel
		Me.flexDetraIRAP = New UC_FLEXGRID.UC_DataGridView
		Me.flexDetraIRES = New UC_FLEXGRID.UC_DataGridView
		Me.flexVarIRAP = New UC_FLEXGRID.UC_DataGridView
		Me.flexVarIres = New UC_FLEXGRID.UC_DataGridView
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Label22 = New System.Windows.Forms.Label
		Me.FrameScaglioni = New System.Windows.Forms.GroupBox
		Me.flexScaglioni = New UC_FLEXGRID.UC_DataGridView
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me._txtAccIRES_0 = New mrTextbox.mrTextbox
		Me._txtAccIRES_1 = New mrTextbox.mrTextbox
		Me._txtAccIRAP_0 = New mrTextbox.mrTextbox
		Me._txtAccIRAP_1 = New mrTextbox.mrTextbox
		Me.txtAliqIRES = New mrTextbox.mrTextbox
		Me.txtAliqIRAP = New mrTextbox.mrTextbox
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtAccIRAP = New mrTextbox.mrTextbox
		Me.txtAccIRES = New mrTextbox.mrTextbox
		Me.txtAliqScag = New mrTextbox.mrTextbox
		Me.txtDeskIRAP = New mrTextbox.mrTextbox
		Me.txtDeskIRES = New mrTextbox.mrTextbox
		Me.txtScaglione = New mrTextbox.mrTextbox
		Me.txtVarIRAP = New mrTextbox.mrTextbox
		Me.txtVarIRES = New mrTextbox.mrTextbox
		Me.frameHelp.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SSTab.SuspendLayout()
		Me._SSTab_TabPage0.SuspendLayout()
		CType(Me.FlexBilancio, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._SSTab_TabPage1.SuspendLayout()
		Me.frameImposte.SuspendLayout()
		CType(Me.FlexImposte, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._SSTab_TabPage2.SuspendLayout()
		Me.frameFiscale.SuspendLayout()
		CType(Me.flexDetraIRAP, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.flexDetraIRES, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.flexVarIRAP, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.flexVarIres, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.FrameScaglioni.SuspendLayout()
		CType(Me.flexScaglioni, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
		Me.cmdExit.Location = New System.Drawing.Point(8, 3)
		Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(49, 41)
		Me.cmdExit.TabIndex = 2
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpToolTip.SetToolTip(Me.cmdExit, Resources2.StringTable.GetString2(49088))
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(69, 3)
		Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(52, 41)
		Me.cmdPrint.TabIndex = 0
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpToolTip.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdOK.Location = New System.Drawing.Point(834, 393)
		Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(103, 49)
		Me.cmdOK.TabIndex = 13
		Me.cmdOK.Text = Resources2.StringTable.GetString2(305282)
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpToolTip.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'chkCalcoli2011
		'
		Me.chkCalcoli2011.BackColor = System.Drawing.Color.Transparent
		Me.chkCalcoli2011.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCalcoli2011.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkCalcoli2011.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCalcoli2011.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkCalcoli2011.Location = New System.Drawing.Point(8, 49)
		Me.chkCalcoli2011.Name = Resources2.StringTable.GetString2(305318)
		Me.chkCalcoli2011.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCalcoli2011.Size = New System.Drawing.Size(625, 17)
		Me.chkCalcoli2011.TabIndex = 120
		Me.chkCalcoli2011.Text = Resources2.StringTable.GetString2(305350)
		Me.chkCalcoli2011.UseVisualStyleBackColor = False
		Me.chkCalcoli2011.Visible = False
		'
		'cmdHelp
		'
		Me.cmdHelp.BackColor = System.Drawing.Color.White
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(168964)), System.Drawing.Image)
		Me.cmdHelp.Location = New System.Drawing.Point(193, 3)
		Me.cmdHelp.Name = Resources2.StringTable.GetString2(168994)
		Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHelp.Size = New System.Drawing.Size(43, 41)
		Me.cmdHelp.TabIndex = 10
		Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdHelp.UseVisualStyleBackColor = False
		'
		'frameHelp
		'
		Me.frameHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frameHelp.BackColor = System.Drawing.Color.Transparent
		Me.frameHelp.Controls.Add(Me.Label24)
		Me.frameHelp.Controls.Add(Me.Label2)
		Me.frameHelp.Controls.Add(Me.Label1)
		Me.frameHelp.Controls.Add(Me.Label3)
		Me.frameHelp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameHelp.Location = New System.Drawing.Point(8, 578)
		Me.frameHelp.Name = Resources2.StringTable.GetString2(127998)
		Me.frameHelp.Padding = New System.Windows.Forms.Padding(0)
		Me.frameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameHelp.Size = New System.Drawing.Size(984, 91)
		Me.frameHelp.TabIndex = 6
		Me.frameHelp.TabStop = False
		'
		'Label24
		'
		Me.Label24.BackColor = System.Drawing.Color.Transparent
		Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label24.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label24.ForeColor = System.Drawing.Color.Black
		Me.Label24.Location = New System.Drawing.Point(7, 58)
		Me.Label24.Name = Resources2.StringTable.GetString2(41376)
		Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label24.Size = New System.Drawing.Size(969, 27)
		Me.Label24.TabIndex = 119
		Me.Label24.Text = resources.GetString(Resources2.StringTable.GetString2(305546))
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(7, 26)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(971, 17)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = Resources2.StringTable.GetString2(305574)
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(7, 10)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(971, 17)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = Resources2.StringTable.GetString2(305904)
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(7, 42)
		Me.Label3.Name = Resources2.StringTable.GetString2(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(947, 17)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = Resources2.StringTable.GetString2(306214)
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(134, 3)
		Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(46, 41)
		Me.cmdXLS.TabIndex = 1
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdXLS.UseVisualStyleBackColor = False
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 676)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
		Me.StatusBar1.TabIndex = 4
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
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SSTab
		'
		Me.SSTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
		Me.SSTab.Controls.Add(Me._SSTab_TabPage1)
		Me.SSTab.Controls.Add(Me._SSTab_TabPage2)
		Me.SSTab.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab.ItemSize = New System.Drawing.Size(42, 26)
		Me.SSTab.Location = New System.Drawing.Point(8, 70)
		Me.SSTab.Name = Resources2.StringTable.GetString2(306482)
		Me.SSTab.SelectedIndex = 0
		Me.SSTab.Size = New System.Drawing.Size(985, 510)
		Me.SSTab.TabIndex = 3
		'
		'_SSTab_TabPage0
		'
		Me._SSTab_TabPage0.Controls.Add(Me.FlexBilancio)
		Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 30)
		Me._SSTab_TabPage0.Name = Resources2.StringTable.GetString2(26576)
		Me._SSTab_TabPage0.Size = New System.Drawing.Size(977, 476)
		Me._SSTab_TabPage0.TabIndex = 0
		Me._SSTab_TabPage0.Text = Resources2.StringTable.GetString2(306496)
		'
		'FlexBilancio
		'
		Me.FlexBilancio.AllowUserToAddRows = False
		Me.FlexBilancio.AllowUserToDeleteRows = False
		Me.FlexBilancio.AllowUserToResizeColumns = False
		Me.FlexBilancio.AllowUserToResizeRows = False
		Me.FlexBilancio.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FlexBilancio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexBilancio.CausesValidation = False
		Me.FlexBilancio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexBilancio.ClipSeparators = ""
		Me.FlexBilancio.ColSel = 0
		Me.FlexBilancio.ColumCount = 0
		Me.FlexBilancio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.FlexBilancio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FlexBilancio.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.FlexBilancio.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FlexBilancio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexBilancio.EnableHeadersVisualStyles = False
		Me.FlexBilancio.ExtendLastCol = False
		Me.FlexBilancio.FixedCols = 0
		Me.FlexBilancio.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexBilancio.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexBilancio.IsNewTable = False
		Me.FlexBilancio.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexBilancio.LeftCol = 0
		Me.FlexBilancio.Location = New System.Drawing.Point(0, 0)
		Me.FlexBilancio.Name = Resources2.StringTable.GetString2(306580)
		Me.FlexBilancio.NextCurrentCol = -1
		Me.FlexBilancio.NextCurrentRow = -1
		Me.FlexBilancio.OnEnterGoNextCol = True
		Me.FlexBilancio.Row = 0
		Me.FlexBilancio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle25.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexBilancio.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
		Me.FlexBilancio.RowHeadersVisible = False
		Me.FlexBilancio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexBilancio.RowSel = 0
		Me.FlexBilancio.ScrollTrack = True
		Me.FlexBilancio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexBilancio.SetGridStyle = 7
		Me.FlexBilancio.ShowCellToolTips = False
		Me.FlexBilancio.Size = New System.Drawing.Size(977, 476)
		Me.FlexBilancio.StandardTab = True
		Me.FlexBilancio.StopPaint = False
		Me.FlexBilancio.TabIndex = 5
		'
		'_SSTab_TabPage1
		'
		Me._SSTab_TabPage1.Controls.Add(Me.frameImposte)
		Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 30)
		Me._SSTab_TabPage1.Name = Resources2.StringTable.GetString2(80874)
		Me._SSTab_TabPage1.Size = New System.Drawing.Size(977, 476)
		Me._SSTab_TabPage1.TabIndex = 1
		Me._SSTab_TabPage1.Text = Resources2.StringTable.GetString2(306608)
		'
		'frameImposte
		'
		Me.frameImposte.BackColor = System.Drawing.Color.Transparent
		Me.frameImposte.Controls.Add(Me.FlexImposte)
		Me.frameImposte.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameImposte.Dock = System.Windows.Forms.DockStyle.Fill
		Me.frameImposte.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameImposte.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameImposte.Location = New System.Drawing.Point(0, 0)
		Me.frameImposte.Name = Resources2.StringTable.GetString2(303130)
		Me.frameImposte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameImposte.Size = New System.Drawing.Size(977, 476)
		Me.frameImposte.TabIndex = 94
		'
		'FlexImposte
		'
		Me.FlexImposte.AllowUserToAddRows = False
		Me.FlexImposte.AllowUserToDeleteRows = False
		Me.FlexImposte.AllowUserToResizeColumns = False
		Me.FlexImposte.AllowUserToResizeRows = False
		Me.FlexImposte.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FlexImposte.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexImposte.CausesValidation = False
		Me.FlexImposte.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexImposte.ClipSeparators = ""
		Me.FlexImposte.ColSel = 0
		Me.FlexImposte.ColumCount = 0
		Me.FlexImposte.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.FlexImposte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FlexImposte.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.FlexImposte.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FlexImposte.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexImposte.EnableHeadersVisualStyles = False
		Me.FlexImposte.ExtendLastCol = False
		Me.FlexImposte.FixedCols = 0
		Me.FlexImposte.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexImposte.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexImposte.IsNewTable = False
		Me.FlexImposte.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexImposte.LeftCol = 0
		Me.FlexImposte.Location = New System.Drawing.Point(0, 0)
		Me.FlexImposte.Name = Resources2.StringTable.GetString2(303158)
		Me.FlexImposte.NextCurrentCol = -1
		Me.FlexImposte.NextCurrentRow = -1
		Me.FlexImposte.OnEnterGoNextCol = True
		Me.FlexImposte.Row = 0
		Me.FlexImposte.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle26.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexImposte.RowHeadersDefaultCellStyle = DataGridViewCellStyle26
		Me.FlexImposte.RowHeadersVisible = False
		Me.FlexImposte.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexImposte.RowSel = 0
		Me.FlexImposte.ScrollTrack = True
		Me.FlexImposte.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexImposte.SetGridStyle = 7
		Me.FlexImposte.ShowCellToolTips = False
		Me.FlexImposte.Size = New System.Drawing.Size(977, 476)
		Me.FlexImposte.StandardTab = True
		Me.FlexImposte.StopPaint = False
		Me.FlexImposte.TabIndex = 95
		'
		'_SSTab_TabPage2
		'
		Me._SSTab_TabPage2.Controls.Add(Me.frameFiscale)
		Me._SSTab_TabPage2.Location = New System.Drawing.Point(4, 30)
		Me._SSTab_TabPage2.Name = Resources2.StringTable.GetString2(81596)
		Me._SSTab_TabPage2.Size = New System.Drawing.Size(977, 476)
		Me._SSTab_TabPage2.TabIndex = 2
		Me._SSTab_TabPage2.Text = Resources2.StringTable.GetString2(306642)
		'
		'frameFiscale
		'
		Me.frameFiscale.BackColor = System.Drawing.Color.Transparent
		Me.frameFiscale.Controls.Add(Me.flexDetraIRAP)
		Me.frameFiscale.Controls.Add(Me.flexDetraIRES)
		Me.frameFiscale.Controls.Add(Me.flexVarIRAP)
		Me.frameFiscale.Controls.Add(Me.flexVarIres)
		Me.frameFiscale.Controls.Add(Me.Frame1)
		Me.frameFiscale.Controls.Add(Me.FrameScaglioni)
		Me.frameFiscale.Controls.Add(Me.cmdOK)
		Me.frameFiscale.Controls.Add(Me._txtAccIRES_0)
		Me.frameFiscale.Controls.Add(Me._txtAccIRES_1)
		Me.frameFiscale.Controls.Add(Me._txtAccIRAP_0)
		Me.frameFiscale.Controls.Add(Me._txtAccIRAP_1)
		Me.frameFiscale.Controls.Add(Me.txtAliqIRES)
		Me.frameFiscale.Controls.Add(Me.txtAliqIRAP)
		Me.frameFiscale.Controls.Add(Me.Label18)
		Me.frameFiscale.Controls.Add(Me.Label17)
		Me.frameFiscale.Controls.Add(Me.Label10)
		Me.frameFiscale.Controls.Add(Me.Label9)
		Me.frameFiscale.Controls.Add(Me.Label8)
		Me.frameFiscale.Controls.Add(Me.Label6)
		Me.frameFiscale.Controls.Add(Me.Label13)
		Me.frameFiscale.Controls.Add(Me.Label14)
		Me.frameFiscale.Controls.Add(Me.Label15)
		Me.frameFiscale.Controls.Add(Me.Label16)
		Me.frameFiscale.Controls.Add(Me.Label11)
		Me.frameFiscale.Controls.Add(Me.Label12)
		Me.frameFiscale.Controls.Add(Me.Label5)
		Me.frameFiscale.Controls.Add(Me.Label7)
		Me.frameFiscale.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameFiscale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameFiscale.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameFiscale.Location = New System.Drawing.Point(0, 2)
		Me.frameFiscale.Name = Resources2.StringTable.GetString2(303254)
		Me.frameFiscale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameFiscale.Size = New System.Drawing.Size(979, 478)
		Me.frameFiscale.TabIndex = 12
		Me.frameFiscale.Text = Resources2.StringTable.GetString2(303282)
		'
		'flexDetraIRAP
		'
		Me.flexDetraIRAP.AllowUserToAddRows = False
		Me.flexDetraIRAP.AllowUserToDeleteRows = False
		Me.flexDetraIRAP.AllowUserToResizeColumns = False
		Me.flexDetraIRAP.AllowUserToResizeRows = False
		Me.flexDetraIRAP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.flexDetraIRAP.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexDetraIRAP.BackgroundColor = System.Drawing.Color.White
		Me.flexDetraIRAP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexDetraIRAP.CausesValidation = False
		Me.flexDetraIRAP.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexDetraIRAP.ClipSeparators = ""
		Me.flexDetraIRAP.ColSel = 0
		Me.flexDetraIRAP.ColumCount = 0
		Me.flexDetraIRAP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexDetraIRAP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexDetraIRAP.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexDetraIRAP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexDetraIRAP.EnableHeadersVisualStyles = False
		Me.flexDetraIRAP.ExtendLastCol = False
		Me.flexDetraIRAP.FixedCols = 0
		Me.flexDetraIRAP.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexDetraIRAP.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexDetraIRAP.IsNewTable = False
		Me.flexDetraIRAP.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexDetraIRAP.LeftCol = 0
		Me.flexDetraIRAP.Location = New System.Drawing.Point(376, 308)
		Me.flexDetraIRAP.Name = Resources2.StringTable.GetString2(306680)
		Me.flexDetraIRAP.NextCurrentCol = -1
		Me.flexDetraIRAP.NextCurrentRow = -1
		Me.flexDetraIRAP.OnEnterGoNextCol = True
		Me.flexDetraIRAP.Row = 0
		Me.flexDetraIRAP.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle27.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexDetraIRAP.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
		Me.flexDetraIRAP.RowHeadersVisible = False
		Me.flexDetraIRAP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexDetraIRAP.RowSel = 0
		Me.flexDetraIRAP.ScrollTrack = True
		Me.flexDetraIRAP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexDetraIRAP.SetGridStyle = 7
		Me.flexDetraIRAP.ShowCellToolTips = False
		Me.flexDetraIRAP.Size = New System.Drawing.Size(337, 116)
		Me.flexDetraIRAP.StandardTab = True
		Me.flexDetraIRAP.StopPaint = False
		Me.flexDetraIRAP.TabIndex = 120
		'
		'flexDetraIRES
		'
		Me.flexDetraIRES.AllowUserToAddRows = False
		Me.flexDetraIRES.AllowUserToDeleteRows = False
		Me.flexDetraIRES.AllowUserToResizeColumns = False
		Me.flexDetraIRES.AllowUserToResizeRows = False
		Me.flexDetraIRES.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.flexDetraIRES.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexDetraIRES.BackgroundColor = System.Drawing.Color.White
		Me.flexDetraIRES.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexDetraIRES.CausesValidation = False
		Me.flexDetraIRES.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexDetraIRES.ClipSeparators = ""
		Me.flexDetraIRES.ColSel = 0
		Me.flexDetraIRES.ColumCount = 0
		Me.flexDetraIRES.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexDetraIRES.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexDetraIRES.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexDetraIRES.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexDetraIRES.EnableHeadersVisualStyles = False
		Me.flexDetraIRES.ExtendLastCol = False
		Me.flexDetraIRES.FixedCols = 0
		Me.flexDetraIRES.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexDetraIRES.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexDetraIRES.IsNewTable = False
		Me.flexDetraIRES.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexDetraIRES.LeftCol = 0
		Me.flexDetraIRES.Location = New System.Drawing.Point(18, 308)
		Me.flexDetraIRES.Name = Resources2.StringTable.GetString2(306710)
		Me.flexDetraIRES.NextCurrentCol = -1
		Me.flexDetraIRES.NextCurrentRow = -1
		Me.flexDetraIRES.OnEnterGoNextCol = True
		Me.flexDetraIRES.Row = 0
		Me.flexDetraIRES.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle28.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexDetraIRES.RowHeadersDefaultCellStyle = DataGridViewCellStyle28
		Me.flexDetraIRES.RowHeadersVisible = False
		Me.flexDetraIRES.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexDetraIRES.RowSel = 0
		Me.flexDetraIRES.ScrollTrack = True
		Me.flexDetraIRES.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexDetraIRES.SetGridStyle = 7
		Me.flexDetraIRES.ShowCellToolTips = False
		Me.flexDetraIRES.Size = New System.Drawing.Size(335, 116)
		Me.flexDetraIRES.StandardTab = True
		Me.flexDetraIRES.StopPaint = False
		Me.flexDetraIRES.TabIndex = 119
		'
		'flexVarIRAP
		'
		Me.flexVarIRAP.AllowUserToAddRows = False
		Me.flexVarIRAP.AllowUserToDeleteRows = False
		Me.flexVarIRAP.AllowUserToResizeColumns = False
		Me.flexVarIRAP.AllowUserToResizeRows = False
		Me.flexVarIRAP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.flexVarIRAP.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexVarIRAP.BackgroundColor = System.Drawing.Color.White
		Me.flexVarIRAP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexVarIRAP.CausesValidation = False
		Me.flexVarIRAP.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexVarIRAP.ClipSeparators = ""
		Me.flexVarIRAP.ColSel = 0
		Me.flexVarIRAP.ColumCount = 0
		Me.flexVarIRAP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexVarIRAP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexVarIRAP.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexVarIRAP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexVarIRAP.EnableHeadersVisualStyles = False
		Me.flexVarIRAP.ExtendLastCol = False
		Me.flexVarIRAP.FixedCols = 0
		Me.flexVarIRAP.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexVarIRAP.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexVarIRAP.IsNewTable = False
		Me.flexVarIRAP.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexVarIRAP.LeftCol = 0
		Me.flexVarIRAP.Location = New System.Drawing.Point(376, 50)
		Me.flexVarIRAP.Name = Resources2.StringTable.GetString2(306740)
		Me.flexVarIRAP.NextCurrentCol = -1
		Me.flexVarIRAP.NextCurrentRow = -1
		Me.flexVarIRAP.OnEnterGoNextCol = True
		Me.flexVarIRAP.Row = 0
		Me.flexVarIRAP.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle29.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexVarIRAP.RowHeadersDefaultCellStyle = DataGridViewCellStyle29
		Me.flexVarIRAP.RowHeadersVisible = False
		Me.flexVarIRAP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexVarIRAP.RowSel = 0
		Me.flexVarIRAP.ScrollTrack = True
		Me.flexVarIRAP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexVarIRAP.SetGridStyle = 7
		Me.flexVarIRAP.ShowCellToolTips = False
		Me.flexVarIRAP.Size = New System.Drawing.Size(337, 236)
		Me.flexVarIRAP.StandardTab = True
		Me.flexVarIRAP.StopPaint = False
		Me.flexVarIRAP.TabIndex = 118
		'
		'flexVarIres
		'
		Me.flexVarIres.AllowUserToAddRows = False
		Me.flexVarIres.AllowUserToDeleteRows = False
		Me.flexVarIres.AllowUserToResizeColumns = False
		Me.flexVarIres.AllowUserToResizeRows = False
		Me.flexVarIres.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.flexVarIres.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexVarIres.BackgroundColor = System.Drawing.Color.White
		Me.flexVarIres.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexVarIres.CausesValidation = False
		Me.flexVarIres.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexVarIres.ClipSeparators = ""
		Me.flexVarIres.ColSel = 0
		Me.flexVarIres.ColumCount = 0
		Me.flexVarIres.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexVarIres.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexVarIres.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexVarIres.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexVarIres.EnableHeadersVisualStyles = False
		Me.flexVarIres.ExtendLastCol = False
		Me.flexVarIres.FixedCols = 0
		Me.flexVarIres.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexVarIres.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexVarIres.IsNewTable = False
		Me.flexVarIres.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexVarIres.LeftCol = 0
		Me.flexVarIres.Location = New System.Drawing.Point(16, 50)
		Me.flexVarIres.Name = Resources2.StringTable.GetString2(306766)
		Me.flexVarIres.NextCurrentCol = -1
		Me.flexVarIres.NextCurrentRow = -1
		Me.flexVarIres.OnEnterGoNextCol = True
		Me.flexVarIres.Row = 0
		Me.flexVarIres.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle30.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexVarIres.RowHeadersDefaultCellStyle = DataGridViewCellStyle30
		Me.flexVarIres.RowHeadersVisible = False
		Me.flexVarIres.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexVarIres.RowSel = 0
		Me.flexVarIres.ScrollTrack = True
		Me.flexVarIres.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexVarIres.SetGridStyle = 7
		Me.flexVarIres.ShowCellToolTips = False
		Me.flexVarIres.Size = New System.Drawing.Size(337, 236)
		Me.flexVarIres.StandardTab = True
		Me.flexVarIres.StopPaint = False
		Me.flexVarIres.TabIndex = 117
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Label22)
		Me.Frame1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Frame1.Location = New System.Drawing.Point(736, 288)
		Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(233, 63)
		Me.Frame1.TabIndex = 116
		Me.Frame1.TabStop = False
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.Color.Transparent
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.ForeColor = System.Drawing.Color.Black
		Me.Label22.Location = New System.Drawing.Point(8, 8)
		Me.Label22.Name = Resources2.StringTable.GetString2(41156)
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(217, 48)
		Me.Label22.TabIndex = 117
		Me.Label22.Text = Resources2.StringTable.GetString2(306792)
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'FrameScaglioni
		'
		Me.FrameScaglioni.BackColor = System.Drawing.Color.Transparent
		Me.FrameScaglioni.Controls.Add(Me.flexScaglioni)
		Me.FrameScaglioni.Controls.Add(Me.Label20)
		Me.FrameScaglioni.Controls.Add(Me.Label19)
		Me.FrameScaglioni.Controls.Add(Me.Label21)
		Me.FrameScaglioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameScaglioni.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameScaglioni.Location = New System.Drawing.Point(736, 32)
		Me.FrameScaglioni.Name = Resources2.StringTable.GetString2(307072)
		Me.FrameScaglioni.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameScaglioni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameScaglioni.Size = New System.Drawing.Size(233, 257)
		Me.FrameScaglioni.TabIndex = 96
		Me.FrameScaglioni.TabStop = False
		'
		'flexScaglioni
		'
		Me.flexScaglioni.AllowUserToAddRows = False
		Me.flexScaglioni.AllowUserToDeleteRows = False
		Me.flexScaglioni.AllowUserToResizeColumns = False
		Me.flexScaglioni.AllowUserToResizeRows = False
		Me.flexScaglioni.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.flexScaglioni.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexScaglioni.BackgroundColor = System.Drawing.Color.White
		Me.flexScaglioni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexScaglioni.CausesValidation = False
		Me.flexScaglioni.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexScaglioni.ClipSeparators = ""
		Me.flexScaglioni.ColSel = 0
		Me.flexScaglioni.ColumCount = 0
		Me.flexScaglioni.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexScaglioni.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexScaglioni.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexScaglioni.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexScaglioni.EnableHeadersVisualStyles = False
		Me.flexScaglioni.ExtendLastCol = False
		Me.flexScaglioni.FixedCols = 0
		Me.flexScaglioni.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexScaglioni.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexScaglioni.IsNewTable = False
		Me.flexScaglioni.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexScaglioni.LeftCol = 0
		Me.flexScaglioni.Location = New System.Drawing.Point(22, 39)
		Me.flexScaglioni.Name = Resources2.StringTable.GetString2(307104)
		Me.flexScaglioni.NextCurrentCol = -1
		Me.flexScaglioni.NextCurrentRow = -1
		Me.flexScaglioni.OnEnterGoNextCol = True
		Me.flexScaglioni.Row = 0
		Me.flexScaglioni.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle31.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexScaglioni.RowHeadersDefaultCellStyle = DataGridViewCellStyle31
		Me.flexScaglioni.RowHeadersVisible = False
		Me.flexScaglioni.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexScaglioni.RowSel = 0
		Me.flexScaglioni.ScrollTrack = True
		Me.flexScaglioni.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexScaglioni.SetGridStyle = 7
		Me.flexScaglioni.ShowCellToolTips = False
		Me.flexScaglioni.Size = New System.Drawing.Size(186, 193)
		Me.flexScaglioni.StandardTab = True
		Me.flexScaglioni.StopPaint = False
		Me.flexScaglioni.TabIndex = 116
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.Transparent
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(167, 22)
		Me.Label20.Name = Resources2.StringTable.GetString2(40884)
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(25, 17)
		Me.Label20.TabIndex = 114
		Me.Label20.Text = Resources2.StringTable.GetString2(1458)
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.Transparent
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(8, 24)
		Me.Label19.Name = Resources2.StringTable.GetString2(39240)
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(145, 17)
		Me.Label19.TabIndex = 113
		Me.Label19.Text = Resources2.StringTable.GetString2(307134)
		Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.Color.Transparent
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(8, 236)
		Me.Label21.Name = Resources2.StringTable.GetString2(41012)
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(217, 18)
		Me.Label21.TabIndex = 115
		Me.Label21.Text = Resources2.StringTable.GetString2(307172)
		'
		'_txtAccIRES_0
		'
		Me._txtAccIRES_0.AllowNegative = False
		Me._txtAccIRES_0.AutoTab = False
		Me._txtAccIRES_0.BorderColor = System.Drawing.Color.Black
		Me._txtAccIRES_0.BP = False
		Me._txtAccIRES_0.CMcopy = Resources2.StringTable.GetString2(17820)
		Me._txtAccIRES_0.CMcut = Resources2.StringTable.GetString2(17832)
		Me._txtAccIRES_0.CMdel = Resources2.StringTable.GetString2(17842)
		Me._txtAccIRES_0.CMpaste = Resources2.StringTable.GetString2(17852)
		Me._txtAccIRES_0.CtlEnabled = True
		Me._txtAccIRES_0.DecimalPlaces = 0
		Me._txtAccIRES_0.DecimalSign = Resources2.StringTable.GetString2(584)
		Me._txtAccIRES_0.ErrorBeep = False
		Me._txtAccIRES_0.Flash = False
		Me._txtAccIRES_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtAccIRES_0.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me._txtAccIRES_0.IsTextToBeSelected = False
		Me._txtAccIRES_0.Location = New System.Drawing.Point(256, 426)
		Me._txtAccIRES_0.MaxLength = 50
		Me._txtAccIRES_0.MaxNumber = CType(0, Long)
		Me._txtAccIRES_0.MinNumber = CType(0, Long)
		Me._txtAccIRES_0.mrAlignment = 0
		Me._txtAccIRES_0.mrAppearance = 0
		Me._txtAccIRES_0.mrBorderStyle = 2
		Me._txtAccIRES_0.mrTextType = 0
		Me._txtAccIRES_0.Name = Resources2.StringTable.GetString2(303400)
		Me._txtAccIRES_0.NegativeAllowed = False
		Me._txtAccIRES_0.NumericEmptyIsNotZero = False
		Me._txtAccIRES_0.Range = False
		Me._txtAccIRES_0.RangeMax = 0
		Me._txtAccIRES_0.RangeMin = 0
		Me._txtAccIRES_0.ShortcutsEnabled = False
		Me._txtAccIRES_0.Size = New System.Drawing.Size(97, 21)
		Me._txtAccIRES_0.TabIndex = 50
		Me._txtAccIRES_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtAccIRES_0.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me._txtAccIRES_0.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me._txtAccIRES_0.ValidCharaters = ""
		Me._txtAccIRES_0.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'_txtAccIRES_1
		'
		Me._txtAccIRES_1.AllowNegative = False
		Me._txtAccIRES_1.AutoTab = False
		Me._txtAccIRES_1.BorderColor = System.Drawing.Color.Black
		Me._txtAccIRES_1.BP = False
		Me._txtAccIRES_1.CMcopy = Resources2.StringTable.GetString2(17820)
		Me._txtAccIRES_1.CMcut = Resources2.StringTable.GetString2(17832)
		Me._txtAccIRES_1.CMdel = Resources2.StringTable.GetString2(17842)
		Me._txtAccIRES_1.CMpaste = Resources2.StringTable.GetString2(17852)
		Me._txtAccIRES_1.CtlEnabled = True
		Me._txtAccIRES_1.DecimalPlaces = 0
		Me._txtAccIRES_1.DecimalSign = Resources2.StringTable.GetString2(584)
		Me._txtAccIRES_1.ErrorBeep = False
		Me._txtAccIRES_1.Flash = False
		Me._txtAccIRES_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtAccIRES_1.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me._txtAccIRES_1.IsTextToBeSelected = False
		Me._txtAccIRES_1.Location = New System.Drawing.Point(256, 450)
		Me._txtAccIRES_1.MaxLength = 50
		Me._txtAccIRES_1.MaxNumber = CType(0, Long)
		Me._txtAccIRES_1.MinNumber = CType(0, Long)
		Me._txtAccIRES_1.mrAlignment = 0
		Me._txtAccIRES_1.mrAppearance = 0
		Me._txtAccIRES_1.mrBorderStyle = 2
		Me._txtAccIRES_1.mrTextType = 0
		Me._txtAccIRES_1.Name = Resources2.StringTable.GetString2(303470)
		Me._txtAccIRES_1.NegativeAllowed = False
		Me._txtAccIRES_1.NumericEmptyIsNotZero = False
		Me._txtAccIRES_1.Range = False
		Me._txtAccIRES_1.RangeMax = 0
		Me._txtAccIRES_1.RangeMin = 0
		Me._txtAccIRES_1.ShortcutsEnabled = False
		Me._txtAccIRES_1.Size = New System.Drawing.Size(97, 21)
		Me._txtAccIRES_1.TabIndex = 51
		Me._txtAccIRES_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtAccIRES_1.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me._txtAccIRES_1.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me._txtAccIRES_1.ValidCharaters = ""
		Me._txtAccIRES_1.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'_txtAccIRAP_0
		'
		Me._txtAccIRAP_0.AllowNegative = False
		Me._txtAccIRAP_0.AutoTab = False
		Me._txtAccIRAP_0.BorderColor = System.Drawing.Color.Black
		Me._txtAccIRAP_0.BP = False
		Me._txtAccIRAP_0.CMcopy = Resources2.StringTable.GetString2(17820)
		Me._txtAccIRAP_0.CMcut = Resources2.StringTable.GetString2(17832)
		Me._txtAccIRAP_0.CMdel = Resources2.StringTable.GetString2(17842)
		Me._txtAccIRAP_0.CMpaste = Resources2.StringTable.GetString2(17852)
		Me._txtAccIRAP_0.CtlEnabled = True
		Me._txtAccIRAP_0.DecimalPlaces = 0
		Me._txtAccIRAP_0.DecimalSign = Resources2.StringTable.GetString2(584)
		Me._txtAccIRAP_0.ErrorBeep = False
		Me._txtAccIRAP_0.Flash = False
		Me._txtAccIRAP_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtAccIRAP_0.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me._txtAccIRAP_0.IsTextToBeSelected = False
		Me._txtAccIRAP_0.Location = New System.Drawing.Point(616, 426)
		Me._txtAccIRAP_0.MaxLength = 50
		Me._txtAccIRAP_0.MaxNumber = CType(0, Long)
		Me._txtAccIRAP_0.MinNumber = CType(0, Long)
		Me._txtAccIRAP_0.mrAlignment = 0
		Me._txtAccIRAP_0.mrAppearance = 0
		Me._txtAccIRAP_0.mrBorderStyle = 2
		Me._txtAccIRAP_0.mrTextType = 0
		Me._txtAccIRAP_0.Name = Resources2.StringTable.GetString2(303542)
		Me._txtAccIRAP_0.NegativeAllowed = False
		Me._txtAccIRAP_0.NumericEmptyIsNotZero = False
		Me._txtAccIRAP_0.Range = False
		Me._txtAccIRAP_0.RangeMax = 0
		Me._txtAccIRAP_0.RangeMin = 0
		Me._txtAccIRAP_0.ShortcutsEnabled = False
		Me._txtAccIRAP_0.Size = New System.Drawing.Size(97, 21)
		Me._txtAccIRAP_0.TabIndex = 52
		Me._txtAccIRAP_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtAccIRAP_0.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me._txtAccIRAP_0.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me._txtAccIRAP_0.ValidCharaters = ""
		Me._txtAccIRAP_0.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'_txtAccIRAP_1
		'
		Me._txtAccIRAP_1.AllowNegative = False
		Me._txtAccIRAP_1.AutoTab = False
		Me._txtAccIRAP_1.BorderColor = System.Drawing.Color.Black
		Me._txtAccIRAP_1.BP = False
		Me._txtAccIRAP_1.CMcopy = Resources2.StringTable.GetString2(17820)
		Me._txtAccIRAP_1.CMcut = Resources2.StringTable.GetString2(17832)
		Me._txtAccIRAP_1.CMdel = Resources2.StringTable.GetString2(17842)
		Me._txtAccIRAP_1.CMpaste = Resources2.StringTable.GetString2(17852)
		Me._txtAccIRAP_1.CtlEnabled = True
		Me._txtAccIRAP_1.DecimalPlaces = 0
		Me._txtAccIRAP_1.DecimalSign = Resources2.StringTable.GetString2(584)
		Me._txtAccIRAP_1.ErrorBeep = False
		Me._txtAccIRAP_1.Flash = False
		Me._txtAccIRAP_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtAccIRAP_1.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me._txtAccIRAP_1.IsTextToBeSelected = False
		Me._txtAccIRAP_1.Location = New System.Drawing.Point(616, 450)
		Me._txtAccIRAP_1.MaxLength = 50
		Me._txtAccIRAP_1.MaxNumber = CType(0, Long)
		Me._txtAccIRAP_1.MinNumber = CType(0, Long)
		Me._txtAccIRAP_1.mrAlignment = 0
		Me._txtAccIRAP_1.mrAppearance = 0
		Me._txtAccIRAP_1.mrBorderStyle = 2
		Me._txtAccIRAP_1.mrTextType = 0
		Me._txtAccIRAP_1.Name = Resources2.StringTable.GetString2(303572)
		Me._txtAccIRAP_1.NegativeAllowed = False
		Me._txtAccIRAP_1.NumericEmptyIsNotZero = False
		Me._txtAccIRAP_1.Range = False
		Me._txtAccIRAP_1.RangeMax = 0
		Me._txtAccIRAP_1.RangeMin = 0
		Me._txtAccIRAP_1.ShortcutsEnabled = False
		Me._txtAccIRAP_1.Size = New System.Drawing.Size(97, 21)
		Me._txtAccIRAP_1.TabIndex = 53
		Me._txtAccIRAP_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtAccIRAP_1.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me._txtAccIRAP_1.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me._txtAccIRAP_1.ValidCharaters = ""
		Me._txtAccIRAP_1.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtAliqIRES
		'
		Me.txtAliqIRES.AllowNegative = False
		Me.txtAliqIRES.AutoTab = False
		Me.txtAliqIRES.BorderColor = System.Drawing.Color.Black
		Me.txtAliqIRES.BP = False
		Me.txtAliqIRES.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAliqIRES.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAliqIRES.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAliqIRES.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAliqIRES.CtlEnabled = True
		Me.txtAliqIRES.DecimalPlaces = 0
		Me.txtAliqIRES.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAliqIRES.ErrorBeep = False
		Me.txtAliqIRES.Flash = False
		Me.txtAliqIRES.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtAliqIRES.IsTextToBeSelected = False
		Me.txtAliqIRES.Location = New System.Drawing.Point(208, 10)
		Me.txtAliqIRES.MaxLength = 50
		Me.txtAliqIRES.MaxNumber = CType(0, Long)
		Me.txtAliqIRES.MinNumber = CType(0, Long)
		Me.txtAliqIRES.mrAlignment = 0
		Me.txtAliqIRES.mrAppearance = 0
		Me.txtAliqIRES.mrBorderStyle = 2
		Me.txtAliqIRES.mrTextType = 0
		Me.txtAliqIRES.Name = Resources2.StringTable.GetString2(303602)
		Me.txtAliqIRES.NegativeAllowed = False
		Me.txtAliqIRES.NumericEmptyIsNotZero = False
		Me.txtAliqIRES.Range = False
		Me.txtAliqIRES.RangeMax = 0
		Me.txtAliqIRES.RangeMin = 0
		Me.txtAliqIRES.ShortcutsEnabled = False
		Me.txtAliqIRES.Size = New System.Drawing.Size(49, 18)
		Me.txtAliqIRES.TabIndex = 58
		Me.txtAliqIRES.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtAliqIRES.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtAliqIRES.ValidCharaters = ""
		Me.txtAliqIRES.Visible = False
		Me.txtAliqIRES.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtAliqIRAP
		'
		Me.txtAliqIRAP.AllowNegative = False
		Me.txtAliqIRAP.AutoTab = False
		Me.txtAliqIRAP.BorderColor = System.Drawing.Color.Black
		Me.txtAliqIRAP.BP = False
		Me.txtAliqIRAP.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAliqIRAP.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAliqIRAP.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAliqIRAP.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAliqIRAP.CtlEnabled = True
		Me.txtAliqIRAP.DecimalPlaces = 0
		Me.txtAliqIRAP.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAliqIRAP.ErrorBeep = False
		Me.txtAliqIRAP.Flash = False
		Me.txtAliqIRAP.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtAliqIRAP.IsTextToBeSelected = False
		Me.txtAliqIRAP.Location = New System.Drawing.Point(568, 11)
		Me.txtAliqIRAP.MaxLength = 50
		Me.txtAliqIRAP.MaxNumber = CType(0, Long)
		Me.txtAliqIRAP.MinNumber = CType(0, Long)
		Me.txtAliqIRAP.mrAlignment = 0
		Me.txtAliqIRAP.mrAppearance = 0
		Me.txtAliqIRAP.mrBorderStyle = 2
		Me.txtAliqIRAP.mrTextType = 0
		Me.txtAliqIRAP.Name = Resources2.StringTable.GetString2(303628)
		Me.txtAliqIRAP.NegativeAllowed = False
		Me.txtAliqIRAP.NumericEmptyIsNotZero = False
		Me.txtAliqIRAP.Range = False
		Me.txtAliqIRAP.RangeMax = 0
		Me.txtAliqIRAP.RangeMin = 0
		Me.txtAliqIRAP.ShortcutsEnabled = False
		Me.txtAliqIRAP.Size = New System.Drawing.Size(49, 18)
		Me.txtAliqIRAP.TabIndex = 59
		Me.txtAliqIRAP.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtAliqIRAP.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtAliqIRAP.ValidCharaters = ""
		Me.txtAliqIRAP.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.ForeColor = System.Drawing.Color.Black
		Me.Label18.Location = New System.Drawing.Point(384, 37)
		Me.Label18.Name = Resources2.StringTable.GetString2(42124)
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(217, 11)
		Me.Label18.TabIndex = 93
		Me.Label18.Text = Resources2.StringTable.GetString2(304022)
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.ForeColor = System.Drawing.Color.Black
		Me.Label17.Location = New System.Drawing.Point(80, 3)
		Me.Label17.Name = Resources2.StringTable.GetString2(39274)
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(122, 25)
		Me.Label17.TabIndex = 92
		Me.Label17.Text = Resources2.StringTable.GetString2(304720)
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.Black
		Me.Label10.Location = New System.Drawing.Point(16, 37)
		Me.Label10.Name = Resources2.StringTable.GetString2(27888)
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(185, 11)
		Me.Label10.TabIndex = 91
		Me.Label10.Text = Resources2.StringTable.GetString2(303928)
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.Color.Black
		Me.Label9.Location = New System.Drawing.Point(280, 37)
		Me.Label9.Name = Resources2.StringTable.GetString2(39558)
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(65, 11)
		Me.Label9.TabIndex = 90
		Me.Label9.Text = Resources2.StringTable.GetString2(28878)
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(616, 37)
		Me.Label8.Name = Resources2.StringTable.GetString2(39408)
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(89, 11)
		Me.Label8.TabIndex = 89
		Me.Label8.Text = Resources2.StringTable.GetString2(28878)
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(456, 3)
		Me.Label6.Name = Resources2.StringTable.GetString2(48020)
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(97, 25)
		Me.Label6.TabIndex = 88
		Me.Label6.Text = Resources2.StringTable.GetString2(303910)
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.Color.Black
		Me.Label13.Location = New System.Drawing.Point(120, 427)
		Me.Label13.Name = Resources2.StringTable.GetString2(27412)
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(129, 17)
		Me.Label13.TabIndex = 87
		Me.Label13.Text = Resources2.StringTable.GetString2(304742)
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(120, 451)
		Me.Label14.Name = Resources2.StringTable.GetString2(27446)
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(129, 17)
		Me.Label14.TabIndex = 86
		Me.Label14.Text = Resources2.StringTable.GetString2(304778)
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.ForeColor = System.Drawing.Color.Black
		Me.Label15.Location = New System.Drawing.Point(472, 427)
		Me.Label15.Name = Resources2.StringTable.GetString2(39364)
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(137, 17)
		Me.Label15.TabIndex = 85
		Me.Label15.Text = Resources2.StringTable.GetString2(303732)
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.Color.Black
		Me.Label16.Location = New System.Drawing.Point(472, 451)
		Me.Label16.Name = Resources2.StringTable.GetString2(39318)
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(145, 17)
		Me.Label16.TabIndex = 84
		Me.Label16.Text = Resources2.StringTable.GetString2(303698)
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.Color.Black
		Me.Label11.Location = New System.Drawing.Point(260, 11)
		Me.Label11.Name = Resources2.StringTable.GetString2(39524)
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(25, 17)
		Me.Label11.TabIndex = 83
		Me.Label11.Text = Resources2.StringTable.GetString2(1458)
		Me.Label11.Visible = False
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.Color.Black
		Me.Label12.Location = New System.Drawing.Point(620, 11)
		Me.Label12.Name = Resources2.StringTable.GetString2(27932)
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(25, 17)
		Me.Label12.TabIndex = 82
		Me.Label12.Text = Resources2.StringTable.GetString2(1458)
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(384, 295)
		Me.Label5.Name = Resources2.StringTable.GetString2(48104)
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(217, 12)
		Me.Label5.TabIndex = 81
		Me.Label5.Text = Resources2.StringTable.GetString2(307240)
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(16, 294)
		Me.Label7.Name = Resources2.StringTable.GetString2(39706)
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(217, 13)
		Me.Label7.TabIndex = 80
		Me.Label7.Text = Resources2.StringTable.GetString2(307240)
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.Color.Transparent
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.ForeColor = System.Drawing.Color.Black
		Me.Label23.Location = New System.Drawing.Point(296, 0)
		Me.Label23.Name = Resources2.StringTable.GetString2(41268)
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(705, 28)
		Me.Label23.TabIndex = 118
		Me.Label23.Text = Resources2.StringTable.GetString2(307284)
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(296, 30)
		Me.Label4.Name = Resources2.StringTable.GetString2(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(705, 17)
		Me.Label4.TabIndex = 11
		Me.Label4.Text = Resources2.StringTable.GetString2(307654)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'txtAccIRAP
		'
		Me.txtAccIRAP.AllowNegative = False
		Me.txtAccIRAP.AutoTab = False
		Me.txtAccIRAP.BorderColor = System.Drawing.Color.Black
		Me.txtAccIRAP.BP = False
		Me.txtAccIRAP.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAccIRAP.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAccIRAP.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAccIRAP.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAccIRAP.CtlEnabled = True
		Me.txtAccIRAP.DecimalPlaces = 0
		Me.txtAccIRAP.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAccIRAP.ErrorBeep = False
		Me.txtAccIRAP.Flash = False
		Me.txtAccIRAP.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtAccIRAP.IsTextToBeSelected = False
		Me.txtAccIRAP.Location = New System.Drawing.Point(0, 0)
		Me.txtAccIRAP.MaxLength = 50
		Me.txtAccIRAP.MaxNumber = CType(0, Long)
		Me.txtAccIRAP.MinNumber = CType(0, Long)
		Me.txtAccIRAP.mrAlignment = 0
		Me.txtAccIRAP.mrAppearance = 0
		Me.txtAccIRAP.mrBorderStyle = 2
		Me.txtAccIRAP.mrTextType = 0
		Me.txtAccIRAP.Name = Resources2.StringTable.GetString2(307890)
		Me.txtAccIRAP.NegativeAllowed = False
		Me.txtAccIRAP.NumericEmptyIsNotZero = False
		Me.txtAccIRAP.Range = False
		Me.txtAccIRAP.RangeMax = 0
		Me.txtAccIRAP.RangeMin = 0
		Me.txtAccIRAP.ShortcutsEnabled = False
		Me.txtAccIRAP.Size = New System.Drawing.Size(100, 20)
		Me.txtAccIRAP.TabIndex = 0
		Me.txtAccIRAP.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtAccIRAP.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtAccIRAP.ValidCharaters = ""
		Me.txtAccIRAP.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtAccIRES
		'
		Me.txtAccIRES.AllowNegative = False
		Me.txtAccIRES.AutoTab = False
		Me.txtAccIRES.BorderColor = System.Drawing.Color.Black
		Me.txtAccIRES.BP = False
		Me.txtAccIRES.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAccIRES.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAccIRES.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAccIRES.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAccIRES.CtlEnabled = True
		Me.txtAccIRES.DecimalPlaces = 0
		Me.txtAccIRES.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAccIRES.ErrorBeep = False
		Me.txtAccIRES.Flash = False
		Me.txtAccIRES.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtAccIRES.IsTextToBeSelected = False
		Me.txtAccIRES.Location = New System.Drawing.Point(0, 0)
		Me.txtAccIRES.MaxLength = 50
		Me.txtAccIRES.MaxNumber = CType(0, Long)
		Me.txtAccIRES.MinNumber = CType(0, Long)
		Me.txtAccIRES.mrAlignment = 0
		Me.txtAccIRES.mrAppearance = 0
		Me.txtAccIRES.mrBorderStyle = 2
		Me.txtAccIRES.mrTextType = 0
		Me.txtAccIRES.Name = Resources2.StringTable.GetString2(307914)
		Me.txtAccIRES.NegativeAllowed = False
		Me.txtAccIRES.NumericEmptyIsNotZero = False
		Me.txtAccIRES.Range = False
		Me.txtAccIRES.RangeMax = 0
		Me.txtAccIRES.RangeMin = 0
		Me.txtAccIRES.ShortcutsEnabled = False
		Me.txtAccIRES.Size = New System.Drawing.Size(100, 20)
		Me.txtAccIRES.TabIndex = 0
		Me.txtAccIRES.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtAccIRES.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtAccIRES.ValidCharaters = ""
		Me.txtAccIRES.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtAliqScag
		'
		Me.txtAliqScag.AllowNegative = False
		Me.txtAliqScag.AutoTab = False
		Me.txtAliqScag.BorderColor = System.Drawing.Color.Black
		Me.txtAliqScag.BP = False
		Me.txtAliqScag.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtAliqScag.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtAliqScag.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtAliqScag.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtAliqScag.CtlEnabled = True
		Me.txtAliqScag.DecimalPlaces = 0
		Me.txtAliqScag.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtAliqScag.ErrorBeep = False
		Me.txtAliqScag.Flash = False
		Me.txtAliqScag.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtAliqScag.IsTextToBeSelected = False
		Me.txtAliqScag.Location = New System.Drawing.Point(0, 0)
		Me.txtAliqScag.MaxLength = 50
		Me.txtAliqScag.MaxNumber = CType(0, Long)
		Me.txtAliqScag.MinNumber = CType(0, Long)
		Me.txtAliqScag.mrAlignment = 0
		Me.txtAliqScag.mrAppearance = 0
		Me.txtAliqScag.mrBorderStyle = 2
		Me.txtAliqScag.mrTextType = 0
		Me.txtAliqScag.Name = Resources2.StringTable.GetString2(307938)
		Me.txtAliqScag.NegativeAllowed = False
		Me.txtAliqScag.NumericEmptyIsNotZero = False
		Me.txtAliqScag.Range = False
		Me.txtAliqScag.RangeMax = 0
		Me.txtAliqScag.RangeMin = 0
		Me.txtAliqScag.ShortcutsEnabled = False
		Me.txtAliqScag.Size = New System.Drawing.Size(100, 20)
		Me.txtAliqScag.TabIndex = 0
		Me.txtAliqScag.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtAliqScag.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtAliqScag.ValidCharaters = ""
		Me.txtAliqScag.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtDeskIRAP
		'
		Me.txtDeskIRAP.AllowNegative = False
		Me.txtDeskIRAP.AutoTab = False
		Me.txtDeskIRAP.BorderColor = System.Drawing.Color.Black
		Me.txtDeskIRAP.BP = False
		Me.txtDeskIRAP.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDeskIRAP.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDeskIRAP.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDeskIRAP.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDeskIRAP.CtlEnabled = True
		Me.txtDeskIRAP.DecimalPlaces = 0
		Me.txtDeskIRAP.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDeskIRAP.ErrorBeep = False
		Me.txtDeskIRAP.Flash = False
		Me.txtDeskIRAP.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtDeskIRAP.IsTextToBeSelected = False
		Me.txtDeskIRAP.Location = New System.Drawing.Point(0, 0)
		Me.txtDeskIRAP.MaxLength = 50
		Me.txtDeskIRAP.MaxNumber = CType(0, Long)
		Me.txtDeskIRAP.MinNumber = CType(0, Long)
		Me.txtDeskIRAP.mrAlignment = 0
		Me.txtDeskIRAP.mrAppearance = 0
		Me.txtDeskIRAP.mrBorderStyle = 2
		Me.txtDeskIRAP.mrTextType = 0
		Me.txtDeskIRAP.Name = Resources2.StringTable.GetString2(307964)
		Me.txtDeskIRAP.NegativeAllowed = False
		Me.txtDeskIRAP.NumericEmptyIsNotZero = False
		Me.txtDeskIRAP.Range = False
		Me.txtDeskIRAP.RangeMax = 0
		Me.txtDeskIRAP.RangeMin = 0
		Me.txtDeskIRAP.ShortcutsEnabled = False
		Me.txtDeskIRAP.Size = New System.Drawing.Size(100, 20)
		Me.txtDeskIRAP.TabIndex = 0
		Me.txtDeskIRAP.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtDeskIRAP.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtDeskIRAP.ValidCharaters = ""
		Me.txtDeskIRAP.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtDeskIRES
		'
		Me.txtDeskIRES.AllowNegative = False
		Me.txtDeskIRES.AutoTab = False
		Me.txtDeskIRES.BorderColor = System.Drawing.Color.Black
		Me.txtDeskIRES.BP = False
		Me.txtDeskIRES.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDeskIRES.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDeskIRES.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDeskIRES.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDeskIRES.CtlEnabled = True
		Me.txtDeskIRES.DecimalPlaces = 0
		Me.txtDeskIRES.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDeskIRES.ErrorBeep = False
		Me.txtDeskIRES.Flash = False
		Me.txtDeskIRES.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtDeskIRES.IsTextToBeSelected = False
		Me.txtDeskIRES.Location = New System.Drawing.Point(0, 0)
		Me.txtDeskIRES.MaxLength = 50
		Me.txtDeskIRES.MaxNumber = CType(0, Long)
		Me.txtDeskIRES.MinNumber = CType(0, Long)
		Me.txtDeskIRES.mrAlignment = 0
		Me.txtDeskIRES.mrAppearance = 0
		Me.txtDeskIRES.mrBorderStyle = 2
		Me.txtDeskIRES.mrTextType = 0
		Me.txtDeskIRES.Name = Resources2.StringTable.GetString2(307990)
		Me.txtDeskIRES.NegativeAllowed = False
		Me.txtDeskIRES.NumericEmptyIsNotZero = False
		Me.txtDeskIRES.Range = False
		Me.txtDeskIRES.RangeMax = 0
		Me.txtDeskIRES.RangeMin = 0
		Me.txtDeskIRES.ShortcutsEnabled = False
		Me.txtDeskIRES.Size = New System.Drawing.Size(100, 20)
		Me.txtDeskIRES.TabIndex = 0
		Me.txtDeskIRES.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtDeskIRES.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtDeskIRES.ValidCharaters = ""
		Me.txtDeskIRES.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtScaglione
		'
		Me.txtScaglione.AllowNegative = False
		Me.txtScaglione.AutoTab = False
		Me.txtScaglione.BorderColor = System.Drawing.Color.Black
		Me.txtScaglione.BP = False
		Me.txtScaglione.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtScaglione.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtScaglione.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtScaglione.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtScaglione.CtlEnabled = True
		Me.txtScaglione.DecimalPlaces = 0
		Me.txtScaglione.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtScaglione.ErrorBeep = False
		Me.txtScaglione.Flash = False
		Me.txtScaglione.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtScaglione.IsTextToBeSelected = False
		Me.txtScaglione.Location = New System.Drawing.Point(0, 0)
		Me.txtScaglione.MaxLength = 50
		Me.txtScaglione.MaxNumber = CType(0, Long)
		Me.txtScaglione.MinNumber = CType(0, Long)
		Me.txtScaglione.mrAlignment = 0
		Me.txtScaglione.mrAppearance = 0
		Me.txtScaglione.mrBorderStyle = 2
		Me.txtScaglione.mrTextType = 0
		Me.txtScaglione.Name = Resources2.StringTable.GetString2(308016)
		Me.txtScaglione.NegativeAllowed = False
		Me.txtScaglione.NumericEmptyIsNotZero = False
		Me.txtScaglione.Range = False
		Me.txtScaglione.RangeMax = 0
		Me.txtScaglione.RangeMin = 0
		Me.txtScaglione.ShortcutsEnabled = False
		Me.txtScaglione.Size = New System.Drawing.Size(100, 20)
		Me.txtScaglione.TabIndex = 0
		Me.txtScaglione.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtScaglione.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtScaglione.ValidCharaters = ""
		Me.txtScaglione.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtVarIRAP
		'
		Me.txtVarIRAP.AllowNegative = False
		Me.txtVarIRAP.AutoTab = False
		Me.txtVarIRAP.BorderColor = System.Drawing.Color.Black
		Me.txtVarIRAP.BP = False
		Me.txtVarIRAP.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtVarIRAP.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtVarIRAP.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtVarIRAP.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtVarIRAP.CtlEnabled = True
		Me.txtVarIRAP.DecimalPlaces = 0
		Me.txtVarIRAP.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtVarIRAP.ErrorBeep = False
		Me.txtVarIRAP.Flash = False
		Me.txtVarIRAP.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtVarIRAP.IsTextToBeSelected = False
		Me.txtVarIRAP.Location = New System.Drawing.Point(0, 0)
		Me.txtVarIRAP.MaxLength = 50
		Me.txtVarIRAP.MaxNumber = CType(0, Long)
		Me.txtVarIRAP.MinNumber = CType(0, Long)
		Me.txtVarIRAP.mrAlignment = 0
		Me.txtVarIRAP.mrAppearance = 0
		Me.txtVarIRAP.mrBorderStyle = 2
		Me.txtVarIRAP.mrTextType = 0
		Me.txtVarIRAP.Name = Resources2.StringTable.GetString2(308044)
		Me.txtVarIRAP.NegativeAllowed = False
		Me.txtVarIRAP.NumericEmptyIsNotZero = False
		Me.txtVarIRAP.Range = False
		Me.txtVarIRAP.RangeMax = 0
		Me.txtVarIRAP.RangeMin = 0
		Me.txtVarIRAP.ShortcutsEnabled = False
		Me.txtVarIRAP.Size = New System.Drawing.Size(100, 20)
		Me.txtVarIRAP.TabIndex = 0
		Me.txtVarIRAP.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtVarIRAP.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtVarIRAP.ValidCharaters = ""
		Me.txtVarIRAP.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'txtVarIRES
		'
		Me.txtVarIRES.AllowNegative = False
		Me.txtVarIRES.AutoTab = False
		Me.txtVarIRES.BorderColor = System.Drawing.Color.Black
		Me.txtVarIRES.BP = False
		Me.txtVarIRES.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtVarIRES.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtVarIRES.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtVarIRES.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtVarIRES.CtlEnabled = True
		Me.txtVarIRES.DecimalPlaces = 0
		Me.txtVarIRES.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtVarIRES.ErrorBeep = False
		Me.txtVarIRES.Flash = False
		Me.txtVarIRES.InputType = mrTextbox.mrTextbox._IType.Decimale
		Me.txtVarIRES.IsTextToBeSelected = False
		Me.txtVarIRES.Location = New System.Drawing.Point(0, 0)
		Me.txtVarIRES.MaxLength = 50
		Me.txtVarIRES.MaxNumber = CType(0, Long)
		Me.txtVarIRES.MinNumber = CType(0, Long)
		Me.txtVarIRES.mrAlignment = 0
		Me.txtVarIRES.mrAppearance = 0
		Me.txtVarIRES.mrBorderStyle = 2
		Me.txtVarIRES.mrTextType = 0
		Me.txtVarIRES.Name = Resources2.StringTable.GetString2(308068)
		Me.txtVarIRES.NegativeAllowed = False
		Me.txtVarIRES.NumericEmptyIsNotZero = False
		Me.txtVarIRES.Range = False
		Me.txtVarIRES.RangeMax = 0
		Me.txtVarIRES.RangeMin = 0
		Me.txtVarIRES.ShortcutsEnabled = False
		Me.txtVarIRES.Size = New System.Drawing.Size(100, 20)
		Me.txtVarIRES.TabIndex = 0
		Me.txtVarIRES.TriangleColor = mrTextbox.mrTextbox._TriColor.FromForeColor
		Me.txtVarIRES.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtVarIRES.ValidCharaters = ""
		Me.txtVarIRES.WhatType = mrTextbox.mrTextbox._WhatType.NotSet
		'
		'TaxCalculatorForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(1004, 698)
		Me.Controls.Add(Me.chkCalcoli2011)
		Me.Controls.Add(Me.cmdHelp)
		Me.Controls.Add(Me.frameHelp)
		Me.Controls.Add(Me.cmdXLS)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.SSTab)
		Me.Controls.Add(Me.Label23)
		Me.Controls.Add(Me.Label4)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(-6, 10)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(308092)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(308116)
		Me.frameHelp.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.SSTab.ResumeLayout(False)
		Me._SSTab_TabPage0.ResumeLayout(False)
		CType(Me.FlexBilancio, System.ComponentModel.ISupportInitialize).EndInit()
		Me._SSTab_TabPage1.ResumeLayout(False)
		Me.frameImposte.ResumeLayout(False)
		CType(Me.FlexImposte, System.ComponentModel.ISupportInitialize).EndInit()
		Me._SSTab_TabPage2.ResumeLayout(False)
		Me.frameFiscale.ResumeLayout(False)
		Me.frameFiscale.PerformLayout()
		CType(Me.flexDetraIRAP, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.flexDetraIRES, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.flexVarIRAP, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.flexVarIres, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.FrameScaglioni.ResumeLayout(False)
		CType(Me.flexScaglioni, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
