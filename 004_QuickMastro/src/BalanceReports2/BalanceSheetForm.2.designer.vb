Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BalanceSheetForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdStatistica = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.FramePercento = New System.Windows.Forms.GroupBox()
		Me.txtFiltroPercentuale = New mrTextbox.mrTextbox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.LabelPercento = New System.Windows.Forms.Label()
		Me.cmbFontSize = New System.Windows.Forms.ComboBox()
		Me.chkCodContiOff = New System.Windows.Forms.CheckBox()
		Me.chkDataStampa = New System.Windows.Forms.CheckBox()
		Me.chkSoloEconomico = New System.Windows.Forms.CheckBox()
		Me.frameTotali = New System.Windows.Forms.GroupBox()
		Me.lblRisultatoAnte = New System.Windows.Forms.Label()
		Me.lblDeskRisultatoAnte = New System.Windows.Forms.Label()
		Me.lblDeskRisultato = New System.Windows.Forms.Label()
		Me.lblRisultato = New System.Windows.Forms.Label()
		Me.lblCosti = New System.Windows.Forms.Label()
		Me.lblRicavi = New System.Windows.Forms.Label()
		Me.lblPassivo = New System.Windows.Forms.Label()
		Me.lblAttivo = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ExportDialog = New System.Windows.Forms.SaveFileDialog()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.SSTab = New System.Windows.Forms.TabControl()
		Me.TabPageBilancio = New System.Windows.Forms.TabPage()
		Me.flexBilancio = New UC_FLEXGRID.UC_DataGridView()
		Me.TabPageBilComparativo = New System.Windows.Forms.TabPage()
		Me._FlexBilancioComparativo = New UC_FLEXGRID.UC_DataGridView()
		Me.TabPageCEAnalitico = New System.Windows.Forms.TabPage()
		Me._FlexBilancio_4 = New UC_FLEXGRID.UC_DataGridView()
		Me._SSTab_Tab_SP = New System.Windows.Forms.TabPage()
		Me._FlexBilancio_0 = New UC_FLEXGRID.UC_DataGridView()
		Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage()
		Me._FlexBilancio_1 = New UC_FLEXGRID.UC_DataGridView()
		Me._SSTab_TabPage2 = New System.Windows.Forms.TabPage()
		Me._FlexBilancio_2 = New UC_FLEXGRID.UC_DataGridView()
		Me.TabPagOrdine = New System.Windows.Forms.TabPage()
		Me._FlexBilancio_3 = New UC_FLEXGRID.UC_DataGridView()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblHelp = New System.Windows.Forms.Label()
		Me.tabHelper = New System.Windows.Forms.TabControl()
		Me.cmdXLS = New System.Windows.Forms.Button()
		Me.cmdPDF = New System.Windows.Forms.Button()
		Me.FramePercento.SuspendLayout()
		Me.frameTotali.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SSTab.SuspendLayout()
		Me.TabPageBilancio.SuspendLayout()
		CType(Me.flexBilancio, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPageBilComparativo.SuspendLayout()
		CType(Me._FlexBilancioComparativo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPageCEAnalitico.SuspendLayout()
		CType(Me._FlexBilancio_4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._SSTab_Tab_SP.SuspendLayout()
		CType(Me._FlexBilancio_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._SSTab_TabPage1.SuspendLayout()
		CType(Me._FlexBilancio_1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._SSTab_TabPage2.SuspendLayout()
		CType(Me._FlexBilancio_2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPagOrdine.SuspendLayout()
		CType(Me._FlexBilancio_3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdStatistica
		'
		Me.cmdStatistica.BackColor = System.Drawing.Color.White
		Me.cmdStatistica.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStatistica.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdStatistica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdStatistica.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdStatistica.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStatistica.Location = New System.Drawing.Point(118, 15)
		Me.cmdStatistica.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdStatistica.Name = Resources2.StringTable.GetString2(738070)
		Me.cmdStatistica.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStatistica.Size = New System.Drawing.Size(141, 36)
		Me.cmdStatistica.TabIndex = 29
		Me.cmdStatistica.Text = Resources2.StringTable.GetString2(738100)
		Me.HelpToolTip.SetToolTip(Me.cmdStatistica, Resources2.StringTable.GetString2(738200))
		Me.cmdStatistica.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.Location = New System.Drawing.Point(10, 2)
		Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(71, 41)
		Me.cmdExit.TabIndex = 3
		Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.HelpToolTip.SetToolTip(Me.cmdExit, Resources2.StringTable.GetString2(49088))
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(165, 2)
		Me.cmdPrint.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(36, 41)
		Me.cmdPrint.TabIndex = 1
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.HelpToolTip.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'FramePercento
		'
		Me.FramePercento.BackColor = System.Drawing.Color.Transparent
		Me.FramePercento.Controls.Add(Me.cmdStatistica)
		Me.FramePercento.Controls.Add(Me.txtFiltroPercentuale)
		Me.FramePercento.Controls.Add(Me.Label7)
		Me.FramePercento.Controls.Add(Me.LabelPercento)
		Me.FramePercento.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FramePercento.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FramePercento.Location = New System.Drawing.Point(659, -3)
		Me.FramePercento.Margin = New System.Windows.Forms.Padding(2)
		Me.FramePercento.Name = Resources2.StringTable.GetString2(738274)
		Me.FramePercento.Padding = New System.Windows.Forms.Padding(0)
		Me.FramePercento.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FramePercento.Size = New System.Drawing.Size(265, 61)
		Me.FramePercento.TabIndex = 28
		Me.FramePercento.TabStop = False
		Me.FramePercento.Visible = False
		'
		'txtFiltroPercentuale
		'
		Me.txtFiltroPercentuale.AllowEmptyDateTextValue = False
		Me.txtFiltroPercentuale.AllowNegative = True
		Me.txtFiltroPercentuale.AutoTab = False
		Me.txtFiltroPercentuale.BorderColor = System.Drawing.Color.Black
		Me.txtFiltroPercentuale.BP = False
		Me.txtFiltroPercentuale.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtFiltroPercentuale.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtFiltroPercentuale.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtFiltroPercentuale.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtFiltroPercentuale.CtlEnabled = True
		Me.txtFiltroPercentuale.DecimalPlaces = 2
		Me.txtFiltroPercentuale.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtFiltroPercentuale.ErrorBeep = False
		Me.txtFiltroPercentuale.Flash = False
		Me.txtFiltroPercentuale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFiltroPercentuale.InputType = mrTextbox.mrTextbox._IType.Numeric
		Me.txtFiltroPercentuale.IsTextToBeSelected = False
		Me.txtFiltroPercentuale.Location = New System.Drawing.Point(38, 32)
		Me.txtFiltroPercentuale.Margin = New System.Windows.Forms.Padding(2)
		Me.txtFiltroPercentuale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroPercentuale.MaxLength = 4
		Me.txtFiltroPercentuale.MaxNumber = 0
		Me.txtFiltroPercentuale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroPercentuale.MinNumber = 0
		Me.txtFiltroPercentuale.mrAlignment = 0
		Me.txtFiltroPercentuale.mrAppearance = 0
		Me.txtFiltroPercentuale.mrBorderStyle = 2
		Me.txtFiltroPercentuale.mrTextType = 1
		Me.txtFiltroPercentuale.Name = Resources2.StringTable.GetString2(738304)
		Me.txtFiltroPercentuale.NegativeAllowed = True
		Me.txtFiltroPercentuale.NumericEmptyIsNotZero = False
		Me.txtFiltroPercentuale.Range = False
		Me.txtFiltroPercentuale.RangeMax = CType(0, Double)
		Me.txtFiltroPercentuale.RangeMin = CType(0, Double)
		Me.txtFiltroPercentuale.ShortcutsEnabled = False
		Me.txtFiltroPercentuale.ShowCalendar = False
		Me.txtFiltroPercentuale.Size = New System.Drawing.Size(38, 23)
		Me.txtFiltroPercentuale.TabIndex = 30
		Me.txtFiltroPercentuale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtFiltroPercentuale.TriangleColor = mrTextbox.mrTextbox._TriColor.Brown
		Me.txtFiltroPercentuale.TriPosition = mrTextbox.mrTextbox._TriPos.None
		Me.txtFiltroPercentuale.ValidCharaters = ""
		Me.txtFiltroPercentuale.Value = New Date(2024, 9, 12, 12, 9, 54, 261)
		Me.txtFiltroPercentuale.WhatType = 1
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.Label7.Location = New System.Drawing.Point(3, 6)
		Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label7.Name = Resources2.StringTable.GetString2(39706)
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(111, 28)
		Me.Label7.TabIndex = 32
		Me.Label7.Text = Resources2.StringTable.GetString2(738348)
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'LabelPercento
		'
		Me.LabelPercento.BackColor = System.Drawing.Color.Transparent
		Me.LabelPercento.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelPercento.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelPercento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.LabelPercento.Location = New System.Drawing.Point(81, 37)
		Me.LabelPercento.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.LabelPercento.Name = Resources2.StringTable.GetString2(738404)
		Me.LabelPercento.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelPercento.Size = New System.Drawing.Size(19, 13)
		Me.LabelPercento.TabIndex = 31
		Me.LabelPercento.Text = Resources2.StringTable.GetString2(1458)
		Me.LabelPercento.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'cmbFontSize
		'
		Me.cmbFontSize.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFontSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFontSize.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbFontSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFontSize.Items.AddRange(New Object() {Resources2.StringTable.GetString2(46104), Resources2.StringTable.GetString2(46098), Resources2.StringTable.GetString2(45960), Resources2.StringTable.GetString2(14904), Resources2.StringTable.GetString2(173948), Resources2.StringTable.GetString2(173956), Resources2.StringTable.GetString2(291790), Resources2.StringTable.GetString2(291798), Resources2.StringTable.GetString2(291806)})
		Me.cmbFontSize.Location = New System.Drawing.Point(621, 32)
		Me.cmbFontSize.Margin = New System.Windows.Forms.Padding(2)
		Me.cmbFontSize.Name = Resources2.StringTable.GetString2(291814)
		Me.cmbFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFontSize.Size = New System.Drawing.Size(32, 19)
		Me.cmbFontSize.TabIndex = 24
		Me.cmbFontSize.Visible = False
		'
		'chkCodContiOff
		'
		Me.chkCodContiOff.BackColor = System.Drawing.Color.Transparent
		Me.chkCodContiOff.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCodContiOff.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCodContiOff.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.chkCodContiOff.Location = New System.Drawing.Point(444, 6)
		Me.chkCodContiOff.Margin = New System.Windows.Forms.Padding(2)
		Me.chkCodContiOff.Name = Resources2.StringTable.GetString2(738434)
		Me.chkCodContiOff.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCodContiOff.Size = New System.Drawing.Size(211, 17)
		Me.chkCodContiOff.TabIndex = 23
		Me.chkCodContiOff.Text = Resources2.StringTable.GetString2(738466)
		Me.chkCodContiOff.UseVisualStyleBackColor = False
		'
		'chkDataStampa
		'
		Me.chkDataStampa.BackColor = System.Drawing.Color.Transparent
		Me.chkDataStampa.Checked = True
		Me.chkDataStampa.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDataStampa.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDataStampa.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDataStampa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.chkDataStampa.Location = New System.Drawing.Point(245, 24)
		Me.chkDataStampa.Margin = New System.Windows.Forms.Padding(2)
		Me.chkDataStampa.Name = Resources2.StringTable.GetString2(304046)
		Me.chkDataStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDataStampa.Size = New System.Drawing.Size(223, 32)
		Me.chkDataStampa.TabIndex = 22
		Me.chkDataStampa.Text = Resources2.StringTable.GetString2(304076)
		Me.chkDataStampa.UseVisualStyleBackColor = False
		'
		'chkSoloEconomico
		'
		Me.chkSoloEconomico.BackColor = System.Drawing.Color.Transparent
		Me.chkSoloEconomico.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSoloEconomico.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSoloEconomico.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.chkSoloEconomico.Location = New System.Drawing.Point(245, 6)
		Me.chkSoloEconomico.Margin = New System.Windows.Forms.Padding(2)
		Me.chkSoloEconomico.Name = Resources2.StringTable.GetString2(738542)
		Me.chkSoloEconomico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSoloEconomico.Size = New System.Drawing.Size(179, 17)
		Me.chkSoloEconomico.TabIndex = 21
		Me.chkSoloEconomico.Text = Resources2.StringTable.GetString2(738578)
		Me.chkSoloEconomico.UseVisualStyleBackColor = False
		'
		'frameTotali
		'
		Me.frameTotali.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frameTotali.BackColor = System.Drawing.Color.Transparent
		Me.frameTotali.Controls.Add(Me.lblRisultatoAnte)
		Me.frameTotali.Controls.Add(Me.lblDeskRisultatoAnte)
		Me.frameTotali.Controls.Add(Me.lblDeskRisultato)
		Me.frameTotali.Controls.Add(Me.lblRisultato)
		Me.frameTotali.Controls.Add(Me.lblCosti)
		Me.frameTotali.Controls.Add(Me.lblRicavi)
		Me.frameTotali.Controls.Add(Me.lblPassivo)
		Me.frameTotali.Controls.Add(Me.lblAttivo)
		Me.frameTotali.Controls.Add(Me.Label4)
		Me.frameTotali.Controls.Add(Me.Label3)
		Me.frameTotali.Controls.Add(Me.Label2)
		Me.frameTotali.Controls.Add(Me.Label1)
		Me.frameTotali.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76956), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameTotali.ForeColor = System.Drawing.SystemColors.WindowText
		Me.frameTotali.Location = New System.Drawing.Point(6, 583)
		Me.frameTotali.Margin = New System.Windows.Forms.Padding(2)
		Me.frameTotali.Name = Resources2.StringTable.GetString2(521116)
		Me.frameTotali.Padding = New System.Windows.Forms.Padding(0)
		Me.frameTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTotali.Size = New System.Drawing.Size(1002, 54)
		Me.frameTotali.TabIndex = 8
		Me.frameTotali.TabStop = False
		'
		'lblRisultatoAnte
		'
		Me.lblRisultatoAnte.BackColor = System.Drawing.SystemColors.Window
		Me.lblRisultatoAnte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblRisultatoAnte.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRisultatoAnte.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRisultatoAnte.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblRisultatoAnte.Location = New System.Drawing.Point(877, 30)
		Me.lblRisultatoAnte.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblRisultatoAnte.Name = Resources2.StringTable.GetString2(738636)
		Me.lblRisultatoAnte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRisultatoAnte.Size = New System.Drawing.Size(121, 20)
		Me.lblRisultatoAnte.TabIndex = 20
		Me.lblRisultatoAnte.Text = Resources2.StringTable.GetString2(702148)
		Me.lblRisultatoAnte.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblDeskRisultatoAnte
		'
		Me.lblDeskRisultatoAnte.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskRisultatoAnte.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskRisultatoAnte.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDeskRisultatoAnte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.lblDeskRisultatoAnte.Location = New System.Drawing.Point(748, 17)
		Me.lblDeskRisultatoAnte.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblDeskRisultatoAnte.Name = Resources2.StringTable.GetString2(738672)
		Me.lblDeskRisultatoAnte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskRisultatoAnte.Size = New System.Drawing.Size(126, 33)
		Me.lblDeskRisultatoAnte.TabIndex = 19
		Me.lblDeskRisultatoAnte.Text = Resources2.StringTable.GetString2(738716)
		Me.lblDeskRisultatoAnte.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblDeskRisultato
		'
		Me.lblDeskRisultato.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskRisultato.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskRisultato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDeskRisultato.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.lblDeskRisultato.Location = New System.Drawing.Point(473, 18)
		Me.lblDeskRisultato.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblDeskRisultato.Name = Resources2.StringTable.GetString2(738792)
		Me.lblDeskRisultato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskRisultato.Size = New System.Drawing.Size(144, 33)
		Me.lblDeskRisultato.TabIndex = 18
		Me.lblDeskRisultato.Text = Resources2.StringTable.GetString2(738828)
		Me.lblDeskRisultato.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblRisultato
		'
		Me.lblRisultato.BackColor = System.Drawing.SystemColors.Window
		Me.lblRisultato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblRisultato.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRisultato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRisultato.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblRisultato.Location = New System.Drawing.Point(620, 31)
		Me.lblRisultato.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblRisultato.Name = Resources2.StringTable.GetString2(702228)
		Me.lblRisultato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRisultato.Size = New System.Drawing.Size(121, 20)
		Me.lblRisultato.TabIndex = 17
		Me.lblRisultato.Text = Resources2.StringTable.GetString2(702148)
		Me.lblRisultato.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblCosti
		'
		Me.lblCosti.BackColor = System.Drawing.SystemColors.Window
		Me.lblCosti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCosti.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCosti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCosti.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblCosti.Location = New System.Drawing.Point(347, 33)
		Me.lblCosti.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblCosti.Name = Resources2.StringTable.GetString2(310084)
		Me.lblCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCosti.Size = New System.Drawing.Size(121, 20)
		Me.lblCosti.TabIndex = 16
		Me.lblCosti.Text = Resources2.StringTable.GetString2(621386)
		Me.lblCosti.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblRicavi
		'
		Me.lblRicavi.BackColor = System.Drawing.SystemColors.Window
		Me.lblRicavi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblRicavi.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRicavi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRicavi.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblRicavi.Location = New System.Drawing.Point(347, 8)
		Me.lblRicavi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblRicavi.Name = Resources2.StringTable.GetString2(310130)
		Me.lblRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRicavi.Size = New System.Drawing.Size(121, 20)
		Me.lblRicavi.TabIndex = 15
		Me.lblRicavi.Text = Resources2.StringTable.GetString2(621346)
		Me.lblRicavi.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblPassivo
		'
		Me.lblPassivo.BackColor = System.Drawing.SystemColors.Window
		Me.lblPassivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblPassivo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPassivo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPassivo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblPassivo.Location = New System.Drawing.Point(102, 33)
		Me.lblPassivo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblPassivo.Name = Resources2.StringTable.GetString2(738904)
		Me.lblPassivo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPassivo.Size = New System.Drawing.Size(121, 20)
		Me.lblPassivo.TabIndex = 14
		Me.lblPassivo.Text = Resources2.StringTable.GetString2(738928)
		Me.lblPassivo.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblAttivo
		'
		Me.lblAttivo.BackColor = System.Drawing.SystemColors.Window
		Me.lblAttivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblAttivo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAttivo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAttivo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblAttivo.Location = New System.Drawing.Point(102, 8)
		Me.lblAttivo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblAttivo.Name = Resources2.StringTable.GetString2(738946)
		Me.lblAttivo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAttivo.Size = New System.Drawing.Size(121, 20)
		Me.lblAttivo.TabIndex = 13
		Me.lblAttivo.Text = Resources2.StringTable.GetString2(738968)
		Me.lblAttivo.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(229, 12)
		Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label4.Name = Resources2.StringTable.GetString2(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(114, 13)
		Me.Label4.TabIndex = 12
		Me.Label4.Text = Resources2.StringTable.GetString2(702198)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(229, 35)
		Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label3.Name = Resources2.StringTable.GetString2(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(114, 13)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = Resources2.StringTable.GetString2(702170)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(6, 35)
		Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(91, 13)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = Resources2.StringTable.GetString2(738984)
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(6, 12)
		Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(91, 13)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = Resources2.StringTable.GetString2(739016)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
		Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 5
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(997, 22)
		Me._StatusBar1_Panel1.Spring = True
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SSTab
		'
		Me.SSTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SSTab.Controls.Add(Me.TabPageBilancio)
		Me.SSTab.Controls.Add(Me.TabPageBilComparativo)
		Me.SSTab.Controls.Add(Me.TabPageCEAnalitico)
		Me.SSTab.Controls.Add(Me._SSTab_Tab_SP)
		Me.SSTab.Controls.Add(Me._SSTab_TabPage1)
		Me.SSTab.Controls.Add(Me._SSTab_TabPage2)
		Me.SSTab.Controls.Add(Me.TabPagOrdine)
		Me.SSTab.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab.ItemSize = New System.Drawing.Size(42, 26)
		Me.SSTab.Location = New System.Drawing.Point(1, 69)
		Me.SSTab.Margin = New System.Windows.Forms.Padding(2)
		Me.SSTab.Name = Resources2.StringTable.GetString2(306482)
		Me.SSTab.SelectedIndex = 0
		Me.SSTab.Size = New System.Drawing.Size(1007, 493)
		Me.SSTab.TabIndex = 4
		'
		'TabPageBilancio
		'
		Me.TabPageBilancio.BackColor = System.Drawing.Color.LightGray
		Me.TabPageBilancio.Controls.Add(Me.flexBilancio)
		Me.TabPageBilancio.Location = New System.Drawing.Point(4, 30)
		Me.TabPageBilancio.Margin = New System.Windows.Forms.Padding(2)
		Me.TabPageBilancio.Name = Resources2.StringTable.GetString2(739046)
		Me.TabPageBilancio.Size = New System.Drawing.Size(999, 459)
		Me.TabPageBilancio.TabIndex = 6
		Me.TabPageBilancio.Text = Resources2.StringTable.GetString2(739080)
		'
		'flexBilancio
		'
		Me.flexBilancio.AllowUserToAddRows = False
		Me.flexBilancio.AllowUserToDeleteRows = False
		Me.flexBilancio.AllowUserToResizeColumns = False
		Me.flexBilancio.AllowUserToResizeRows = False
		Me.flexBilancio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.flexBilancio.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexBilancio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexBilancio.CausesValidation = False
		Me.flexBilancio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexBilancio.ClipSeparators = ""
		Me.flexBilancio.ColSel = 0
		Me.flexBilancio.ColumCount = 0
		Me.flexBilancio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexBilancio.ColumnHeadersHeight = 29
		Me.flexBilancio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexBilancio.DateFormat = Resources2.StringTable.GetString2(1114)
		Me.flexBilancio.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.flexBilancio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
		Me.flexBilancio.EnableHeadersVisualStyles = False
		Me.flexBilancio.ExtendLastCol = False
		Me.flexBilancio.FixedCols = 0
		Me.flexBilancio.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexBilancio.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexBilancio.IsNewTable = False
		Me.flexBilancio.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexBilancio.LeftCol = 0
		Me.flexBilancio.Location = New System.Drawing.Point(0, 0)
		Me.flexBilancio.Margin = New System.Windows.Forms.Padding(2)
		Me.flexBilancio.Name = Resources2.StringTable.GetString2(739108)
		Me.flexBilancio.NextCurrentCol = -1
		Me.flexBilancio.NextCurrentRow = -1
		Me.flexBilancio.OnEnterGoNextCol = True
		Me.flexBilancio.Row = 0
		Me.flexBilancio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexBilancio.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.flexBilancio.RowHeadersVisible = False
		Me.flexBilancio.RowHeadersWidth = 51
		Me.flexBilancio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexBilancio.RowSel = 0
		Me.flexBilancio.ScrollTrack = True
		Me.flexBilancio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexBilancio.SetGridStyle = 7
		Me.flexBilancio.ShowCellToolTips = False
		Me.flexBilancio.Size = New System.Drawing.Size(999, 459)
		Me.flexBilancio.StandardTab = True
		Me.flexBilancio.StopPaint = False
		Me.flexBilancio.TabIndex = 1
		'
		'TabPageBilComparativo
		'
		Me.TabPageBilComparativo.Controls.Add(Me._FlexBilancioComparativo)
		Me.TabPageBilComparativo.Location = New System.Drawing.Point(4, 30)
		Me.TabPageBilComparativo.Margin = New System.Windows.Forms.Padding(2)
		Me.TabPageBilComparativo.Name = Resources2.StringTable.GetString2(739136)
		Me.TabPageBilComparativo.Size = New System.Drawing.Size(999, 459)
		Me.TabPageBilComparativo.TabIndex = 5
		Me.TabPageBilComparativo.Text = Resources2.StringTable.GetString2(739182)
		Me.TabPageBilComparativo.UseVisualStyleBackColor = True
		'
		'_FlexBilancioComparativo
		'
		Me._FlexBilancioComparativo.AllowUserToAddRows = False
		Me._FlexBilancioComparativo.AllowUserToDeleteRows = False
		Me._FlexBilancioComparativo.AllowUserToResizeColumns = False
		Me._FlexBilancioComparativo.AllowUserToResizeRows = False
		Me._FlexBilancioComparativo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._FlexBilancioComparativo.BackColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancioComparativo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FlexBilancioComparativo.CausesValidation = False
		Me._FlexBilancioComparativo.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me._FlexBilancioComparativo.ClipSeparators = ""
		Me._FlexBilancioComparativo.ColSel = 0
		Me._FlexBilancioComparativo.ColumCount = 0
		Me._FlexBilancioComparativo.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me._FlexBilancioComparativo.ColumnHeadersHeight = 29
		Me._FlexBilancioComparativo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me._FlexBilancioComparativo.DateFormat = Resources2.StringTable.GetString2(1114)
		Me._FlexBilancioComparativo.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me._FlexBilancioComparativo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me._FlexBilancioComparativo.EnableHeadersVisualStyles = False
		Me._FlexBilancioComparativo.ExtendLastCol = False
		Me._FlexBilancioComparativo.FixedCols = 0
		Me._FlexBilancioComparativo.ForeColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancioComparativo.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me._FlexBilancioComparativo.IsNewTable = False
		Me._FlexBilancioComparativo.IsOnHeaderClick_AvvisoRiordina = False
		Me._FlexBilancioComparativo.LeftCol = 0
		Me._FlexBilancioComparativo.Location = New System.Drawing.Point(0, 0)
		Me._FlexBilancioComparativo.Margin = New System.Windows.Forms.Padding(2)
		Me._FlexBilancioComparativo.Name = Resources2.StringTable.GetString2(739234)
		Me._FlexBilancioComparativo.NextCurrentCol = -1
		Me._FlexBilancioComparativo.NextCurrentRow = -1
		Me._FlexBilancioComparativo.OnEnterGoNextCol = True
		Me._FlexBilancioComparativo.Row = 0
		Me._FlexBilancioComparativo.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me._FlexBilancioComparativo.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me._FlexBilancioComparativo.RowHeadersVisible = False
		Me._FlexBilancioComparativo.RowHeadersWidth = 51
		Me._FlexBilancioComparativo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me._FlexBilancioComparativo.RowSel = 0
		Me._FlexBilancioComparativo.ScrollTrack = True
		Me._FlexBilancioComparativo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me._FlexBilancioComparativo.SetGridStyle = 7
		Me._FlexBilancioComparativo.ShowCellToolTips = False
		Me._FlexBilancioComparativo.Size = New System.Drawing.Size(999, 459)
		Me._FlexBilancioComparativo.StandardTab = True
		Me._FlexBilancioComparativo.StopPaint = False
		Me._FlexBilancioComparativo.TabIndex = 28
		'
		'TabPageCEAnalitico
		'
		Me.TabPageCEAnalitico.Controls.Add(Me._FlexBilancio_4)
		Me.TabPageCEAnalitico.Location = New System.Drawing.Point(4, 30)
		Me.TabPageCEAnalitico.Margin = New System.Windows.Forms.Padding(2)
		Me.TabPageCEAnalitico.Name = Resources2.StringTable.GetString2(739286)
		Me.TabPageCEAnalitico.Size = New System.Drawing.Size(999, 459)
		Me.TabPageCEAnalitico.TabIndex = 4
		Me.TabPageCEAnalitico.Text = Resources2.StringTable.GetString2(739326)
		'
		'_FlexBilancio_4
		'
		Me._FlexBilancio_4.AllowUserToAddRows = False
		Me._FlexBilancio_4.AllowUserToDeleteRows = False
		Me._FlexBilancio_4.AllowUserToResizeColumns = False
		Me._FlexBilancio_4.AllowUserToResizeRows = False
		Me._FlexBilancio_4.BackColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FlexBilancio_4.CausesValidation = False
		Me._FlexBilancio_4.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me._FlexBilancio_4.ClipSeparators = ""
		Me._FlexBilancio_4.ColSel = 0
		Me._FlexBilancio_4.ColumCount = 0
		Me._FlexBilancio_4.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me._FlexBilancio_4.ColumnHeadersHeight = 29
		Me._FlexBilancio_4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me._FlexBilancio_4.DateFormat = Resources2.StringTable.GetString2(1114)
		Me._FlexBilancio_4.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me._FlexBilancio_4.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FlexBilancio_4.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me._FlexBilancio_4.EnableHeadersVisualStyles = False
		Me._FlexBilancio_4.ExtendLastCol = False
		Me._FlexBilancio_4.FixedCols = 0
		Me._FlexBilancio_4.ForeColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_4.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me._FlexBilancio_4.IsNewTable = False
		Me._FlexBilancio_4.IsOnHeaderClick_AvvisoRiordina = False
		Me._FlexBilancio_4.LeftCol = 0
		Me._FlexBilancio_4.Location = New System.Drawing.Point(0, 0)
		Me._FlexBilancio_4.Margin = New System.Windows.Forms.Padding(2)
		Me._FlexBilancio_4.Name = Resources2.StringTable.GetString2(739364)
		Me._FlexBilancio_4.NextCurrentCol = -1
		Me._FlexBilancio_4.NextCurrentRow = -1
		Me._FlexBilancio_4.OnEnterGoNextCol = True
		Me._FlexBilancio_4.Row = 0
		Me._FlexBilancio_4.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me._FlexBilancio_4.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
		Me._FlexBilancio_4.RowHeadersVisible = False
		Me._FlexBilancio_4.RowHeadersWidth = 51
		Me._FlexBilancio_4.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me._FlexBilancio_4.RowSel = 0
		Me._FlexBilancio_4.ScrollTrack = True
		Me._FlexBilancio_4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me._FlexBilancio_4.SetGridStyle = 7
		Me._FlexBilancio_4.ShowCellToolTips = False
		Me._FlexBilancio_4.Size = New System.Drawing.Size(999, 459)
		Me._FlexBilancio_4.StandardTab = True
		Me._FlexBilancio_4.StopPaint = False
		Me._FlexBilancio_4.TabIndex = 27
		'
		'_SSTab_Tab_SP
		'
		Me._SSTab_Tab_SP.Controls.Add(Me._FlexBilancio_0)
		Me._SSTab_Tab_SP.Location = New System.Drawing.Point(4, 30)
		Me._SSTab_Tab_SP.Margin = New System.Windows.Forms.Padding(2)
		Me._SSTab_Tab_SP.Name = Resources2.StringTable.GetString2(739398)
		Me._SSTab_Tab_SP.Size = New System.Drawing.Size(999, 459)
		Me._SSTab_Tab_SP.TabIndex = 0
		Me._SSTab_Tab_SP.Text = Resources2.StringTable.GetString2(739428)
		'
		'_FlexBilancio_0
		'
		Me._FlexBilancio_0.AllowUserToAddRows = False
		Me._FlexBilancio_0.AllowUserToDeleteRows = False
		Me._FlexBilancio_0.AllowUserToResizeColumns = False
		Me._FlexBilancio_0.AllowUserToResizeRows = False
		Me._FlexBilancio_0.BackColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FlexBilancio_0.CausesValidation = False
		Me._FlexBilancio_0.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me._FlexBilancio_0.ClipSeparators = ""
		Me._FlexBilancio_0.ColSel = 0
		Me._FlexBilancio_0.ColumCount = 0
		Me._FlexBilancio_0.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me._FlexBilancio_0.ColumnHeadersHeight = 29
		Me._FlexBilancio_0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me._FlexBilancio_0.DateFormat = Resources2.StringTable.GetString2(1114)
		Me._FlexBilancio_0.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me._FlexBilancio_0.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FlexBilancio_0.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me._FlexBilancio_0.EnableHeadersVisualStyles = False
		Me._FlexBilancio_0.ExtendLastCol = False
		Me._FlexBilancio_0.FixedCols = 0
		Me._FlexBilancio_0.ForeColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_0.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me._FlexBilancio_0.IsNewTable = False
		Me._FlexBilancio_0.IsOnHeaderClick_AvvisoRiordina = False
		Me._FlexBilancio_0.LeftCol = 0
		Me._FlexBilancio_0.Location = New System.Drawing.Point(0, 0)
		Me._FlexBilancio_0.Margin = New System.Windows.Forms.Padding(2)
		Me._FlexBilancio_0.Name = Resources2.StringTable.GetString2(739476)
		Me._FlexBilancio_0.NextCurrentCol = -1
		Me._FlexBilancio_0.NextCurrentRow = -1
		Me._FlexBilancio_0.OnEnterGoNextCol = True
		Me._FlexBilancio_0.Row = 0
		Me._FlexBilancio_0.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me._FlexBilancio_0.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
		Me._FlexBilancio_0.RowHeadersVisible = False
		Me._FlexBilancio_0.RowHeadersWidth = 51
		Me._FlexBilancio_0.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me._FlexBilancio_0.RowSel = 0
		Me._FlexBilancio_0.ScrollTrack = True
		Me._FlexBilancio_0.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me._FlexBilancio_0.SetGridStyle = 7
		Me._FlexBilancio_0.ShowCellToolTips = False
		Me._FlexBilancio_0.Size = New System.Drawing.Size(999, 459)
		Me._FlexBilancio_0.StandardTab = True
		Me._FlexBilancio_0.StopPaint = False
		Me._FlexBilancio_0.TabIndex = 7
		'
		'_SSTab_TabPage1
		'
		Me._SSTab_TabPage1.Controls.Add(Me._FlexBilancio_1)
		Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 30)
		Me._SSTab_TabPage1.Margin = New System.Windows.Forms.Padding(2)
		Me._SSTab_TabPage1.Name = Resources2.StringTable.GetString2(80874)
		Me._SSTab_TabPage1.Size = New System.Drawing.Size(999, 459)
		Me._SSTab_TabPage1.TabIndex = 1
		Me._SSTab_TabPage1.Text = Resources2.StringTable.GetString2(739510)
		'
		'_FlexBilancio_1
		'
		Me._FlexBilancio_1.AllowUserToAddRows = False
		Me._FlexBilancio_1.AllowUserToDeleteRows = False
		Me._FlexBilancio_1.AllowUserToResizeColumns = False
		Me._FlexBilancio_1.AllowUserToResizeRows = False
		Me._FlexBilancio_1.BackColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FlexBilancio_1.CausesValidation = False
		Me._FlexBilancio_1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me._FlexBilancio_1.ClipSeparators = ""
		Me._FlexBilancio_1.ColSel = 0
		Me._FlexBilancio_1.ColumCount = 0
		Me._FlexBilancio_1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me._FlexBilancio_1.ColumnHeadersHeight = 29
		Me._FlexBilancio_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me._FlexBilancio_1.DateFormat = Resources2.StringTable.GetString2(1114)
		Me._FlexBilancio_1.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me._FlexBilancio_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FlexBilancio_1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me._FlexBilancio_1.EnableHeadersVisualStyles = False
		Me._FlexBilancio_1.ExtendLastCol = False
		Me._FlexBilancio_1.FixedCols = 0
		Me._FlexBilancio_1.ForeColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_1.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me._FlexBilancio_1.IsNewTable = False
		Me._FlexBilancio_1.IsOnHeaderClick_AvvisoRiordina = False
		Me._FlexBilancio_1.LeftCol = 0
		Me._FlexBilancio_1.Location = New System.Drawing.Point(0, 0)
		Me._FlexBilancio_1.Margin = New System.Windows.Forms.Padding(2)
		Me._FlexBilancio_1.Name = Resources2.StringTable.GetString2(739552)
		Me._FlexBilancio_1.NextCurrentCol = -1
		Me._FlexBilancio_1.NextCurrentRow = -1
		Me._FlexBilancio_1.OnEnterGoNextCol = True
		Me._FlexBilancio_1.Row = 0
		Me._FlexBilancio_1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me._FlexBilancio_1.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
		Me._FlexBilancio_1.RowHeadersVisible = False
		Me._FlexBilancio_1.RowHeadersWidth = 51
		Me._FlexBilancio_1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me._FlexBilancio_1.RowSel = 0
		Me._FlexBilancio_1.ScrollTrack = True
		Me._FlexBilancio_1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me._FlexBilancio_1.SetGridStyle = 7
		Me._FlexBilancio_1.ShowCellToolTips = False
		Me._FlexBilancio_1.Size = New System.Drawing.Size(999, 459)
		Me._FlexBilancio_1.StandardTab = True
		Me._FlexBilancio_1.StopPaint = False
		Me._FlexBilancio_1.TabIndex = 6
		'
		'_SSTab_TabPage2
		'
		Me._SSTab_TabPage2.Controls.Add(Me._FlexBilancio_2)
		Me._SSTab_TabPage2.Location = New System.Drawing.Point(4, 30)
		Me._SSTab_TabPage2.Margin = New System.Windows.Forms.Padding(2)
		Me._SSTab_TabPage2.Name = Resources2.StringTable.GetString2(81596)
		Me._SSTab_TabPage2.Size = New System.Drawing.Size(999, 459)
		Me._SSTab_TabPage2.TabIndex = 2
		Me._SSTab_TabPage2.Text = Resources2.StringTable.GetString2(739586)
		'
		'_FlexBilancio_2
		'
		Me._FlexBilancio_2.AllowUserToAddRows = False
		Me._FlexBilancio_2.AllowUserToDeleteRows = False
		Me._FlexBilancio_2.AllowUserToResizeColumns = False
		Me._FlexBilancio_2.AllowUserToResizeRows = False
		Me._FlexBilancio_2.BackColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FlexBilancio_2.CausesValidation = False
		Me._FlexBilancio_2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me._FlexBilancio_2.ClipSeparators = ""
		Me._FlexBilancio_2.ColSel = 0
		Me._FlexBilancio_2.ColumCount = 0
		Me._FlexBilancio_2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me._FlexBilancio_2.ColumnHeadersHeight = 29
		Me._FlexBilancio_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me._FlexBilancio_2.DateFormat = Resources2.StringTable.GetString2(1114)
		Me._FlexBilancio_2.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me._FlexBilancio_2.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FlexBilancio_2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me._FlexBilancio_2.EnableHeadersVisualStyles = False
		Me._FlexBilancio_2.ExtendLastCol = False
		Me._FlexBilancio_2.FixedCols = 0
		Me._FlexBilancio_2.ForeColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_2.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me._FlexBilancio_2.IsNewTable = False
		Me._FlexBilancio_2.IsOnHeaderClick_AvvisoRiordina = False
		Me._FlexBilancio_2.LeftCol = 0
		Me._FlexBilancio_2.Location = New System.Drawing.Point(0, 0)
		Me._FlexBilancio_2.Margin = New System.Windows.Forms.Padding(2)
		Me._FlexBilancio_2.Name = Resources2.StringTable.GetString2(739618)
		Me._FlexBilancio_2.NextCurrentCol = -1
		Me._FlexBilancio_2.NextCurrentRow = -1
		Me._FlexBilancio_2.OnEnterGoNextCol = True
		Me._FlexBilancio_2.Row = 0
		Me._FlexBilancio_2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me._FlexBilancio_2.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
		Me._FlexBilancio_2.RowHeadersVisible = False
		Me._FlexBilancio_2.RowHeadersWidth = 51
		Me._FlexBilancio_2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me._FlexBilancio_2.RowSel = 0
		Me._FlexBilancio_2.ScrollTrack = True
		Me._FlexBilancio_2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me._FlexBilancio_2.SetGridStyle = 7
		Me._FlexBilancio_2.ShowCellToolTips = False
		Me._FlexBilancio_2.Size = New System.Drawing.Size(999, 459)
		Me._FlexBilancio_2.StandardTab = True
		Me._FlexBilancio_2.StopPaint = False
		Me._FlexBilancio_2.TabIndex = 0
		'
		'TabPagOrdine
		'
		Me.TabPagOrdine.Controls.Add(Me._FlexBilancio_3)
		Me.TabPagOrdine.Location = New System.Drawing.Point(4, 30)
		Me.TabPagOrdine.Margin = New System.Windows.Forms.Padding(2)
		Me.TabPagOrdine.Name = Resources2.StringTable.GetString2(739652)
		Me.TabPagOrdine.Size = New System.Drawing.Size(999, 459)
		Me.TabPagOrdine.TabIndex = 3
		Me.TabPagOrdine.Text = Resources2.StringTable.GetString2(739680)
		'
		'_FlexBilancio_3
		'
		Me._FlexBilancio_3.AllowUserToAddRows = False
		Me._FlexBilancio_3.AllowUserToDeleteRows = False
		Me._FlexBilancio_3.AllowUserToResizeColumns = False
		Me._FlexBilancio_3.AllowUserToResizeRows = False
		Me._FlexBilancio_3.BackColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FlexBilancio_3.CausesValidation = False
		Me._FlexBilancio_3.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me._FlexBilancio_3.ClipSeparators = ""
		Me._FlexBilancio_3.ColSel = 0
		Me._FlexBilancio_3.ColumCount = 0
		Me._FlexBilancio_3.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me._FlexBilancio_3.ColumnHeadersHeight = 29
		Me._FlexBilancio_3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me._FlexBilancio_3.DateFormat = Resources2.StringTable.GetString2(1114)
		Me._FlexBilancio_3.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me._FlexBilancio_3.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FlexBilancio_3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me._FlexBilancio_3.EnableHeadersVisualStyles = False
		Me._FlexBilancio_3.ExtendLastCol = False
		Me._FlexBilancio_3.FixedCols = 0
		Me._FlexBilancio_3.ForeColorFixed = System.Drawing.SystemColors.Control
		Me._FlexBilancio_3.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me._FlexBilancio_3.IsNewTable = False
		Me._FlexBilancio_3.IsOnHeaderClick_AvvisoRiordina = False
		Me._FlexBilancio_3.LeftCol = 0
		Me._FlexBilancio_3.Location = New System.Drawing.Point(0, 0)
		Me._FlexBilancio_3.Margin = New System.Windows.Forms.Padding(2)
		Me._FlexBilancio_3.Name = Resources2.StringTable.GetString2(739720)
		Me._FlexBilancio_3.NextCurrentCol = -1
		Me._FlexBilancio_3.NextCurrentRow = -1
		Me._FlexBilancio_3.OnEnterGoNextCol = True
		Me._FlexBilancio_3.Row = 0
		Me._FlexBilancio_3.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me._FlexBilancio_3.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
		Me._FlexBilancio_3.RowHeadersVisible = False
		Me._FlexBilancio_3.RowHeadersWidth = 51
		Me._FlexBilancio_3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me._FlexBilancio_3.RowSel = 0
		Me._FlexBilancio_3.ScrollTrack = True
		Me._FlexBilancio_3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me._FlexBilancio_3.SetGridStyle = 7
		Me._FlexBilancio_3.ShowCellToolTips = False
		Me._FlexBilancio_3.Size = New System.Drawing.Size(999, 459)
		Me._FlexBilancio_3.StandardTab = True
		Me._FlexBilancio_3.StopPaint = False
		Me._FlexBilancio_3.TabIndex = 26
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label6.Location = New System.Drawing.Point(473, 34)
		Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label6.Name = Resources2.StringTable.GetString2(48020)
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(147, 17)
		Me.Label6.TabIndex = 25
		Me.Label6.Text = Resources2.StringTable.GetString2(294174)
		Me.Label6.Visible = False
		'
		'lblHelp
		'
		Me.lblHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
		Me.lblHelp.Location = New System.Drawing.Point(7, 568)
		Me.lblHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblHelp.Name = Resources2.StringTable.GetString2(128402)
		Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp.Size = New System.Drawing.Size(571, 15)
		Me.lblHelp.TabIndex = 20
		Me.lblHelp.Text = Resources2.StringTable.GetString2(739754)
		'
		'tabHelper
		'
		Me.tabHelper.Location = New System.Drawing.Point(870, 566)
		Me.tabHelper.Margin = New System.Windows.Forms.Padding(2)
		Me.tabHelper.Name = Resources2.StringTable.GetString2(739872)
		Me.tabHelper.SelectedIndex = 0
		Me.tabHelper.Size = New System.Drawing.Size(134, 33)
		Me.tabHelper.TabIndex = 29
		Me.tabHelper.Visible = False
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(85, 2)
		Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(35, 41)
		Me.cmdXLS.TabIndex = 55
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdXLS.UseVisualStyleBackColor = False
		'
		'cmdPDF
		'
		Me.cmdPDF.BackColor = System.Drawing.Color.White
		Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPDF.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(52848)), System.Drawing.Image)
		Me.cmdPDF.Location = New System.Drawing.Point(125, 2)
		Me.cmdPDF.Name = Resources2.StringTable.GetString2(52876)
		Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPDF.Size = New System.Drawing.Size(35, 41)
		Me.cmdPDF.TabIndex = 56
		Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdPDF.UseVisualStyleBackColor = False
		'
		'BalanceSheetForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1008, 661)
		Me.Controls.Add(Me.cmdPDF)
		Me.Controls.Add(Me.cmdXLS)
		Me.Controls.Add(Me.tabHelper)
		Me.Controls.Add(Me.FramePercento)
		Me.Controls.Add(Me.cmbFontSize)
		Me.Controls.Add(Me.chkCodContiOff)
		Me.Controls.Add(Me.chkDataStampa)
		Me.Controls.Add(Me.chkSoloEconomico)
		Me.Controls.Add(Me.frameTotali)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.SSTab)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.lblHelp)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(-6, 10)
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(739894)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = Resources2.StringTable.GetString2(596582)
		Me.FramePercento.ResumeLayout(False)
		Me.FramePercento.PerformLayout()
		Me.frameTotali.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.SSTab.ResumeLayout(False)
		Me.TabPageBilancio.ResumeLayout(False)
		CType(Me.flexBilancio, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPageBilComparativo.ResumeLayout(False)
		CType(Me._FlexBilancioComparativo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPageCEAnalitico.ResumeLayout(False)
		CType(Me._FlexBilancio_4, System.ComponentModel.ISupportInitialize).EndInit()
		Me._SSTab_Tab_SP.ResumeLayout(False)
		CType(Me._FlexBilancio_0, System.ComponentModel.ISupportInitialize).EndInit()
		Me._SSTab_TabPage1.ResumeLayout(False)
		CType(Me._FlexBilancio_1, System.ComponentModel.ISupportInitialize).EndInit()
		Me._SSTab_TabPage2.ResumeLayout(False)
		CType(Me._FlexBilancio_2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPagOrdine.ResumeLayout(False)
		CType(Me._FlexBilancio_3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
