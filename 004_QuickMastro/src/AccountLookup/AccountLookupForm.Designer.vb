Imports Resources2

Namespace AccountLookup
Partial Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    'NOTE: THE FOLLOWING PROCEDURE IS REQUIRED BY THE WINDOWS FORM DESIGNER
    'IT CAN BE MODIFIED USING THE WINDOWS FORM DESIGNER.  
    'DO NOT MODIFY IT USING THE CODE EDITOR.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountLookupForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.txtFiltroDescrizione = New mrTextbox.mrTextbox()
        Me.comboMastro = New System.Windows.Forms.ComboBox()
        Me.CheckPassivita = New System.Windows.Forms.CheckBox()
        Me.CheckAttivita = New System.Windows.Forms.CheckBox()
        Me.CheckRicavi = New System.Windows.Forms.CheckBox()
        Me.CheckCosti = New System.Windows.Forms.CheckBox()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.lblMastro = New System.Windows.Forms.Label()
        Me.optShowEMAIL = New System.Windows.Forms.RadioButton()
        Me.optShowCitta = New System.Windows.Forms.RadioButton()
        Me.OptShowCap = New System.Windows.Forms.RadioButton()
        Me.OptShowProv = New System.Windows.Forms.RadioButton()
        Me.lblColonna = New System.Windows.Forms.Label()
        Me.lblHelp2 = New System.Windows.Forms.Label()
        Me.lblHelp1 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FrameFiltro = New System.Windows.Forms.Panel()
        Me.chkRecordLiberi = New System.Windows.Forms.CheckBox()
        Me.FramePatrimoniale = New System.Windows.Forms.GroupBox()
        Me.flexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.panelAnaComune = New System.Windows.Forms.Panel()
        Me.btnAnaComune = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.StatusBar1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FrameFiltro.SuspendLayout()
        Me.FramePatrimoniale.SuspendLayout()
        CType(Me.flexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelAnaComune.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFiltro.Image = CType(resources.GetObject(StringTable.GetString2(40784)), System.Drawing.Image)
        Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFiltro.Location = New System.Drawing.Point(375, 78)
        Me.cmdFiltro.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdFiltro.Name = StringTable.GetString2(40818)
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(78, 23)
        Me.cmdFiltro.TabIndex = 9
        Me.cmdFiltro.TabStop = False
        Me.cmdFiltro.Text = StringTable.GetString2(199128)
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpToolTip.SetToolTip(Me.cmdFiltro, StringTable.GetString2(1110094))
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'txtFiltroDescrizione
        '
        Me.txtFiltroDescrizione.AllowEmptyDateTextValue = False
        Me.txtFiltroDescrizione.AllowNegative = True
        Me.txtFiltroDescrizione.AutoTab = False
        Me.txtFiltroDescrizione.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroDescrizione.BP = False
        Me.txtFiltroDescrizione.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFiltroDescrizione.CMcopy = StringTable.GetString2(17820)
        Me.txtFiltroDescrizione.CMcut = StringTable.GetString2(17832)
        Me.txtFiltroDescrizione.CMdel = StringTable.GetString2(17842)
        Me.txtFiltroDescrizione.CMpaste = StringTable.GetString2(17852)
        Me.txtFiltroDescrizione.CtlEnabled = True
        Me.txtFiltroDescrizione.DecimalPlaces = 0
        Me.txtFiltroDescrizione.DecimalSign = StringTable.GetString2(584)
        Me.txtFiltroDescrizione.ErrorBeep = False
        Me.txtFiltroDescrizione.Flash = False
        Me.txtFiltroDescrizione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFiltroDescrizione.InputType = mrTextbox.mrTextbox._IType.AllCharacter
        Me.txtFiltroDescrizione.IsTextToBeSelected = False
        Me.txtFiltroDescrizione.Location = New System.Drawing.Point(15, 80)
        Me.txtFiltroDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroDescrizione.MaxLength = 50
        Me.txtFiltroDescrizione.MaxNumber = CType(0, Long)
        Me.txtFiltroDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroDescrizione.MinNumber = CType(0, Long)
        Me.txtFiltroDescrizione.mrAlignment = 0
        Me.txtFiltroDescrizione.mrAppearance = 0
        Me.txtFiltroDescrizione.mrBorderStyle = 2
        Me.txtFiltroDescrizione.mrTextType = 0
        Me.txtFiltroDescrizione.Name = StringTable.GetString2(601744)
        Me.txtFiltroDescrizione.NegativeAllowed = True
        Me.txtFiltroDescrizione.NumericEmptyIsNotZero = False
        Me.txtFiltroDescrizione.Range = False
        Me.txtFiltroDescrizione.RangeMax = 0R
        Me.txtFiltroDescrizione.RangeMin = 0R
        Me.txtFiltroDescrizione.ShortcutsEnabled = False
        Me.txtFiltroDescrizione.ShowCalendar = False
        Me.txtFiltroDescrizione.Size = New System.Drawing.Size(345, 21)
        Me.txtFiltroDescrizione.TabIndex = 8
        Me.txtFiltroDescrizione.TabStop = False
        Me.txtFiltroDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtFiltroDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.ninguno
        Me.txtFiltroDescrizione.ValidCharaters = ""
        Me.txtFiltroDescrizione.Value = New Date(2024, 9, 16, 12, 15, 55, 38)
        Me.txtFiltroDescrizione.WhatType = 0
        '
        'comboMastro
        '
        Me.comboMastro.BackColor = System.Drawing.Color.White
        Me.comboMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboMastro.Font = New System.Drawing.Font(StringTable.GetString2(76988), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMastro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.comboMastro.Location = New System.Drawing.Point(15, 39)
        Me.comboMastro.Name = StringTable.GetString2(195290)
        Me.comboMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboMastro.Size = New System.Drawing.Size(345, 22)
        Me.comboMastro.TabIndex = 7
        Me.comboMastro.TabStop = False
        Me.comboMastro.Text = StringTable.GetString2(480)
        '
        'CheckPassivita
        '
        Me.CheckPassivita.BackColor = System.Drawing.Color.Transparent
        Me.CheckPassivita.Checked = True
        Me.CheckPassivita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPassivita.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckPassivita.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPassivita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckPassivita.Location = New System.Drawing.Point(87, 0)
        Me.CheckPassivita.Name = StringTable.GetString2(621216)
        Me.CheckPassivita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPassivita.Size = New System.Drawing.Size(93, 22)
        Me.CheckPassivita.TabIndex = 6
        Me.CheckPassivita.TabStop = False
        Me.CheckPassivita.Text = StringTable.GetString2(621248)
        Me.CheckPassivita.UseVisualStyleBackColor = False
        '
        'CheckAttivita
        '
        Me.CheckAttivita.BackColor = System.Drawing.Color.Transparent
        Me.CheckAttivita.Checked = True
        Me.CheckAttivita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAttivita.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAttivita.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAttivita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckAttivita.Location = New System.Drawing.Point(11, 0)
        Me.CheckAttivita.Name = StringTable.GetString2(621270)
        Me.CheckAttivita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAttivita.Size = New System.Drawing.Size(70, 22)
        Me.CheckAttivita.TabIndex = 5
        Me.CheckAttivita.TabStop = False
        Me.CheckAttivita.Text = StringTable.GetString2(621300)
        Me.CheckAttivita.UseVisualStyleBackColor = False
        '
        'CheckRicavi
        '
        Me.CheckRicavi.BackColor = System.Drawing.Color.Transparent
        Me.CheckRicavi.Checked = True
        Me.CheckRicavi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRicavi.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckRicavi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckRicavi.Location = New System.Drawing.Point(249, 0)
        Me.CheckRicavi.Name = StringTable.GetString2(621320)
        Me.CheckRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRicavi.Size = New System.Drawing.Size(64, 22)
        Me.CheckRicavi.TabIndex = 4
        Me.CheckRicavi.TabStop = False
        Me.CheckRicavi.Text = StringTable.GetString2(621346)
        Me.CheckRicavi.UseVisualStyleBackColor = False
        '
        'CheckCosti
        '
        Me.CheckCosti.BackColor = System.Drawing.Color.Transparent
        Me.CheckCosti.Checked = True
        Me.CheckCosti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCosti.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCosti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckCosti.Location = New System.Drawing.Point(184, 0)
        Me.CheckCosti.Name = StringTable.GetString2(621362)
        Me.CheckCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCosti.Size = New System.Drawing.Size(61, 22)
        Me.CheckCosti.TabIndex = 3
        Me.CheckCosti.TabStop = False
        Me.CheckCosti.Text = StringTable.GetString2(621386)
        Me.CheckCosti.UseVisualStyleBackColor = False
        '
        'lblDescrizione
        '
        Me.lblDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizione.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescrizione.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDescrizione.Location = New System.Drawing.Point(15, 64)
        Me.lblDescrizione.Name = StringTable.GetString2(551674)
        Me.lblDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescrizione.Size = New System.Drawing.Size(361, 17)
        Me.lblDescrizione.TabIndex = 12
        Me.lblDescrizione.Text = StringTable.GetString2(601788)
        '
        'lblMastro
        '
        Me.lblMastro.BackColor = System.Drawing.Color.Transparent
        Me.lblMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMastro.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMastro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblMastro.Location = New System.Drawing.Point(15, 25)
        Me.lblMastro.Name = StringTable.GetString2(560066)
        Me.lblMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMastro.Size = New System.Drawing.Size(133, 13)
        Me.lblMastro.TabIndex = 9
        Me.lblMastro.Text = StringTable.GetString2(295896)
        '
        'optShowEMAIL
        '
        Me.optShowEMAIL.BackColor = System.Drawing.Color.Transparent
        Me.optShowEMAIL.Checked = True
        Me.optShowEMAIL.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShowEMAIL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShowEMAIL.Location = New System.Drawing.Point(149, 87)
        Me.optShowEMAIL.Name = StringTable.GetString2(1110672)
        Me.optShowEMAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShowEMAIL.Size = New System.Drawing.Size(67, 22)
        Me.optShowEMAIL.TabIndex = 23
        Me.optShowEMAIL.TabStop = True
        Me.optShowEMAIL.Text = StringTable.GetString2(4272)
        Me.optShowEMAIL.UseVisualStyleBackColor = False
        '
        'optShowCitta
        '
        Me.optShowCitta.BackColor = System.Drawing.Color.Transparent
        Me.optShowCitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShowCitta.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optShowCitta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.optShowCitta.Location = New System.Drawing.Point(220, 87)
        Me.optShowCitta.Name = StringTable.GetString2(1110700)
        Me.optShowCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShowCitta.Size = New System.Drawing.Size(63, 22)
        Me.optShowCitta.TabIndex = 22
        Me.optShowCitta.Text = StringTable.GetString2(825648)
        Me.optShowCitta.UseVisualStyleBackColor = False
        '
        'OptShowCap
        '
        Me.OptShowCap.BackColor = System.Drawing.Color.Transparent
        Me.OptShowCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptShowCap.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptShowCap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OptShowCap.Location = New System.Drawing.Point(289, 87)
        Me.OptShowCap.Name = StringTable.GetString2(1110728)
        Me.OptShowCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptShowCap.Size = New System.Drawing.Size(62, 22)
        Me.OptShowCap.TabIndex = 21
        Me.OptShowCap.Text = StringTable.GetString2(4880)
        Me.OptShowCap.UseVisualStyleBackColor = False
        '
        'OptShowProv
        '
        Me.OptShowProv.BackColor = System.Drawing.Color.Transparent
        Me.OptShowProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptShowProv.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptShowProv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OptShowProv.Location = New System.Drawing.Point(357, 87)
        Me.OptShowProv.Name = StringTable.GetString2(1110752)
        Me.OptShowProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptShowProv.Size = New System.Drawing.Size(71, 22)
        Me.OptShowProv.TabIndex = 20
        Me.OptShowProv.Text = StringTable.GetString2(184742)
        Me.OptShowProv.UseVisualStyleBackColor = False
        '
        'lblColonna
        '
        Me.lblColonna.BackColor = System.Drawing.Color.Transparent
        Me.lblColonna.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColonna.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColonna.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblColonna.Location = New System.Drawing.Point(7, 86)
        Me.lblColonna.Name = StringTable.GetString2(1110778)
        Me.lblColonna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColonna.Size = New System.Drawing.Size(136, 18)
        Me.lblColonna.TabIndex = 24
        Me.lblColonna.Text = StringTable.GetString2(1110802)
        Me.lblColonna.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHelp2
        '
        Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp2.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblHelp2.Location = New System.Drawing.Point(2, 19)
        Me.lblHelp2.Name = StringTable.GetString2(128176)
        Me.lblHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp2.Size = New System.Drawing.Size(403, 68)
        Me.lblHelp2.TabIndex = 11
        Me.lblHelp2.Text = resources.GetString(StringTable.GetString2(645350))
        Me.lblHelp2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHelp1
        '
        Me.lblHelp1.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp1.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp1.ForeColor = System.Drawing.Color.Maroon
        Me.lblHelp1.Location = New System.Drawing.Point(6, 2)
        Me.lblHelp1.Name = StringTable.GetString2(550420)
        Me.lblHelp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp1.Size = New System.Drawing.Size(399, 19)
        Me.lblHelp1.TabIndex = 13
        Me.lblHelp1.Text = StringTable.GetString2(193308)
        Me.lblHelp1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusBar1.Font = New System.Drawing.Font(StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar1.Name = StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.Stretch = False
        Me.StatusBar1.TabIndex = 1
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = StringTable.GetString2(48286)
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
        Me._StatusBar1_Panel2.Name = StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(446, 22)
        Me._StatusBar1_Panel2.Spring = True
        Me._StatusBar1_Panel2.Text = StringTable.GetString2(104436)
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
        Me._StatusBar1_Panel3.Name = StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(446, 22)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.Text = StringTable.GetString2(104480)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = StringTable.GetString2(1109718)
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.optShowEMAIL)
        Me.Panel1.Controls.Add(Me.optShowCitta)
        Me.Panel1.Controls.Add(Me.lblHelp1)
        Me.Panel1.Controls.Add(Me.OptShowCap)
        Me.Panel1.Controls.Add(Me.lblHelp2)
        Me.Panel1.Controls.Add(Me.OptShowProv)
        Me.Panel1.Controls.Add(Me.lblColonna)
        Me.Panel1.Location = New System.Drawing.Point(475, 448)
        Me.Panel1.Name = StringTable.GetString2(17432)
        Me.Panel1.Size = New System.Drawing.Size(419, 112)
        Me.Panel1.TabIndex = 20
        '
        'FrameFiltro
        '
        Me.FrameFiltro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameFiltro.Controls.Add(Me.chkRecordLiberi)
        Me.FrameFiltro.Controls.Add(Me.FramePatrimoniale)
        Me.FrameFiltro.Controls.Add(Me.txtFiltroDescrizione)
        Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
        Me.FrameFiltro.Controls.Add(Me.lblMastro)
        Me.FrameFiltro.Controls.Add(Me.comboMastro)
        Me.FrameFiltro.Controls.Add(Me.lblDescrizione)
        Me.FrameFiltro.Location = New System.Drawing.Point(2, 448)
        Me.FrameFiltro.Name = StringTable.GetString2(183878)
        Me.FrameFiltro.Size = New System.Drawing.Size(467, 112)
        Me.FrameFiltro.TabIndex = 10
        '
        'chkRecordLiberi
        '
        Me.chkRecordLiberi.BackColor = System.Drawing.Color.Transparent
        Me.chkRecordLiberi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRecordLiberi.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecordLiberi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkRecordLiberi.Location = New System.Drawing.Point(7, 4)
        Me.chkRecordLiberi.Name = StringTable.GetString2(1110854)
        Me.chkRecordLiberi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRecordLiberi.Size = New System.Drawing.Size(141, 22)
        Me.chkRecordLiberi.TabIndex = 14
        Me.chkRecordLiberi.TabStop = False
        Me.chkRecordLiberi.Text = StringTable.GetString2(1110888)
        Me.chkRecordLiberi.UseVisualStyleBackColor = False
        '
        'FramePatrimoniale
        '
        Me.FramePatrimoniale.Controls.Add(Me.CheckAttivita)
        Me.FramePatrimoniale.Controls.Add(Me.CheckPassivita)
        Me.FramePatrimoniale.Controls.Add(Me.CheckRicavi)
        Me.FramePatrimoniale.Controls.Add(Me.CheckCosti)
        Me.FramePatrimoniale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FramePatrimoniale.Location = New System.Drawing.Point(147, 5)
        Me.FramePatrimoniale.Name = StringTable.GetString2(1110942)
        Me.FramePatrimoniale.Size = New System.Drawing.Size(314, 18)
        Me.FramePatrimoniale.TabIndex = 13
        Me.FramePatrimoniale.TabStop = False
        '
        'flexConti
        '
        Me.flexConti.AllowUserToAddRows = False
        Me.flexConti.AllowUserToDeleteRows = False
        Me.flexConti.AllowUserToResizeColumns = False
        Me.flexConti.AllowUserToResizeRows = False
        Me.flexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexConti.CausesValidation = False
        Me.flexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexConti.ClipSeparators = ""
        Me.flexConti.ColSel = 0
        Me.flexConti.ColumCount = 0
        Me.flexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexConti.DateFormat = StringTable.GetString2(99166)
        Me.flexConti.DecimalSeparator = StringTable.GetString2(584)
        Me.flexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexConti.EnableHeadersVisualStyles = False
        Me.flexConti.ExtendLastCol = False
        Me.flexConti.FixedCols = 0
        Me.flexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexConti.IsNewTable = False
        Me.flexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexConti.LeftCol = 0
        Me.flexConti.Location = New System.Drawing.Point(0, 2)
        Me.flexConti.Name = StringTable.GetString2(128646)
        Me.flexConti.NextCurrentCol = -1
        Me.flexConti.NextCurrentRow = -1
        Me.flexConti.OnEnterGoNextCol = True
        Me.flexConti.Row = 0
        Me.flexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexConti.RowHeadersVisible = False
        Me.flexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexConti.RowSel = 0
        Me.flexConti.ScrollTrack = True
        Me.flexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexConti.SetGridStyle = 7
        Me.flexConti.ShowCellToolTips = False
        Me.flexConti.Size = New System.Drawing.Size(1004, 440)
        Me.flexConti.StandardTab = True
        Me.flexConti.StopPaint = False
        Me.flexConti.TabIndex = 0
        '
        'panelAnaComune
        '
        Me.panelAnaComune.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panelAnaComune.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelAnaComune.Controls.Add(Me.btnAnaComune)
        Me.panelAnaComune.Location = New System.Drawing.Point(898, 479)
        Me.panelAnaComune.Name = StringTable.GetString2(1110980)
        Me.panelAnaComune.Size = New System.Drawing.Size(103, 81)
        Me.panelAnaComune.TabIndex = 21
        '
        'btnAnaComune
        '
        Me.btnAnaComune.BackColor = System.Drawing.Color.White
        Me.btnAnaComune.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAnaComune.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAnaComune.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnaComune.Font = New System.Drawing.Font(StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnaComune.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAnaComune.Image = CType(resources.GetObject(StringTable.GetString2(1111012)), System.Drawing.Image)
        Me.btnAnaComune.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAnaComune.Location = New System.Drawing.Point(4, 7)
        Me.btnAnaComune.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAnaComune.Name = StringTable.GetString2(1111052)
        Me.btnAnaComune.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAnaComune.Size = New System.Drawing.Size(93, 67)
        Me.btnAnaComune.TabIndex = 10
        Me.btnAnaComune.TabStop = False
        Me.btnAnaComune.Text = StringTable.GetString2(1111080)
        Me.btnAnaComune.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAnaComune.UseVisualStyleBackColor = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(33, 79)
        Me.ProgressBar.Name = StringTable.GetString2(115586)
        Me.ProgressBar.Size = New System.Drawing.Size(937, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 22
        Me.ProgressBar.Value = 100
        Me.ProgressBar.Visible = False
        '
        'AccountLookupForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1004, 586)
        Me.Controls.Add(Me.panelAnaComune)
        Me.Controls.Add(Me.flexConti)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ProgressBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(1111158)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(104576)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.FramePatrimoniale.ResumeLayout(False)
        CType(Me.flexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelAnaComune.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
