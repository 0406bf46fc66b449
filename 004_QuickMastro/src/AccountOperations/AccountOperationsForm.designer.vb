Namespace AccountOperations
Partial Class AccountOperationsForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountOperationsForm))
		Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdFiltroData = New System.Windows.Forms.Button
		Me.cmdPrintAndBlock = New System.Windows.Forms.Button
		Me.btnFiltroOpConto = New System.Windows.Forms.Button
		Me.chkNumDoc = New System.Windows.Forms.CheckBox
		Me.mskDataFiltro = New mrTextbox.mrTextbox
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblHelp = New System.Windows.Forms.Label
		Me.cmdExit = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.SaveReportDialog = New System.Windows.Forms.SaveFileDialog
		Me.cmdXLS = New System.Windows.Forms.Button
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
		Me.myProgressBar = New System.Windows.Forms.ProgressBar
		Me.GridLibGio = New UC_FLEXGRID.UC_DataGridView
		Me.labeltop = New System.Windows.Forms.Label
		Me.labelfondo = New System.Windows.Forms.Label
		Me.cmdPDF = New System.Windows.Forms.Button
		Me.frame1 = New System.Windows.Forms.Panel
		Me.frame2 = New System.Windows.Forms.Panel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtFiltroCausale = New mrTextbox.mrTextbox
		Me.lblDeskContoFiltro = New System.Windows.Forms.Label
		Me.txtFiltroOperazConto = New mrTextbox.mrTextbox
		Me.Label1 = New System.Windows.Forms.Label
		Me.StatusBar1.SuspendLayout()
		CType(Me.GridLibGio, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frame1.SuspendLayout()
		Me.frame2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdFiltroData
		'
		Me.cmdFiltroData.BackColor = System.Drawing.Color.White
		Me.cmdFiltroData.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFiltroData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFiltroData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFiltroData.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(593654)), System.Drawing.Image)
		Me.cmdFiltroData.Location = New System.Drawing.Point(113, 21)
		Me.cmdFiltroData.Name = Resources2.StringTable.GetString2(593696)
		Me.cmdFiltroData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFiltroData.Size = New System.Drawing.Size(29, 20)
		Me.cmdFiltroData.TabIndex = 16
		Me.cmdFiltroData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpToolTip.SetToolTip(Me.cmdFiltroData, Resources2.StringTable.GetString2(123176))
		Me.cmdFiltroData.UseVisualStyleBackColor = False
		'
		'cmdPrintAndBlock
		'
		Me.cmdPrintAndBlock.BackColor = System.Drawing.Color.White
		Me.cmdPrintAndBlock.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintAndBlock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrintAndBlock.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrintAndBlock.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(291240)), System.Drawing.Image)
		Me.cmdPrintAndBlock.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.cmdPrintAndBlock.Location = New System.Drawing.Point(385, 8)
		Me.cmdPrintAndBlock.Name = Resources2.StringTable.GetString2(291288)
		Me.cmdPrintAndBlock.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintAndBlock.Size = New System.Drawing.Size(100, 40)
		Me.cmdPrintAndBlock.TabIndex = 7
		Me.cmdPrintAndBlock.TabStop = False
		Me.cmdPrintAndBlock.Text = Resources2.StringTable.GetString2(593726)
		Me.cmdPrintAndBlock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPrintAndBlock.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HelpToolTip.SetToolTip(Me.cmdPrintAndBlock, Resources2.StringTable.GetString2(291374))
		Me.cmdPrintAndBlock.UseVisualStyleBackColor = False
		'
		'btnFiltroOpConto
		'
		Me.btnFiltroOpConto.BackColor = System.Drawing.Color.White
		Me.btnFiltroOpConto.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnFiltroOpConto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnFiltroOpConto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnFiltroOpConto.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(593772)), System.Drawing.Image)
		Me.btnFiltroOpConto.Location = New System.Drawing.Point(227, 24)
		Me.btnFiltroOpConto.Name = Resources2.StringTable.GetString2(593820)
		Me.btnFiltroOpConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnFiltroOpConto.Size = New System.Drawing.Size(32, 23)
		Me.btnFiltroOpConto.TabIndex = 16
		Me.btnFiltroOpConto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpToolTip.SetToolTip(Me.btnFiltroOpConto, Resources2.StringTable.GetString2(123176))
		Me.btnFiltroOpConto.UseVisualStyleBackColor = False
		'
		'chkNumDoc
		'
		Me.chkNumDoc.BackColor = System.Drawing.Color.Transparent
		Me.chkNumDoc.Checked = True
		Me.chkNumDoc.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkNumDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumDoc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNumDoc.Location = New System.Drawing.Point(4, 3)
		Me.chkNumDoc.Name = Resources2.StringTable.GetString2(593856)
		Me.chkNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumDoc.Size = New System.Drawing.Size(153, 46)
		Me.chkNumDoc.TabIndex = 7
		Me.chkNumDoc.Text = Resources2.StringTable.GetString2(593878)
		Me.chkNumDoc.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkNumDoc.UseVisualStyleBackColor = False
		'
		'mskDataFiltro
		'
		Me.mskDataFiltro.AllowEmptyDateTextValue = False
		Me.mskDataFiltro.AllowNegative = False
		Me.mskDataFiltro.AutoTab = False
		Me.mskDataFiltro.BorderColor = System.Drawing.Color.Black
		Me.mskDataFiltro.BP = True
		Me.mskDataFiltro.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.mskDataFiltro.CMcut = Resources2.StringTable.GetString2(17832)
		Me.mskDataFiltro.CMdel = Resources2.StringTable.GetString2(17842)
		Me.mskDataFiltro.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.mskDataFiltro.CtlEnabled = True
		Me.mskDataFiltro.DecimalPlaces = 0
		Me.mskDataFiltro.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.mskDataFiltro.ErrorBeep = True
		Me.mskDataFiltro.Flash = False
		Me.mskDataFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskDataFiltro.InputType = mrTextbox.mrTextbox._IType.DateType
		Me.mskDataFiltro.IsTextToBeSelected = False
		Me.mskDataFiltro.Location = New System.Drawing.Point(6, 21)
		Me.mskDataFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskDataFiltro.MaxLength = 10
		Me.mskDataFiltro.MaxNumber = 0
		Me.mskDataFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskDataFiltro.MinNumber = 0
		Me.mskDataFiltro.mrAlignment = 0
		Me.mskDataFiltro.mrAppearance = 0
		Me.mskDataFiltro.mrBorderStyle = 2
		Me.mskDataFiltro.mrTextType = 2
		Me.mskDataFiltro.Name = Resources2.StringTable.GetString2(594014)
		Me.mskDataFiltro.NegativeAllowed = False
		Me.mskDataFiltro.NumericEmptyIsNotZero = False
		Me.mskDataFiltro.Range = False
		Me.mskDataFiltro.RangeMax = 0
		Me.mskDataFiltro.RangeMin = 0
		Me.mskDataFiltro.ShortcutsEnabled = False
		Me.mskDataFiltro.ShowCalendar = True
		Me.mskDataFiltro.Size = New System.Drawing.Size(96, 22)
		Me.mskDataFiltro.TabIndex = 15
		Me.mskDataFiltro.Text = Resources2.StringTable.GetString2(594044)
		Me.mskDataFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.mskDataFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.mskDataFiltro.ValidCharaters = ""
		Me.mskDataFiltro.Value = New Date(2023, 9, 22, 0, 0, 0, 0)
		Me.mskDataFiltro.WhatType = 2
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(10, 3)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(126, 14)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = Resources2.StringTable.GetString2(594068)
		'
		'lblHelp
		'
		Me.lblHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHelp.ForeColor = System.Drawing.Color.Black
		Me.lblHelp.Location = New System.Drawing.Point(914, 7)
		Me.lblHelp.Name = Resources2.StringTable.GetString2(128402)
		Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp.Size = New System.Drawing.Size(86, 37)
		Me.lblHelp.TabIndex = 9
		Me.lblHelp.Text = Resources2.StringTable.GetString2(594124)
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
		Me.cmdExit.Location = New System.Drawing.Point(2, 8)
		Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(70, 40)
		Me.cmdExit.TabIndex = 3
		Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(77, 8)
		Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(44, 40)
		Me.cmdPrint.TabIndex = 4
		Me.cmdPrint.TabStop = False
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(123, 8)
		Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(48, 40)
		Me.cmdXLS.TabIndex = 5
		Me.cmdXLS.TabStop = False
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdXLS.UseVisualStyleBackColor = False
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel5, Me._StatusBar1_Panel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1, Me._StatusBar1_Panel6})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 511)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 4
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(347086)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.AutoSize = False
		Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(41, 22)
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(135, 22)
		Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(594232)
		Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel3
		'
		Me.ToolStripStatusLabel3.AutoSize = False
		Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Transparent
		Me.ToolStripStatusLabel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0)
		Me.ToolStripStatusLabel3.Name = Resources2.StringTable.GetString2(42788)
		Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(41, 22)
		Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel2
		'
		Me.ToolStripStatusLabel2.AutoSize = False
		Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
		Me.ToolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0)
		Me.ToolStripStatusLabel2.Name = Resources2.StringTable.GetString2(42960)
		Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(41, 22)
		Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel1
		'
		Me.ToolStripStatusLabel1.AutoSize = False
		Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
		Me.ToolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0)
		Me.ToolStripStatusLabel1.Name = Resources2.StringTable.GetString2(42682)
		Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(41, 22)
		Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel6
		'
		Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(234, 22)
		Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(594276)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'myProgressBar
		'
		Me.myProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.myProgressBar.Location = New System.Drawing.Point(26, 208)
		Me.myProgressBar.Name = Resources2.StringTable.GetString2(253556)
		Me.myProgressBar.Size = New System.Drawing.Size(953, 27)
		Me.myProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
		Me.myProgressBar.TabIndex = 17
		Me.myProgressBar.Visible = False
		'
		'GridLibGio
		'
		Me.GridLibGio.AllowUserToAddRows = False
		Me.GridLibGio.AllowUserToDeleteRows = False
		Me.GridLibGio.AllowUserToResizeColumns = False
		Me.GridLibGio.AllowUserToResizeRows = False
		Me.GridLibGio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GridLibGio.BackColorFixed = System.Drawing.SystemColors.Control
		Me.GridLibGio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GridLibGio.CausesValidation = False
		Me.GridLibGio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.GridLibGio.ClipSeparators = ""
		Me.GridLibGio.ColSel = 0
		Me.GridLibGio.ColumCount = 0
		Me.GridLibGio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.GridLibGio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.GridLibGio.DateFormat = Resources2.StringTable.GetString2(99166)
		Me.GridLibGio.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.GridLibGio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.GridLibGio.EnableHeadersVisualStyles = False
		Me.GridLibGio.ExtendLastCol = False
		Me.GridLibGio.FixedCols = 0
		Me.GridLibGio.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.GridLibGio.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.GridLibGio.IsNewTable = False
		Me.GridLibGio.IsOnHeaderClick_AvvisoRiordina = False
		Me.GridLibGio.LeftCol = 0
		Me.GridLibGio.Location = New System.Drawing.Point(3, 54)
		Me.GridLibGio.Name = Resources2.StringTable.GetString2(594356)
		Me.GridLibGio.NextCurrentCol = -1
		Me.GridLibGio.NextCurrentRow = -1
		Me.GridLibGio.OnEnterGoNextCol = True
		Me.GridLibGio.Row = 0
		Me.GridLibGio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.GridLibGio.RowHeadersDefaultCellStyle = dataGridViewCellStyle2
		Me.GridLibGio.RowHeadersVisible = False
		Me.GridLibGio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.GridLibGio.RowSel = 0
		Me.GridLibGio.ScrollTrack = True
		Me.GridLibGio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.GridLibGio.SetGridStyle = 7
		Me.GridLibGio.ShowCellToolTips = False
		Me.GridLibGio.Size = New System.Drawing.Size(997, 452)
		Me.GridLibGio.StandardTab = True
		Me.GridLibGio.StopPaint = False
		Me.GridLibGio.TabIndex = 0
		'
		'labeltop
		'
		Me.labeltop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.labeltop.BackColor = System.Drawing.Color.Transparent
		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
		Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labeltop.ForeColor = System.Drawing.Color.Black
		Me.labeltop.Location = New System.Drawing.Point(28, 190)
		Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labeltop.Size = New System.Drawing.Size(353, 17)
		Me.labeltop.TabIndex = 19
		Me.labeltop.Text = Resources2.StringTable.GetString2(684)
		Me.labeltop.Visible = False
		'
		'labelfondo
		'
		Me.labelfondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelfondo.ForeColor = System.Drawing.Color.Black
		Me.labelfondo.Location = New System.Drawing.Point(26, 237)
		Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelfondo.Size = New System.Drawing.Size(353, 17)
		Me.labelfondo.TabIndex = 18
		Me.labelfondo.Text = Resources2.StringTable.GetString2(684)
		Me.labelfondo.Visible = False
		'
		'cmdPDF
		'
		Me.cmdPDF.BackColor = System.Drawing.Color.White
		Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPDF.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPDF.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(52848)), System.Drawing.Image)
		Me.cmdPDF.Location = New System.Drawing.Point(174, 8)
		Me.cmdPDF.Name = Resources2.StringTable.GetString2(52876)
		Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPDF.Size = New System.Drawing.Size(47, 40)
		Me.cmdPDF.TabIndex = 6
		Me.cmdPDF.TabStop = False
		Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPDF.UseVisualStyleBackColor = False
		'
		'frame1
		'
		Me.frame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.frame1.Controls.Add(Me.chkNumDoc)
		Me.frame1.Location = New System.Drawing.Point(491, 0)
		Me.frame1.Name = Resources2.StringTable.GetString2(594380)
		Me.frame1.Size = New System.Drawing.Size(157, 53)
		Me.frame1.TabIndex = 21
		'
		'frame2
		'
		Me.frame2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.frame2.Controls.Add(Me.cmdFiltroData)
		Me.frame2.Controls.Add(Me.mskDataFiltro)
		Me.frame2.Controls.Add(Me.Label2)
		Me.frame2.Location = New System.Drawing.Point(224, 1)
		Me.frame2.Name = Resources2.StringTable.GetString2(594396)
		Me.frame2.Size = New System.Drawing.Size(154, 50)
		Me.frame2.TabIndex = 22
		'
		'Panel1
		'
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(Me.Label3)
		Me.Panel1.Controls.Add(Me.txtFiltroCausale)
		Me.Panel1.Controls.Add(Me.lblDeskContoFiltro)
		Me.Panel1.Controls.Add(Me.btnFiltroOpConto)
		Me.Panel1.Controls.Add(Me.txtFiltroOperazConto)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Location = New System.Drawing.Point(649, 1)
		Me.Panel1.Name = Resources2.StringTable.GetString2(17432)
		Me.Panel1.Size = New System.Drawing.Size(264, 50)
		Me.Panel1.TabIndex = 23
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(107, 29)
		Me.Label3.Name = Resources2.StringTable.GetString2(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(60, 14)
		Me.Label3.TabIndex = 19
		Me.Label3.Text = Resources2.StringTable.GetString2(594412)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtFiltroCausale
		'
		Me.txtFiltroCausale.AllowEmptyDateTextValue = False
		Me.txtFiltroCausale.AllowNegative = False
		Me.txtFiltroCausale.AutoTab = False
		Me.txtFiltroCausale.BorderColor = System.Drawing.Color.Black
		Me.txtFiltroCausale.BP = False
		Me.txtFiltroCausale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtFiltroCausale.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtFiltroCausale.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtFiltroCausale.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtFiltroCausale.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtFiltroCausale.CtlEnabled = True
		Me.txtFiltroCausale.DecimalPlaces = 0
		Me.txtFiltroCausale.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtFiltroCausale.ErrorBeep = False
		Me.txtFiltroCausale.Flash = False
		Me.txtFiltroCausale.InputType = mrTextbox.mrTextbox._IType.Character
		Me.txtFiltroCausale.IsTextToBeSelected = False
		Me.txtFiltroCausale.Location = New System.Drawing.Point(169, 26)
		Me.txtFiltroCausale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroCausale.MaxLength = 5
		Me.txtFiltroCausale.MaxNumber = 0
		Me.txtFiltroCausale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroCausale.MinNumber = 0
		Me.txtFiltroCausale.mrAlignment = 0
		Me.txtFiltroCausale.mrAppearance = 0
		Me.txtFiltroCausale.mrBorderStyle = 2
		Me.txtFiltroCausale.mrTextType = 0
		Me.txtFiltroCausale.Name = Resources2.StringTable.GetString2(594436)
		Me.txtFiltroCausale.NegativeAllowed = False
		Me.txtFiltroCausale.NumericEmptyIsNotZero = False
		Me.txtFiltroCausale.Range = False
		Me.txtFiltroCausale.RangeMax = 0
		Me.txtFiltroCausale.RangeMin = 0
		Me.txtFiltroCausale.ShortcutsEnabled = False
		Me.txtFiltroCausale.ShowCalendar = False
		Me.txtFiltroCausale.Size = New System.Drawing.Size(53, 20)
		Me.txtFiltroCausale.TabIndex = 18
		Me.txtFiltroCausale.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtFiltroCausale.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtFiltroCausale.ValidCharaters = ""
		Me.txtFiltroCausale.Value = New Date(2024, 7, 9, 17, 39, 14, 457)
		Me.txtFiltroCausale.WhatType = 0
		'
		'lblDeskContoFiltro
		'
		Me.lblDeskContoFiltro.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskContoFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblDeskContoFiltro.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskContoFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDeskContoFiltro.ForeColor = System.Drawing.Color.Black
		Me.lblDeskContoFiltro.Location = New System.Drawing.Point(2, 22)
		Me.lblDeskContoFiltro.Name = Resources2.StringTable.GetString2(102142)
		Me.lblDeskContoFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskContoFiltro.Size = New System.Drawing.Size(101, 25)
		Me.lblDeskContoFiltro.TabIndex = 17
		'
		'txtFiltroOperazConto
		'
		Me.txtFiltroOperazConto.AllowEmptyDateTextValue = False
		Me.txtFiltroOperazConto.AllowNegative = False
		Me.txtFiltroOperazConto.AutoTab = False
		Me.txtFiltroOperazConto.BorderColor = System.Drawing.Color.Black
		Me.txtFiltroOperazConto.BP = False
		Me.txtFiltroOperazConto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtFiltroOperazConto.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtFiltroOperazConto.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtFiltroOperazConto.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtFiltroOperazConto.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtFiltroOperazConto.CtlEnabled = True
		Me.txtFiltroOperazConto.DecimalPlaces = 0
		Me.txtFiltroOperazConto.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtFiltroOperazConto.ErrorBeep = False
		Me.txtFiltroOperazConto.Flash = False
		Me.txtFiltroOperazConto.InputType = mrTextbox.mrTextbox._IType.Character
		Me.txtFiltroOperazConto.IsTextToBeSelected = False
		Me.txtFiltroOperazConto.Location = New System.Drawing.Point(186, 2)
		Me.txtFiltroOperazConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroOperazConto.MaxLength = 10
		Me.txtFiltroOperazConto.MaxNumber = 0
		Me.txtFiltroOperazConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroOperazConto.MinNumber = 0
		Me.txtFiltroOperazConto.mrAlignment = 0
		Me.txtFiltroOperazConto.mrAppearance = 0
		Me.txtFiltroOperazConto.mrBorderStyle = 2
		Me.txtFiltroOperazConto.mrTextType = 0
		Me.txtFiltroOperazConto.Name = Resources2.StringTable.GetString2(594472)
		Me.txtFiltroOperazConto.NegativeAllowed = False
		Me.txtFiltroOperazConto.NumericEmptyIsNotZero = False
		Me.txtFiltroOperazConto.Range = False
		Me.txtFiltroOperazConto.RangeMax = 0
		Me.txtFiltroOperazConto.RangeMin = 0
		Me.txtFiltroOperazConto.ShortcutsEnabled = False
		Me.txtFiltroOperazConto.ShowCalendar = False
		Me.txtFiltroOperazConto.Size = New System.Drawing.Size(73, 20)
		Me.txtFiltroOperazConto.TabIndex = 1
		Me.txtFiltroOperazConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtFiltroOperazConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtFiltroOperazConto.ValidCharaters = ""
		Me.txtFiltroOperazConto.Value = New Date(2024, 7, 9, 17, 39, 14, 457)
		Me.txtFiltroOperazConto.WhatType = 0
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(5, 3)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(180, 14)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = Resources2.StringTable.GetString2(594516)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'AccountOperationsForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1004, 533)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.GridLibGio)
		Me.Controls.Add(Me.myProgressBar)
		Me.Controls.Add(Me.labeltop)
		Me.Controls.Add(Me.labelfondo)
		Me.Controls.Add(Me.lblHelp)
		Me.Controls.Add(Me.frame2)
		Me.Controls.Add(Me.frame1)
		Me.Controls.Add(Me.cmdPDF)
		Me.Controls.Add(Me.cmdPrintAndBlock)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.cmdXLS)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(594582)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(274178)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		CType(Me.GridLibGio, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frame1.ResumeLayout(False)
		Me.frame2.ResumeLayout(False)
		Me.frame2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
