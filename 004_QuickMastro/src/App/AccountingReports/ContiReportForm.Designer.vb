Namespace App.AccountingReports
Partial Friend Class ContiReportForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContiReportForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.chkReg4 = New System.Windows.Forms.CheckBox()
		Me.chkReg3 = New System.Windows.Forms.CheckBox()
		Me.chkReg2 = New System.Windows.Forms.CheckBox()
		Me.chkReg1 = New System.Windows.Forms.CheckBox()
		Me.chkDataRegFT = New System.Windows.Forms.CheckBox()
		Me.chkDataIncasso = New System.Windows.Forms.CheckBox()
		Me.cmdFiltro = New System.Windows.Forms.Button()
		Me.optAcq = New System.Windows.Forms.RadioButton()
		Me.optVen = New System.Windows.Forms.RadioButton()
		Me.mskConto = New mrTextbox.mrTextbox()
		Me.mskData2 = New mrTextbox.mrTextbox()
		Me.mskData1 = New mrTextbox.mrTextbox()
		Me.mskCliForni = New mrTextbox.mrTextbox()
		Me.labelCliForni = New System.Windows.Forms.Label()
		Me.lblCostoRicavo = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.frameTotali = New System.Windows.Forms.GroupBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblDeskRite = New System.Windows.Forms.Label()
		Me.lblTotRitenute = New System.Windows.Forms.Label()
		Me.lblTotCostiRic = New System.Windows.Forms.Label()
		Me.lblDeskCostiRic = New System.Windows.Forms.Label()
		Me.frameNote = New System.Windows.Forms.GroupBox()
		Me.lblDettaglio = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.frameTop = New System.Windows.Forms.GroupBox()
		Me.PdfButton = New System.Windows.Forms.Button()
		Me.cmdXLS = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
		Me.FrameBottom = New System.Windows.Forms.GroupBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.lblTrovate = New System.Windows.Forms.Label()
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.ProgressBar = New System.Windows.Forms.ProgressBar()
		Me.labelfondo = New System.Windows.Forms.Label()
		Me.labeltop = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		Me.frameTotali.SuspendLayout()
		Me.frameNote.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.frameTop.SuspendLayout()
		Me.FrameBottom.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(51, 13)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(42, 41)
		Me.cmdPrint.TabIndex = 10
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdPrint, "Stampa il contenuto della griglia")
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.chkReg4)
		Me.Frame1.Controls.Add(Me.chkReg3)
		Me.Frame1.Controls.Add(Me.chkReg2)
		Me.Frame1.Controls.Add(Me.chkReg1)
		Me.Frame1.Controls.Add(Me.chkDataRegFT)
		Me.Frame1.Controls.Add(Me.chkDataIncasso)
		Me.Frame1.Controls.Add(Me.cmdFiltro)
		Me.Frame1.Controls.Add(Me.optAcq)
		Me.Frame1.Controls.Add(Me.optVen)
		Me.Frame1.Controls.Add(Me.mskConto)
		Me.Frame1.Controls.Add(Me.mskData2)
		Me.Frame1.Controls.Add(Me.mskData1)
		Me.Frame1.Controls.Add(Me.mskCliForni)
		Me.Frame1.Controls.Add(Me.labelCliForni)
		Me.Frame1.Controls.Add(Me.lblCostoRicavo)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.Color.Black
		Me.Frame1.Location = New System.Drawing.Point(196, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(805, 67)
		Me.Frame1.TabIndex = 29
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Query di Ricerca"
		'
		'chkReg4
		'
		Me.chkReg4.BackColor = System.Drawing.Color.Transparent
		Me.chkReg4.Checked = True
		Me.chkReg4.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg4.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReg4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkReg4.Location = New System.Drawing.Point(663, 40)
		Me.chkReg4.Name = "chkReg4"
		Me.chkReg4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg4.Size = New System.Drawing.Size(82, 19)
		Me.chkReg4.TabIndex = 38
		Me.chkReg4.Text = "Registro 4"
		Me.chkReg4.UseVisualStyleBackColor = False
		'
		'chkReg3
		'
		Me.chkReg3.BackColor = System.Drawing.Color.Transparent
		Me.chkReg3.Checked = True
		Me.chkReg3.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReg3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkReg3.Location = New System.Drawing.Point(663, 13)
		Me.chkReg3.Name = "chkReg3"
		Me.chkReg3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg3.Size = New System.Drawing.Size(81, 20)
		Me.chkReg3.TabIndex = 37
		Me.chkReg3.Text = "Intrastat"
		Me.chkReg3.UseVisualStyleBackColor = False
		'
		'chkReg2
		'
		Me.chkReg2.BackColor = System.Drawing.Color.Transparent
		Me.chkReg2.Checked = True
		Me.chkReg2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReg2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkReg2.Location = New System.Drawing.Point(578, 40)
		Me.chkReg2.Name = "chkReg2"
		Me.chkReg2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg2.Size = New System.Drawing.Size(121, 20)
		Me.chkReg2.TabIndex = 36
		Me.chkReg2.Text = "Registro 2"
		Me.chkReg2.UseVisualStyleBackColor = False
		'
		'chkReg1
		'
		Me.chkReg1.BackColor = System.Drawing.Color.Transparent
		Me.chkReg1.Checked = True
		Me.chkReg1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReg1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkReg1.Location = New System.Drawing.Point(578, 13)
		Me.chkReg1.Name = "chkReg1"
		Me.chkReg1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg1.Size = New System.Drawing.Size(81, 19)
		Me.chkReg1.TabIndex = 35
		Me.chkReg1.Text = "Fattura"
		Me.chkReg1.UseVisualStyleBackColor = False
		'
		'chkDataRegFT
		'
		Me.chkDataRegFT.BackColor = System.Drawing.Color.Transparent
		Me.chkDataRegFT.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDataRegFT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDataRegFT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkDataRegFT.Location = New System.Drawing.Point(251, 35)
		Me.chkDataRegFT.Name = "chkDataRegFT"
		Me.chkDataRegFT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDataRegFT.Size = New System.Drawing.Size(151, 25)
		Me.chkDataRegFT.TabIndex = 5
		Me.chkDataRegFT.Text = "Data Reg/Fault/Scad."
		Me.chkDataRegFT.UseVisualStyleBackColor = False
		'
		'chkDataIncasso
		'
		Me.chkDataIncasso.BackColor = System.Drawing.Color.Transparent
		Me.chkDataIncasso.Checked = True
		Me.chkDataIncasso.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDataIncasso.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDataIncasso.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDataIncasso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkDataIncasso.Location = New System.Drawing.Point(251, 12)
		Me.chkDataIncasso.Name = "chkDataIncasso"
		Me.chkDataIncasso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDataIncasso.Size = New System.Drawing.Size(154, 22)
		Me.chkDataIncasso.TabIndex = 4
		Me.chkDataIncasso.Text = "Data Ins/Verifica/Contab."
		Me.chkDataIncasso.UseVisualStyleBackColor = False
		'
		'cmdFiltro
		'
		Me.cmdFiltro.BackColor = System.Drawing.Color.White
		Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
		Me.cmdFiltro.Location = New System.Drawing.Point(750, 13)
		Me.cmdFiltro.Name = "cmdFiltro"
		Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFiltro.Size = New System.Drawing.Size(43, 41)
		Me.cmdFiltro.TabIndex = 8
		Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdFiltro.UseVisualStyleBackColor = False
		'
		'optAcq
		'
		Me.optAcq.BackColor = System.Drawing.Color.Transparent
		Me.optAcq.Cursor = System.Windows.Forms.Cursors.Default
		Me.optAcq.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optAcq.ForeColor = System.Drawing.SystemColors.WindowText
		Me.optAcq.Location = New System.Drawing.Point(8, 40)
		Me.optAcq.Name = "optAcq"
		Me.optAcq.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optAcq.Size = New System.Drawing.Size(101, 20)
		Me.optAcq.TabIndex = 1
		Me.optAcq.TabStop = True
		Me.optAcq.Text = "Acquisti"
		Me.optAcq.UseVisualStyleBackColor = False
		'
		'optVen
		'
		Me.optVen.BackColor = System.Drawing.Color.Transparent
		Me.optVen.Checked = True
		Me.optVen.Cursor = System.Windows.Forms.Cursors.Default
		Me.optVen.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optVen.ForeColor = System.Drawing.SystemColors.WindowText
		Me.optVen.Location = New System.Drawing.Point(8, 17)
		Me.optVen.Name = "optVen"
		Me.optVen.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optVen.Size = New System.Drawing.Size(107, 17)
		Me.optVen.TabIndex = 0
		Me.optVen.TabStop = True
		Me.optVen.Text = "Vendite"
		Me.optVen.UseVisualStyleBackColor = False
		'
		'mskConto
		'
		Me.mskConto.AllowEmptyDateTextValue = False
		Me.mskConto.AllowNegative = False
		Me.mskConto.AutoTab = False
		Me.mskConto.BorderColor = System.Drawing.Color.Black
		Me.mskConto.BP = False
		Me.mskConto.CMcopy = "Copia"
		Me.mskConto.CMcut = "Taglia"
		Me.mskConto.CMdel = "Cancella"
		Me.mskConto.CMpaste = "Incolla"
		Me.mskConto.CtlEnabled = True
		Me.mskConto.DecimalPlaces = 0
		Me.mskConto.DecimalSign = "."c
		Me.mskConto.ErrorBeep = False
		Me.mskConto.Flash = False
		Me.mskConto.InputType = mrTextbox.mrTextbox._IType.IsText
		Me.mskConto.IsTextToBeSelected = False
		Me.mskConto.Location = New System.Drawing.Point(490, 38)
		Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MaxLength = 50
		Me.mskConto.MaxNumber = 0L
		Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MinNumber = 0L
		Me.mskConto.mrAlignment = 0
		Me.mskConto.mrAppearance = 0
		Me.mskConto.mrBorderStyle = 2
		Me.mskConto.mrTextType = 0
		Me.mskConto.Name = "mskConto"
		Me.mskConto.NegativeAllowed = False
		Me.mskConto.NumericEmptyIsNotZero = False
		Me.mskConto.Range = False
		Me.mskConto.RangeMax = 0R
		Me.mskConto.RangeMin = 0R
		Me.mskConto.ShortcutsEnabled = False
		Me.mskConto.ShowCalendar = False
		Me.mskConto.Size = New System.Drawing.Size(81, 21)
		Me.mskConto.TabIndex = 7
		Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.TriGray
		Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.TriRight
		Me.mskConto.ValidCharaters = ""
		Me.mskConto.Value = New Date(2024, 7, 10, 17, 48, 5, 628)
		Me.mskConto.WhatType = 0
		'
		'mskData2
		'
		Me.mskData2.AllowEmptyDateTextValue = False
		Me.mskData2.AllowNegative = True
		Me.mskData2.AutoTab = False
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = True
		Me.mskData2.CMcopy = "Copia"
		Me.mskData2.CMcut = "Taglia"
		Me.mskData2.CMdel = "Cancella"
		Me.mskData2.CMpaste = "Incolla"
		Me.mskData2.CtlEnabled = True
		Me.mskData2.DecimalPlaces = 2
		Me.mskData2.DecimalSign = "."c
		Me.mskData2.ErrorBeep = True
		Me.mskData2.Flash = False
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.IsDate
		Me.mskData2.IsTextToBeSelected = False
		Me.mskData2.Location = New System.Drawing.Point(154, 38)
		Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MaxLength = 10
		Me.mskData2.MaxNumber = 0L
		Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MinNumber = 0L
		Me.mskData2.mrAlignment = 0
		Me.mskData2.mrAppearance = 0
		Me.mskData2.mrBorderStyle = 2
		Me.mskData2.mrTextType = 2
		Me.mskData2.Name = "mskData2"
		Me.mskData2.NegativeAllowed = True
		Me.mskData2.NumericEmptyIsNotZero = False
		Me.mskData2.Range = False
		Me.mskData2.RangeMax = 0R
		Me.mskData2.RangeMin = 0R
		Me.mskData2.ShortcutsEnabled = False
		Me.mskData2.ShowCalendar = True
		Me.mskData2.Size = New System.Drawing.Size(87, 21)
		Me.mskData2.TabIndex = 3
		Me.mskData2.Text = "/  /"
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.TriGray
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.TriRight
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
		Me.mskData2.WhatType = 2
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = False
		Me.mskData1.AllowNegative = True
		Me.mskData1.AutoTab = False
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = True
		Me.mskData1.CMcopy = "Copia"
		Me.mskData1.CMcut = "Taglia"
		Me.mskData1.CMdel = "Cancella"
		Me.mskData1.CMpaste = "Incolla"
		Me.mskData1.CtlEnabled = True
		Me.mskData1.DecimalPlaces = 2
		Me.mskData1.DecimalSign = "."c
		Me.mskData1.ErrorBeep = True
		Me.mskData1.Flash = False
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.IsDate
		Me.mskData1.IsTextToBeSelected = False
		Me.mskData1.Location = New System.Drawing.Point(154, 11)
		Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MaxLength = 10
		Me.mskData1.MaxNumber = 0L
		Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MinNumber = 0L
		Me.mskData1.mrAlignment = 0
		Me.mskData1.mrAppearance = 0
		Me.mskData1.mrBorderStyle = 2
		Me.mskData1.mrTextType = 2
		Me.mskData1.Name = "mskData1"
		Me.mskData1.NegativeAllowed = True
		Me.mskData1.NumericEmptyIsNotZero = False
		Me.mskData1.Range = False
		Me.mskData1.RangeMax = 0R
		Me.mskData1.RangeMin = 0R
		Me.mskData1.ShortcutsEnabled = False
		Me.mskData1.ShowCalendar = True
		Me.mskData1.Size = New System.Drawing.Size(87, 21)
		Me.mskData1.TabIndex = 2
		Me.mskData1.Text = "/  /"
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.TriGray
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.TriRight
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'mskCliForni
		'
		Me.mskCliForni.AllowEmptyDateTextValue = False
		Me.mskCliForni.AllowNegative = False
		Me.mskCliForni.AutoTab = False
		Me.mskCliForni.BorderColor = System.Drawing.Color.Black
		Me.mskCliForni.BP = False
		Me.mskCliForni.CMcopy = "Copia"
		Me.mskCliForni.CMcut = "Taglia"
		Me.mskCliForni.CMdel = "Cancella"
		Me.mskCliForni.CMpaste = "Incolla"
		Me.mskCliForni.CtlEnabled = True
		Me.mskCliForni.DecimalPlaces = 0
		Me.mskCliForni.DecimalSign = "."c
		Me.mskCliForni.ErrorBeep = False
		Me.mskCliForni.Flash = False
		Me.mskCliForni.InputType = mrTextbox.mrTextbox._IType.IsText
		Me.mskCliForni.IsTextToBeSelected = False
		Me.mskCliForni.Location = New System.Drawing.Point(490, 13)
		Me.mskCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskCliForni.MaxLength = 50
		Me.mskCliForni.MaxNumber = 0L
		Me.mskCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskCliForni.MinNumber = 0L
		Me.mskCliForni.mrAlignment = 0
		Me.mskCliForni.mrAppearance = 0
		Me.mskCliForni.mrBorderStyle = 2
		Me.mskCliForni.mrTextType = 0
		Me.mskCliForni.Name = "mskCliForni"
		Me.mskCliForni.NegativeAllowed = False
		Me.mskCliForni.NumericEmptyIsNotZero = False
		Me.mskCliForni.Range = False
		Me.mskCliForni.RangeMax = 0R
		Me.mskCliForni.RangeMin = 0R
		Me.mskCliForni.ShortcutsEnabled = False
		Me.mskCliForni.ShowCalendar = False
		Me.mskCliForni.Size = New System.Drawing.Size(81, 21)
		Me.mskCliForni.TabIndex = 6
		Me.mskCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.TriGray
		Me.mskCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.TriRight
		Me.mskCliForni.ValidCharaters = ""
		Me.mskCliForni.Value = New Date(2024, 7, 10, 17, 48, 5, 642)
		Me.mskCliForni.WhatType = 0
		'
		'labelCliForni
		'
		Me.labelCliForni.BackColor = System.Drawing.Color.Transparent
		Me.labelCliForni.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelCliForni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelCliForni.ForeColor = System.Drawing.Color.Black
		Me.labelCliForni.Location = New System.Drawing.Point(392, 16)
		Me.labelCliForni.Name = "labelCliForni"
		Me.labelCliForni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelCliForni.Size = New System.Drawing.Size(100, 17)
		Me.labelCliForni.TabIndex = 33
		Me.labelCliForni.Text = "Clienti/Fornitori"
		Me.labelCliForni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblCostoRicavo
		'
		Me.lblCostoRicavo.BackColor = System.Drawing.Color.Transparent
		Me.lblCostoRicavo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCostoRicavo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCostoRicavo.ForeColor = System.Drawing.Color.Black
		Me.lblCostoRicavo.Location = New System.Drawing.Point(400, 41)
		Me.lblCostoRicavo.Name = "lblCostoRicavo"
		Me.lblCostoRicavo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCostoRicavo.Size = New System.Drawing.Size(92, 17)
		Me.lblCostoRicavo.TabIndex = 32
		Me.lblCostoRicavo.Text = "Codice conto"
		Me.lblCostoRicavo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(136, 42)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(17, 17)
		Me.Label3.TabIndex = 31
		Me.Label3.Text = "Al"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(128, 15)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(25, 17)
		Me.Label4.TabIndex = 30
		Me.Label4.Text = "Dal"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'frameTotali
		'
		Me.frameTotali.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frameTotali.BackColor = System.Drawing.Color.Transparent
		Me.frameTotali.Controls.Add(Me.Label2)
		Me.frameTotali.Controls.Add(Me.lblDeskRite)
		Me.frameTotali.Controls.Add(Me.lblTotRitenute)
		Me.frameTotali.Controls.Add(Me.lblTotCostiRic)
		Me.frameTotali.Controls.Add(Me.lblDeskCostiRic)
		Me.frameTotali.ForeColor = System.Drawing.Color.Black
		Me.frameTotali.Location = New System.Drawing.Point(216, 570)
		Me.frameTotali.Name = "frameTotali"
		Me.frameTotali.Padding = New System.Windows.Forms.Padding(0)
		Me.frameTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTotali.Size = New System.Drawing.Size(417, 65)
		Me.frameTotali.TabIndex = 20
		Me.frameTotali.TabStop = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(8, 45)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(409, 17)
		Me.Label2.TabIndex = 39
		Me.Label2.Text = "Residenti UE (reg.iva C)"
		'
		'lblDeskRite
		'
		Me.lblDeskRite.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskRite.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskRite.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDeskRite.ForeColor = System.Drawing.Color.Black
		Me.lblDeskRite.Location = New System.Drawing.Point(224, 8)
		Me.lblDeskRite.Name = "lblDeskRite"
		Me.lblDeskRite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskRite.Size = New System.Drawing.Size(97, 33)
		Me.lblDeskRite.TabIndex = 24
		Me.lblDeskRite.Text = "Totale Ritenuta d'acconto:"
		Me.lblDeskRite.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotRitenute
		'
		Me.lblTotRitenute.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotRitenute.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotRitenute.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotRitenute.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotRitenute.Location = New System.Drawing.Point(328, 19)
		Me.lblTotRitenute.Name = "lblTotRitenute"
		Me.lblTotRitenute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotRitenute.Size = New System.Drawing.Size(73, 22)
		Me.lblTotRitenute.TabIndex = 23
		Me.lblTotRitenute.Text = "0.00"
		Me.lblTotRitenute.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotCostiRic
		'
		Me.lblTotCostiRic.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotCostiRic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotCostiRic.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotCostiRic.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotCostiRic.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotCostiRic.Location = New System.Drawing.Point(96, 10)
		Me.lblTotCostiRic.Name = "lblTotCostiRic"
		Me.lblTotCostiRic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotCostiRic.Size = New System.Drawing.Size(121, 22)
		Me.lblTotCostiRic.TabIndex = 22
		Me.lblTotCostiRic.Text = "0.00"
		Me.lblTotCostiRic.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblDeskCostiRic
		'
		Me.lblDeskCostiRic.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskCostiRic.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskCostiRic.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDeskCostiRic.ForeColor = System.Drawing.Color.Black
		Me.lblDeskCostiRic.Location = New System.Drawing.Point(8, 11)
		Me.lblDeskCostiRic.Name = "lblDeskCostiRic"
		Me.lblDeskCostiRic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskCostiRic.Size = New System.Drawing.Size(97, 17)
		Me.lblDeskCostiRic.TabIndex = 21
		Me.lblDeskCostiRic.Text = "Totale Acq/Ven :"
		'
		'frameNote
		'
		Me.frameNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frameNote.BackColor = System.Drawing.Color.Transparent
		Me.frameNote.Controls.Add(Me.lblDettaglio)
		Me.frameNote.Controls.Add(Me.Label1)
		Me.frameNote.ForeColor = System.Drawing.Color.Black
		Me.frameNote.Location = New System.Drawing.Point(632, 570)
		Me.frameNote.Name = "frameNote"
		Me.frameNote.Padding = New System.Windows.Forms.Padding(0)
		Me.frameNote.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameNote.Size = New System.Drawing.Size(369, 65)
		Me.frameNote.TabIndex = 18
		Me.frameNote.TabStop = False
		'
		'lblDettaglio
		'
		Me.lblDettaglio.BackColor = System.Drawing.Color.Transparent
		Me.lblDettaglio.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDettaglio.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDettaglio.ForeColor = System.Drawing.Color.Black
		Me.lblDettaglio.Location = New System.Drawing.Point(136, 10)
		Me.lblDettaglio.Name = "lblDettaglio"
		Me.lblDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDettaglio.Size = New System.Drawing.Size(225, 49)
		Me.lblDettaglio.TabIndex = 34
		Me.lblDettaglio.Text = "Sono disponibili i dettagli  di ogni singola fattura nella riga sottostante la sua riga"
		Me.lblDettaglio.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(113, 41)
		Me.Label1.TabIndex = 19
		Me.Label1.Text = "NOTA:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
		Me.StatusBar1.TabIndex = 13
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "righe :"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		Me._StatusBar1_Panel2.AutoSize = False
		Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(105, 22)
		Me._StatusBar1_Panel2.Text = "Costi/Ricavi :"
		Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel3
		'
		Me._StatusBar1_Panel3.AutoSize = False
		Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(105, 22)
		Me._StatusBar1_Panel3.Text = "Ritenute :"
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel4
		'
		Me._StatusBar1_Panel4.AutoSize = False
		Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(115, 22)
		Me._StatusBar1_Panel4.Text = "Val. Reg Iva 1:"
		Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.AutoSize = False
		Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel5.Text = "imponib. :"
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel6
		'
		Me._StatusBar1_Panel6.AutoSize = False
		Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel7
		'
		Me._StatusBar1_Panel7.AutoSize = False
		Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frameTop
		'
		Me.frameTop.BackColor = System.Drawing.Color.Transparent
		Me.frameTop.Controls.Add(Me.PdfButton)
		Me.frameTop.Controls.Add(Me.cmdPrint)
		Me.frameTop.Controls.Add(Me.cmdXLS)
		Me.frameTop.Controls.Add(Me.cmdExit)
		Me.frameTop.ForeColor = System.Drawing.Color.Black
		Me.frameTop.Location = New System.Drawing.Point(3, 0)
		Me.frameTop.Name = "frameTop"
		Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
		Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTop.Size = New System.Drawing.Size(185, 67)
		Me.frameTop.TabIndex = 17
		Me.frameTop.TabStop = False
		'
		'PdfButton
		'
		Me.PdfButton.BackColor = System.Drawing.Color.White
		Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
		Me.PdfButton.Location = New System.Drawing.Point(96, 13)
		Me.PdfButton.Name = "cmdPDF"
		Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PdfButton.Size = New System.Drawing.Size(40, 41)
		Me.PdfButton.TabIndex = 57
		Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.PdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.PdfButton.UseVisualStyleBackColor = False
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXLS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(139, 13)
		Me.cmdXLS.Name = "cmdXLS"
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(40, 41)
		Me.cmdXLS.TabIndex = 11
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdXLS.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.Location = New System.Drawing.Point(6, 13)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(42, 41)
		Me.cmdExit.TabIndex = 12
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'FrameBottom
		'
		Me.FrameBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.FrameBottom.BackColor = System.Drawing.Color.Transparent
		Me.FrameBottom.Controls.Add(Me.Label7)
		Me.FrameBottom.Controls.Add(Me.lblTrovate)
		Me.FrameBottom.ForeColor = System.Drawing.Color.Black
		Me.FrameBottom.Location = New System.Drawing.Point(8, 570)
		Me.FrameBottom.Name = "FrameBottom"
		Me.FrameBottom.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameBottom.Size = New System.Drawing.Size(103, 65)
		Me.FrameBottom.TabIndex = 14
		Me.FrameBottom.TabStop = False
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(8, 16)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(89, 17)
		Me.Label7.TabIndex = 16
		Me.Label7.Text = "Righe trovate :"
		'
		'lblTrovate
		'
		Me.lblTrovate.BackColor = System.Drawing.SystemColors.Window
		Me.lblTrovate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTrovate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTrovate.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTrovate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTrovate.Location = New System.Drawing.Point(32, 35)
		Me.lblTrovate.Name = "lblTrovate"
		Me.lblTrovate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTrovate.Size = New System.Drawing.Size(33, 22)
		Me.lblTrovate.TabIndex = 15
		Me.lblTrovate.Text = "0.00"
		Me.lblTrovate.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'FlexConti
		'
		Me.FlexConti.AllowUserToAddRows = False
		Me.FlexConti.AllowUserToDeleteRows = False
		Me.FlexConti.AllowUserToResizeColumns = False
		Me.FlexConti.AllowUserToResizeRows = False
		Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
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
		Me.FlexConti.DecimalSeparator = "."c
		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexConti.EnableHeadersVisualStyles = False
		Me.FlexConti.ExtendLastCol = False
		Me.FlexConti.FixedCols = 0
		Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexConti.IsNewTable = False
		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexConti.LeftCol = 0
		Me.FlexConti.Location = New System.Drawing.Point(3, 71)
		Me.FlexConti.Name = "FlexConti"
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(998, 49)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 9
		'
		'ProgressBar
		'
		Me.ProgressBar.Location = New System.Drawing.Point(8, 168)
		Me.ProgressBar.Name = "ProgressBar"
		Me.ProgressBar.Size = New System.Drawing.Size(945, 25)
		Me.ProgressBar.TabIndex = 26
		Me.ProgressBar.Visible = False
		'
		'labelfondo
		'
		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelfondo.ForeColor = System.Drawing.Color.Black
		Me.labelfondo.Location = New System.Drawing.Point(8, 200)
		Me.labelfondo.Name = "labelfondo"
		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelfondo.Size = New System.Drawing.Size(353, 17)
		Me.labelfondo.TabIndex = 28
		Me.labelfondo.Text = "labelfondo"
		Me.labelfondo.Visible = False
		'
		'labeltop
		'
		Me.labeltop.BackColor = System.Drawing.Color.Transparent
		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
		Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labeltop.ForeColor = System.Drawing.Color.Black
		Me.labeltop.Location = New System.Drawing.Point(8, 152)
		Me.labeltop.Name = "labeltop"
		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labeltop.Size = New System.Drawing.Size(353, 17)
		Me.labeltop.TabIndex = 27
		Me.labeltop.Text = "labeltop"
		Me.labeltop.Visible = False
		'
		'FattureAcquisto
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(1004, 661)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.frameTotali)
		Me.Controls.Add(Me.frameNote)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.frameTop)
		Me.Controls.Add(Me.FrameBottom)
		Me.Controls.Add(Me.FlexConti)
		Me.Controls.Add(Me.ProgressBar)
		Me.Controls.Add(Me.labelfondo)
		Me.Controls.Add(Me.labeltop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FattureAcquisto"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Documenti di debito/credito ..."
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.frameTotali.ResumeLayout(False)
		Me.frameNote.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.frameTop.ResumeLayout(False)
		Me.FrameBottom.ResumeLayout(False)
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
