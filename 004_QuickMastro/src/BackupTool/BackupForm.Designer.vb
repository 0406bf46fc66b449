Namespace BackupTool
Partial Friend Class BackupForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "
    'NOTA: la procedura che segue è richiesta da Progettazione Windows
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackupForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdBckGlobale = New System.Windows.Forms.Button()
        Me.btnBackupSingolo = New System.Windows.Forms.Button()
        Me.btnBckVeloce = New System.Windows.Forms.Button()
        Me.FrameMain = New System.Windows.Forms.GroupBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSiglaAzienda = New mrTextbox.mrTextbox()
        Me.txtPathBackup2 = New mrTextbox.mrTextbox()
        Me.txtPathBackup = New mrTextbox.mrTextbox()
        Me.cmdEmpty = New System.Windows.Forms.Button()
        Me.cmdPathBackup2 = New System.Windows.Forms.Button()
        Me.cmdPathBackup = New System.Windows.Forms.Button()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelVeloce = New System.Windows.Forms.Label()
        Me.cmbUltimiAnni = New System.Windows.Forms.ComboBox()
        Me.RadioSoloUna = New System.Windows.Forms.RadioButton()
        Me.RadioTutte = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FrameProgressBar = New System.Windows.Forms.GroupBox()
        Me.lblProgressText = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBoxMain = New System.Windows.Forms.GroupBox()
        Me.FrameMain.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FrameProgressBar.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBckGlobale
        '
        Me.cmdBckGlobale.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdBckGlobale.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBckGlobale.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdBckGlobale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBckGlobale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBckGlobale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBckGlobale.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1107644)), System.Drawing.Image)
        Me.cmdBckGlobale.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBckGlobale.Location = New System.Drawing.Point(12, 44)
        Me.cmdBckGlobale.Name = Resources2.StringTable.GetString2(1107686)
        Me.cmdBckGlobale.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdBckGlobale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBckGlobale.Size = New System.Drawing.Size(122, 43)
        Me.cmdBckGlobale.TabIndex = 18
        Me.cmdBckGlobale.Text = Resources2.StringTable.GetString2(1107716)
        Me.cmdBckGlobale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBckGlobale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdBckGlobale, Resources2.StringTable.GetString2(1107754))
        Me.cmdBckGlobale.UseVisualStyleBackColor = False
        '
        'btnBackupSingolo
        '
        Me.btnBackupSingolo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnBackupSingolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBackupSingolo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBackupSingolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackupSingolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBackupSingolo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1107810)), System.Drawing.Image)
        Me.btnBackupSingolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBackupSingolo.Location = New System.Drawing.Point(149, 154)
        Me.btnBackupSingolo.Name = Resources2.StringTable.GetString2(1107858)
        Me.btnBackupSingolo.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnBackupSingolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBackupSingolo.Size = New System.Drawing.Size(123, 39)
        Me.btnBackupSingolo.TabIndex = 36
        Me.btnBackupSingolo.Text = Resources2.StringTable.GetString2(1107894)
        Me.btnBackupSingolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.btnBackupSingolo, Resources2.StringTable.GetString2(1107926))
        Me.btnBackupSingolo.UseVisualStyleBackColor = False
        Me.btnBackupSingolo.Visible = False
        '
        'btnBckVeloce
        '
        Me.btnBckVeloce.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnBckVeloce.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBckVeloce.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBckVeloce.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBckVeloce.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBckVeloce.ForeColor = System.Drawing.Color.Black
        Me.btnBckVeloce.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1107978)), System.Drawing.Image)
        Me.btnBckVeloce.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBckVeloce.Location = New System.Drawing.Point(82, 44)
        Me.btnBckVeloce.Name = Resources2.StringTable.GetString2(1108018)
        Me.btnBckVeloce.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnBckVeloce.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBckVeloce.Size = New System.Drawing.Size(123, 43)
        Me.btnBckVeloce.TabIndex = 48
        Me.btnBckVeloce.Text = Resources2.StringTable.GetString2(1108046)
        Me.btnBckVeloce.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.btnBckVeloce, Resources2.StringTable.GetString2(1107754))
        Me.btnBckVeloce.UseVisualStyleBackColor = False
        '
        'FrameMain
        '
        Me.FrameMain.BackColor = System.Drawing.Color.Transparent
        Me.FrameMain.Controls.Add(Me.txtPassword)
        Me.FrameMain.Controls.Add(Me.Label1)
        Me.FrameMain.Controls.Add(Me.txtSiglaAzienda)
        Me.FrameMain.Controls.Add(Me.btnBackupSingolo)
        Me.FrameMain.Controls.Add(Me.txtPathBackup2)
        Me.FrameMain.Controls.Add(Me.txtPathBackup)
        Me.FrameMain.Controls.Add(Me.cmdEmpty)
        Me.FrameMain.Controls.Add(Me.cmdPathBackup2)
        Me.FrameMain.Controls.Add(Me.cmdPathBackup)
        Me.FrameMain.Controls.Add(Me._Label2_3)
        Me.FrameMain.Controls.Add(Me._Label2_1)
        Me.FrameMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameMain.Location = New System.Drawing.Point(0, 228)
        Me.FrameMain.Name = Resources2.StringTable.GetString2(707322)
        Me.FrameMain.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameMain.Size = New System.Drawing.Size(622, 199)
        Me.FrameMain.TabIndex = 3
        Me.FrameMain.TabStop = False
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(8, 74)
        Me.txtPassword.MaxLength = 30
        Me.txtPassword.Name = Resources2.StringTable.GetString2(623306)
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(120, 22)
        Me.txtPassword.TabIndex = 47
        Me.txtPassword.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 57)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = Resources2.StringTable.GetString2(623612)
        '
        'txtSiglaAzienda
        '
        Me.txtSiglaAzienda.AllowEmptyDateTextValue = False
        Me.txtSiglaAzienda.AllowNegative = True
        Me.txtSiglaAzienda.AutoTab = False
        Me.txtSiglaAzienda.BorderColor = System.Drawing.Color.Black
        Me.txtSiglaAzienda.BP = False
        Me.txtSiglaAzienda.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtSiglaAzienda.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtSiglaAzienda.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtSiglaAzienda.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtSiglaAzienda.CtlEnabled = True
        Me.txtSiglaAzienda.DecimalPlaces = 0
        Me.txtSiglaAzienda.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtSiglaAzienda.ErrorBeep = False
        Me.txtSiglaAzienda.Flash = False
        Me.txtSiglaAzienda.InputType = mrTextbox.mrTextbox._IType.AllInput
        Me.txtSiglaAzienda.IsTextToBeSelected = False
        Me.txtSiglaAzienda.Location = New System.Drawing.Point(40, 164)
        Me.txtSiglaAzienda.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSiglaAzienda.MaxLength = 50
        Me.txtSiglaAzienda.MaxNumber = 0
        Me.txtSiglaAzienda.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSiglaAzienda.MinNumber = 0
        Me.txtSiglaAzienda.mrAlignment = 0
        Me.txtSiglaAzienda.mrAppearance = 0
        Me.txtSiglaAzienda.mrBorderStyle = 2
        Me.txtSiglaAzienda.mrTextType = 0
        Me.txtSiglaAzienda.Name = Resources2.StringTable.GetString2(1108076)
        Me.txtSiglaAzienda.NegativeAllowed = True
        Me.txtSiglaAzienda.NumericEmptyIsNotZero = False
        Me.txtSiglaAzienda.Range = False
        Me.txtSiglaAzienda.RangeMax = 0.0R
        Me.txtSiglaAzienda.RangeMin = 0.0R
        Me.txtSiglaAzienda.ShortcutsEnabled = False
        Me.txtSiglaAzienda.ShowCalendar = False
        Me.txtSiglaAzienda.Size = New System.Drawing.Size(103, 20)
        Me.txtSiglaAzienda.TabIndex = 37
        Me.txtSiglaAzienda.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtSiglaAzienda.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtSiglaAzienda.ValidCharaters = ""
        Me.txtSiglaAzienda.Value = New Date(2024, 8, 8, 8, 32, 20, 179)
        Me.txtSiglaAzienda.Visible = False
        Me.txtSiglaAzienda.WhatType = 0
        '
        'txtPathBackup2
        '
        Me.txtPathBackup2.AllowEmptyDateTextValue = False
        Me.txtPathBackup2.AllowNegative = True
        Me.txtPathBackup2.AutoTab = False
        Me.txtPathBackup2.BorderColor = System.Drawing.Color.Black
        Me.txtPathBackup2.BP = False
        Me.txtPathBackup2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtPathBackup2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtPathBackup2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtPathBackup2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtPathBackup2.CtlEnabled = True
        Me.txtPathBackup2.DecimalPlaces = 0
        Me.txtPathBackup2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtPathBackup2.ErrorBeep = False
        Me.txtPathBackup2.Flash = False
        Me.txtPathBackup2.InputType = mrTextbox.mrTextbox._IType.AllInput
        Me.txtPathBackup2.IsTextToBeSelected = False
        Me.txtPathBackup2.Location = New System.Drawing.Point(40, 131)
        Me.txtPathBackup2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPathBackup2.MaxLength = 50
        Me.txtPathBackup2.MaxNumber = 0
        Me.txtPathBackup2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPathBackup2.MinNumber = 0
        Me.txtPathBackup2.mrAlignment = 0
        Me.txtPathBackup2.mrAppearance = 0
        Me.txtPathBackup2.mrBorderStyle = 2
        Me.txtPathBackup2.mrTextType = 0
        Me.txtPathBackup2.Name = Resources2.StringTable.GetString2(1108110)
        Me.txtPathBackup2.NegativeAllowed = True
        Me.txtPathBackup2.NumericEmptyIsNotZero = False
        Me.txtPathBackup2.Range = False
        Me.txtPathBackup2.RangeMax = 0.0R
        Me.txtPathBackup2.RangeMin = 0.0R
        Me.txtPathBackup2.ShortcutsEnabled = False
        Me.txtPathBackup2.ShowCalendar = False
        Me.txtPathBackup2.Size = New System.Drawing.Size(497, 20)
        Me.txtPathBackup2.TabIndex = 35
        Me.txtPathBackup2.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtPathBackup2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtPathBackup2.ValidCharaters = ""
        Me.txtPathBackup2.Value = New Date(2024, 8, 8, 8, 32, 20, 211)
        Me.txtPathBackup2.WhatType = 0
        '
        'txtPathBackup
        '
        Me.txtPathBackup.AllowEmptyDateTextValue = False
        Me.txtPathBackup.AllowNegative = True
        Me.txtPathBackup.AutoTab = False
        Me.txtPathBackup.BorderColor = System.Drawing.Color.Black
        Me.txtPathBackup.BP = False
        Me.txtPathBackup.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtPathBackup.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtPathBackup.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtPathBackup.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtPathBackup.CtlEnabled = True
        Me.txtPathBackup.DecimalPlaces = 0
        Me.txtPathBackup.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtPathBackup.ErrorBeep = False
        Me.txtPathBackup.Flash = False
        Me.txtPathBackup.InputType = mrTextbox.mrTextbox._IType.AllInput
        Me.txtPathBackup.IsTextToBeSelected = False
        Me.txtPathBackup.Location = New System.Drawing.Point(8, 32)
        Me.txtPathBackup.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPathBackup.MaxLength = 50
        Me.txtPathBackup.MaxNumber = 0
        Me.txtPathBackup.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPathBackup.MinNumber = 0
        Me.txtPathBackup.mrAlignment = 0
        Me.txtPathBackup.mrAppearance = 0
        Me.txtPathBackup.mrBorderStyle = 2
        Me.txtPathBackup.mrTextType = 0
        Me.txtPathBackup.Name = Resources2.StringTable.GetString2(1108142)
        Me.txtPathBackup.NegativeAllowed = True
        Me.txtPathBackup.NumericEmptyIsNotZero = False
        Me.txtPathBackup.Range = False
        Me.txtPathBackup.RangeMax = 0.0R
        Me.txtPathBackup.RangeMin = 0.0R
        Me.txtPathBackup.ShortcutsEnabled = False
        Me.txtPathBackup.ShowCalendar = False
        Me.txtPathBackup.Size = New System.Drawing.Size(529, 20)
        Me.txtPathBackup.TabIndex = 15
        Me.txtPathBackup.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtPathBackup.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtPathBackup.ValidCharaters = ""
        Me.txtPathBackup.Value = New Date(2024, 8, 8, 8, 32, 20, 214)
        Me.txtPathBackup.WhatType = 0
        '
        'cmdEmpty
        '
        Me.cmdEmpty.BackColor = System.Drawing.Color.White
        Me.cmdEmpty.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEmpty.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdEmpty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEmpty.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmpty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEmpty.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1108172)), System.Drawing.Image)
        Me.cmdEmpty.Location = New System.Drawing.Point(8, 126)
        Me.cmdEmpty.Name = Resources2.StringTable.GetString2(269154)
        Me.cmdEmpty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEmpty.Size = New System.Drawing.Size(25, 26)
        Me.cmdEmpty.TabIndex = 33
        Me.cmdEmpty.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdEmpty.UseVisualStyleBackColor = False
        '
        'cmdPathBackup2
        '
        Me.cmdPathBackup2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPathBackup2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPathBackup2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPathBackup2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPathBackup2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPathBackup2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPathBackup2.Location = New System.Drawing.Point(544, 131)
        Me.cmdPathBackup2.Name = Resources2.StringTable.GetString2(1108204)
        Me.cmdPathBackup2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPathBackup2.Size = New System.Drawing.Size(33, 20)
        Me.cmdPathBackup2.TabIndex = 30
        Me.cmdPathBackup2.Text = Resources2.StringTable.GetString2(118616)
        Me.cmdPathBackup2.UseVisualStyleBackColor = False
        '
        'cmdPathBackup
        '
        Me.cmdPathBackup.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPathBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPathBackup.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPathBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPathBackup.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPathBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPathBackup.Location = New System.Drawing.Point(544, 32)
        Me.cmdPathBackup.Name = Resources2.StringTable.GetString2(1108236)
        Me.cmdPathBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPathBackup.Size = New System.Drawing.Size(33, 20)
        Me.cmdPathBackup.TabIndex = 14
        Me.cmdPathBackup.Text = Resources2.StringTable.GetString2(118616)
        Me.cmdPathBackup.UseVisualStyleBackColor = False
        '
        '_Label2_3
        '
        Me._Label2_3.BackColor = System.Drawing.Color.Transparent
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_3.ForeColor = System.Drawing.Color.Black
        Me._Label2_3.Location = New System.Drawing.Point(8, 110)
        Me._Label2_3.Name = Resources2.StringTable.GetString2(409750)
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(513, 17)
        Me._Label2_3.TabIndex = 32
        Me._Label2_3.Text = Resources2.StringTable.GetString2(1108266)
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.Transparent
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_1.ForeColor = System.Drawing.Color.Black
        Me._Label2_1.Location = New System.Drawing.Point(8, 13)
        Me._Label2_1.Name = Resources2.StringTable.GetString2(406340)
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(614, 18)
        Me._Label2_1.TabIndex = 9
        Me._Label2_1.Text = Resources2.StringTable.GetString2(1108388)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBckVeloce)
        Me.GroupBox1.Controls.Add(Me.LabelVeloce)
        Me.GroupBox1.Controls.Add(Me.cmbUltimiAnni)
        Me.GroupBox1.Location = New System.Drawing.Point(153, 120)
        Me.GroupBox1.Name = Resources2.StringTable.GetString2(27480)
        Me.GroupBox1.Size = New System.Drawing.Size(222, 98)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = Resources2.StringTable.GetString2(1108638)
        '
        'LabelVeloce
        '
        Me.LabelVeloce.AutoSize = True
        Me.LabelVeloce.Location = New System.Drawing.Point(10, 23)
        Me.LabelVeloce.Name = Resources2.StringTable.GetString2(1108658)
        Me.LabelVeloce.Size = New System.Drawing.Size(143, 13)
        Me.LabelVeloce.TabIndex = 50
        Me.LabelVeloce.Text = Resources2.StringTable.GetString2(1108684)
        '
        'cmbUltimiAnni
        '
        Me.cmbUltimiAnni.FormattingEnabled = True
        Me.cmbUltimiAnni.Items.AddRange(New Object() {Resources2.StringTable.GetString2(16796), Resources2.StringTable.GetString2(16802), Resources2.StringTable.GetString2(46092), Resources2.StringTable.GetString2(44972), Resources2.StringTable.GetString2(45954), Resources2.StringTable.GetString2(46104), Resources2.StringTable.GetString2(46098), Resources2.StringTable.GetString2(45960), Resources2.StringTable.GetString2(14904), Resources2.StringTable.GetString2(173948)})
        Me.cmbUltimiAnni.Location = New System.Drawing.Point(159, 18)
        Me.cmbUltimiAnni.Name = Resources2.StringTable.GetString2(1108748)
        Me.cmbUltimiAnni.Size = New System.Drawing.Size(46, 21)
        Me.cmbUltimiAnni.TabIndex = 49
        '
        'RadioSoloUna
        '
        Me.RadioSoloUna.Checked = True
        Me.RadioSoloUna.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioSoloUna.Location = New System.Drawing.Point(20, 51)
        Me.RadioSoloUna.Name = Resources2.StringTable.GetString2(1108778)
        Me.RadioSoloUna.Size = New System.Drawing.Size(357, 39)
        Me.RadioSoloUna.TabIndex = 52
        Me.RadioSoloUna.TabStop = True
        Me.RadioSoloUna.Text = Resources2.StringTable.GetString2(1108806)
        Me.RadioSoloUna.UseVisualStyleBackColor = True
        '
        'RadioTutte
        '
        Me.RadioTutte.AutoSize = True
        Me.RadioTutte.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTutte.Location = New System.Drawing.Point(20, 15)
        Me.RadioTutte.Name = Resources2.StringTable.GetString2(1108822)
        Me.RadioTutte.Size = New System.Drawing.Size(140, 22)
        Me.RadioTutte.TabIndex = 51
        Me.RadioTutte.Text = Resources2.StringTable.GetString2(1108846)
        Me.RadioTutte.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(20, 21)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(88, 43)
        Me.cmdExit.TabIndex = 38
        Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FrameProgressBar
        '
        Me.FrameProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.FrameProgressBar.Controls.Add(Me.lblProgressText)
        Me.FrameProgressBar.Controls.Add(Me.ProgressBar1)
        Me.FrameProgressBar.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameProgressBar.ForeColor = System.Drawing.Color.Maroon
        Me.FrameProgressBar.Location = New System.Drawing.Point(11, 443)
        Me.FrameProgressBar.Name = Resources2.StringTable.GetString2(1108888)
        Me.FrameProgressBar.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProgressBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProgressBar.Size = New System.Drawing.Size(622, 77)
        Me.FrameProgressBar.TabIndex = 23
        Me.FrameProgressBar.TabStop = False
        Me.FrameProgressBar.Text = Resources2.StringTable.GetString2(1108924)
        Me.FrameProgressBar.Visible = False
        '
        'lblProgressText
        '
        Me.lblProgressText.BackColor = System.Drawing.Color.Transparent
        Me.lblProgressText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgressText.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgressText.ForeColor = System.Drawing.Color.Maroon
        Me.lblProgressText.Location = New System.Drawing.Point(14, 49)
        Me.lblProgressText.Name = Resources2.StringTable.GetString2(1108958)
        Me.lblProgressText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgressText.Size = New System.Drawing.Size(605, 17)
        Me.lblProgressText.TabIndex = 39
        Me.lblProgressText.Text = Resources2.StringTable.GetString2(118616)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 22)
        Me.ProgressBar1.Name = Resources2.StringTable.GetString2(196214)
        Me.ProgressBar1.Size = New System.Drawing.Size(608, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 38
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 525)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(648, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.Stretch = False
        Me.StatusBar1.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioSoloUna)
        Me.GroupBox2.Controls.Add(Me.RadioTutte)
        Me.GroupBox2.Location = New System.Drawing.Point(215, 15)
        Me.GroupBox2.Name = Resources2.StringTable.GetString2(28246)
        Me.GroupBox2.Size = New System.Drawing.Size(383, 96)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdBckGlobale)
        Me.GroupBox3.Location = New System.Drawing.Point(403, 120)
        Me.GroupBox3.Name = Resources2.StringTable.GetString2(64168)
        Me.GroupBox3.Size = New System.Drawing.Size(152, 98)
        Me.GroupBox3.TabIndex = 52
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = Resources2.StringTable.GetString2(1108992)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26730), 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 37)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.Size = New System.Drawing.Size(48, 41)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = Resources2.StringTable.GetString2(280914)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26730), 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(101, 153)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.Size = New System.Drawing.Size(48, 41)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = Resources2.StringTable.GetString2(280906)
        '
        'GroupBoxMain
        '
        Me.GroupBoxMain.Controls.Add(Me.GroupBox2)
        Me.GroupBoxMain.Controls.Add(Me.Label3)
        Me.GroupBoxMain.Controls.Add(Me.Label2)
        Me.GroupBoxMain.Controls.Add(Me.FrameMain)
        Me.GroupBoxMain.Controls.Add(Me.GroupBox3)
        Me.GroupBoxMain.Controls.Add(Me.cmdExit)
        Me.GroupBoxMain.Controls.Add(Me.GroupBox1)
        Me.GroupBoxMain.Location = New System.Drawing.Point(11, 6)
        Me.GroupBoxMain.Name = Resources2.StringTable.GetString2(1109046)
        Me.GroupBoxMain.Size = New System.Drawing.Size(622, 427)
        Me.GroupBoxMain.TabIndex = 55
        Me.GroupBoxMain.TabStop = False
        '
        'BackupForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(648, 547)
        Me.Controls.Add(Me.GroupBoxMain)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FrameProgressBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = Resources2.StringTable.GetString2(1109074)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Resources2.StringTable.GetString2(1109098)
        Me.FrameMain.ResumeLayout(False)
        Me.FrameMain.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FrameProgressBar.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBoxMain.ResumeLayout(False)
        Me.GroupBoxMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
