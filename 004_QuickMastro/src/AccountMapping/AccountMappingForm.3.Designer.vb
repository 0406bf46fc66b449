Namespace AccountMapping
Partial Class AccountMappingForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountMappingForm))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.GridConti = New UC_FLEXGRID.UC_DataGridView()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.frameAbbCEEAbb = New System.Windows.Forms.GroupBox()
        Me.btnAvere_CEE_ABB = New System.Windows.Forms.Button()
        Me.btnDare_CEE_ABB = New System.Windows.Forms.Button()
        Me.txtCEE_DARE_COD_ABB = New System.Windows.Forms.TextBox()
        Me.txtCEE_AVERE_COD_ABB = New System.Windows.Forms.TextBox()
        Me.txtCEE_DARE_ABB = New mrTextbox.mrTextbox()
        Me.txtCEE_AVERE_ABB = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.frameCespiti = New System.Windows.Forms.GroupBox()
        Me.frameFondo = New System.Windows.Forms.GroupBox()
        Me.txtCodFondo = New mrTextbox.mrTextbox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.txtAliqInd = New mrTextbox.mrTextbox()
        Me._Label5_6 = New System.Windows.Forms.Label()
        Me.FrameAliqAmm = New System.Windows.Forms.GroupBox()
        Me.txtAliqAmm = New mrTextbox.mrTextbox()
        Me._Label5_5 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.chkSubConti = New System.Windows.Forms.CheckBox()
        Me.btnDare_CEE_ORD = New System.Windows.Forms.Button()
        Me.btnAvere_CEE_ORD = New System.Windows.Forms.Button()
        Me.txtCEE_AVERE_COD = New System.Windows.Forms.TextBox()
        Me.txtCEE_DARE_COD = New System.Windows.Forms.TextBox()
        Me.txtCEE_DARE = New mrTextbox.mrTextbox()
        Me.txtCEE_AVERE = New mrTextbox.mrTextbox()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Label5_9 = New System.Windows.Forms.Label()
        Me._Label5_8 = New System.Windows.Forms.Label()
        Me._Label5_7 = New System.Windows.Forms.Label()
        Me._Label5_4 = New System.Windows.Forms.Label()
        Me._Label5_3 = New System.Windows.Forms.Label()
        Me._Label5_2 = New System.Windows.Forms.Label()
        Me._Label5_1 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me.txtCategoria = New mrTextbox.mrTextbox()
        Me.txtDescriMastro = New mrTextbox.mrTextbox()
        Me.mskMastro = New mrTextbox.mrTextbox()
        Me.mskGruppo = New mrTextbox.mrTextbox()
        Me.LabelHelpAbbina = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame5.SuspendLayout()
        CType(Me.GridConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.frameAbbCEEAbb.SuspendLayout()
        Me.frameCespiti.SuspendLayout()
        Me.frameFondo.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.FrameAliqAmm.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(8, 4)
        Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 39)
        Me.cmdCancel.TabIndex = 35
        Me.cmdCancel.Text = Resources2.StringTable.GetString2(39746)
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(8, 55)
        Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 43)
        Me.cmdOK.TabIndex = 34
        Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.GridConti)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(103, 406)
        Me.Frame5.Name = Resources2.StringTable.GetString2(73950)
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(814, 174)
        Me.Frame5.TabIndex = 28
        Me.Frame5.TabStop = False
        '
        'GridConti
        '
        Me.GridConti.AllowUserToAddRows = False
        Me.GridConti.AllowUserToDeleteRows = False
        Me.GridConti.AllowUserToResizeColumns = False
        Me.GridConti.AllowUserToResizeRows = False
        Me.GridConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.GridConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridConti.CausesValidation = False
        Me.GridConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.GridConti.ClipSeparators = ""
        Me.GridConti.ColSel = 0
        Me.GridConti.ColumCount = 0
        Me.GridConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GridConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.GridConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.GridConti.EnableHeadersVisualStyles = False
        Me.GridConti.ExtendLastCol = False
        Me.GridConti.FixedCols = 0
        Me.GridConti.ForeColorFixed = System.Drawing.SystemColors.ControlText
        Me.GridConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.GridConti.IsNewTable = False
        Me.GridConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.GridConti.LeftCol = 0
        Me.GridConti.Location = New System.Drawing.Point(4, 13)
        Me.GridConti.Name = Resources2.StringTable.GetString2(634444)
        Me.GridConti.NextCurrentCol = -1
        Me.GridConti.NextCurrentRow = -1
        Me.GridConti.OnEnterGoNextCol = True
        Me.GridConti.Row = 0
        Me.GridConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.GridConti.RowHeadersVisible = False
        Me.GridConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridConti.RowSel = 0
        Me.GridConti.ScrollTrack = True
        Me.GridConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridConti.SetGridStyle = 7
        Me.GridConti.ShowCellToolTips = False
        Me.GridConti.Size = New System.Drawing.Size(803, 153)
        Me.GridConti.StandardTab = True
        Me.GridConti.StopPaint = False
        Me.GridConti.TabIndex = 31
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.frameAbbCEEAbb)
        Me.Frame2.Controls.Add(Me.frameCespiti)
        Me.Frame2.Controls.Add(Me.Frame4)
        Me.Frame2.Controls.Add(Me.Frame3)
        Me.Frame2.Controls.Add(Me.txtCategoria)
        Me.Frame2.Controls.Add(Me.txtDescriMastro)
        Me.Frame2.Controls.Add(Me.mskMastro)
        Me.Frame2.Controls.Add(Me.mskGruppo)
        Me.Frame2.Controls.Add(Me.LabelHelpAbbina)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(100, 0)
        Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(819, 406)
        Me.Frame2.TabIndex = 11
        Me.Frame2.TabStop = False
        '
        'frameAbbCEEAbb
        '
        Me.frameAbbCEEAbb.BackColor = System.Drawing.Color.Transparent
        Me.frameAbbCEEAbb.Controls.Add(Me.btnAvere_CEE_ABB)
        Me.frameAbbCEEAbb.Controls.Add(Me.btnDare_CEE_ABB)
        Me.frameAbbCEEAbb.Controls.Add(Me.txtCEE_DARE_COD_ABB)
        Me.frameAbbCEEAbb.Controls.Add(Me.txtCEE_AVERE_COD_ABB)
        Me.frameAbbCEEAbb.Controls.Add(Me.txtCEE_DARE_ABB)
        Me.frameAbbCEEAbb.Controls.Add(Me.txtCEE_AVERE_ABB)
        Me.frameAbbCEEAbb.Controls.Add(Me.Label7)
        Me.frameAbbCEEAbb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.frameAbbCEEAbb.Location = New System.Drawing.Point(8, 306)
        Me.frameAbbCEEAbb.Name = Resources2.StringTable.GetString2(634796)
        Me.frameAbbCEEAbb.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAbbCEEAbb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAbbCEEAbb.Size = New System.Drawing.Size(808, 94)
        Me.frameAbbCEEAbb.TabIndex = 38
        Me.frameAbbCEEAbb.TabStop = False
        Me.frameAbbCEEAbb.Text = Resources2.StringTable.GetString2(634828)
        '
        'btnAvere_CEE_ABB
        '
        Me.btnAvere_CEE_ABB.BackColor = System.Drawing.Color.White
        Me.btnAvere_CEE_ABB.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAvere_CEE_ABB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAvere_CEE_ABB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAvere_CEE_ABB.Location = New System.Drawing.Point(16, 48)
        Me.btnAvere_CEE_ABB.Name = Resources2.StringTable.GetString2(525792)
        Me.btnAvere_CEE_ABB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAvere_CEE_ABB.Size = New System.Drawing.Size(54, 21)
        Me.btnAvere_CEE_ABB.TabIndex = 47
        Me.btnAvere_CEE_ABB.Text = Resources2.StringTable.GetString2(254704)
        Me.btnAvere_CEE_ABB.UseVisualStyleBackColor = False
        '
        'btnDare_CEE_ABB
        '
        Me.btnDare_CEE_ABB.BackColor = System.Drawing.Color.White
        Me.btnDare_CEE_ABB.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDare_CEE_ABB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDare_CEE_ABB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDare_CEE_ABB.Location = New System.Drawing.Point(16, 16)
        Me.btnDare_CEE_ABB.Name = Resources2.StringTable.GetString2(525828)
        Me.btnDare_CEE_ABB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDare_CEE_ABB.Size = New System.Drawing.Size(54, 21)
        Me.btnDare_CEE_ABB.TabIndex = 46
        Me.btnDare_CEE_ABB.Text = Resources2.StringTable.GetString2(254692)
        Me.btnDare_CEE_ABB.UseVisualStyleBackColor = False
        '
        'txtCEE_DARE_COD_ABB
        '
        Me.txtCEE_DARE_COD_ABB.AcceptsReturn = True
        Me.txtCEE_DARE_COD_ABB.BackColor = System.Drawing.Color.White
        Me.txtCEE_DARE_COD_ABB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEE_DARE_COD_ABB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCEE_DARE_COD_ABB.Enabled = False
        Me.txtCEE_DARE_COD_ABB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtCEE_DARE_COD_ABB.Location = New System.Drawing.Point(544, 16)
        Me.txtCEE_DARE_COD_ABB.MaxLength = 0
        Me.txtCEE_DARE_COD_ABB.Name = Resources2.StringTable.GetString2(525862)
        Me.txtCEE_DARE_COD_ABB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCEE_DARE_COD_ABB.Size = New System.Drawing.Size(65, 20)
        Me.txtCEE_DARE_COD_ABB.TabIndex = 43
        Me.txtCEE_DARE_COD_ABB.TabStop = False
        '
        'txtCEE_AVERE_COD_ABB
        '
        Me.txtCEE_AVERE_COD_ABB.AcceptsReturn = True
        Me.txtCEE_AVERE_COD_ABB.BackColor = System.Drawing.Color.White
        Me.txtCEE_AVERE_COD_ABB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEE_AVERE_COD_ABB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCEE_AVERE_COD_ABB.Enabled = False
        Me.txtCEE_AVERE_COD_ABB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtCEE_AVERE_COD_ABB.Location = New System.Drawing.Point(544, 48)
        Me.txtCEE_AVERE_COD_ABB.MaxLength = 0
        Me.txtCEE_AVERE_COD_ABB.Name = Resources2.StringTable.GetString2(525904)
        Me.txtCEE_AVERE_COD_ABB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCEE_AVERE_COD_ABB.Size = New System.Drawing.Size(65, 20)
        Me.txtCEE_AVERE_COD_ABB.TabIndex = 39
        Me.txtCEE_AVERE_COD_ABB.TabStop = False
        '
        'txtCEE_DARE_ABB
        '
        Me.txtCEE_DARE_ABB.AllowEmptyDateTextValue = False
        Me.txtCEE_DARE_ABB.AllowNegative = False
        Me.txtCEE_DARE_ABB.AutoTab = False
        Me.txtCEE_DARE_ABB.BorderColor = System.Drawing.Color.Black
        Me.txtCEE_DARE_ABB.BP = False
        Me.txtCEE_DARE_ABB.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCEE_DARE_ABB.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCEE_DARE_ABB.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCEE_DARE_ABB.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCEE_DARE_ABB.CtlEnabled = True
        Me.txtCEE_DARE_ABB.DecimalPlaces = 0
        Me.txtCEE_DARE_ABB.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCEE_DARE_ABB.ErrorBeep = False
        Me.txtCEE_DARE_ABB.Flash = False
        Me.txtCEE_DARE_ABB.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCEE_DARE_ABB.IsTextToBeSelected = False
        Me.txtCEE_DARE_ABB.Location = New System.Drawing.Point(72, 16)
        Me.txtCEE_DARE_ABB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_DARE_ABB.MaxLength = 50
        Me.txtCEE_DARE_ABB.MaxNumber = CType(0, Long)
        Me.txtCEE_DARE_ABB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_DARE_ABB.MinNumber = CType(0, Long)
        Me.txtCEE_DARE_ABB.mrAlignment = 0
        Me.txtCEE_DARE_ABB.mrAppearance = 0
        Me.txtCEE_DARE_ABB.mrBorderStyle = 2
        Me.txtCEE_DARE_ABB.mrTextType = 0
        Me.txtCEE_DARE_ABB.Name = Resources2.StringTable.GetString2(525948)
        Me.txtCEE_DARE_ABB.NegativeAllowed = False
        Me.txtCEE_DARE_ABB.NumericEmptyIsNotZero = False
        Me.txtCEE_DARE_ABB.Range = False
        Me.txtCEE_DARE_ABB.RangeMax = CType(0, Double)
        Me.txtCEE_DARE_ABB.RangeMin = CType(0, Double)
        Me.txtCEE_DARE_ABB.ShortcutsEnabled = False
        Me.txtCEE_DARE_ABB.ShowCalendar = False
        Me.txtCEE_DARE_ABB.Size = New System.Drawing.Size(465, 20)
        Me.txtCEE_DARE_ABB.TabIndex = 9
        Me.txtCEE_DARE_ABB.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCEE_DARE_ABB.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtCEE_DARE_ABB.ValidCharaters = ""
        Me.txtCEE_DARE_ABB.Value = New Date(2024, 12, 16, 7, 50, 19, 256)
        Me.txtCEE_DARE_ABB.WhatType = 0
        '
        'txtCEE_AVERE_ABB
        '
        Me.txtCEE_AVERE_ABB.AllowEmptyDateTextValue = False
        Me.txtCEE_AVERE_ABB.AllowNegative = False
        Me.txtCEE_AVERE_ABB.AutoTab = False
        Me.txtCEE_AVERE_ABB.BorderColor = System.Drawing.Color.Black
        Me.txtCEE_AVERE_ABB.BP = False
        Me.txtCEE_AVERE_ABB.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCEE_AVERE_ABB.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCEE_AVERE_ABB.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCEE_AVERE_ABB.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCEE_AVERE_ABB.CtlEnabled = True
        Me.txtCEE_AVERE_ABB.DecimalPlaces = 0
        Me.txtCEE_AVERE_ABB.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCEE_AVERE_ABB.ErrorBeep = False
        Me.txtCEE_AVERE_ABB.Flash = False
        Me.txtCEE_AVERE_ABB.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCEE_AVERE_ABB.IsTextToBeSelected = False
        Me.txtCEE_AVERE_ABB.Location = New System.Drawing.Point(72, 48)
        Me.txtCEE_AVERE_ABB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_AVERE_ABB.MaxLength = 50
        Me.txtCEE_AVERE_ABB.MaxNumber = CType(0, Long)
        Me.txtCEE_AVERE_ABB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_AVERE_ABB.MinNumber = CType(0, Long)
        Me.txtCEE_AVERE_ABB.mrAlignment = 0
        Me.txtCEE_AVERE_ABB.mrAppearance = 0
        Me.txtCEE_AVERE_ABB.mrBorderStyle = 2
        Me.txtCEE_AVERE_ABB.mrTextType = 0
        Me.txtCEE_AVERE_ABB.Name = Resources2.StringTable.GetString2(525982)
        Me.txtCEE_AVERE_ABB.NegativeAllowed = False
        Me.txtCEE_AVERE_ABB.NumericEmptyIsNotZero = False
        Me.txtCEE_AVERE_ABB.Range = False
        Me.txtCEE_AVERE_ABB.RangeMax = CType(0, Double)
        Me.txtCEE_AVERE_ABB.RangeMin = CType(0, Double)
        Me.txtCEE_AVERE_ABB.ShortcutsEnabled = False
        Me.txtCEE_AVERE_ABB.ShowCalendar = False
        Me.txtCEE_AVERE_ABB.Size = New System.Drawing.Size(465, 20)
        Me.txtCEE_AVERE_ABB.TabIndex = 10
        Me.txtCEE_AVERE_ABB.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCEE_AVERE_ABB.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtCEE_AVERE_ABB.ValidCharaters = ""
        Me.txtCEE_AVERE_ABB.Value = New Date(2024, 12, 16, 7, 50, 19, 264)
        Me.txtCEE_AVERE_ABB.WhatType = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(72, 72)
        Me.Label7.Name = Resources2.StringTable.GetString2(39706)
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(513, 17)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = Resources2.StringTable.GetString2(634902)
        '
        'frameCespiti
        '
        Me.frameCespiti.BackColor = System.Drawing.Color.Transparent
        Me.frameCespiti.Controls.Add(Me.frameFondo)
        Me.frameCespiti.Controls.Add(Me.Frame6)
        Me.frameCespiti.Controls.Add(Me.FrameAliqAmm)
        Me.frameCespiti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCespiti.Location = New System.Drawing.Point(8, 120)
        Me.frameCespiti.Name = Resources2.StringTable.GetString2(635032)
        Me.frameCespiti.Padding = New System.Windows.Forms.Padding(0)
        Me.frameCespiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCespiti.Size = New System.Drawing.Size(609, 81)
        Me.frameCespiti.TabIndex = 23
        Me.frameCespiti.TabStop = False
        '
        'frameFondo
        '
        Me.frameFondo.BackColor = System.Drawing.Color.Transparent
        Me.frameFondo.Controls.Add(Me.txtCodFondo)
        Me.frameFondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameFondo.Location = New System.Drawing.Point(144, 16)
        Me.frameFondo.Name = Resources2.StringTable.GetString2(635060)
        Me.frameFondo.Padding = New System.Windows.Forms.Padding(0)
        Me.frameFondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameFondo.Size = New System.Drawing.Size(193, 57)
        Me.frameFondo.TabIndex = 30
        Me.frameFondo.TabStop = False
        Me.frameFondo.Text = Resources2.StringTable.GetString2(635084)
        '
        'txtCodFondo
        '
        Me.txtCodFondo.AllowEmptyDateTextValue = False
        Me.txtCodFondo.AllowNegative = False
        Me.txtCodFondo.AutoTab = False
        Me.txtCodFondo.BorderColor = System.Drawing.Color.Black
        Me.txtCodFondo.BP = False
        Me.txtCodFondo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodFondo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodFondo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodFondo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodFondo.CtlEnabled = True
        Me.txtCodFondo.DecimalPlaces = 0
        Me.txtCodFondo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodFondo.ErrorBeep = False
        Me.txtCodFondo.Flash = False
        Me.txtCodFondo.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCodFondo.IsTextToBeSelected = False
        Me.txtCodFondo.Location = New System.Drawing.Point(56, 24)
        Me.txtCodFondo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodFondo.MaxLength = 7
        Me.txtCodFondo.MaxNumber = CType(0, Long)
        Me.txtCodFondo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodFondo.MinNumber = CType(0, Long)
        Me.txtCodFondo.mrAlignment = 0
        Me.txtCodFondo.mrAppearance = 0
        Me.txtCodFondo.mrBorderStyle = 2
        Me.txtCodFondo.mrTextType = 0
        Me.txtCodFondo.Name = Resources2.StringTable.GetString2(635144)
        Me.txtCodFondo.NegativeAllowed = False
        Me.txtCodFondo.NumericEmptyIsNotZero = False
        Me.txtCodFondo.Range = False
        Me.txtCodFondo.RangeMax = CType(0, Double)
        Me.txtCodFondo.RangeMin = CType(0, Double)
        Me.txtCodFondo.ShortcutsEnabled = False
        Me.txtCodFondo.ShowCalendar = False
        Me.txtCodFondo.Size = New System.Drawing.Size(81, 20)
        Me.txtCodFondo.TabIndex = 5
        Me.txtCodFondo.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCodFondo.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtCodFondo.ValidCharaters = ""
        Me.txtCodFondo.Value = New Date(2024, 12, 16, 7, 50, 19, 277)
        Me.txtCodFondo.WhatType = 0
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.Transparent
        Me.Frame6.Controls.Add(Me.txtAliqInd)
        Me.Frame6.Controls.Add(Me._Label5_6)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(344, 16)
        Me.Frame6.Name = Resources2.StringTable.GetString2(74210)
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(121, 57)
        Me.Frame6.TabIndex = 26
        Me.Frame6.TabStop = False
        Me.Frame6.Text = Resources2.StringTable.GetString2(635170)
        '
        'txtAliqInd
        '
        Me.txtAliqInd.AllowEmptyDateTextValue = False
        Me.txtAliqInd.AllowNegative = False
        Me.txtAliqInd.AutoTab = False
        Me.txtAliqInd.BorderColor = System.Drawing.Color.Black
        Me.txtAliqInd.BP = False
        Me.txtAliqInd.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtAliqInd.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtAliqInd.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtAliqInd.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtAliqInd.CtlEnabled = True
        Me.txtAliqInd.DecimalPlaces = 0
        Me.txtAliqInd.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtAliqInd.ErrorBeep = False
        Me.txtAliqInd.Flash = False
        Me.txtAliqInd.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtAliqInd.IsTextToBeSelected = False
        Me.txtAliqInd.Location = New System.Drawing.Point(16, 24)
        Me.txtAliqInd.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliqInd.MaxLength = 8
        Me.txtAliqInd.MaxNumber = CType(0, Long)
        Me.txtAliqInd.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliqInd.MinNumber = CType(0, Long)
        Me.txtAliqInd.mrAlignment = 0
        Me.txtAliqInd.mrAppearance = 0
        Me.txtAliqInd.mrBorderStyle = 2
        Me.txtAliqInd.mrTextType = 0
        Me.txtAliqInd.Name = Resources2.StringTable.GetString2(635212)
        Me.txtAliqInd.NegativeAllowed = False
        Me.txtAliqInd.NumericEmptyIsNotZero = False
        Me.txtAliqInd.Range = False
        Me.txtAliqInd.RangeMax = CType(0, Double)
        Me.txtAliqInd.RangeMin = CType(0, Double)
        Me.txtAliqInd.ShortcutsEnabled = False
        Me.txtAliqInd.ShowCalendar = False
        Me.txtAliqInd.Size = New System.Drawing.Size(73, 20)
        Me.txtAliqInd.TabIndex = 6
        Me.txtAliqInd.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtAliqInd.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtAliqInd.ValidCharaters = ""
        Me.txtAliqInd.Value = New Date(2024, 12, 16, 7, 50, 19, 283)
        Me.txtAliqInd.WhatType = 0
        '
        '_Label5_6
        '
        Me._Label5_6.BackColor = System.Drawing.Color.Transparent
        Me._Label5_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_6.Location = New System.Drawing.Point(92, 27)
        Me._Label5_6.Name = Resources2.StringTable.GetString2(408376)
        Me._Label5_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_6.Size = New System.Drawing.Size(17, 17)
        Me._Label5_6.TabIndex = 27
        Me._Label5_6.Text = Resources2.StringTable.GetString2(1458)
        Me._Label5_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrameAliqAmm
        '
        Me.FrameAliqAmm.BackColor = System.Drawing.Color.Transparent
        Me.FrameAliqAmm.Controls.Add(Me.txtAliqAmm)
        Me.FrameAliqAmm.Controls.Add(Me._Label5_5)
        Me.FrameAliqAmm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAliqAmm.Location = New System.Drawing.Point(8, 16)
        Me.FrameAliqAmm.Name = Resources2.StringTable.GetString2(635236)
        Me.FrameAliqAmm.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameAliqAmm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAliqAmm.Size = New System.Drawing.Size(129, 57)
        Me.FrameAliqAmm.TabIndex = 24
        Me.FrameAliqAmm.TabStop = False
        Me.FrameAliqAmm.Text = Resources2.StringTable.GetString2(635264)
        '
        'txtAliqAmm
        '
        Me.txtAliqAmm.AllowEmptyDateTextValue = False
        Me.txtAliqAmm.AllowNegative = False
        Me.txtAliqAmm.AutoTab = False
        Me.txtAliqAmm.BorderColor = System.Drawing.Color.Black
        Me.txtAliqAmm.BP = False
        Me.txtAliqAmm.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtAliqAmm.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtAliqAmm.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtAliqAmm.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtAliqAmm.CtlEnabled = True
        Me.txtAliqAmm.DecimalPlaces = 0
        Me.txtAliqAmm.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtAliqAmm.ErrorBeep = False
        Me.txtAliqAmm.Flash = False
        Me.txtAliqAmm.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtAliqAmm.IsTextToBeSelected = False
        Me.txtAliqAmm.Location = New System.Drawing.Point(16, 24)
        Me.txtAliqAmm.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliqAmm.MaxLength = 8
        Me.txtAliqAmm.MaxNumber = CType(0, Long)
        Me.txtAliqAmm.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliqAmm.MinNumber = CType(0, Long)
        Me.txtAliqAmm.mrAlignment = 0
        Me.txtAliqAmm.mrAppearance = 0
        Me.txtAliqAmm.mrBorderStyle = 2
        Me.txtAliqAmm.mrTextType = 0
        Me.txtAliqAmm.Name = Resources2.StringTable.GetString2(635302)
        Me.txtAliqAmm.NegativeAllowed = False
        Me.txtAliqAmm.NumericEmptyIsNotZero = False
        Me.txtAliqAmm.Range = False
        Me.txtAliqAmm.RangeMax = CType(0, Double)
        Me.txtAliqAmm.RangeMin = CType(0, Double)
        Me.txtAliqAmm.ShortcutsEnabled = False
        Me.txtAliqAmm.ShowCalendar = False
        Me.txtAliqAmm.Size = New System.Drawing.Size(73, 20)
        Me.txtAliqAmm.TabIndex = 4
        Me.txtAliqAmm.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtAliqAmm.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtAliqAmm.ValidCharaters = ""
        Me.txtAliqAmm.Value = New Date(2024, 12, 16, 7, 50, 19, 290)
        Me.txtAliqAmm.WhatType = 0
        '
        '_Label5_5
        '
        Me._Label5_5.BackColor = System.Drawing.Color.Transparent
        Me._Label5_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_5.Location = New System.Drawing.Point(92, 25)
        Me._Label5_5.Name = Resources2.StringTable.GetString2(635326)
        Me._Label5_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_5.Size = New System.Drawing.Size(17, 17)
        Me._Label5_5.TabIndex = 25
        Me._Label5_5.Text = Resources2.StringTable.GetString2(1458)
        Me._Label5_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.chkSubConti)
        Me.Frame4.Controls.Add(Me.btnDare_CEE_ORD)
        Me.Frame4.Controls.Add(Me.btnAvere_CEE_ORD)
        Me.Frame4.Controls.Add(Me.txtCEE_AVERE_COD)
        Me.Frame4.Controls.Add(Me.txtCEE_DARE_COD)
        Me.Frame4.Controls.Add(Me.txtCEE_DARE)
        Me.Frame4.Controls.Add(Me.txtCEE_AVERE)
        Me.Frame4.Controls.Add(Me.LabelHelp)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 208)
        Me.Frame4.Name = Resources2.StringTable.GetString2(58482)
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(808, 97)
        Me.Frame4.TabIndex = 19
        Me.Frame4.TabStop = False
        Me.Frame4.Text = Resources2.StringTable.GetString2(635348)
        '
        'chkSubConti
        '
        Me.chkSubConti.BackColor = System.Drawing.Color.Transparent
        Me.chkSubConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSubConti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSubConti.Location = New System.Drawing.Point(624, 41)
        Me.chkSubConti.Name = Resources2.StringTable.GetString2(635420)
        Me.chkSubConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSubConti.Size = New System.Drawing.Size(178, 36)
        Me.chkSubConti.TabIndex = 48
        Me.chkSubConti.Text = Resources2.StringTable.GetString2(635446)
        Me.chkSubConti.UseVisualStyleBackColor = False
        '
        'btnDare_CEE_ORD
        '
        Me.btnDare_CEE_ORD.BackColor = System.Drawing.Color.White
        Me.btnDare_CEE_ORD.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDare_CEE_ORD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDare_CEE_ORD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDare_CEE_ORD.Location = New System.Drawing.Point(16, 16)
        Me.btnDare_CEE_ORD.Name = Resources2.StringTable.GetString2(526054)
        Me.btnDare_CEE_ORD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDare_CEE_ORD.Size = New System.Drawing.Size(54, 21)
        Me.btnDare_CEE_ORD.TabIndex = 45
        Me.btnDare_CEE_ORD.Text = Resources2.StringTable.GetString2(254692)
        Me.btnDare_CEE_ORD.UseVisualStyleBackColor = False
        '
        'btnAvere_CEE_ORD
        '
        Me.btnAvere_CEE_ORD.BackColor = System.Drawing.Color.White
        Me.btnAvere_CEE_ORD.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAvere_CEE_ORD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAvere_CEE_ORD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAvere_CEE_ORD.Location = New System.Drawing.Point(16, 48)
        Me.btnAvere_CEE_ORD.Name = Resources2.StringTable.GetString2(526018)
        Me.btnAvere_CEE_ORD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAvere_CEE_ORD.Size = New System.Drawing.Size(54, 21)
        Me.btnAvere_CEE_ORD.TabIndex = 44
        Me.btnAvere_CEE_ORD.Text = Resources2.StringTable.GetString2(254704)
        Me.btnAvere_CEE_ORD.UseVisualStyleBackColor = False
        '
        'txtCEE_AVERE_COD
        '
        Me.txtCEE_AVERE_COD.AcceptsReturn = True
        Me.txtCEE_AVERE_COD.BackColor = System.Drawing.Color.White
        Me.txtCEE_AVERE_COD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEE_AVERE_COD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCEE_AVERE_COD.Enabled = False
        Me.txtCEE_AVERE_COD.ForeColor = System.Drawing.Color.Black
        Me.txtCEE_AVERE_COD.Location = New System.Drawing.Point(544, 48)
        Me.txtCEE_AVERE_COD.MaxLength = 0
        Me.txtCEE_AVERE_COD.Name = Resources2.StringTable.GetString2(526122)
        Me.txtCEE_AVERE_COD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCEE_AVERE_COD.Size = New System.Drawing.Size(65, 20)
        Me.txtCEE_AVERE_COD.TabIndex = 21
        Me.txtCEE_AVERE_COD.TabStop = False
        '
        'txtCEE_DARE_COD
        '
        Me.txtCEE_DARE_COD.AcceptsReturn = True
        Me.txtCEE_DARE_COD.BackColor = System.Drawing.Color.White
        Me.txtCEE_DARE_COD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEE_DARE_COD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCEE_DARE_COD.Enabled = False
        Me.txtCEE_DARE_COD.ForeColor = System.Drawing.Color.Black
        Me.txtCEE_DARE_COD.Location = New System.Drawing.Point(544, 16)
        Me.txtCEE_DARE_COD.MaxLength = 0
        Me.txtCEE_DARE_COD.Name = Resources2.StringTable.GetString2(526088)
        Me.txtCEE_DARE_COD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCEE_DARE_COD.Size = New System.Drawing.Size(65, 20)
        Me.txtCEE_DARE_COD.TabIndex = 20
        Me.txtCEE_DARE_COD.TabStop = False
        '
        'txtCEE_DARE
        '
        Me.txtCEE_DARE.AllowEmptyDateTextValue = False
        Me.txtCEE_DARE.AllowNegative = False
        Me.txtCEE_DARE.AutoTab = False
        Me.txtCEE_DARE.BorderColor = System.Drawing.Color.Black
        Me.txtCEE_DARE.BP = False
        Me.txtCEE_DARE.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCEE_DARE.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCEE_DARE.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCEE_DARE.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCEE_DARE.CtlEnabled = True
        Me.txtCEE_DARE.DecimalPlaces = 0
        Me.txtCEE_DARE.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCEE_DARE.ErrorBeep = False
        Me.txtCEE_DARE.Flash = False
        Me.txtCEE_DARE.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCEE_DARE.IsTextToBeSelected = False
        Me.txtCEE_DARE.Location = New System.Drawing.Point(72, 16)
        Me.txtCEE_DARE.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_DARE.MaxLength = 50
        Me.txtCEE_DARE.MaxNumber = CType(0, Long)
        Me.txtCEE_DARE.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_DARE.MinNumber = CType(0, Long)
        Me.txtCEE_DARE.mrAlignment = 0
        Me.txtCEE_DARE.mrAppearance = 0
        Me.txtCEE_DARE.mrBorderStyle = 2
        Me.txtCEE_DARE.mrTextType = 0
        Me.txtCEE_DARE.Name = Resources2.StringTable.GetString2(525684)
        Me.txtCEE_DARE.NegativeAllowed = False
        Me.txtCEE_DARE.NumericEmptyIsNotZero = False
        Me.txtCEE_DARE.Range = False
        Me.txtCEE_DARE.RangeMax = CType(0, Double)
        Me.txtCEE_DARE.RangeMin = CType(0, Double)
        Me.txtCEE_DARE.ShortcutsEnabled = False
        Me.txtCEE_DARE.ShowCalendar = False
        Me.txtCEE_DARE.Size = New System.Drawing.Size(465, 20)
        Me.txtCEE_DARE.TabIndex = 7
        Me.txtCEE_DARE.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCEE_DARE.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtCEE_DARE.ValidCharaters = ""
        Me.txtCEE_DARE.Value = New Date(2024, 12, 16, 7, 50, 19, 310)
        Me.txtCEE_DARE.WhatType = 0
        '
        'txtCEE_AVERE
        '
        Me.txtCEE_AVERE.AllowEmptyDateTextValue = False
        Me.txtCEE_AVERE.AllowNegative = False
        Me.txtCEE_AVERE.AutoTab = False
        Me.txtCEE_AVERE.BorderColor = System.Drawing.Color.Black
        Me.txtCEE_AVERE.BP = False
        Me.txtCEE_AVERE.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCEE_AVERE.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCEE_AVERE.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCEE_AVERE.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCEE_AVERE.CtlEnabled = True
        Me.txtCEE_AVERE.DecimalPlaces = 0
        Me.txtCEE_AVERE.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCEE_AVERE.ErrorBeep = False
        Me.txtCEE_AVERE.Flash = False
        Me.txtCEE_AVERE.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCEE_AVERE.IsTextToBeSelected = False
        Me.txtCEE_AVERE.Location = New System.Drawing.Point(72, 48)
        Me.txtCEE_AVERE.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_AVERE.MaxLength = 50
        Me.txtCEE_AVERE.MaxNumber = CType(0, Long)
        Me.txtCEE_AVERE.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCEE_AVERE.MinNumber = CType(0, Long)
        Me.txtCEE_AVERE.mrAlignment = 0
        Me.txtCEE_AVERE.mrAppearance = 0
        Me.txtCEE_AVERE.mrBorderStyle = 2
        Me.txtCEE_AVERE.mrTextType = 0
        Me.txtCEE_AVERE.Name = Resources2.StringTable.GetString2(526158)
        Me.txtCEE_AVERE.NegativeAllowed = False
        Me.txtCEE_AVERE.NumericEmptyIsNotZero = False
        Me.txtCEE_AVERE.Range = False
        Me.txtCEE_AVERE.RangeMax = CType(0, Double)
        Me.txtCEE_AVERE.RangeMin = CType(0, Double)
        Me.txtCEE_AVERE.ShortcutsEnabled = False
        Me.txtCEE_AVERE.ShowCalendar = False
        Me.txtCEE_AVERE.Size = New System.Drawing.Size(465, 20)
        Me.txtCEE_AVERE.TabIndex = 8
        Me.txtCEE_AVERE.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCEE_AVERE.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtCEE_AVERE.ValidCharaters = ""
        Me.txtCEE_AVERE.Value = New Date(2024, 12, 16, 7, 50, 19, 313)
        Me.txtCEE_AVERE.WhatType = 0
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHelp.Location = New System.Drawing.Point(72, 72)
        Me.LabelHelp.Name = Resources2.StringTable.GetString2(186152)
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(513, 17)
        Me.LabelHelp.TabIndex = 37
        Me.LabelHelp.Text = Resources2.StringTable.GetString2(634902)
        Me.LabelHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me._Label5_9)
        Me.Frame3.Controls.Add(Me._Label5_8)
        Me.Frame3.Controls.Add(Me._Label5_7)
        Me.Frame3.Controls.Add(Me._Label5_4)
        Me.Frame3.Controls.Add(Me._Label5_3)
        Me.Frame3.Controls.Add(Me._Label5_2)
        Me.Frame3.Controls.Add(Me._Label5_1)
        Me.Frame3.Controls.Add(Me._Label5_0)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(120, 60)
        Me.Frame3.Name = Resources2.StringTable.GetString2(52892)
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(696, 57)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = False
        Me.Frame3.Text = Resources2.StringTable.GetString2(635554)
        '
        '_Label5_9
        '
        Me._Label5_9.BackColor = System.Drawing.Color.Transparent
        Me._Label5_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_9.Location = New System.Drawing.Point(440, 32)
        Me._Label5_9.Name = Resources2.StringTable.GetString2(635592)
        Me._Label5_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_9.Size = New System.Drawing.Size(169, 17)
        Me._Label5_9.TabIndex = 42
        Me._Label5_9.Text = Resources2.StringTable.GetString2(635614)
        Me._Label5_9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_8
        '
        Me._Label5_8.BackColor = System.Drawing.Color.Transparent
        Me._Label5_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_8.Location = New System.Drawing.Point(248, 16)
        Me._Label5_8.Name = Resources2.StringTable.GetString2(635644)
        Me._Label5_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_8.Size = New System.Drawing.Size(162, 18)
        Me._Label5_8.TabIndex = 36
        Me._Label5_8.Text = Resources2.StringTable.GetString2(635666)
        Me._Label5_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_7
        '
        Me._Label5_7.BackColor = System.Drawing.Color.Transparent
        Me._Label5_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_7.Location = New System.Drawing.Point(440, 16)
        Me._Label5_7.Name = Resources2.StringTable.GetString2(635732)
        Me._Label5_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_7.Size = New System.Drawing.Size(169, 17)
        Me._Label5_7.TabIndex = 29
        Me._Label5_7.Text = Resources2.StringTable.GetString2(635754)
        Me._Label5_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_4
        '
        Me._Label5_4.BackColor = System.Drawing.Color.Transparent
        Me._Label5_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_4.Location = New System.Drawing.Point(248, 32)
        Me._Label5_4.Name = Resources2.StringTable.GetString2(635816)
        Me._Label5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_4.Size = New System.Drawing.Size(177, 18)
        Me._Label5_4.TabIndex = 22
        Me._Label5_4.Text = Resources2.StringTable.GetString2(635838)
        Me._Label5_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_3
        '
        Me._Label5_3.BackColor = System.Drawing.Color.Transparent
        Me._Label5_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_3.Location = New System.Drawing.Point(88, 32)
        Me._Label5_3.Name = Resources2.StringTable.GetString2(635912)
        Me._Label5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_3.Size = New System.Drawing.Size(153, 17)
        Me._Label5_3.TabIndex = 18
        Me._Label5_3.Text = Resources2.StringTable.GetString2(635934)
        Me._Label5_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_2
        '
        Me._Label5_2.BackColor = System.Drawing.Color.Transparent
        Me._Label5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_2.Location = New System.Drawing.Point(88, 16)
        Me._Label5_2.Name = Resources2.StringTable.GetString2(636002)
        Me._Label5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_2.Size = New System.Drawing.Size(65, 17)
        Me._Label5_2.TabIndex = 17
        Me._Label5_2.Text = Resources2.StringTable.GetString2(636024)
        Me._Label5_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.Color.Transparent
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(8, 32)
        Me._Label5_1.Name = Resources2.StringTable.GetString2(408556)
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(65, 17)
        Me._Label5_1.TabIndex = 16
        Me._Label5_1.Text = Resources2.StringTable.GetString2(636056)
        Me._Label5_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.Transparent
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(8, 16)
        Me._Label5_0.Name = Resources2.StringTable.GetString2(408398)
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(73, 17)
        Me._Label5_0.TabIndex = 15
        Me._Label5_0.Text = Resources2.StringTable.GetString2(636082)
        Me._Label5_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCategoria
        '
        Me.txtCategoria.AllowEmptyDateTextValue = False
        Me.txtCategoria.AllowNegative = False
        Me.txtCategoria.AutoTab = False
        Me.txtCategoria.BorderColor = System.Drawing.Color.Black
        Me.txtCategoria.BP = False
        Me.txtCategoria.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCategoria.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCategoria.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCategoria.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCategoria.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCategoria.CtlEnabled = True
        Me.txtCategoria.DecimalPlaces = 0
        Me.txtCategoria.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCategoria.ErrorBeep = False
        Me.txtCategoria.Flash = False
        Me.txtCategoria.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCategoria.IsTextToBeSelected = False
        Me.txtCategoria.Location = New System.Drawing.Point(88, 80)
        Me.txtCategoria.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCategoria.MaxLength = 1
        Me.txtCategoria.MaxNumber = CType(0, Long)
        Me.txtCategoria.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCategoria.MinNumber = CType(0, Long)
        Me.txtCategoria.mrAlignment = 0
        Me.txtCategoria.mrAppearance = 0
        Me.txtCategoria.mrBorderStyle = 2
        Me.txtCategoria.mrTextType = 0
        Me.txtCategoria.Name = Resources2.StringTable.GetString2(636112)
        Me.txtCategoria.NegativeAllowed = False
        Me.txtCategoria.NumericEmptyIsNotZero = False
        Me.txtCategoria.Range = False
        Me.txtCategoria.RangeMax = CType(0, Double)
        Me.txtCategoria.RangeMin = CType(0, Double)
        Me.txtCategoria.ShortcutsEnabled = False
        Me.txtCategoria.ShowCalendar = False
        Me.txtCategoria.Size = New System.Drawing.Size(25, 20)
        Me.txtCategoria.TabIndex = 3
        Me.txtCategoria.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCategoria.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtCategoria.ValidCharaters = ""
        Me.txtCategoria.Value = New Date(2024, 12, 16, 7, 50, 19, 334)
        Me.txtCategoria.WhatType = 0
        '
        'txtDescriMastro
        '
        Me.txtDescriMastro.AllowEmptyDateTextValue = False
        Me.txtDescriMastro.AllowNegative = False
        Me.txtDescriMastro.AutoTab = False
        Me.txtDescriMastro.BorderColor = System.Drawing.Color.Black
        Me.txtDescriMastro.BP = False
        Me.txtDescriMastro.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDescriMastro.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDescriMastro.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDescriMastro.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDescriMastro.CtlEnabled = True
        Me.txtDescriMastro.DecimalPlaces = 0
        Me.txtDescriMastro.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDescriMastro.ErrorBeep = False
        Me.txtDescriMastro.Flash = False
        Me.txtDescriMastro.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtDescriMastro.IsTextToBeSelected = False
        Me.txtDescriMastro.Location = New System.Drawing.Point(120, 32)
        Me.txtDescriMastro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescriMastro.MaxLength = 50
        Me.txtDescriMastro.MaxNumber = CType(0, Long)
        Me.txtDescriMastro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescriMastro.MinNumber = CType(0, Long)
        Me.txtDescriMastro.mrAlignment = 0
        Me.txtDescriMastro.mrAppearance = 0
        Me.txtDescriMastro.mrBorderStyle = 2
        Me.txtDescriMastro.mrTextType = 0
        Me.txtDescriMastro.Name = Resources2.StringTable.GetString2(636140)
        Me.txtDescriMastro.NegativeAllowed = False
        Me.txtDescriMastro.NumericEmptyIsNotZero = False
        Me.txtDescriMastro.Range = False
        Me.txtDescriMastro.RangeMax = CType(0, Double)
        Me.txtDescriMastro.RangeMin = CType(0, Double)
        Me.txtDescriMastro.ShortcutsEnabled = False
        Me.txtDescriMastro.ShowCalendar = False
        Me.txtDescriMastro.Size = New System.Drawing.Size(481, 20)
        Me.txtDescriMastro.TabIndex = 2
        Me.txtDescriMastro.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtDescriMastro.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.txtDescriMastro.ValidCharaters = ""
        Me.txtDescriMastro.Value = New Date(2024, 12, 16, 7, 50, 19, 340)
        Me.txtDescriMastro.WhatType = 0
        '
        'mskMastro
        '
        Me.mskMastro.AllowEmptyDateTextValue = False
        Me.mskMastro.AllowNegative = False
        Me.mskMastro.AutoTab = False
        Me.mskMastro.BorderColor = System.Drawing.Color.Black
        Me.mskMastro.BP = False
        Me.mskMastro.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskMastro.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskMastro.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskMastro.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskMastro.CtlEnabled = True
        Me.mskMastro.DecimalPlaces = 0
        Me.mskMastro.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskMastro.ErrorBeep = False
        Me.mskMastro.Flash = False
        Me.mskMastro.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.mskMastro.IsTextToBeSelected = False
        Me.mskMastro.Location = New System.Drawing.Point(64, 32)
        Me.mskMastro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskMastro.MaxLength = 2
        Me.mskMastro.MaxNumber = CType(0, Long)
        Me.mskMastro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskMastro.MinNumber = CType(0, Long)
        Me.mskMastro.mrAlignment = 0
        Me.mskMastro.mrAppearance = 0
        Me.mskMastro.mrBorderStyle = 2
        Me.mskMastro.mrTextType = 0
        Me.mskMastro.Name = Resources2.StringTable.GetString2(636174)
        Me.mskMastro.NegativeAllowed = False
        Me.mskMastro.NumericEmptyIsNotZero = False
        Me.mskMastro.Range = False
        Me.mskMastro.RangeMax = CType(0, Double)
        Me.mskMastro.RangeMin = CType(0, Double)
        Me.mskMastro.ShortcutsEnabled = False
        Me.mskMastro.ShowCalendar = False
        Me.mskMastro.Size = New System.Drawing.Size(25, 20)
        Me.mskMastro.TabIndex = 1
        Me.mskMastro.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskMastro.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.mskMastro.ValidCharaters = ""
        Me.mskMastro.Value = New Date(2024, 12, 16, 7, 50, 19, 343)
        Me.mskMastro.WhatType = 0
        '
        'mskGruppo
        '
        Me.mskGruppo.AllowEmptyDateTextValue = False
        Me.mskGruppo.AllowNegative = False
        Me.mskGruppo.AutoTab = False
        Me.mskGruppo.BorderColor = System.Drawing.Color.Black
        Me.mskGruppo.BP = False
        Me.mskGruppo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskGruppo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskGruppo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskGruppo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskGruppo.CtlEnabled = True
        Me.mskGruppo.DecimalPlaces = 0
        Me.mskGruppo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskGruppo.ErrorBeep = False
        Me.mskGruppo.Flash = False
        Me.mskGruppo.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.mskGruppo.IsTextToBeSelected = False
        Me.mskGruppo.Location = New System.Drawing.Point(40, 32)
        Me.mskGruppo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskGruppo.MaxLength = 1
        Me.mskGruppo.MaxNumber = CType(0, Long)
        Me.mskGruppo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskGruppo.MinNumber = CType(0, Long)
        Me.mskGruppo.mrAlignment = 0
        Me.mskGruppo.mrAppearance = 0
        Me.mskGruppo.mrBorderStyle = 2
        Me.mskGruppo.mrTextType = 0
        Me.mskGruppo.Name = Resources2.StringTable.GetString2(280656)
        Me.mskGruppo.NegativeAllowed = False
        Me.mskGruppo.NumericEmptyIsNotZero = False
        Me.mskGruppo.Range = False
        Me.mskGruppo.RangeMax = CType(0, Double)
        Me.mskGruppo.RangeMin = CType(0, Double)
        Me.mskGruppo.ShortcutsEnabled = False
        Me.mskGruppo.ShowCalendar = False
        Me.mskGruppo.Size = New System.Drawing.Size(18, 20)
        Me.mskGruppo.TabIndex = 0
        Me.mskGruppo.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskGruppo.TriPosition = mrTextbox.mrTextbox._TriPos.tp_SX_DOWN
        Me.mskGruppo.ValidCharaters = ""
        Me.mskGruppo.Value = New Date(2024, 12, 16, 7, 50, 19, 353)
        Me.mskGruppo.WhatType = 0
        '
        'LabelHelpAbbina
        '
        Me.LabelHelpAbbina.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelpAbbina.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelpAbbina.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelpAbbina.ForeColor = System.Drawing.Color.Black
        Me.LabelHelpAbbina.Location = New System.Drawing.Point(24, 360)
        Me.LabelHelpAbbina.Name = Resources2.StringTable.GetString2(636196)
        Me.LabelHelpAbbina.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelpAbbina.Size = New System.Drawing.Size(593, 41)
        Me.LabelHelpAbbina.TabIndex = 41
        Me.LabelHelpAbbina.Text = Resources2.StringTable.GetString2(636230)
        Me.LabelHelpAbbina.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(11, 16)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(103, 17)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = Resources2.StringTable.GetString2(636564)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(120, 15)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(179, 17)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = Resources2.StringTable.GetString2(636594)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(14, 83)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(75, 17)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = Resources2.StringTable.GetString2(636634)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 579)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(984, 22)
        Me.StatusBar1.TabIndex = 12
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
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(36248)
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(124, 22)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(110, 22)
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
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccountMappingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(984, 601)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(636658)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(636686)
        Me.Frame5.ResumeLayout(False)
        CType(Me.GridConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.frameAbbCEEAbb.ResumeLayout(False)
        Me.frameAbbCEEAbb.PerformLayout()
        Me.frameCespiti.ResumeLayout(False)
        Me.frameFondo.ResumeLayout(False)
        Me.frameFondo.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.FrameAliqAmm.ResumeLayout(False)
        Me.FrameAliqAmm.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
