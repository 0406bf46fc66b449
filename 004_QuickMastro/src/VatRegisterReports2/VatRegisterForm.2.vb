Namespace VatRegisterReports2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.FrameOption = New System.Windows.Forms.GroupBox()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.chkTuttiRegistri = New System.Windows.Forms.CheckBox()
        Me.chkEsclude = New System.Windows.Forms.CheckBox()
        Me.cmbGruppo = New System.Windows.Forms.ComboBox()
        Me._OptRegNum_3 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_2 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_1 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_0 = New System.Windows.Forms.RadioButton()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtCodArticolo = New mrTextbox.mrTextbox()
        Me.txtDeskArticolo = New mrTextbox.mrTextbox()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.mskDeskConto = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
        Me.gridFatturato = New UC_FLEXGRID.UC_DataGridView()
        Me._ssTabRegIVA_TabPage1 = New System.Windows.Forms.TabPage()
        Me.gridTmp = New UC_FLEXGRID.UC_DataGridView()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FrameProgress = New System.Windows.Forms.Panel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.SetRegisterOption(New FormControls.ControlCollections.RadioButtonCollection(Me._components))
        Me.btnChiude = New System.Windows.Forms.Button()
        Me.Frame2.SuspendLayout()
        Me.FrameOption.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridFatturato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ssTabRegIVA_TabPage1.SuspendLayout()
        CType(Me.gridTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.FrameProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPrint.Location = New System.Drawing.Point(9, 16)
        Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(60, 57)
        Me.cmdPrint.TabIndex = 11
        Me.cmdPrint.Text = Resources2.StringTable.GetString2(114146)
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdPrint)
        Me.Frame2.Controls.Add(Me.cmdXLS)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(78, 137)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(9, 80)
        Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(60, 51)
        Me.cmdXLS.TabIndex = 12
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'FrameOption
        '
        Me.FrameOption.BackColor = System.Drawing.Color.Transparent
        Me.FrameOption.Controls.Add(Me.cmdApplica)
        Me.FrameOption.Controls.Add(Me.chkTuttiRegistri)
        Me.FrameOption.Controls.Add(Me.chkEsclude)
        Me.FrameOption.Controls.Add(Me.cmbGruppo)
        Me.FrameOption.Controls.Add(Me._OptRegNum_3)
        Me.FrameOption.Controls.Add(Me._OptRegNum_2)
        Me.FrameOption.Controls.Add(Me._OptRegNum_1)
        Me.FrameOption.Controls.Add(Me._OptRegNum_0)
        Me.FrameOption.Controls.Add(Me.mskData2)
        Me.FrameOption.Controls.Add(Me.mskData1)
        Me.FrameOption.Controls.Add(Me.txtCodArticolo)
        Me.FrameOption.Controls.Add(Me.txtDeskArticolo)
        Me.FrameOption.Controls.Add(Me.txtCliente)
        Me.FrameOption.Controls.Add(Me.mskDeskConto)
        Me.FrameOption.Controls.Add(Me.Label6)
        Me.FrameOption.Controls.Add(Me.Label5)
        Me.FrameOption.Controls.Add(Me.lblConto)
        Me.FrameOption.Controls.Add(Me.Label3)
        Me.FrameOption.Controls.Add(Me.Label4)
        Me.FrameOption.Controls.Add(Me.Label2)
        Me.FrameOption.Controls.Add(Me.Label1)
        Me.FrameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOption.Location = New System.Drawing.Point(88, 0)
        Me.FrameOption.Name = Resources2.StringTable.GetString2(114186)
        Me.FrameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOption.Size = New System.Drawing.Size(753, 145)
        Me.FrameOption.TabIndex = 15
        Me.FrameOption.TabStop = False
        Me.FrameOption.Text = Resources2.StringTable.GetString2(114212)
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(114268)), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdApplica.Location = New System.Drawing.Point(680, 96)
        Me.cmdApplica.Name = Resources2.StringTable.GetString2(114304)
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(67, 41)
        Me.cmdApplica.TabIndex = 5
        Me.cmdApplica.Text = Resources2.StringTable.GetString2(47590)
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'chkTuttiRegistri
        '
        Me.chkTuttiRegistri.BackColor = System.Drawing.Color.Transparent
        Me.chkTuttiRegistri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTuttiRegistri.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTuttiRegistri.Location = New System.Drawing.Point(616, 8)
        Me.chkTuttiRegistri.Name = Resources2.StringTable.GetString2(40598)
        Me.chkTuttiRegistri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTuttiRegistri.Size = New System.Drawing.Size(131, 17)
        Me.chkTuttiRegistri.TabIndex = 22
        Me.chkTuttiRegistri.Text = Resources2.StringTable.GetString2(114328)
        Me.chkTuttiRegistri.UseVisualStyleBackColor = False
        Me.chkTuttiRegistri.Visible = False
        '
        'chkEsclude
        '
        Me.chkEsclude.BackColor = System.Drawing.Color.Transparent
        Me.chkEsclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEsclude.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEsclude.Location = New System.Drawing.Point(504, 76)
        Me.chkEsclude.Name = Resources2.StringTable.GetString2(114364)
        Me.chkEsclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEsclude.Size = New System.Drawing.Size(209, 17)
        Me.chkEsclude.TabIndex = 21
        Me.chkEsclude.Text = Resources2.StringTable.GetString2(114388)
        Me.chkEsclude.UseVisualStyleBackColor = False
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(504, 50)
        Me.cmbGruppo.Name = Resources2.StringTable.GetString2(40840)
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(169, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 2
        '
        '_OptRegNum_0
        '
        Me._OptRegNum_0.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_0.Checked = True
        Me._OptRegNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetRegisterOption().SetOrAppend(Me._OptRegNum_0, 0)
        Me._OptRegNum_0.Location = New System.Drawing.Point(440, 8)
        Me._OptRegNum_0.Name = Resources2.StringTable.GetString2(114464)
        Me._OptRegNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_0.Size = New System.Drawing.Size(73, 17)
        Me._OptRegNum_0.TabIndex = 6
        Me._OptRegNum_0.TabStop = True
        Me._OptRegNum_0.Text = Resources2.StringTable.GetString2(114492)
        Me._OptRegNum_0.UseVisualStyleBackColor = False
        '
        '_OptRegNum_1
        '
        Me._OptRegNum_1.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetRegisterOption().SetOrAppend(Me._OptRegNum_1, 1)
        Me._OptRegNum_1.Location = New System.Drawing.Point(440, 28)
        Me._OptRegNum_1.Name = Resources2.StringTable.GetString2(114516)
        Me._OptRegNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_1.Size = New System.Drawing.Size(81, 17)
        Me._OptRegNum_1.TabIndex = 7
        Me._OptRegNum_1.TabStop = True
        Me._OptRegNum_1.Text = Resources2.StringTable.GetString2(114544)
        Me._OptRegNum_1.UseVisualStyleBackColor = False
        '
        '_OptRegNum_2
        '
        Me._OptRegNum_2.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetRegisterOption().SetOrAppend(Me._OptRegNum_2, 2)
        Me._OptRegNum_2.Location = New System.Drawing.Point(528, 8)
        Me._OptRegNum_2.Name = Resources2.StringTable.GetString2(114568)
        Me._OptRegNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_2.Size = New System.Drawing.Size(73, 17)
        Me._OptRegNum_2.TabIndex = 8
        Me._OptRegNum_2.TabStop = True
        Me._OptRegNum_2.Text = Resources2.StringTable.GetString2(114596)
        Me._OptRegNum_2.UseVisualStyleBackColor = False
        '
        '_OptRegNum_3
        '
        Me._OptRegNum_3.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetRegisterOption().SetOrAppend(Me._OptRegNum_3, 3)
        Me._OptRegNum_3.Location = New System.Drawing.Point(528, 28)
        Me._OptRegNum_3.Name = Resources2.StringTable.GetString2(114620)
        Me._OptRegNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_3.Size = New System.Drawing.Size(73, 17)
        Me._OptRegNum_3.TabIndex = 9
        Me._OptRegNum_3.TabStop = True
        Me._OptRegNum_3.Text = Resources2.StringTable.GetString2(114648)
        Me._OptRegNum_3.UseVisualStyleBackColor = False
        '
        'mskData2
        '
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
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.mrDate
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(176, 16)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.Size = New System.Drawing.Size(65, 20)
        Me.mskData2.TabIndex = 1
        Me.mskData2.Text = Resources2.StringTable.GetString2(65658)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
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
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.mrDate
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(88, 16)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.Size = New System.Drawing.Size(65, 20)
        Me.mskData1.TabIndex = 0
        Me.mskData1.Text = Resources2.StringTable.GetString2(65658)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.WhatType = 2
        '
        'txtCodArticolo
        '
        Me.txtCodArticolo.AllowNegative = False
        Me.txtCodArticolo.AutoTab = False
        Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtCodArticolo.BP = False
        Me.txtCodArticolo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodArticolo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodArticolo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodArticolo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodArticolo.CtlEnabled = True
        Me.txtCodArticolo.DecimalPlaces = 0
        Me.txtCodArticolo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodArticolo.ErrorBeep = False
        Me.txtCodArticolo.Flash = False
        Me.txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.txtCodArticolo.IsTextToBeSelected = False
        Me.txtCodArticolo.Location = New System.Drawing.Point(88, 48)
        Me.txtCodArticolo.MaxLength = 50
        Me.txtCodArticolo.MaxNumber = CType(0, Long)
        Me.txtCodArticolo.MinNumber = CType(0, Long)
        Me.txtCodArticolo.mrAlignment = 0
        Me.txtCodArticolo.mrAppearance = 0
        Me.txtCodArticolo.mrBorderStyle = 2
        Me.txtCodArticolo.mrTextType = 0
        Me.txtCodArticolo.Name = Resources2.StringTable.GetString2(39838)
        Me.txtCodArticolo.NegativeAllowed = False
        Me.txtCodArticolo.NumericEmptyIsNotZero = False
        Me.txtCodArticolo.Range = False
        Me.txtCodArticolo.RangeMax = 0R
        Me.txtCodArticolo.RangeMin = 0R
        Me.txtCodArticolo.ShortcutsEnabled = False
        Me.txtCodArticolo.Size = New System.Drawing.Size(114, 20)
        Me.txtCodArticolo.TabIndex = 3
        Me.txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodArticolo.ValidCharaters = ""
        Me.txtCodArticolo.WhatType = 0
        '
        'txtDeskArticolo
        '
        Me.txtDeskArticolo.AllowNegative = False
        Me.txtDeskArticolo.AutoTab = False
        Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtDeskArticolo.BP = False
        Me.txtDeskArticolo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDeskArticolo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDeskArticolo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDeskArticolo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDeskArticolo.CtlEnabled = True
        Me.txtDeskArticolo.DecimalPlaces = 0
        Me.txtDeskArticolo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDeskArticolo.Enabled = False
        Me.txtDeskArticolo.ErrorBeep = False
        Me.txtDeskArticolo.Flash = False
        Me.txtDeskArticolo.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.txtDeskArticolo.IsTextToBeSelected = False
        Me.txtDeskArticolo.Location = New System.Drawing.Point(200, 48)
        Me.txtDeskArticolo.MaxLength = 50
        Me.txtDeskArticolo.MaxNumber = CType(0, Long)
        Me.txtDeskArticolo.MinNumber = CType(0, Long)
        Me.txtDeskArticolo.mrAlignment = 0
        Me.txtDeskArticolo.mrAppearance = 0
        Me.txtDeskArticolo.mrBorderStyle = 2
        Me.txtDeskArticolo.mrTextType = 0
        Me.txtDeskArticolo.Name = Resources2.StringTable.GetString2(65588)
        Me.txtDeskArticolo.NegativeAllowed = False
        Me.txtDeskArticolo.NumericEmptyIsNotZero = False
        Me.txtDeskArticolo.Range = False
        Me.txtDeskArticolo.RangeMax = 0R
        Me.txtDeskArticolo.RangeMin = 0R
        Me.txtDeskArticolo.ReadOnly = True
        Me.txtDeskArticolo.ShortcutsEnabled = False
        Me.txtDeskArticolo.Size = New System.Drawing.Size(201, 20)
        Me.txtDeskArticolo.TabIndex = 4
        Me.txtDeskArticolo.TabStop = False
        Me.txtDeskArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtDeskArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskArticolo.ValidCharaters = ""
        Me.txtDeskArticolo.WhatType = 0
        '
        'txtCliente
        '
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCliente.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCliente.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCliente.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(88, 72)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = CType(0, Long)
        Me.txtCliente.MinNumber = CType(0, Long)
        Me.txtCliente.mrAlignment = 0
        Me.txtCliente.mrAppearance = 0
        Me.txtCliente.mrBorderStyle = 2
        Me.txtCliente.mrTextType = 0
        Me.txtCliente.Name = Resources2.StringTable.GetString2(27152)
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0R
        Me.txtCliente.RangeMin = 0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.Size = New System.Drawing.Size(70, 20)
        Me.txtCliente.TabIndex = 4
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.WhatType = 0
        '
        'mskDeskConto
        '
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
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(160, 72)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = CType(0, Long)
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
        Me.mskDeskConto.Size = New System.Drawing.Size(209, 20)
        Me.mskDeskConto.TabIndex = 24
        Me.mskDeskConto.TabStop = False
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 120)
        Me.Label6.Name = Resources2.StringTable.GetString2(48020)
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(609, 17)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = Resources2.StringTable.GetString2(114672)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(16, 104)
        Me.Label5.Name = Resources2.StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(609, 17)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = Resources2.StringTable.GetString2(114826)
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblConto.Location = New System.Drawing.Point(16, 72)
        Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(73, 17)
        Me.lblConto.TabIndex = 25
        Me.lblConto.Text = Resources2.StringTable.GetString2(27392)
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(419, 55)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 17)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = Resources2.StringTable.GetString2(115062)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(8, 51)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(81, 17)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = Resources2.StringTable.GetString2(115094)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(160, 18)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = Resources2.StringTable.GetString2(115124)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = Resources2.StringTable.GetString2(115134)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage1)
        Me.ssTabRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 24)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(2, 151)
        Me.ssTabRegIVA.Name = Resources2.StringTable.GetString2(115160)
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(905, 356)
        Me.ssTabRegIVA.TabIndex = 13
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridFatturato)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._ssTabRegIVA_TabPage0.Name = Resources2.StringTable.GetString2(115186)
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(897, 324)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = Resources2.StringTable.GetString2(115232)
        '
        'gridFatturato
        '
        Me.gridFatturato.AllowUserToAddRows = False
        Me.gridFatturato.AllowUserToDeleteRows = False
        Me.gridFatturato.AllowUserToResizeColumns = False
        Me.gridFatturato.AllowUserToResizeRows = False
        Me.gridFatturato.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridFatturato.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridFatturato.CausesValidation = False
        Me.gridFatturato.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridFatturato.ClipSeparators = ""
        Me.gridFatturato.ColSel = 0
        Me.gridFatturato.ColumCount = 0
        Me.gridFatturato.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridFatturato.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridFatturato.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.gridFatturato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridFatturato.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridFatturato.EnableHeadersVisualStyles = False
        Me.gridFatturato.ExtendLastCol = False
        Me.gridFatturato.FixedCols = 0
        Me.gridFatturato.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridFatturato.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridFatturato.IsNewTable = False
        Me.gridFatturato.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridFatturato.LeftCol = 0
        Me.gridFatturato.Location = New System.Drawing.Point(0, 0)
        Me.gridFatturato.Name = Resources2.StringTable.GetString2(115272)
        Me.gridFatturato.NextCurrentCol = -1
        Me.gridFatturato.NextCurrentRow = -1
        Me.gridFatturato.OnEnterGoNextCol = True
        Me.gridFatturato.Row = 0
        Me.gridFatturato.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridFatturato.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridFatturato.RowHeadersVisible = False
        Me.gridFatturato.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridFatturato.RowSel = 0
        Me.gridFatturato.ScrollTrack = True
        Me.gridFatturato.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridFatturato.SetGridStyle = 7
        Me.gridFatturato.ShowCellToolTips = False
        Me.gridFatturato.Size = New System.Drawing.Size(897, 324)
        Me.gridFatturato.StandardTab = True
        Me.gridFatturato.StopPaint = False
        Me.gridFatturato.TabIndex = 26
        '
        '_ssTabRegIVA_TabPage1
        '
        Me._ssTabRegIVA_TabPage1.Controls.Add(Me.gridTmp)
        Me._ssTabRegIVA_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._ssTabRegIVA_TabPage1.Name = Resources2.StringTable.GetString2(115302)
        Me._ssTabRegIVA_TabPage1.Size = New System.Drawing.Size(897, 324)
        Me._ssTabRegIVA_TabPage1.TabIndex = 1
        Me._ssTabRegIVA_TabPage1.Text = Resources2.StringTable.GetString2(115348)
        '
        'gridTmp
        '
        Me.gridTmp.AllowUserToAddRows = False
        Me.gridTmp.AllowUserToDeleteRows = False
        Me.gridTmp.AllowUserToResizeColumns = False
        Me.gridTmp.AllowUserToResizeRows = False
        Me.gridTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridTmp.CausesValidation = False
        Me.gridTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridTmp.ClipSeparators = ""
        Me.gridTmp.ColSel = 0
        Me.gridTmp.ColumCount = 0
        Me.gridTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridTmp.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.gridTmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridTmp.EnableHeadersVisualStyles = False
        Me.gridTmp.ExtendLastCol = False
        Me.gridTmp.FixedCols = 0
        Me.gridTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridTmp.IsNewTable = False
        Me.gridTmp.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridTmp.LeftCol = 0
        Me.gridTmp.Location = New System.Drawing.Point(0, 0)
        Me.gridTmp.Name = Resources2.StringTable.GetString2(115388)
        Me.gridTmp.NextCurrentCol = -1
        Me.gridTmp.NextCurrentRow = -1
        Me.gridTmp.OnEnterGoNextCol = True
        Me.gridTmp.Row = 0
        Me.gridTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.gridTmp.RowHeadersVisible = False
        Me.gridTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridTmp.RowSel = 0
        Me.gridTmp.ScrollTrack = True
        Me.gridTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridTmp.SetGridStyle = 7
        Me.gridTmp.ShowCellToolTips = False
        Me.gridTmp.Size = New System.Drawing.Size(897, 324)
        Me.gridTmp.StandardTab = True
        Me.gridTmp.StopPaint = False
        Me.gridTmp.TabIndex = 27
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 511)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(911, 22)
        Me.StatusBar1.TabIndex = 14
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(75, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(81, 22)
        Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(115406)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(78, 22)
        Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(115446)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(100, 22)
        Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(115478)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(74, 22)
        Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(115520)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameProgress
        '
        Me.FrameProgress.BackColor = System.Drawing.Color.Transparent
        Me.FrameProgress.Controls.Add(Me.ProgressBar)
        Me.FrameProgress.Controls.Add(Me.labelfondo)
        Me.FrameProgress.Controls.Add(Me.labeltop)
        Me.FrameProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameProgress.Location = New System.Drawing.Point(22, 219)
        Me.FrameProgress.Name = Resources2.StringTable.GetString2(115556)
        Me.FrameProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProgress.Size = New System.Drawing.Size(873, 89)
        Me.FrameProgress.TabIndex = 29
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(19, 32)
        Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
        Me.ProgressBar.Size = New System.Drawing.Size(838, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 30
        Me.ProgressBar.Value = 100
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(8, 61)
        Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(841, 17)
        Me.labelfondo.TabIndex = 32
        Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(8, 12)
        Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(833, 17)
        Me.labeltop.TabIndex = 31
        Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
        '
        'btnChiude
        '
        Me.btnChiude.BackColor = System.Drawing.Color.White
        Me.btnChiude.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnChiude.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnChiude.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(115656)), System.Drawing.Image)
        Me.btnChiude.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnChiude.Location = New System.Drawing.Point(847, 8)
        Me.btnChiude.Name = Resources2.StringTable.GetString2(115690)
        Me.btnChiude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnChiude.Size = New System.Drawing.Size(60, 51)
        Me.btnChiude.TabIndex = 30
        Me.btnChiude.Text = Resources2.StringTable.GetString2(18176)
        Me.btnChiude.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnChiude.UseVisualStyleBackColor = False
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(911, 533)
        Me.Controls.Add(Me.btnChiude)
        Me.Controls.Add(Me.FrameProgress)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FrameOption)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(115712)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(115748)
        Me.Frame2.ResumeLayout(False)
        Me.FrameOption.ResumeLayout(False)
        Me.FrameOption.PerformLayout()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridFatturato, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ssTabRegIVA_TabPage1.ResumeLayout(False)
        CType(Me.gridTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.FrameProgress.ResumeLayout(False)
        CType(Me.GetRegisterOption(), System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
End Namespace
