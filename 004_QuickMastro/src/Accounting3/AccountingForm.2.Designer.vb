Namespace Accounting3
Partial Friend Class AccountingForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		_components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingForm))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.ToolTipHint = New System.Windows.Forms.ToolTip(_components)
    Me.chkShowIBAN = New System.Windows.Forms.CheckBox()
    Me.cmdLoadDati = New System.Windows.Forms.Button()
    Me.chkScadeAutomatico = New System.Windows.Forms.CheckBox()
    Me.cmdContaMultipla = New System.Windows.Forms.Button()
    Me.cmdElabora = New System.Windows.Forms.Button()
    Me.cmdSplit = New System.Windows.Forms.Button()
    Me.cmdPrint = New System.Windows.Forms.Button()
    Me.btnRipresaScad = New System.Windows.Forms.Button()
    Me.frameFiltro = New System.Windows.Forms.GroupBox()
    Me.chkMostraNC = New System.Windows.Forms.CheckBox()
    Me.mskConto = New mrTextbox.mrTextbox()
    Me.mskData2 = New mrTextbox.mrTextbox()
    Me.mskData1 = New mrTextbox.mrTextbox()
    Me.txtNumFattura = New mrTextbox.mrTextbox()
    Me.txtTipoPagamento = New mrTextbox.mrTextbox()
    Me.txtNumReg = New mrTextbox.mrTextbox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.labelCliForni = New System.Windows.Forms.Label()
    Me.Frame1 = New System.Windows.Forms.GroupBox()
    Me.txtSelezioneClick = New mrTextbox.mrTextbox()
    Me.chkTabSemplificata = New System.Windows.Forms.CheckBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.chkDataScadenza = New System.Windows.Forms.CheckBox()
    Me.chkSelTutti = New System.Windows.Forms.CheckBox()
    Me.frameTop = New System.Windows.Forms.GroupBox()
    Me.cmdPDF = New System.Windows.Forms.Button()
    Me.cmdXLS = New System.Windows.Forms.Button()
    Me.cmdExit = New System.Windows.Forms.Button()
    Me.FrameBottom = New System.Windows.Forms.GroupBox()
    Me.lblTotaleSel = New System.Windows.Forms.Label()
    Me.lblSelezioni = New System.Windows.Forms.Label()
    Me.lblConsiglio = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblTotale = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.lblTrovate = New System.Windows.Forms.Label()
    Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
    Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
    Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel()
    Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
    Me.ProgressBar = New System.Windows.Forms.ProgressBar()
    Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
    Me.labeltop = New System.Windows.Forms.Label()
    Me.labelfondo = New System.Windows.Forms.Label()
    Me.cmdSendEmail = New System.Windows.Forms.Button()
    Me.frameFiltro.SuspendLayout()
    Me.Frame1.SuspendLayout()
    Me.frameTop.SuspendLayout()
    Me.FrameBottom.SuspendLayout()
    Me.StatusBar1.SuspendLayout()
    CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'chkShowIBAN
    '
    Me.chkShowIBAN.BackColor = System.Drawing.Color.Transparent
    Me.chkShowIBAN.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkShowIBAN.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkShowIBAN.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chkShowIBAN.Location = New System.Drawing.Point(144, 114)
    Me.chkShowIBAN.Name = Resources2.StringTable.GetString2(682448)
    Me.chkShowIBAN.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkShowIBAN.Size = New System.Drawing.Size(86, 18)
    Me.chkShowIBAN.TabIndex = 40
    Me.chkShowIBAN.Text = Resources2.StringTable.GetString2(682474)
    Me.ToolTipHint.SetToolTip(Me.chkShowIBAN, Resources2.StringTable.GetString2(682500))
    Me.chkShowIBAN.UseVisualStyleBackColor = False
    Me.chkShowIBAN.Visible = False
    '
    'cmdLoadDati
    '
    Me.cmdLoadDati.BackColor = System.Drawing.Color.White
    Me.cmdLoadDati.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdLoadDati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdLoadDati.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdLoadDati.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(682632)), System.Drawing.Image)
    Me.cmdLoadDati.ImageAlign = System.Drawing.ContentAlignment.TopLeft
    Me.cmdLoadDati.Location = New System.Drawing.Point(236, 97)
    Me.cmdLoadDati.Name = Resources2.StringTable.GetString2(682670)
    Me.cmdLoadDati.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdLoadDati.Size = New System.Drawing.Size(76, 37)
    Me.cmdLoadDati.TabIndex = 6
    Me.cmdLoadDati.Text = Resources2.StringTable.GetString2(47590)
    Me.cmdLoadDati.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.cmdLoadDati, Resources2.StringTable.GetString2(676278))
    Me.cmdLoadDati.UseVisualStyleBackColor = False
    '
    'chkScadeAutomatico
    '
    Me.chkScadeAutomatico.BackColor = System.Drawing.Color.Transparent
    Me.chkScadeAutomatico.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkScadeAutomatico.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkScadeAutomatico.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chkScadeAutomatico.Location = New System.Drawing.Point(9, 31)
    Me.chkScadeAutomatico.Name = Resources2.StringTable.GetString2(682696)
    Me.chkScadeAutomatico.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkScadeAutomatico.Size = New System.Drawing.Size(294, 19)
    Me.chkScadeAutomatico.TabIndex = 43
    Me.chkScadeAutomatico.Text = Resources2.StringTable.GetString2(682736)
    Me.ToolTipHint.SetToolTip(Me.chkScadeAutomatico, Resources2.StringTable.GetString2(682826))
    Me.chkScadeAutomatico.UseVisualStyleBackColor = False
    '
    'cmdContaMultipla
    '
    Me.cmdContaMultipla.BackColor = System.Drawing.Color.White
    Me.cmdContaMultipla.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdContaMultipla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdContaMultipla.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdContaMultipla.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdContaMultipla.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(682938)), System.Drawing.Image)
    Me.cmdContaMultipla.ImageAlign = System.Drawing.ContentAlignment.TopLeft
    Me.cmdContaMultipla.Location = New System.Drawing.Point(327, 96)
    Me.cmdContaMultipla.Name = Resources2.StringTable.GetString2(682986)
    Me.cmdContaMultipla.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdContaMultipla.Size = New System.Drawing.Size(159, 37)
    Me.cmdContaMultipla.TabIndex = 37
    Me.cmdContaMultipla.Text = Resources2.StringTable.GetString2(683022)
    Me.cmdContaMultipla.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.cmdContaMultipla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.cmdContaMultipla, Resources2.StringTable.GetString2(683108))
    Me.cmdContaMultipla.UseVisualStyleBackColor = False
    '
    'cmdElabora
    '
    Me.cmdElabora.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.cmdElabora.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdElabora.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdElabora.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdElabora.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdElabora.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(380282)), System.Drawing.Image)
    Me.cmdElabora.ImageAlign = System.Drawing.ContentAlignment.TopLeft
    Me.cmdElabora.Location = New System.Drawing.Point(140, 96)
    Me.cmdElabora.Name = Resources2.StringTable.GetString2(380318)
    Me.cmdElabora.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdElabora.Size = New System.Drawing.Size(182, 37)
    Me.cmdElabora.TabIndex = 35
    Me.cmdElabora.Text = Resources2.StringTable.GetString2(683314)
    Me.cmdElabora.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.cmdElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.cmdElabora, Resources2.StringTable.GetString2(683398))
    Me.cmdElabora.UseVisualStyleBackColor = False
    '
    'cmdSplit
    '
    Me.cmdSplit.BackColor = System.Drawing.Color.White
    Me.cmdSplit.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdSplit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdSplit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdSplit.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdSplit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(683602)), System.Drawing.Image)
    Me.cmdSplit.Location = New System.Drawing.Point(9, 96)
    Me.cmdSplit.Name = Resources2.StringTable.GetString2(683634)
    Me.cmdSplit.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdSplit.Size = New System.Drawing.Size(126, 37)
    Me.cmdSplit.TabIndex = 24
    Me.cmdSplit.Text = Resources2.StringTable.GetString2(683654)
    Me.cmdSplit.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.cmdSplit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.cmdSplit, Resources2.StringTable.GetString2(683704))
    Me.cmdSplit.UseVisualStyleBackColor = False
    '
    'cmdPrint
    '
    Me.cmdPrint.BackColor = System.Drawing.Color.White
    Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
    Me.cmdPrint.Location = New System.Drawing.Point(50, 9)
    Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
    Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdPrint.Size = New System.Drawing.Size(43, 42)
    Me.cmdPrint.TabIndex = 8
    Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
    Me.cmdPrint.UseVisualStyleBackColor = False
    '
    'btnRipresaScad
    '
    Me.btnRipresaScad.BackColor = System.Drawing.Color.White
    Me.btnRipresaScad.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnRipresaScad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnRipresaScad.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnRipresaScad.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnRipresaScad.ImageAlign = System.Drawing.ContentAlignment.TopLeft
    Me.btnRipresaScad.Location = New System.Drawing.Point(4, 97)
    Me.btnRipresaScad.Name = Resources2.StringTable.GetString2(683854)
    Me.btnRipresaScad.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnRipresaScad.Size = New System.Drawing.Size(90, 36)
    Me.btnRipresaScad.TabIndex = 46
    Me.btnRipresaScad.Text = Resources2.StringTable.GetString2(683886)
    Me.btnRipresaScad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.btnRipresaScad, Resources2.StringTable.GetString2(683108))
    Me.btnRipresaScad.UseVisualStyleBackColor = False
    '
    'frameFiltro
    '
    Me.frameFiltro.BackColor = System.Drawing.Color.Transparent
    Me.frameFiltro.Controls.Add(Me.chkMostraNC)
    Me.frameFiltro.Controls.Add(Me.chkShowIBAN)
    Me.frameFiltro.Controls.Add(Me.cmdLoadDati)
    Me.frameFiltro.Controls.Add(Me.mskConto)
    Me.frameFiltro.Controls.Add(Me.mskData2)
    Me.frameFiltro.Controls.Add(Me.mskData1)
    Me.frameFiltro.Controls.Add(Me.txtNumFattura)
    Me.frameFiltro.Controls.Add(Me.txtTipoPagamento)
    Me.frameFiltro.Controls.Add(Me.txtNumReg)
    Me.frameFiltro.Controls.Add(Me.Label10)
    Me.frameFiltro.Controls.Add(Me.Label8)
    Me.frameFiltro.Controls.Add(Me.Label9)
    Me.frameFiltro.Controls.Add(Me.Label5)
    Me.frameFiltro.Controls.Add(Me.Label4)
    Me.frameFiltro.Controls.Add(Me.labelCliForni)
    Me.frameFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frameFiltro.ForeColor = System.Drawing.Color.Black
    Me.frameFiltro.Location = New System.Drawing.Point(182, -6)
    Me.frameFiltro.Name = Resources2.StringTable.GetString2(531686)
    Me.frameFiltro.Padding = New System.Windows.Forms.Padding(0)
    Me.frameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.frameFiltro.Size = New System.Drawing.Size(320, 139)
    Me.frameFiltro.TabIndex = 29
    Me.frameFiltro.TabStop = False
    '
    'chkMostraNC
    '
    Me.chkMostraNC.BackColor = System.Drawing.Color.Transparent
    Me.chkMostraNC.Checked = True
    Me.chkMostraNC.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkMostraNC.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkMostraNC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkMostraNC.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chkMostraNC.Location = New System.Drawing.Point(6, 115)
    Me.chkMostraNC.Name = Resources2.StringTable.GetString2(683928)
    Me.chkMostraNC.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkMostraNC.Size = New System.Drawing.Size(137, 17)
    Me.chkMostraNC.TabIndex = 41
    Me.chkMostraNC.Text = Resources2.StringTable.GetString2(683954)
    Me.chkMostraNC.UseVisualStyleBackColor = False
    '
    'mskConto
    '
    Me.mskConto.AllowEmptyDateTextValue = False
    Me.mskConto.AllowNegative = False
    Me.mskConto.AutoTab = False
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
    Me.mskConto.InputType = mrTextbox.mrTextbox._IType.INT
    Me.mskConto.IsTextToBeSelected = False
    Me.mskConto.Location = New System.Drawing.Point(100, 43)
    Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.mskConto.MaxLength = 50
    Me.mskConto.MaxNumber = 0
    Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.mskConto.MinNumber = 0
    Me.mskConto.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.mskConto.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.mskConto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.mskConto.mrTextType = mrTextbox.mrTextbox._TextType.L
    Me.mskConto.Name = Resources2.StringTable.GetString2(203246)
    Me.mskConto.NegativeAllowed = False
    Me.mskConto.NumericEmptyIsNotZero = False
    Me.mskConto.Range = False
    Me.mskConto.RangeMax = 0.0R
    Me.mskConto.RangeMin = 0.0R
    Me.mskConto.ShortcutsEnabled = False
    Me.mskConto.ShowCalendar = False
    Me.mskConto.Size = New System.Drawing.Size(97, 21)
    Me.mskConto.TabIndex = 2
    Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.mskConto.ValidCharaters = ""
    Me.mskConto.Value = New Date(2024, 7, 10, 17, 2, 26, 318)
    Me.mskConto.WhatType = mrTextbox.mrTextbox._TextType.L
    '
    'mskData2
    '
    Me.mskData2.AllowEmptyDateTextValue = False
    Me.mskData2.AllowNegative = False
    Me.mskData2.AutoTab = False
    Me.mskData2.BorderColor = System.Drawing.Color.Black
    Me.mskData2.BP = True
    Me.mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
    Me.mskData2.CMcut = Resources2.StringTable.GetString2(17832)
    Me.mskData2.CMdel = Resources2.StringTable.GetString2(17842)
    Me.mskData2.CMpaste = Resources2.StringTable.GetString2(17852)
    Me.mskData2.CtlEnabled = True
    Me.mskData2.DecimalPlaces = 0
    Me.mskData2.DecimalSign = Resources2.StringTable.GetString2(584)
    Me.mskData2.ErrorBeep = True
    Me.mskData2.Flash = False
    Me.mskData2.InputType = mrTextbox.mrTextbox._IType.DAT_OR_INT
    Me.mskData2.IsTextToBeSelected = False
    Me.mskData2.Location = New System.Drawing.Point(226, 15)
    Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.mskData2.MaxLength = 10
    Me.mskData2.MaxNumber = 0
    Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.mskData2.MinNumber = 0
    Me.mskData2.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.mskData2.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.mskData2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.mskData2.mrTextType = mrTextbox.mrTextbox._TextType.DAT_OR_INT
    Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
    Me.mskData2.NegativeAllowed = False
    Me.mskData2.NumericEmptyIsNotZero = False
    Me.mskData2.Range = False
    Me.mskData2.RangeMax = 0.0R
    Me.mskData2.RangeMin = 0.0R
    Me.mskData2.ShortcutsEnabled = False
    Me.mskData2.ShowCalendar = True
    Me.mskData2.Size = New System.Drawing.Size(88, 21)
    Me.mskData2.TabIndex = 1
    Me.mskData2.Text = Resources2.StringTable.GetString2(665150)
    Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.mskData2.ValidCharaters = ""
    Me.mskData2.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
    Me.mskData2.WhatType = mrTextbox.mrTextbox._TextType.DAT_OR_INT
    '
    'mskData1
    '
    Me.mskData1.AllowEmptyDateTextValue = False
    Me.mskData1.AllowNegative = False
    Me.mskData1.AutoTab = False
    Me.mskData1.BorderColor = System.Drawing.Color.Black
    Me.mskData1.BP = True
    Me.mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
    Me.mskData1.CMcut = Resources2.StringTable.GetString2(17832)
    Me.mskData1.CMdel = Resources2.StringTable.GetString2(17842)
    Me.mskData1.CMpaste = Resources2.StringTable.GetString2(17852)
    Me.mskData1.CtlEnabled = True
    Me.mskData1.DecimalPlaces = 0
    Me.mskData1.DecimalSign = Resources2.StringTable.GetString2(584)
    Me.mskData1.ErrorBeep = True
    Me.mskData1.Flash = False
    Me.mskData1.InputType = mrTextbox.mrTextbox._IType.DAT_OR_INT
    Me.mskData1.IsTextToBeSelected = False
    Me.mskData1.Location = New System.Drawing.Point(100, 15)
    Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.mskData1.MaxLength = 10
    Me.mskData1.MaxNumber = 0
    Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.mskData1.MinNumber = 0
    Me.mskData1.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.mskData1.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.mskData1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.mskData1.mrTextType = mrTextbox.mrTextbox._TextType.DAT_OR_INT
    Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
    Me.mskData1.NegativeAllowed = False
    Me.mskData1.NumericEmptyIsNotZero = False
    Me.mskData1.Range = False
    Me.mskData1.RangeMax = 0.0R
    Me.mskData1.RangeMin = 0.0R
    Me.mskData1.ShortcutsEnabled = False
    Me.mskData1.ShowCalendar = True
    Me.mskData1.Size = New System.Drawing.Size(88, 21)
    Me.mskData1.TabIndex = 0
    Me.mskData1.Text = Resources2.StringTable.GetString2(665150)
    Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.mskData1.ValidCharaters = ""
    Me.mskData1.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
    Me.mskData1.WhatType = mrTextbox.mrTextbox._TextType.DAT_OR_INT
    '
    'txtNumFattura
    '
    Me.txtNumFattura.AllowEmptyDateTextValue = False
    Me.txtNumFattura.AllowNegative = False
    Me.txtNumFattura.AutoTab = False
    Me.txtNumFattura.BorderColor = System.Drawing.Color.Black
    Me.txtNumFattura.BP = False
    Me.txtNumFattura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtNumFattura.CMcopy = Resources2.StringTable.GetString2(17820)
    Me.txtNumFattura.CMcut = Resources2.StringTable.GetString2(17832)
    Me.txtNumFattura.CMdel = Resources2.StringTable.GetString2(17842)
    Me.txtNumFattura.CMpaste = Resources2.StringTable.GetString2(17852)
    Me.txtNumFattura.CtlEnabled = True
    Me.txtNumFattura.DecimalPlaces = 0
    Me.txtNumFattura.DecimalSign = Resources2.StringTable.GetString2(584)
    Me.txtNumFattura.ErrorBeep = False
    Me.txtNumFattura.Flash = False
    Me.txtNumFattura.InputType = mrTextbox.mrTextbox._IType.INT
    Me.txtNumFattura.IsTextToBeSelected = False
    Me.txtNumFattura.Location = New System.Drawing.Point(100, 65)
    Me.txtNumFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.txtNumFattura.MaxLength = 15
    Me.txtNumFattura.MaxNumber = 0
    Me.txtNumFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.txtNumFattura.MinNumber = 0
    Me.txtNumFattura.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.txtNumFattura.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.txtNumFattura.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.txtNumFattura.mrTextType = mrTextbox.mrTextbox._TextType.L
    Me.txtNumFattura.Name = Resources2.StringTable.GetString2(676968)
    Me.txtNumFattura.NegativeAllowed = False
    Me.txtNumFattura.NumericEmptyIsNotZero = False
    Me.txtNumFattura.Range = False
    Me.txtNumFattura.RangeMax = 0.0R
    Me.txtNumFattura.RangeMin = 0.0R
    Me.txtNumFattura.ShortcutsEnabled = False
    Me.txtNumFattura.ShowCalendar = False
    Me.txtNumFattura.Size = New System.Drawing.Size(76, 21)
    Me.txtNumFattura.TabIndex = 4
    Me.txtNumFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.txtNumFattura.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.txtNumFattura.ValidCharaters = ""
    Me.txtNumFattura.Value = New Date(2024, 7, 10, 17, 2, 26, 350)
    Me.txtNumFattura.WhatType = mrTextbox.mrTextbox._TextType.L
    '
    'txtTipoPagamento
    '
    Me.txtTipoPagamento.AllowEmptyDateTextValue = False
    Me.txtTipoPagamento.AllowNegative = False
    Me.txtTipoPagamento.AutoTab = False
    Me.txtTipoPagamento.BorderColor = System.Drawing.Color.Black
    Me.txtTipoPagamento.BP = False
    Me.txtTipoPagamento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtTipoPagamento.CMcopy = Resources2.StringTable.GetString2(17820)
    Me.txtTipoPagamento.CMcut = Resources2.StringTable.GetString2(17832)
    Me.txtTipoPagamento.CMdel = Resources2.StringTable.GetString2(17842)
    Me.txtTipoPagamento.CMpaste = Resources2.StringTable.GetString2(17852)
    Me.txtTipoPagamento.CtlEnabled = True
    Me.txtTipoPagamento.DecimalPlaces = 0
    Me.txtTipoPagamento.DecimalSign = Resources2.StringTable.GetString2(584)
    Me.txtTipoPagamento.ErrorBeep = False
    Me.txtTipoPagamento.Flash = False
    Me.txtTipoPagamento.InputType = mrTextbox.mrTextbox._IType.INT
    Me.txtTipoPagamento.IsTextToBeSelected = False
    Me.txtTipoPagamento.Location = New System.Drawing.Point(100, 88)
    Me.txtTipoPagamento.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.txtTipoPagamento.MaxLength = 10
    Me.txtTipoPagamento.MaxNumber = 0
    Me.txtTipoPagamento.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.txtTipoPagamento.MinNumber = 0
    Me.txtTipoPagamento.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.txtTipoPagamento.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.txtTipoPagamento.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.txtTipoPagamento.mrTextType = mrTextbox.mrTextbox._TextType.L
    Me.txtTipoPagamento.Name = Resources2.StringTable.GetString2(676598)
    Me.txtTipoPagamento.NegativeAllowed = False
    Me.txtTipoPagamento.NumericEmptyIsNotZero = False
    Me.txtTipoPagamento.Range = False
    Me.txtTipoPagamento.RangeMax = 0.0R
    Me.txtTipoPagamento.RangeMin = 0.0R
    Me.txtTipoPagamento.ShortcutsEnabled = False
    Me.txtTipoPagamento.ShowCalendar = False
    Me.txtTipoPagamento.Size = New System.Drawing.Size(57, 21)
    Me.txtTipoPagamento.TabIndex = 5
    Me.txtTipoPagamento.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.txtTipoPagamento.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.txtTipoPagamento.ValidCharaters = ""
    Me.txtTipoPagamento.Value = New Date(2024, 7, 10, 17, 2, 26, 354)
    Me.txtTipoPagamento.WhatType = mrTextbox.mrTextbox._TextType.L
    '
    'txtNumReg
    '
    Me.txtNumReg.AllowEmptyDateTextValue = False
    Me.txtNumReg.AllowNegative = False
    Me.txtNumReg.AutoTab = False
    Me.txtNumReg.BorderColor = System.Drawing.Color.Black
    Me.txtNumReg.BP = False
    Me.txtNumReg.CMcopy = Resources2.StringTable.GetString2(17820)
    Me.txtNumReg.CMcut = Resources2.StringTable.GetString2(17832)
    Me.txtNumReg.CMdel = Resources2.StringTable.GetString2(17842)
    Me.txtNumReg.CMpaste = Resources2.StringTable.GetString2(17852)
    Me.txtNumReg.CtlEnabled = True
    Me.txtNumReg.DecimalPlaces = 0
    Me.txtNumReg.DecimalSign = Resources2.StringTable.GetString2(584)
    Me.txtNumReg.ErrorBeep = False
    Me.txtNumReg.Flash = False
    Me.txtNumReg.InputType = mrTextbox.mrTextbox._IType.INT
    Me.txtNumReg.IsTextToBeSelected = False
    Me.txtNumReg.Location = New System.Drawing.Point(286, 42)
    Me.txtNumReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.txtNumReg.MaxLength = 1
    Me.txtNumReg.MaxNumber = 0
    Me.txtNumReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.txtNumReg.MinNumber = 0
    Me.txtNumReg.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.txtNumReg.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.txtNumReg.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.txtNumReg.mrTextType = mrTextbox.mrTextbox._TextType.L
    Me.txtNumReg.Name = Resources2.StringTable.GetString2(676634)
    Me.txtNumReg.NegativeAllowed = False
    Me.txtNumReg.NumericEmptyIsNotZero = False
    Me.txtNumReg.Range = False
    Me.txtNumReg.RangeMax = 0.0R
    Me.txtNumReg.RangeMin = 0.0R
    Me.txtNumReg.ShortcutsEnabled = False
    Me.txtNumReg.ShowCalendar = False
    Me.txtNumReg.Size = New System.Drawing.Size(25, 21)
    Me.txtNumReg.TabIndex = 3
    Me.txtNumReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.txtNumReg.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.txtNumReg.ValidCharaters = ""
    Me.txtNumReg.Value = New Date(2024, 7, 10, 17, 2, 26, 358)
    Me.txtNumReg.WhatType = mrTextbox.mrTextbox._TextType.L
    '
    'Label10
    '
    Me.Label10.BackColor = System.Drawing.Color.Transparent
    Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.ForeColor = System.Drawing.Color.Black
    Me.Label10.Location = New System.Drawing.Point(210, 46)
    Me.Label10.Name = Resources2.StringTable.GetString2(27888)
    Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label10.Size = New System.Drawing.Size(74, 17)
    Me.Label10.TabIndex = 36
    Me.Label10.Text = Resources2.StringTable.GetString2(677172)
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label8
    '
    Me.Label8.BackColor = System.Drawing.Color.Transparent
    Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label8.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.ForeColor = System.Drawing.Color.Black
    Me.Label8.Location = New System.Drawing.Point(0, 92)
    Me.Label8.Name = Resources2.StringTable.GetString2(39408)
    Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label8.Size = New System.Drawing.Size(99, 17)
    Me.Label8.TabIndex = 34
    Me.Label8.Text = Resources2.StringTable.GetString2(677138)
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label9
    '
    Me.Label9.BackColor = System.Drawing.Color.Transparent
    Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label9.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.ForeColor = System.Drawing.Color.Black
    Me.Label9.Location = New System.Drawing.Point(0, 71)
    Me.Label9.Name = Resources2.StringTable.GetString2(39558)
    Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label9.Size = New System.Drawing.Size(99, 17)
    Me.Label9.TabIndex = 33
    Me.Label9.Text = Resources2.StringTable.GetString2(417158)
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Black
    Me.Label5.Location = New System.Drawing.Point(5, 19)
    Me.Label5.Name = Resources2.StringTable.GetString2(48104)
    Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label5.Size = New System.Drawing.Size(91, 17)
    Me.Label5.TabIndex = 32
    Me.Label5.Text = Resources2.StringTable.GetString2(683996)
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Black
    Me.Label4.Location = New System.Drawing.Point(206, 19)
    Me.Label4.Name = Resources2.StringTable.GetString2(26920)
    Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label4.Size = New System.Drawing.Size(17, 17)
    Me.Label4.TabIndex = 31
    Me.Label4.Text = Resources2.StringTable.GetString2(115124)
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'labelCliForni
    '
    Me.labelCliForni.BackColor = System.Drawing.Color.Transparent
    Me.labelCliForni.Cursor = System.Windows.Forms.Cursors.Default
    Me.labelCliForni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelCliForni.ForeColor = System.Drawing.Color.Black
    Me.labelCliForni.Location = New System.Drawing.Point(3, 48)
    Me.labelCliForni.Name = Resources2.StringTable.GetString2(517690)
    Me.labelCliForni.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.labelCliForni.Size = New System.Drawing.Size(96, 15)
    Me.labelCliForni.TabIndex = 30
    Me.labelCliForni.Text = Resources2.StringTable.GetString2(520618)
    Me.labelCliForni.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.Color.Transparent
    Me.Frame1.Controls.Add(Me.txtSelezioneClick)
    Me.Frame1.Controls.Add(Me.chkTabSemplificata)
    Me.Frame1.Controls.Add(Me.Label3)
    Me.Frame1.Controls.Add(Me.chkScadeAutomatico)
    Me.Frame1.Controls.Add(Me.chkDataScadenza)
    Me.Frame1.Controls.Add(Me.chkSelTutti)
    Me.Frame1.Controls.Add(Me.cmdContaMultipla)
    Me.Frame1.Controls.Add(Me.cmdElabora)
    Me.Frame1.Controls.Add(Me.cmdSplit)
    Me.Frame1.ForeColor = System.Drawing.Color.Black
    Me.Frame1.Location = New System.Drawing.Point(514, -5)
    Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
    Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
    Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame1.Size = New System.Drawing.Size(488, 138)
    Me.Frame1.TabIndex = 23
    Me.Frame1.TabStop = False
    '
    'txtSelezioneClick
    '
    Me.txtSelezioneClick.AllowEmptyDateTextValue = False
    Me.txtSelezioneClick.AllowNegative = False
    Me.txtSelezioneClick.AutoTab = False
    Me.txtSelezioneClick.BorderColor = System.Drawing.Color.Black
    Me.txtSelezioneClick.BP = False
    Me.txtSelezioneClick.CMcopy = Resources2.StringTable.GetString2(17820)
    Me.txtSelezioneClick.CMcut = Resources2.StringTable.GetString2(17832)
    Me.txtSelezioneClick.CMdel = Resources2.StringTable.GetString2(17842)
    Me.txtSelezioneClick.CMpaste = Resources2.StringTable.GetString2(17852)
    Me.txtSelezioneClick.CtlEnabled = True
    Me.txtSelezioneClick.DecimalPlaces = 0
    Me.txtSelezioneClick.DecimalSign = Resources2.StringTable.GetString2(584)
    Me.txtSelezioneClick.ErrorBeep = False
    Me.txtSelezioneClick.Flash = False
    Me.txtSelezioneClick.InputType = mrTextbox.mrTextbox._IType.INT
    Me.txtSelezioneClick.IsTextToBeSelected = False
    Me.txtSelezioneClick.Location = New System.Drawing.Point(258, 69)
    Me.txtSelezioneClick.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    Me.txtSelezioneClick.MaxLength = 50
    Me.txtSelezioneClick.MaxNumber = 0
    Me.txtSelezioneClick.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.txtSelezioneClick.MinNumber = 0
    Me.txtSelezioneClick.mrAlignment = mrTextbox.mrTextbox._Alignment.L
    Me.txtSelezioneClick.mrAppearance = mrTextbox.mrTextbox._Appearance.F
    Me.txtSelezioneClick.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.F
    Me.txtSelezioneClick.mrTextType = mrTextbox.mrTextbox._TextType.L
    Me.txtSelezioneClick.Name = Resources2.StringTable.GetString2(684024)
    Me.txtSelezioneClick.NegativeAllowed = False
    Me.txtSelezioneClick.NumericEmptyIsNotZero = False
    Me.txtSelezioneClick.Range = False
    Me.txtSelezioneClick.RangeMax = 0.0R
    Me.txtSelezioneClick.RangeMin = 0.0R
    Me.txtSelezioneClick.ShortcutsEnabled = False
    Me.txtSelezioneClick.ShowCalendar = False
    Me.txtSelezioneClick.Size = New System.Drawing.Size(226, 20)
    Me.txtSelezioneClick.TabIndex = 45
    Me.txtSelezioneClick.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
    Me.txtSelezioneClick.TriPosition = mrTextbox.mrTextbox._TriPos.R
    Me.txtSelezioneClick.ValidCharaters = ""
    Me.txtSelezioneClick.Value = New Date(2024, 7, 10, 17, 2, 26, 318)
    Me.txtSelezioneClick.WhatType = mrTextbox.mrTextbox._TextType.L
    '
    'chkTabSemplificata
    '
    Me.chkTabSemplificata.BackColor = System.Drawing.Color.Transparent
    Me.chkTabSemplificata.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkTabSemplificata.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkTabSemplificata.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chkTabSemplificata.Location = New System.Drawing.Point(9, 73)
    Me.chkTabSemplificata.Name = Resources2.StringTable.GetString2(684062)
    Me.chkTabSemplificata.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkTabSemplificata.Size = New System.Drawing.Size(298, 19)
    Me.chkTabSemplificata.TabIndex = 44
    Me.chkTabSemplificata.Text = Resources2.StringTable.GetString2(684102)
    Me.chkTabSemplificata.UseVisualStyleBackColor = False
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Black
    Me.Label3.Location = New System.Drawing.Point(256, 14)
    Me.Label3.Name = Resources2.StringTable.GetString2(40018)
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(228, 65)
    Me.Label3.TabIndex = 25
    Me.Label3.Text = Resources2.StringTable.GetString2(684168)
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'chkDataScadenza
    '
    Me.chkDataScadenza.BackColor = System.Drawing.Color.Transparent
    Me.chkDataScadenza.Checked = True
    Me.chkDataScadenza.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkDataScadenza.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkDataScadenza.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkDataScadenza.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chkDataScadenza.Location = New System.Drawing.Point(9, 9)
    Me.chkDataScadenza.Name = Resources2.StringTable.GetString2(676350)
    Me.chkDataScadenza.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkDataScadenza.Size = New System.Drawing.Size(301, 22)
    Me.chkDataScadenza.TabIndex = 41
    Me.chkDataScadenza.Text = Resources2.StringTable.GetString2(684496)
    Me.chkDataScadenza.UseVisualStyleBackColor = False
    '
    'chkSelTutti
    '
    Me.chkSelTutti.BackColor = System.Drawing.Color.Transparent
    Me.chkSelTutti.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkSelTutti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkSelTutti.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chkSelTutti.Location = New System.Drawing.Point(9, 52)
    Me.chkSelTutti.Name = Resources2.StringTable.GetString2(621584)
    Me.chkSelTutti.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkSelTutti.Size = New System.Drawing.Size(298, 19)
    Me.chkSelTutti.TabIndex = 38
    Me.chkSelTutti.Text = Resources2.StringTable.GetString2(676506)
    Me.chkSelTutti.UseVisualStyleBackColor = False
    '
    'frameTop
    '
    Me.frameTop.BackColor = System.Drawing.Color.Transparent
    Me.frameTop.Controls.Add(Me.cmdSendEmail)
    Me.frameTop.Controls.Add(Me.btnRipresaScad)
    Me.frameTop.Controls.Add(Me.cmdPDF)
    Me.frameTop.Controls.Add(Me.cmdXLS)
    Me.frameTop.Controls.Add(Me.cmdPrint)
    Me.frameTop.Controls.Add(Me.cmdExit)
    Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frameTop.Location = New System.Drawing.Point(1, -5)
    Me.frameTop.Name = Resources2.StringTable.GetString2(35980)
    Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
    Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.frameTop.Size = New System.Drawing.Size(171, 138)
    Me.frameTop.TabIndex = 19
    Me.frameTop.TabStop = False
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
    Me.cmdPDF.Location = New System.Drawing.Point(50, 53)
    Me.cmdPDF.Name = Resources2.StringTable.GetString2(52876)
    Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdPDF.Size = New System.Drawing.Size(43, 42)
    Me.cmdPDF.TabIndex = 45
    Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.cmdPDF.UseVisualStyleBackColor = False
    '
    'cmdXLS
    '
    Me.cmdXLS.BackColor = System.Drawing.Color.White
    Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
    Me.cmdXLS.Location = New System.Drawing.Point(4, 53)
    Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
    Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdXLS.Size = New System.Drawing.Size(43, 42)
    Me.cmdXLS.TabIndex = 9
    Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.cmdXLS.UseVisualStyleBackColor = False
    '
    'cmdExit
    '
    Me.cmdExit.BackColor = System.Drawing.Color.White
    Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
    Me.cmdExit.Location = New System.Drawing.Point(4, 9)
    Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
    Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdExit.Size = New System.Drawing.Size(43, 42)
    Me.cmdExit.TabIndex = 10
    Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.cmdExit.UseVisualStyleBackColor = False
    '
    'FrameBottom
    '
    Me.FrameBottom.BackColor = System.Drawing.Color.Transparent
    Me.FrameBottom.Controls.Add(Me.lblTotaleSel)
    Me.FrameBottom.Controls.Add(Me.lblSelezioni)
    Me.FrameBottom.Controls.Add(Me.lblConsiglio)
    Me.FrameBottom.Controls.Add(Me.Label1)
    Me.FrameBottom.Controls.Add(Me.lblTotale)
    Me.FrameBottom.Controls.Add(Me.Label2)
    Me.FrameBottom.Controls.Add(Me.Label6)
    Me.FrameBottom.Controls.Add(Me.Label7)
    Me.FrameBottom.Controls.Add(Me.lblTrovate)
    Me.FrameBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.FrameBottom.ForeColor = System.Drawing.Color.Black
    Me.FrameBottom.Location = New System.Drawing.Point(0, 574)
    Me.FrameBottom.Name = Resources2.StringTable.GetString2(517752)
    Me.FrameBottom.Padding = New System.Windows.Forms.Padding(0)
    Me.FrameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.FrameBottom.Size = New System.Drawing.Size(1004, 65)
    Me.FrameBottom.TabIndex = 12
    Me.FrameBottom.TabStop = False
    '
    'lblTotaleSel
    '
    Me.lblTotaleSel.BackColor = System.Drawing.SystemColors.Window
    Me.lblTotaleSel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblTotaleSel.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblTotaleSel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTotaleSel.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lblTotaleSel.Location = New System.Drawing.Point(392, 40)
    Me.lblTotaleSel.Name = Resources2.StringTable.GetString2(684568)
    Me.lblTotaleSel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblTotaleSel.Size = New System.Drawing.Size(121, 20)
    Me.lblTotaleSel.TabIndex = 21
    Me.lblTotaleSel.Text = Resources2.StringTable.GetString2(1580)
    Me.lblTotaleSel.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblSelezioni
    '
    Me.lblSelezioni.BackColor = System.Drawing.SystemColors.Window
    Me.lblSelezioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblSelezioni.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblSelezioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSelezioni.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lblSelezioni.Location = New System.Drawing.Point(392, 16)
    Me.lblSelezioni.Name = Resources2.StringTable.GetString2(684596)
    Me.lblSelezioni.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblSelezioni.Size = New System.Drawing.Size(57, 20)
    Me.lblSelezioni.TabIndex = 13
    Me.lblSelezioni.Text = Resources2.StringTable.GetString2(1580)
    Me.lblSelezioni.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblConsiglio
    '
    Me.lblConsiglio.BackColor = System.Drawing.Color.Transparent
    Me.lblConsiglio.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblConsiglio.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblConsiglio.ForeColor = System.Drawing.Color.Black
    Me.lblConsiglio.Location = New System.Drawing.Point(657, 16)
    Me.lblConsiglio.Name = Resources2.StringTable.GetString2(677250)
    Me.lblConsiglio.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblConsiglio.Size = New System.Drawing.Size(329, 17)
    Me.lblConsiglio.TabIndex = 22
    Me.lblConsiglio.Text = Resources2.StringTable.GetString2(677278)
    Me.lblConsiglio.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!)
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(260, 44)
    Me.Label1.Name = Resources2.StringTable.GetString2(26440)
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(133, 17)
    Me.Label1.TabIndex = 20
    Me.Label1.Text = Resources2.StringTable.GetString2(684624)
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblTotale
    '
    Me.lblTotale.BackColor = System.Drawing.SystemColors.Window
    Me.lblTotale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblTotale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTotale.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lblTotale.Location = New System.Drawing.Point(117, 40)
    Me.lblTotale.Name = Resources2.StringTable.GetString2(27804)
    Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblTotale.Size = New System.Drawing.Size(113, 20)
    Me.lblTotale.TabIndex = 18
    Me.lblTotale.Text = Resources2.StringTable.GetString2(1580)
    Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Black
    Me.Label2.Location = New System.Drawing.Point(8, 44)
    Me.Label2.Name = Resources2.StringTable.GetString2(27502)
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(109, 17)
    Me.Label2.TabIndex = 17
    Me.Label2.Text = Resources2.StringTable.GetString2(232720)
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!)
    Me.Label6.ForeColor = System.Drawing.Color.Black
    Me.Label6.Location = New System.Drawing.Point(272, 19)
    Me.Label6.Name = Resources2.StringTable.GetString2(48020)
    Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label6.Size = New System.Drawing.Size(121, 17)
    Me.Label6.TabIndex = 16
    Me.Label6.Text = Resources2.StringTable.GetString2(592064)
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label7
    '
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.ForeColor = System.Drawing.Color.Black
    Me.Label7.Location = New System.Drawing.Point(8, 19)
    Me.Label7.Name = Resources2.StringTable.GetString2(39706)
    Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label7.Size = New System.Drawing.Size(109, 17)
    Me.Label7.TabIndex = 15
    Me.Label7.Text = Resources2.StringTable.GetString2(521946)
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblTrovate
    '
    Me.lblTrovate.BackColor = System.Drawing.SystemColors.Window
    Me.lblTrovate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblTrovate.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblTrovate.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTrovate.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lblTrovate.Location = New System.Drawing.Point(117, 16)
    Me.lblTrovate.Name = Resources2.StringTable.GetString2(517820)
    Me.lblTrovate.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblTrovate.Size = New System.Drawing.Size(57, 20)
    Me.lblTrovate.TabIndex = 14
    Me.lblTrovate.Text = Resources2.StringTable.GetString2(1580)
    Me.lblTrovate.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'StatusBar1
    '
    Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
    Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9})
    Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
    Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
    Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
    Me.StatusBar1.SizingGrip = False
    Me.StatusBar1.TabIndex = 11
    '
    '_StatusBar1_Panel1
    '
    Me._StatusBar1_Panel1.AutoSize = False
    Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
    Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
    Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
    Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(157128)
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
    Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
    Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(684662)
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
    Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
    Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(684696)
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
    Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
    Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(684732)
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
    Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
    Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(684768)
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
    Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
    Me._StatusBar1_Panel6.Size = New System.Drawing.Size(61, 22)
    Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(684810)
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
    Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
    Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(684842)
    Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    '_StatusBar1_Panel8
    '
    Me._StatusBar1_Panel8.AutoSize = False
    Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
    Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
    Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
    Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(684876)
    Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    '_StatusBar1_Panel9
    '
    Me._StatusBar1_Panel9.AutoSize = False
    Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
    Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
    Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
    Me._StatusBar1_Panel9.Size = New System.Drawing.Size(96, 22)
    Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(684912)
    Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'FlexConti
    '
    Me.FlexConti.AllowUserToAddRows = False
    Me.FlexConti.AllowUserToDeleteRows = False
    Me.FlexConti.AllowUserToResizeColumns = False
    Me.FlexConti.AllowUserToResizeRows = False
    Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FlexConti.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
    Me.FlexConti.BackgroundColor = System.Drawing.Color.WhiteSmoke
    Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.FlexConti.CausesValidation = False
    Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.FlexConti.ClipSeparators = ""
    Me.FlexConti.ColSel = 0
    Me.FlexConti.ColumCount = 0
    Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.FlexConti.DateFormat = Resources2.StringTable.GetString2(99166)
    Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
    Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
    Me.FlexConti.EnableHeadersVisualStyles = False
    Me.FlexConti.ExtendLastCol = False
    Me.FlexConti.FixedCols = 0
    Me.FlexConti.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
    Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
    Me.FlexConti.IsNewTable = False
    Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
    Me.FlexConti.LeftCol = 0
    Me.FlexConti.Location = New System.Drawing.Point(11, 136)
    Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
    Me.FlexConti.NextCurrentCol = -1
    Me.FlexConti.NextCurrentRow = -1
    Me.FlexConti.OnEnterGoNextCol = True
    Me.FlexConti.Row = 0
    Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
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
    Me.FlexConti.Size = New System.Drawing.Size(981, 47)
    Me.FlexConti.StandardTab = True
    Me.FlexConti.StopPaint = False
    Me.FlexConti.TabIndex = 7
    '
    'ProgressBar
    '
    Me.ProgressBar.Location = New System.Drawing.Point(41, 208)
    Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
    Me.ProgressBar.Size = New System.Drawing.Size(937, 25)
    Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
    Me.ProgressBar.TabIndex = 26
    Me.ProgressBar.Value = 100
    '
    'labeltop
    '
    Me.labeltop.BackColor = System.Drawing.Color.Transparent
    Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
    Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labeltop.ForeColor = System.Drawing.Color.Black
    Me.labeltop.Location = New System.Drawing.Point(41, 190)
    Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
    Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.labeltop.Size = New System.Drawing.Size(353, 17)
    Me.labeltop.TabIndex = 28
    Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
    '
    'labelfondo
    '
    Me.labelfondo.BackColor = System.Drawing.Color.Transparent
    Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
    Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelfondo.ForeColor = System.Drawing.Color.Black
    Me.labelfondo.Location = New System.Drawing.Point(41, 240)
    Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
    Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.labelfondo.Size = New System.Drawing.Size(353, 17)
    Me.labelfondo.TabIndex = 27
    Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
    '
    'cmdSendEmail
    '
    Me.cmdSendEmail.BackColor = System.Drawing.Color.White
    Me.cmdSendEmail.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdSendEmail.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.cmdSendEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdSendEmail.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdSendEmail.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdSendEmail.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(477304)), System.Drawing.Image)
    Me.cmdSendEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.cmdSendEmail.Location = New System.Drawing.Point(95, 9)
    Me.cmdSendEmail.Name = Resources2.StringTable.GetString2(477344)
    Me.cmdSendEmail.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
    Me.cmdSendEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdSendEmail.Size = New System.Drawing.Size(73, 42)
    Me.cmdSendEmail.TabIndex = 30
    Me.cmdSendEmail.Text = Resources2.StringTable.GetString2(477372)
    Me.cmdSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.cmdSendEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipHint.SetToolTip(Me.cmdSendEmail, Resources2.StringTable.GetString2(684942))
    Me.cmdSendEmail.UseVisualStyleBackColor = False
    '
    'AccountingForm
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.Color.Silver
    Me.ClientSize = New System.Drawing.Size(1004, 661)
    Me.Controls.Add(Me.FlexConti)
    Me.Controls.Add(Me.ProgressBar)
    Me.Controls.Add(Me.labeltop)
    Me.Controls.Add(Me.labelfondo)
    Me.Controls.Add(Me.frameFiltro)
    Me.Controls.Add(Me.Frame1)
    Me.Controls.Add(Me.frameTop)
    Me.Controls.Add(Me.FrameBottom)
    Me.Controls.Add(Me.StatusBar1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ForeColor = System.Drawing.Color.Black
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(3, 30)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = Resources2.StringTable.GetString2(685040)
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = Resources2.StringTable.GetString2(315352)
    Me.frameFiltro.ResumeLayout(False)
    Me.frameFiltro.PerformLayout()
    Me.Frame1.ResumeLayout(False)
    Me.Frame1.PerformLayout()
    Me.frameTop.ResumeLayout(False)
    Me.FrameBottom.ResumeLayout(False)
    Me.StatusBar1.ResumeLayout(False)
    Me.StatusBar1.PerformLayout()
    CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
#End Region

    End Class
End Namespace
