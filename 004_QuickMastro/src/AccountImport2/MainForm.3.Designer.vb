Namespace AccountImport2
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FrameHeader = New System.Windows.Forms.GroupBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtSeparatore = New mrTextbox.mrTextbox()
        Me.OptFornitori = New System.Windows.Forms.RadioButton()
        Me.OptClienti = New System.Windows.Forms.RadioButton()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._lblSepara_14 = New System.Windows.Forms.Label()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me._cmbField_27 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._cmbField_26 = New System.Windows.Forms.ComboBox()
        Me._cmbField_25 = New System.Windows.Forms.ComboBox()
        Me._cmbField_24 = New System.Windows.Forms.ComboBox()
        Me.flexGrigliaDati = New UC_FLEXGRID.UC_DataGridView()
        Me.chkEscludiHeader = New System.Windows.Forms.CheckBox()
        Me._cmbField_23 = New System.Windows.Forms.ComboBox()
        Me._cmbField_22 = New System.Windows.Forms.ComboBox()
        Me.chkForzaAggiornamento = New System.Windows.Forms.CheckBox()
        Me.comboMastro = New System.Windows.Forms.ComboBox()
        Me._cmbField_21 = New System.Windows.Forms.ComboBox()
        Me._cmbField_20 = New System.Windows.Forms.ComboBox()
        Me._cmbField_19 = New System.Windows.Forms.ComboBox()
        Me._cmbField_18 = New System.Windows.Forms.ComboBox()
        Me._cmbField_17 = New System.Windows.Forms.ComboBox()
        Me._cmbField_16 = New System.Windows.Forms.ComboBox()
        Me._cmbField_15 = New System.Windows.Forms.ComboBox()
        Me._cmbField_6 = New System.Windows.Forms.ComboBox()
        Me._cmbField_14 = New System.Windows.Forms.ComboBox()
        Me._cmbField_13 = New System.Windows.Forms.ComboBox()
        Me._cmbField_12 = New System.Windows.Forms.ComboBox()
        Me._cmbField_11 = New System.Windows.Forms.ComboBox()
        Me._cmbField_10 = New System.Windows.Forms.ComboBox()
        Me._cmbField_9 = New System.Windows.Forms.ComboBox()
        Me._cmbField_8 = New System.Windows.Forms.ComboBox()
        Me._cmbField_7 = New System.Windows.Forms.ComboBox()
        Me._cmbField_5 = New System.Windows.Forms.ComboBox()
        Me._cmbField_4 = New System.Windows.Forms.ComboBox()
        Me._cmbField_3 = New System.Windows.Forms.ComboBox()
        Me._cmbField_2 = New System.Windows.Forms.ComboBox()
        Me._cmbField_1 = New System.Windows.Forms.ComboBox()
        Me._cmbField_0 = New System.Windows.Forms.ComboBox()
        Me.cmdRegistra = New System.Windows.Forms.Button()
        Me.FieldLabel26 = New System.Windows.Forms.Label()
        Me.FieldLabel25 = New System.Windows.Forms.Label()
        Me.FieldLabel24 = New System.Windows.Forms.Label()
        Me.FieldLabel23 = New System.Windows.Forms.Label()
        Me.FieldLabel22 = New System.Windows.Forms.Label()
        Me.lblMastro = New System.Windows.Forms.Label()
        Me.FieldLabel21 = New System.Windows.Forms.Label()
        Me.FieldLabel20 = New System.Windows.Forms.Label()
        Me.FieldLabel19 = New System.Windows.Forms.Label()
        Me.FieldLabel18 = New System.Windows.Forms.Label()
        Me.FieldLabel17 = New System.Windows.Forms.Label()
        Me.FieldLabel16 = New System.Windows.Forms.Label()
        Me.FieldLabel15 = New System.Windows.Forms.Label()
        Me.FieldLabel14 = New System.Windows.Forms.Label()
        Me.InfoLabel13 = New System.Windows.Forms.Label()
        Me.InfoLabel12 = New System.Windows.Forms.Label()
        Me.InfoLabel11 = New System.Windows.Forms.Label()
        Me.InfoLabel10 = New System.Windows.Forms.Label()
        Me.InfoLabel9 = New System.Windows.Forms.Label()
        Me.InfoLabel8 = New System.Windows.Forms.Label()
        Me.InfoLabel7 = New System.Windows.Forms.Label()
        Me.InfoLabel6 = New System.Windows.Forms.Label()
        Me.InfoLabel5 = New System.Windows.Forms.Label()
        Me.InfoLabel4 = New System.Windows.Forms.Label()
        Me.InfoLabel3 = New System.Windows.Forms.Label()
        Me.InfoLabel2 = New System.Windows.Forms.Label()
        Me.InfoLabel1 = New System.Windows.Forms.Label()
        Me.InfoLabel0 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.SetFieldComboBoxes(New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me._components))
        Me.SetCommonDialogOpen(New System.Windows.Forms.OpenFileDialog())
        Me.FrameHeader.SuspendLayout()
        Me.frameTop.SuspendLayout()
        CType(Me.flexGrigliaDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GetFieldComboBoxes(), System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameHeader
        '
        Me.FrameHeader.BackColor = System.Drawing.Color.Transparent
        Me.FrameHeader.Controls.Add(Me.cmdExit)
        Me.FrameHeader.Controls.Add(Me.txtSeparatore)
        Me.FrameHeader.Controls.Add(Me.OptFornitori)
        Me.FrameHeader.Controls.Add(Me.OptClienti)
        Me.FrameHeader.Controls.Add(Me.cmdFile)
        Me.FrameHeader.Controls.Add(Me.Label1)
        Me.FrameHeader.Controls.Add(Me._lblSepara_14)
        Me.FrameHeader.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameHeader.Location = New System.Drawing.Point(5, 3)
        Me.FrameHeader.Name = Resources2.StringTable.GetString2(155704)
        Me.FrameHeader.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameHeader.Size = New System.Drawing.Size(992, 61)
        Me.FrameHeader.TabIndex = 41
        Me.FrameHeader.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(901, 16)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 37)
        Me.cmdExit.TabIndex = 58
        Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtSeparatore
        '
        Me.txtSeparatore.AllowEmptyDateTextValue = False
        Me.txtSeparatore.AllowNegative = False
        Me.txtSeparatore.AutoTab = False
        Me.txtSeparatore.BorderColor = System.Drawing.Color.Black
        Me.txtSeparatore.BP = False
        Me.txtSeparatore.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtSeparatore.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtSeparatore.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtSeparatore.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtSeparatore.CtlEnabled = True
        Me.txtSeparatore.DecimalPlaces = 0
        Me.txtSeparatore.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtSeparatore.ErrorBeep = False
        Me.txtSeparatore.Flash = False
        Me.txtSeparatore.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtSeparatore.IsTextToBeSelected = False
        Me.txtSeparatore.Location = New System.Drawing.Point(200, 32)
        Me.txtSeparatore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSeparatore.MaxLength = 50
        Me.txtSeparatore.MaxNumber = CType(0, Long)
        Me.txtSeparatore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSeparatore.MinNumber = CType(0, Long)
        Me.txtSeparatore.mrAlignment = CType(0, Short)
        Me.txtSeparatore.mrAppearance = CType(0, Short)
        Me.txtSeparatore.mrBorderStyle = CType(2, Short)
        Me.txtSeparatore.mrTextType = CType(0, Short)
        Me.txtSeparatore.Name = Resources2.StringTable.GetString2(558896)
        Me.txtSeparatore.NegativeAllowed = False
        Me.txtSeparatore.NumericEmptyIsNotZero = False
        Me.txtSeparatore.Range = False
        Me.txtSeparatore.RangeMax = CType(0, Double)
        Me.txtSeparatore.RangeMin = CType(0, Double)
        Me.txtSeparatore.ShortcutsEnabled = False
        Me.txtSeparatore.ShowCalendar = False
        Me.txtSeparatore.Size = New System.Drawing.Size(25, 20)
        Me.txtSeparatore.TabIndex = 45
        Me.txtSeparatore.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtSeparatore.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtSeparatore.ValidCharaters = ""
        Me.txtSeparatore.Value = New Date(2024, 11, 25, 12, 27, 10, 180)
        Me.txtSeparatore.WhatType = CType(0, Byte)
        '
        'OptFornitori
        '
        Me.OptFornitori.BackColor = System.Drawing.Color.Transparent
        Me.OptFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptFornitori.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFornitori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptFornitori.Location = New System.Drawing.Point(16, 35)
        Me.OptFornitori.Name = Resources2.StringTable.GetString2(558926)
        Me.OptFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptFornitori.Size = New System.Drawing.Size(93, 21)
        Me.OptFornitori.TabIndex = 44
        Me.OptFornitori.TabStop = True
        Me.OptFornitori.Text = Resources2.StringTable.GetString2(270986)
        Me.OptFornitori.UseVisualStyleBackColor = False
        '
        'OptClienti
        '
        Me.OptClienti.BackColor = System.Drawing.Color.Transparent
        Me.OptClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptClienti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptClienti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptClienti.Location = New System.Drawing.Point(16, 10)
        Me.OptClienti.Name = Resources2.StringTable.GetString2(558954)
        Me.OptClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptClienti.Size = New System.Drawing.Size(87, 22)
        Me.OptClienti.TabIndex = 43
        Me.OptClienti.TabStop = True
        Me.OptClienti.Text = Resources2.StringTable.GetString2(271040)
        Me.OptClienti.UseVisualStyleBackColor = False
        '
        'cmdFile
        '
        Me.cmdFile.BackColor = System.Drawing.Color.White
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFile.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(155878)), System.Drawing.Image)
        Me.cmdFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFile.Location = New System.Drawing.Point(336, 16)
        Me.cmdFile.Name = Resources2.StringTable.GetString2(155908)
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(121, 37)
        Me.cmdFile.TabIndex = 42
        Me.cmdFile.Text = Resources2.StringTable.GetString2(558978)
        Me.cmdFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(536, 13)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(356, 43)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = resources.GetString(Resources2.StringTable.GetString2(159958))
        '
        '_lblSepara_14
        '
        Me._lblSepara_14.BackColor = System.Drawing.Color.Transparent
        Me._lblSepara_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSepara_14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSepara_14.ForeColor = System.Drawing.Color.Black
        Me._lblSepara_14.Location = New System.Drawing.Point(136, 16)
        Me._lblSepara_14.Name = Resources2.StringTable.GetString2(559020)
        Me._lblSepara_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSepara_14.Size = New System.Drawing.Size(193, 17)
        Me._lblSepara_14.TabIndex = 46
        Me._lblSepara_14.Text = Resources2.StringTable.GetString2(559050)
        '
        'frameTop
        '
        Me.frameTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me._cmbField_27)
        Me.frameTop.Controls.Add(Me.Label2)
        Me.frameTop.Controls.Add(Me._cmbField_26)
        Me.frameTop.Controls.Add(Me._cmbField_25)
        Me.frameTop.Controls.Add(Me._cmbField_24)
        Me.frameTop.Controls.Add(Me.flexGrigliaDati)
        Me.frameTop.Controls.Add(Me.chkEscludiHeader)
        Me.frameTop.Controls.Add(Me._cmbField_23)
        Me.frameTop.Controls.Add(Me._cmbField_22)
        Me.frameTop.Controls.Add(Me.chkForzaAggiornamento)
        Me.frameTop.Controls.Add(Me.comboMastro)
        Me.frameTop.Controls.Add(Me._cmbField_21)
        Me.frameTop.Controls.Add(Me._cmbField_20)
        Me.frameTop.Controls.Add(Me._cmbField_19)
        Me.frameTop.Controls.Add(Me._cmbField_18)
        Me.frameTop.Controls.Add(Me._cmbField_17)
        Me.frameTop.Controls.Add(Me._cmbField_16)
        Me.frameTop.Controls.Add(Me._cmbField_15)
        Me.frameTop.Controls.Add(Me._cmbField_6)
        Me.frameTop.Controls.Add(Me._cmbField_14)
        Me.frameTop.Controls.Add(Me._cmbField_13)
        Me.frameTop.Controls.Add(Me._cmbField_12)
        Me.frameTop.Controls.Add(Me._cmbField_11)
        Me.frameTop.Controls.Add(Me._cmbField_10)
        Me.frameTop.Controls.Add(Me._cmbField_9)
        Me.frameTop.Controls.Add(Me._cmbField_8)
        Me.frameTop.Controls.Add(Me._cmbField_7)
        Me.frameTop.Controls.Add(Me._cmbField_5)
        Me.frameTop.Controls.Add(Me._cmbField_4)
        Me.frameTop.Controls.Add(Me._cmbField_3)
        Me.frameTop.Controls.Add(Me._cmbField_2)
        Me.frameTop.Controls.Add(Me._cmbField_1)
        Me.frameTop.Controls.Add(Me._cmbField_0)
        Me.frameTop.Controls.Add(Me.cmdRegistra)
        Me.frameTop.Controls.Add(Me.FieldLabel26)
        Me.frameTop.Controls.Add(Me.FieldLabel25)
        Me.frameTop.Controls.Add(Me.FieldLabel24)
        Me.frameTop.Controls.Add(Me.FieldLabel23)
        Me.frameTop.Controls.Add(Me.FieldLabel22)
        Me.frameTop.Controls.Add(Me.lblMastro)
        Me.frameTop.Controls.Add(Me.FieldLabel21)
        Me.frameTop.Controls.Add(Me.FieldLabel20)
        Me.frameTop.Controls.Add(Me.FieldLabel19)
        Me.frameTop.Controls.Add(Me.FieldLabel18)
        Me.frameTop.Controls.Add(Me.FieldLabel17)
        Me.frameTop.Controls.Add(Me.FieldLabel16)
        Me.frameTop.Controls.Add(Me.FieldLabel15)
        Me.frameTop.Controls.Add(Me.FieldLabel14)
        Me.frameTop.Controls.Add(Me.InfoLabel13)
        Me.frameTop.Controls.Add(Me.InfoLabel12)
        Me.frameTop.Controls.Add(Me.InfoLabel11)
        Me.frameTop.Controls.Add(Me.InfoLabel10)
        Me.frameTop.Controls.Add(Me.InfoLabel9)
        Me.frameTop.Controls.Add(Me.InfoLabel8)
        Me.frameTop.Controls.Add(Me.InfoLabel7)
        Me.frameTop.Controls.Add(Me.InfoLabel6)
        Me.frameTop.Controls.Add(Me.InfoLabel5)
        Me.frameTop.Controls.Add(Me.InfoLabel4)
        Me.frameTop.Controls.Add(Me.InfoLabel3)
        Me.frameTop.Controls.Add(Me.InfoLabel2)
        Me.frameTop.Controls.Add(Me.InfoLabel1)
        Me.frameTop.Controls.Add(Me.InfoLabel0)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(5, 280)
        Me.frameTop.Name = Resources2.StringTable.GetString2(35980)
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(992, 318)
        Me.frameTop.TabIndex = 2
        Me.frameTop.TabStop = False
        '
        '_cmbField_27
        '
        Me._cmbField_27.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_27, CType(27, Short))
        Me._cmbField_27.Location = New System.Drawing.Point(860, 193)
        Me._cmbField_27.Name = Resources2.StringTable.GetString2(559122)
        Me._cmbField_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_27.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_27.TabIndex = 71
        Me._cmbField_27.Text = Resources2.StringTable.GetString2(72018)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(559, 195)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(294, 26)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = Resources2.StringTable.GetString2(559150)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.UseCompatibleTextRendering = True
        Me.Label2.Visible = False
        '
        '_cmbField_26
        '
        Me._cmbField_26.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_26, CType(26, Short))
        Me._cmbField_26.Location = New System.Drawing.Point(192, 144)
        Me._cmbField_26.Name = Resources2.StringTable.GetString2(559360)
        Me._cmbField_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_26.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_26.TabIndex = 69
        Me._cmbField_26.Text = Resources2.StringTable.GetString2(72018)
        Me._cmbField_26.Visible = False
        '
        '_cmbField_25
        '
        Me._cmbField_25.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_25, CType(25, Short))
        Me._cmbField_25.Location = New System.Drawing.Point(448, 192)
        Me._cmbField_25.Name = Resources2.StringTable.GetString2(559388)
        Me._cmbField_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_25.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_25.TabIndex = 66
        Me._cmbField_25.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_24
        '
        Me._cmbField_24.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_24, CType(24, Short))
        Me._cmbField_24.Location = New System.Drawing.Point(448, 168)
        Me._cmbField_24.Name = Resources2.StringTable.GetString2(559416)
        Me._cmbField_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_24.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_24.TabIndex = 19
        Me._cmbField_24.Text = Resources2.StringTable.GetString2(72018)
        '
        'flexGrigliaDati
        '
        Me.flexGrigliaDati.AllowUserToAddRows = False
        Me.flexGrigliaDati.AllowUserToDeleteRows = False
        Me.flexGrigliaDati.AllowUserToResizeColumns = False
        Me.flexGrigliaDati.AllowUserToResizeRows = False
        Me.flexGrigliaDati.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGrigliaDati.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGrigliaDati.CausesValidation = False
        Me.flexGrigliaDati.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGrigliaDati.ClipSeparators = ""
        Me.flexGrigliaDati.ColSel = 0
        Me.flexGrigliaDati.ColumCount = 0
        Me.flexGrigliaDati.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGrigliaDati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGrigliaDati.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexGrigliaDati.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGrigliaDati.EnableHeadersVisualStyles = False
        Me.flexGrigliaDati.ExtendLastCol = False
        Me.flexGrigliaDati.FixedCols = 0
        Me.flexGrigliaDati.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGrigliaDati.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGrigliaDati.IsNewTable = False
        Me.flexGrigliaDati.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGrigliaDati.LeftCol = 0
        Me.flexGrigliaDati.Location = New System.Drawing.Point(664, 272)
        Me.flexGrigliaDati.Name = Resources2.StringTable.GetString2(160152)
        Me.flexGrigliaDati.NextCurrentCol = -1
        Me.flexGrigliaDati.NextCurrentRow = -1
        Me.flexGrigliaDati.OnEnterGoNextCol = False
        Me.flexGrigliaDati.Row = 0
        Me.flexGrigliaDati.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGrigliaDati.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexGrigliaDati.RowHeadersVisible = False
        Me.flexGrigliaDati.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGrigliaDati.RowSel = 0
        Me.flexGrigliaDati.ScrollTrack = True
        Me.flexGrigliaDati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGrigliaDati.SetGridStyle = 7
        Me.flexGrigliaDati.ShowCellToolTips = False
        Me.flexGrigliaDati.Size = New System.Drawing.Size(65, 41)
        Me.flexGrigliaDati.StandardTab = True
        Me.flexGrigliaDati.StopPaint = False
        Me.flexGrigliaDati.TabIndex = 61
        Me.flexGrigliaDati.Visible = False
        '
        'chkEscludiHeader
        '
        Me.chkEscludiHeader.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiHeader.Checked = True
        Me.chkEscludiHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEscludiHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludiHeader.Location = New System.Drawing.Point(464, 280)
        Me.chkEscludiHeader.Name = Resources2.StringTable.GetString2(160186)
        Me.chkEscludiHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiHeader.Size = New System.Drawing.Size(201, 17)
        Me.chkEscludiHeader.TabIndex = 64
        Me.chkEscludiHeader.Text = Resources2.StringTable.GetString2(160222)
        Me.chkEscludiHeader.UseVisualStyleBackColor = False
        '
        '_cmbField_23
        '
        Me._cmbField_23.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_23, CType(23, Short))
        Me._cmbField_23.Location = New System.Drawing.Point(448, 144)
        Me._cmbField_23.Name = Resources2.StringTable.GetString2(559444)
        Me._cmbField_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_23.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_23.TabIndex = 18
        Me._cmbField_23.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_22
        '
        Me._cmbField_22.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_22, CType(22, Short))
        Me._cmbField_22.Location = New System.Drawing.Point(448, 120)
        Me._cmbField_22.Name = Resources2.StringTable.GetString2(559472)
        Me._cmbField_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_22.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_22.TabIndex = 17
        Me._cmbField_22.Text = Resources2.StringTable.GetString2(72018)
        '
        'chkForzaAggiornamento
        '
        Me.chkForzaAggiornamento.BackColor = System.Drawing.Color.Transparent
        Me.chkForzaAggiornamento.Checked = True
        Me.chkForzaAggiornamento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkForzaAggiornamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkForzaAggiornamento.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkForzaAggiornamento.Location = New System.Drawing.Point(464, 248)
        Me.chkForzaAggiornamento.Name = Resources2.StringTable.GetString2(559500)
        Me.chkForzaAggiornamento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForzaAggiornamento.Size = New System.Drawing.Size(249, 25)
        Me.chkForzaAggiornamento.TabIndex = 60
        Me.chkForzaAggiornamento.Text = Resources2.StringTable.GetString2(559546)
        Me.chkForzaAggiornamento.UseVisualStyleBackColor = False
        '
        'comboMastro
        '
        Me.comboMastro.BackColor = System.Drawing.Color.White
        Me.comboMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboMastro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboMastro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboMastro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(76988), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMastro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboMastro.Location = New System.Drawing.Point(464, 224)
        Me.comboMastro.Name = Resources2.StringTable.GetString2(195290)
        Me.comboMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboMastro.Size = New System.Drawing.Size(361, 22)
        Me.comboMastro.TabIndex = 56
        Me.comboMastro.TabStop = False
        '
        '_cmbField_21
        '
        Me._cmbField_21.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_21, CType(21, Short))
        Me._cmbField_21.Location = New System.Drawing.Point(860, 120)
        Me._cmbField_21.Name = Resources2.StringTable.GetString2(559650)
        Me._cmbField_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_21.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_21.TabIndex = 24
        Me._cmbField_21.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_20
        '
        Me._cmbField_20.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_20, CType(20, Short))
        Me._cmbField_20.Location = New System.Drawing.Point(860, 96)
        Me._cmbField_20.Name = Resources2.StringTable.GetString2(559678)
        Me._cmbField_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_20.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_20.TabIndex = 23
        Me._cmbField_20.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_19
        '
        Me._cmbField_19.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_19, CType(19, Short))
        Me._cmbField_19.Location = New System.Drawing.Point(860, 72)
        Me._cmbField_19.Name = Resources2.StringTable.GetString2(559706)
        Me._cmbField_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_19.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_19.TabIndex = 22
        Me._cmbField_19.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_18
        '
        Me._cmbField_18.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_18, CType(18, Short))
        Me._cmbField_18.Location = New System.Drawing.Point(860, 48)
        Me._cmbField_18.Name = Resources2.StringTable.GetString2(559734)
        Me._cmbField_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_18.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_18.TabIndex = 21
        Me._cmbField_18.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_17
        '
        Me._cmbField_17.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_17, CType(17, Short))
        Me._cmbField_17.Location = New System.Drawing.Point(860, 168)
        Me._cmbField_17.Name = Resources2.StringTable.GetString2(559762)
        Me._cmbField_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_17.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_17.TabIndex = 26
        Me._cmbField_17.Text = Resources2.StringTable.GetString2(72018)
        Me._cmbField_17.Visible = False
        '
        '_cmbField_16
        '
        Me._cmbField_16.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_16, CType(16, Short))
        Me._cmbField_16.Location = New System.Drawing.Point(860, 144)
        Me._cmbField_16.Name = Resources2.StringTable.GetString2(559790)
        Me._cmbField_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_16.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_16.TabIndex = 25
        Me._cmbField_16.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_15
        '
        Me._cmbField_15.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_15, CType(15, Short))
        Me._cmbField_15.Location = New System.Drawing.Point(860, 24)
        Me._cmbField_15.Name = Resources2.StringTable.GetString2(159984)
        Me._cmbField_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_15.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_15.TabIndex = 20
        Me._cmbField_15.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_6
        '
        Me._cmbField_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_6, CType(6, Short))
        Me._cmbField_6.Location = New System.Drawing.Point(192, 192)
        Me._cmbField_6.Name = Resources2.StringTable.GetString2(156276)
        Me._cmbField_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_6.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_6.TabIndex = 47
        Me._cmbField_6.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_14
        '
        Me._cmbField_14.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_14, CType(14, Short))
        Me._cmbField_14.Location = New System.Drawing.Point(448, 96)
        Me._cmbField_14.Name = Resources2.StringTable.GetString2(160012)
        Me._cmbField_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_14.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_14.TabIndex = 16
        Me._cmbField_14.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_13
        '
        Me._cmbField_13.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_13, CType(13, Short))
        Me._cmbField_13.Location = New System.Drawing.Point(448, 72)
        Me._cmbField_13.Name = Resources2.StringTable.GetString2(160040)
        Me._cmbField_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_13.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_13.TabIndex = 15
        Me._cmbField_13.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_12
        '
        Me._cmbField_12.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_12, CType(12, Short))
        Me._cmbField_12.Location = New System.Drawing.Point(448, 48)
        Me._cmbField_12.Name = Resources2.StringTable.GetString2(160068)
        Me._cmbField_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_12.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_12.TabIndex = 14
        Me._cmbField_12.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_11
        '
        Me._cmbField_11.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_11, CType(11, Short))
        Me._cmbField_11.Location = New System.Drawing.Point(448, 24)
        Me._cmbField_11.Name = Resources2.StringTable.GetString2(160096)
        Me._cmbField_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_11.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_11.TabIndex = 13
        Me._cmbField_11.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_10
        '
        Me._cmbField_10.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_10, CType(10, Short))
        Me._cmbField_10.Location = New System.Drawing.Point(192, 288)
        Me._cmbField_10.Name = Resources2.StringTable.GetString2(160124)
        Me._cmbField_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_10.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_10.TabIndex = 12
        Me._cmbField_10.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_9
        '
        Me._cmbField_9.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_9, CType(9, Short))
        Me._cmbField_9.Location = New System.Drawing.Point(192, 264)
        Me._cmbField_9.Name = Resources2.StringTable.GetString2(156078)
        Me._cmbField_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_9.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_9.TabIndex = 11
        Me._cmbField_9.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_8
        '
        Me._cmbField_8.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_8, CType(8, Short))
        Me._cmbField_8.Location = New System.Drawing.Point(192, 240)
        Me._cmbField_8.Name = Resources2.StringTable.GetString2(156128)
        Me._cmbField_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_8.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_8.TabIndex = 10
        Me._cmbField_8.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_7
        '
        Me._cmbField_7.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_7, CType(7, Short))
        Me._cmbField_7.Location = New System.Drawing.Point(192, 216)
        Me._cmbField_7.Name = Resources2.StringTable.GetString2(156250)
        Me._cmbField_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_7.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_7.TabIndex = 9
        Me._cmbField_7.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_5
        '
        Me._cmbField_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_5, CType(5, Short))
        Me._cmbField_5.Location = New System.Drawing.Point(192, 168)
        Me._cmbField_5.Name = Resources2.StringTable.GetString2(156328)
        Me._cmbField_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_5.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_5.TabIndex = 8
        Me._cmbField_5.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_4
        '
        Me._cmbField_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_4, CType(4, Short))
        Me._cmbField_4.Location = New System.Drawing.Point(192, 120)
        Me._cmbField_4.Name = Resources2.StringTable.GetString2(156354)
        Me._cmbField_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_4.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_4.TabIndex = 7
        Me._cmbField_4.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_3
        '
        Me._cmbField_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_3, CType(3, Short))
        Me._cmbField_3.Location = New System.Drawing.Point(192, 96)
        Me._cmbField_3.Name = Resources2.StringTable.GetString2(156302)
        Me._cmbField_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_3.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_3.TabIndex = 6
        Me._cmbField_3.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_2
        '
        Me._cmbField_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_2, CType(2, Short))
        Me._cmbField_2.Location = New System.Drawing.Point(192, 72)
        Me._cmbField_2.Name = Resources2.StringTable.GetString2(156380)
        Me._cmbField_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_2.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_2.TabIndex = 5
        Me._cmbField_2.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_1
        '
        Me._cmbField_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_1, CType(1, Short))
        Me._cmbField_1.Location = New System.Drawing.Point(192, 48)
        Me._cmbField_1.Name = Resources2.StringTable.GetString2(156406)
        Me._cmbField_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_1.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_1.TabIndex = 4
        Me._cmbField_1.Text = Resources2.StringTable.GetString2(72018)
        '
        '_cmbField_0
        '
        Me._cmbField_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetFieldComboBoxes().SetIndex(Me._cmbField_0, CType(0, Short))
        Me._cmbField_0.Location = New System.Drawing.Point(192, 24)
        Me._cmbField_0.Name = Resources2.StringTable.GetString2(156432)
        Me._cmbField_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_0.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_0.TabIndex = 3
        Me._cmbField_0.Text = Resources2.StringTable.GetString2(72018)
        '
        'cmdRegistra
        '
        Me.cmdRegistra.BackColor = System.Drawing.Color.White
        Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistra.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistra.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(47360)), System.Drawing.Image)
        Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistra.Location = New System.Drawing.Point(867, 252)
        Me.cmdRegistra.Name = Resources2.StringTable.GetString2(47398)
        Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistra.Size = New System.Drawing.Size(112, 57)
        Me.cmdRegistra.TabIndex = 0
        Me.cmdRegistra.Text = Resources2.StringTable.GetString2(160294)
        Me.cmdRegistra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRegistra.UseVisualStyleBackColor = False
        '
        'FieldLabel26
        '
        Me.FieldLabel26.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel26.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel26.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel26.Location = New System.Drawing.Point(64, 148)
        Me.FieldLabel26.Name = Resources2.StringTable.GetString2(559818)
        Me.FieldLabel26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel26.Size = New System.Drawing.Size(121, 17)
        Me.FieldLabel26.TabIndex = 70
        Me.FieldLabel26.Text = Resources2.StringTable.GetString2(559838)
        Me.FieldLabel26.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.FieldLabel26.Visible = False
        '
        'FieldLabel25
        '
        Me.FieldLabel25.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel25.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel25.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel25.Location = New System.Drawing.Point(304, 196)
        Me.FieldLabel25.Name = Resources2.StringTable.GetString2(559866)
        Me.FieldLabel25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel25.Size = New System.Drawing.Size(137, 17)
        Me.FieldLabel25.TabIndex = 67
        Me.FieldLabel25.Text = Resources2.StringTable.GetString2(559886)
        Me.FieldLabel25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel24
        '
        Me.FieldLabel24.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel24.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel24.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel24.Location = New System.Drawing.Point(312, 172)
        Me.FieldLabel24.Name = Resources2.StringTable.GetString2(559930)
        Me.FieldLabel24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel24.Size = New System.Drawing.Size(129, 17)
        Me.FieldLabel24.TabIndex = 65
        Me.FieldLabel24.Text = Resources2.StringTable.GetString2(559950)
        Me.FieldLabel24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel23
        '
        Me.FieldLabel23.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel23.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel23.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel23.Location = New System.Drawing.Point(336, 145)
        Me.FieldLabel23.Name = Resources2.StringTable.GetString2(559974)
        Me.FieldLabel23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel23.Size = New System.Drawing.Size(105, 17)
        Me.FieldLabel23.TabIndex = 63
        Me.FieldLabel23.Text = Resources2.StringTable.GetString2(559994)
        Me.FieldLabel23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel22
        '
        Me.FieldLabel22.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel22.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel22.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel22.Location = New System.Drawing.Point(312, 121)
        Me.FieldLabel22.Name = Resources2.StringTable.GetString2(560018)
        Me.FieldLabel22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel22.Size = New System.Drawing.Size(129, 17)
        Me.FieldLabel22.TabIndex = 62
        Me.FieldLabel22.Text = Resources2.StringTable.GetString2(560038)
        Me.FieldLabel22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMastro
        '
        Me.lblMastro.BackColor = System.Drawing.Color.Transparent
        Me.lblMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMastro.Location = New System.Drawing.Point(304, 228)
        Me.lblMastro.Name = Resources2.StringTable.GetString2(560066)
        Me.lblMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMastro.Size = New System.Drawing.Size(153, 17)
        Me.lblMastro.TabIndex = 57
        Me.lblMastro.Text = Resources2.StringTable.GetString2(560088)
        Me.lblMastro.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel21
        '
        Me.FieldLabel21.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel21.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel21.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel21.Location = New System.Drawing.Point(700, 125)
        Me.FieldLabel21.Name = Resources2.StringTable.GetString2(560122)
        Me.FieldLabel21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel21.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel21.TabIndex = 55
        Me.FieldLabel21.Text = Resources2.StringTable.GetString2(560142)
        Me.FieldLabel21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel20
        '
        Me.FieldLabel20.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel20.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel20.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel20.Location = New System.Drawing.Point(700, 101)
        Me.FieldLabel20.Name = Resources2.StringTable.GetString2(560154)
        Me.FieldLabel20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel20.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel20.TabIndex = 54
        Me.FieldLabel20.Text = Resources2.StringTable.GetString2(192808)
        Me.FieldLabel20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel19
        '
        Me.FieldLabel19.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel19.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel19.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel19.Location = New System.Drawing.Point(700, 77)
        Me.FieldLabel19.Name = Resources2.StringTable.GetString2(560174)
        Me.FieldLabel19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel19.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel19.TabIndex = 53
        Me.FieldLabel19.Text = Resources2.StringTable.GetString2(192796)
        Me.FieldLabel19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel18
        '
        Me.FieldLabel18.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel18.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel18.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel18.Location = New System.Drawing.Point(700, 53)
        Me.FieldLabel18.Name = Resources2.StringTable.GetString2(560194)
        Me.FieldLabel18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel18.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel18.TabIndex = 52
        Me.FieldLabel18.Text = Resources2.StringTable.GetString2(560214)
        Me.FieldLabel18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel17
        '
        Me.FieldLabel17.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel17.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel17.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel17.Location = New System.Drawing.Point(700, 173)
        Me.FieldLabel17.Name = Resources2.StringTable.GetString2(560240)
        Me.FieldLabel17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel17.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel17.TabIndex = 51
        Me.FieldLabel17.Text = Resources2.StringTable.GetString2(560260)
        Me.FieldLabel17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.FieldLabel17.Visible = False
        '
        'FieldLabel16
        '
        Me.FieldLabel16.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel16.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel16.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel16.Location = New System.Drawing.Point(700, 149)
        Me.FieldLabel16.Name = Resources2.StringTable.GetString2(160340)
        Me.FieldLabel16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel16.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel16.TabIndex = 50
        Me.FieldLabel16.Text = Resources2.StringTable.GetString2(560274)
        Me.FieldLabel16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel15
        '
        Me.FieldLabel15.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel15.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel15.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel15.Location = New System.Drawing.Point(700, 29)
        Me.FieldLabel15.Name = Resources2.StringTable.GetString2(160390)
        Me.FieldLabel15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel15.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel15.TabIndex = 49
        Me.FieldLabel15.Text = Resources2.StringTable.GetString2(560288)
        Me.FieldLabel15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel14
        '
        Me.FieldLabel14.BackColor = System.Drawing.Color.Transparent
        Me.FieldLabel14.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldLabel14.ForeColor = System.Drawing.Color.Black
        Me.FieldLabel14.Location = New System.Drawing.Point(32, 196)
        Me.FieldLabel14.Name = Resources2.StringTable.GetString2(160692)
        Me.FieldLabel14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldLabel14.Size = New System.Drawing.Size(153, 17)
        Me.FieldLabel14.TabIndex = 48
        Me.FieldLabel14.Text = Resources2.StringTable.GetString2(560344)
        Me.FieldLabel14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel13
        '
        Me.InfoLabel13.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel13.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel13.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel13.Location = New System.Drawing.Point(304, 100)
        Me.InfoLabel13.Name = Resources2.StringTable.GetString2(160444)
        Me.InfoLabel13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel13.Size = New System.Drawing.Size(137, 17)
        Me.InfoLabel13.TabIndex = 40
        Me.InfoLabel13.Text = Resources2.StringTable.GetString2(560368)
        Me.InfoLabel13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel12
        '
        Me.InfoLabel12.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel12.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel12.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel12.Location = New System.Drawing.Point(304, 76)
        Me.InfoLabel12.Name = Resources2.StringTable.GetString2(160526)
        Me.InfoLabel12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel12.Size = New System.Drawing.Size(137, 17)
        Me.InfoLabel12.TabIndex = 39
        Me.InfoLabel12.Text = Resources2.StringTable.GetString2(560402)
        Me.InfoLabel12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel11
        '
        Me.InfoLabel11.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel11.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel11.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel11.Location = New System.Drawing.Point(304, 52)
        Me.InfoLabel11.Name = Resources2.StringTable.GetString2(160562)
        Me.InfoLabel11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel11.Size = New System.Drawing.Size(137, 17)
        Me.InfoLabel11.TabIndex = 38
        Me.InfoLabel11.Text = Resources2.StringTable.GetString2(473654)
        Me.InfoLabel11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel10
        '
        Me.InfoLabel10.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel10.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel10.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel10.Location = New System.Drawing.Point(288, 28)
        Me.InfoLabel10.Name = Resources2.StringTable.GetString2(560440)
        Me.InfoLabel10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel10.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel10.TabIndex = 37
        Me.InfoLabel10.Text = Resources2.StringTable.GetString2(560460)
        Me.InfoLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel9
        '
        Me.InfoLabel9.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel9.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel9.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel9.Location = New System.Drawing.Point(8, 292)
        Me.InfoLabel9.Name = Resources2.StringTable.GetString2(156508)
        Me.InfoLabel9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel9.Size = New System.Drawing.Size(177, 17)
        Me.InfoLabel9.TabIndex = 36
        Me.InfoLabel9.Text = Resources2.StringTable.GetString2(560472)
        Me.InfoLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel8
        '
        Me.InfoLabel8.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel8.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel8.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel8.Location = New System.Drawing.Point(32, 268)
        Me.InfoLabel8.Name = Resources2.StringTable.GetString2(156584)
        Me.InfoLabel8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel8.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel8.TabIndex = 35
        Me.InfoLabel8.Text = Resources2.StringTable.GetString2(560538)
        Me.InfoLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel7
        '
        Me.InfoLabel7.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel7.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel7.Location = New System.Drawing.Point(32, 244)
        Me.InfoLabel7.Name = Resources2.StringTable.GetString2(156654)
        Me.InfoLabel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel7.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel7.TabIndex = 34
        Me.InfoLabel7.Text = Resources2.StringTable.GetString2(560560)
        Me.InfoLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel6
        '
        Me.InfoLabel6.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel6.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel6.Location = New System.Drawing.Point(32, 220)
        Me.InfoLabel6.Name = Resources2.StringTable.GetString2(156726)
        Me.InfoLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel6.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel6.TabIndex = 33
        Me.InfoLabel6.Text = Resources2.StringTable.GetString2(560576)
        Me.InfoLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel5
        '
        Me.InfoLabel5.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel5.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel5.Location = New System.Drawing.Point(32, 172)
        Me.InfoLabel5.Name = Resources2.StringTable.GetString2(156836)
        Me.InfoLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel5.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel5.TabIndex = 32
        Me.InfoLabel5.Text = Resources2.StringTable.GetString2(560588)
        Me.InfoLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel4
        '
        Me.InfoLabel4.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel4.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel4.Location = New System.Drawing.Point(32, 124)
        Me.InfoLabel4.Name = Resources2.StringTable.GetString2(156910)
        Me.InfoLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel4.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel4.TabIndex = 31
        Me.InfoLabel4.Text = Resources2.StringTable.GetString2(83014)
        Me.InfoLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel3
        '
        Me.InfoLabel3.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel3.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel3.Location = New System.Drawing.Point(32, 100)
        Me.InfoLabel3.Name = Resources2.StringTable.GetString2(156798)
        Me.InfoLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel3.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel3.TabIndex = 30
        Me.InfoLabel3.Text = Resources2.StringTable.GetString2(160916)
        Me.InfoLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel2
        '
        Me.InfoLabel2.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel2.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel2.Location = New System.Drawing.Point(32, 76)
        Me.InfoLabel2.Name = Resources2.StringTable.GetString2(156964)
        Me.InfoLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel2.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel2.TabIndex = 29
        Me.InfoLabel2.Text = Resources2.StringTable.GetString2(336742)
        Me.InfoLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel1
        '
        Me.InfoLabel1.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel1.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel1.Location = New System.Drawing.Point(32, 52)
        Me.InfoLabel1.Name = Resources2.StringTable.GetString2(156982)
        Me.InfoLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel1.Size = New System.Drawing.Size(153, 17)
        Me.InfoLabel1.TabIndex = 28
        Me.InfoLabel1.Text = Resources2.StringTable.GetString2(473738)
        Me.InfoLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel0
        '
        Me.InfoLabel0.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel0.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel0.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel0.Location = New System.Drawing.Point(24, 28)
        Me.InfoLabel0.Name = Resources2.StringTable.GetString2(157046)
        Me.InfoLabel0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel0.Size = New System.Drawing.Size(161, 17)
        Me.InfoLabel0.TabIndex = 27
        Me.InfoLabel0.Text = Resources2.StringTable.GetString2(560604)
        Me.InfoLabel0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 599)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 1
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(157128)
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(99, 22)
        Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(157154)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(157196)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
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
        Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(9, 68)
        Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = False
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
        Me.FlexConti.Size = New System.Drawing.Size(983, 211)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 68
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 621)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.FrameHeader)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(560656)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(560694)
        Me.FrameHeader.ResumeLayout(False)
        Me.FrameHeader.PerformLayout()
        Me.frameTop.ResumeLayout(False)
        CType(Me.flexGrigliaDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GetFieldComboBoxes(), System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
End Namespace
