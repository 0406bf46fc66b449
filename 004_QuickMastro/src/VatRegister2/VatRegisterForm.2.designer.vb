Namespace VatRegister2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Tips = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.chkDeskArticolo = New System.Windows.Forms.CheckBox
        Me.chkCodArticoli = New System.Windows.Forms.CheckBox
        Me.cmdAnnulla = New System.Windows.Forms.Button
        Me.flexTmp = New UC_FLEXGRID.UC_DataGridView
        Me.FrameFiltro = New System.Windows.Forms.GroupBox
        Me.chkNonInviati = New System.Windows.Forms.CheckBox
        Me.chkInviati = New System.Windows.Forms.CheckBox
        Me.cmdFiltro = New System.Windows.Forms.Button
        Me.chkNonPagati = New System.Windows.Forms.CheckBox
        Me.chkSoloPagati = New System.Windows.Forms.CheckBox
        Me.chkAnnotazioni = New System.Windows.Forms.CheckBox
        Me.txtTestoRicerca = New mrTextbox.mrTextbox
        Me.mskData2 = New mrTextbox.mrTextbox
        Me.mskData1 = New mrTextbox.mrTextbox
        Me.txtImportoMin = New mrTextbox.mrTextbox
        Me.txtImportoMax = New mrTextbox.mrTextbox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.labelfondo = New System.Windows.Forms.Label
        Me.labeltop = New System.Windows.Forms.Label
        Me.ExportXlsButton = New System.Windows.Forms.Button
        Me.ExportPdfButton = New System.Windows.Forms.Button
        CType(Me.flexTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFiltro.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(100, 4)
        Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(85, 37)
        Me.cmdPrint.TabIndex = 6
        Me.cmdPrint.Text = Resources2.StringTable.GetString2(225730)
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'chkDeskArticolo
        '
        Me.chkDeskArticolo.BackColor = System.Drawing.Color.Transparent
        Me.chkDeskArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeskArticolo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeskArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeskArticolo.Location = New System.Drawing.Point(283, 37)
        Me.chkDeskArticolo.Name = Resources2.StringTable.GetString2(225750)
        Me.chkDeskArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeskArticolo.Size = New System.Drawing.Size(121, 13)
        Me.chkDeskArticolo.TabIndex = 24
        Me.chkDeskArticolo.TabStop = False
        Me.chkDeskArticolo.Text = Resources2.StringTable.GetString2(225784)
        Me.Tips.SetToolTip(Me.chkDeskArticolo, Resources2.StringTable.GetString2(225828))
        Me.chkDeskArticolo.UseVisualStyleBackColor = False
        '
        'chkCodArticoli
        '
        Me.chkCodArticoli.BackColor = System.Drawing.Color.Transparent
        Me.chkCodArticoli.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodArticoli.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodArticoli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCodArticoli.Location = New System.Drawing.Point(283, 52)
        Me.chkCodArticoli.Name = Resources2.StringTable.GetString2(225990)
        Me.chkCodArticoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodArticoli.Size = New System.Drawing.Size(105, 13)
        Me.chkCodArticoli.TabIndex = 23
        Me.chkCodArticoli.TabStop = False
        Me.chkCodArticoli.Text = Resources2.StringTable.GetString2(226022)
        Me.Tips.SetToolTip(Me.chkCodArticoli, Resources2.StringTable.GetString2(226056))
        Me.chkCodArticoli.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(63306)), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 4)
        Me.cmdAnnulla.Name = Resources2.StringTable.GetString2(63342)
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(84, 37)
        Me.cmdAnnulla.TabIndex = 13
        Me.cmdAnnulla.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tips.SetToolTip(Me.cmdAnnulla, Resources2.StringTable.GetString2(39746))
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'flexTmp
        '
        Me.flexTmp.AllowUserToAddRows = False
        Me.flexTmp.AllowUserToDeleteRows = False
        Me.flexTmp.AllowUserToResizeColumns = False
        Me.flexTmp.AllowUserToResizeRows = False
        Me.flexTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexTmp.CausesValidation = False
        Me.flexTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexTmp.ClipSeparators = ""
        Me.flexTmp.ColSel = 0
        Me.flexTmp.ColumCount = 0
        Me.flexTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexTmp.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexTmp.EnableHeadersVisualStyles = False
        Me.flexTmp.ExtendLastCol = False
        Me.flexTmp.FixedCols = 0
        Me.flexTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexTmp.IsNewTable = False
        Me.flexTmp.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexTmp.LeftCol = 0
        Me.flexTmp.Location = New System.Drawing.Point(984, 343)
        Me.flexTmp.Name = Resources2.StringTable.GetString2(226194)
        Me.flexTmp.NextCurrentCol = -1
        Me.flexTmp.NextCurrentRow = -1
        Me.flexTmp.OnEnterGoNextCol = True
        Me.flexTmp.Row = 0
        Me.flexTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexTmp.RowHeadersVisible = False
        Me.flexTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexTmp.RowSel = 0
        Me.flexTmp.ScrollTrack = True
        Me.flexTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexTmp.SetGridStyle = 7
        Me.flexTmp.ShowCellToolTips = False
        Me.flexTmp.Size = New System.Drawing.Size(25, 33)
        Me.flexTmp.StandardTab = True
        Me.flexTmp.StopPaint = False
        Me.flexTmp.TabIndex = 31
        Me.flexTmp.Visible = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.chkNonInviati)
        Me.FrameFiltro.Controls.Add(Me.chkInviati)
        Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
        Me.FrameFiltro.Controls.Add(Me.chkNonPagati)
        Me.FrameFiltro.Controls.Add(Me.chkSoloPagati)
        Me.FrameFiltro.Controls.Add(Me.chkDeskArticolo)
        Me.FrameFiltro.Controls.Add(Me.chkCodArticoli)
        Me.FrameFiltro.Controls.Add(Me.chkAnnotazioni)
        Me.FrameFiltro.Controls.Add(Me.txtTestoRicerca)
        Me.FrameFiltro.Controls.Add(Me.mskData2)
        Me.FrameFiltro.Controls.Add(Me.mskData1)
        Me.FrameFiltro.Controls.Add(Me.txtImportoMin)
        Me.FrameFiltro.Controls.Add(Me.txtImportoMax)
        Me.FrameFiltro.Controls.Add(Me.Label4)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.Controls.Add(Me.Label1)
        Me.FrameFiltro.Controls.Add(Me.Label12)
        Me.FrameFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(191, -2)
        Me.FrameFiltro.Name = Resources2.StringTable.GetString2(183878)
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(751, 88)
        Me.FrameFiltro.TabIndex = 19
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = Resources2.StringTable.GetString2(47966)
        '
        'chkNonInviati
        '
        Me.chkNonInviati.BackColor = System.Drawing.Color.Transparent
        Me.chkNonInviati.Checked = True
        Me.chkNonInviati.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNonInviati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNonInviati.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNonInviati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNonInviati.Location = New System.Drawing.Point(186, 36)
        Me.chkNonInviati.Name = Resources2.StringTable.GetString2(226212)
        Me.chkNonInviati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNonInviati.Size = New System.Drawing.Size(94, 15)
        Me.chkNonInviati.TabIndex = 57
        Me.chkNonInviati.TabStop = False
        Me.chkNonInviati.Text = Resources2.StringTable.GetString2(226242)
        Me.chkNonInviati.UseVisualStyleBackColor = False
        '
        'chkInviati
        '
        Me.chkInviati.BackColor = System.Drawing.Color.Transparent
        Me.chkInviati.Checked = True
        Me.chkInviati.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInviati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInviati.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInviati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInviati.Location = New System.Drawing.Point(186, 21)
        Me.chkInviati.Name = Resources2.StringTable.GetString2(226268)
        Me.chkInviati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInviati.Size = New System.Drawing.Size(94, 15)
        Me.chkInviati.TabIndex = 56
        Me.chkInviati.TabStop = False
        Me.chkInviati.Text = Resources2.StringTable.GetString2(226292)
        Me.chkInviati.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(40784)), System.Drawing.Image)
        Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFiltro.Location = New System.Drawing.Point(107, 53)
        Me.cmdFiltro.Name = Resources2.StringTable.GetString2(40818)
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(73, 30)
        Me.cmdFiltro.TabIndex = 5
        Me.cmdFiltro.Text = Resources2.StringTable.GetString2(47590)
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'chkNonPagati
        '
        Me.chkNonPagati.BackColor = System.Drawing.Color.Transparent
        Me.chkNonPagati.Checked = True
        Me.chkNonPagati.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNonPagati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNonPagati.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNonPagati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNonPagati.Location = New System.Drawing.Point(416, 36)
        Me.chkNonPagati.Name = Resources2.StringTable.GetString2(226310)
        Me.chkNonPagati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNonPagati.Size = New System.Drawing.Size(94, 15)
        Me.chkNonPagati.TabIndex = 55
        Me.chkNonPagati.TabStop = False
        Me.chkNonPagati.Text = Resources2.StringTable.GetString2(226338)
        Me.chkNonPagati.UseVisualStyleBackColor = False
        Me.chkNonPagati.Visible = False
        '
        'chkSoloPagati
        '
        Me.chkSoloPagati.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloPagati.Checked = True
        Me.chkSoloPagati.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoloPagati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloPagati.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloPagati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSoloPagati.Location = New System.Drawing.Point(416, 20)
        Me.chkSoloPagati.Name = Resources2.StringTable.GetString2(226362)
        Me.chkSoloPagati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloPagati.Size = New System.Drawing.Size(76, 15)
        Me.chkSoloPagati.TabIndex = 54
        Me.chkSoloPagati.TabStop = False
        Me.chkSoloPagati.Text = Resources2.StringTable.GetString2(226392)
        Me.chkSoloPagati.UseVisualStyleBackColor = False
        Me.chkSoloPagati.Visible = False
        '
        'chkAnnotazioni
        '
        Me.chkAnnotazioni.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnotazioni.Checked = True
        Me.chkAnnotazioni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnnotazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnotazioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnotazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAnnotazioni.Location = New System.Drawing.Point(283, 21)
        Me.chkAnnotazioni.Name = Resources2.StringTable.GetString2(226408)
        Me.chkAnnotazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnotazioni.Size = New System.Drawing.Size(105, 13)
        Me.chkAnnotazioni.TabIndex = 7
        Me.chkAnnotazioni.TabStop = False
        Me.chkAnnotazioni.Text = Resources2.StringTable.GetString2(226440)
        Me.chkAnnotazioni.UseVisualStyleBackColor = False
        '
        'txtTestoRicerca
        '
        Me.txtTestoRicerca.AllowEmptyDateTextValue = False
        Me.txtTestoRicerca.AllowNegative = False
        Me.txtTestoRicerca.AutoTab = False
        Me.txtTestoRicerca.BorderColor = System.Drawing.Color.Black
        Me.txtTestoRicerca.BP = False
        Me.txtTestoRicerca.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtTestoRicerca.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtTestoRicerca.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtTestoRicerca.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtTestoRicerca.CtlEnabled = True
        Me.txtTestoRicerca.DecimalPlaces = 0
        Me.txtTestoRicerca.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtTestoRicerca.ErrorBeep = False
        Me.txtTestoRicerca.Flash = False
        Me.txtTestoRicerca.InputType = mrTextbox.mrTextbox._IType.StTextBox
        Me.txtTestoRicerca.IsTextToBeSelected = False
        Me.txtTestoRicerca.Location = New System.Drawing.Point(8, 30)
        Me.txtTestoRicerca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTestoRicerca.MaxLength = 50
        Me.txtTestoRicerca.MaxNumber = 0
        Me.txtTestoRicerca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTestoRicerca.MinNumber = 0
        Me.txtTestoRicerca.mrAlignment = 0
        Me.txtTestoRicerca.mrAppearance = 0
        Me.txtTestoRicerca.mrBorderStyle = 2
        Me.txtTestoRicerca.mrTextType = 0
        Me.txtTestoRicerca.Name = Resources2.StringTable.GetString2(184044)
        Me.txtTestoRicerca.NegativeAllowed = False
        Me.txtTestoRicerca.NumericEmptyIsNotZero = False
        Me.txtTestoRicerca.Range = False
        Me.txtTestoRicerca.RangeMax = 0
        Me.txtTestoRicerca.RangeMin = 0
        Me.txtTestoRicerca.ShortcutsEnabled = False
        Me.txtTestoRicerca.ShowCalendar = False
        Me.txtTestoRicerca.Size = New System.Drawing.Size(172, 21)
        Me.txtTestoRicerca.TabIndex = 0
        Me.txtTestoRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.tricolor
        Me.txtTestoRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.tripos
        Me.txtTestoRicerca.ValidCharaters = ""
        Me.txtTestoRicerca.Value = New Date(2024, 8, 23, 15, 3, 55, 694)
        Me.txtTestoRicerca.WhatType = 0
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
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.StDateBox
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(579, 38)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = 0
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0
        Me.mskData2.RangeMin = 0
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = False
        Me.mskData2.Size = New System.Drawing.Size(65, 21)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = Resources2.StringTable.GetString2(203266)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.tricolor
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.tripos
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2021, 7, 19, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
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
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.StDateBox
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(579, 15)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0
        Me.mskData1.RangeMin = 0
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = False
        Me.mskData1.Size = New System.Drawing.Size(65, 21)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = Resources2.StringTable.GetString2(203266)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.tricolor
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.tripos
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2021, 7, 19, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'txtImportoMin
        '
        Me.txtImportoMin.AllowEmptyDateTextValue = False
        Me.txtImportoMin.AllowNegative = False
        Me.txtImportoMin.AutoTab = False
        Me.txtImportoMin.BorderColor = System.Drawing.Color.Black
        Me.txtImportoMin.BP = False
        Me.txtImportoMin.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtImportoMin.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtImportoMin.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtImportoMin.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtImportoMin.CtlEnabled = True
        Me.txtImportoMin.DecimalPlaces = 0
        Me.txtImportoMin.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtImportoMin.ErrorBeep = False
        Me.txtImportoMin.Flash = False
        Me.txtImportoMin.InputType = mrTextbox.mrTextbox._IType.StTextBox
        Me.txtImportoMin.IsTextToBeSelected = False
        Me.txtImportoMin.Location = New System.Drawing.Point(680, 16)
        Me.txtImportoMin.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImportoMin.MaxLength = 50
        Me.txtImportoMin.MaxNumber = 0
        Me.txtImportoMin.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImportoMin.MinNumber = 0
        Me.txtImportoMin.mrAlignment = 0
        Me.txtImportoMin.mrAppearance = 0
        Me.txtImportoMin.mrBorderStyle = 2
        Me.txtImportoMin.mrTextType = 0
        Me.txtImportoMin.Name = Resources2.StringTable.GetString2(226466)
        Me.txtImportoMin.NegativeAllowed = False
        Me.txtImportoMin.NumericEmptyIsNotZero = False
        Me.txtImportoMin.Range = False
        Me.txtImportoMin.RangeMax = 0
        Me.txtImportoMin.RangeMin = 0
        Me.txtImportoMin.ShortcutsEnabled = False
        Me.txtImportoMin.ShowCalendar = False
        Me.txtImportoMin.Size = New System.Drawing.Size(65, 21)
        Me.txtImportoMin.TabIndex = 3
        Me.txtImportoMin.TriangleColor = mrTextbox.mrTextbox._TriColor.tricolor
        Me.txtImportoMin.TriPosition = mrTextbox.mrTextbox._TriPos.tripos
        Me.txtImportoMin.ValidCharaters = ""
        Me.txtImportoMin.Value = New Date(2024, 8, 23, 15, 3, 55, 724)
        Me.txtImportoMin.WhatType = 0
        '
        'txtImportoMax
        '
        Me.txtImportoMax.AllowEmptyDateTextValue = False
        Me.txtImportoMax.AllowNegative = False
        Me.txtImportoMax.AutoTab = False
        Me.txtImportoMax.BorderColor = System.Drawing.Color.Black
        Me.txtImportoMax.BP = False
        Me.txtImportoMax.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtImportoMax.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtImportoMax.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtImportoMax.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtImportoMax.CtlEnabled = True
        Me.txtImportoMax.DecimalPlaces = 0
        Me.txtImportoMax.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtImportoMax.ErrorBeep = False
        Me.txtImportoMax.Flash = False
        Me.txtImportoMax.InputType = mrTextbox.mrTextbox._IType.StTextBox
        Me.txtImportoMax.IsTextToBeSelected = False
        Me.txtImportoMax.Location = New System.Drawing.Point(680, 38)
        Me.txtImportoMax.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImportoMax.MaxLength = 50
        Me.txtImportoMax.MaxNumber = 0
        Me.txtImportoMax.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImportoMax.MinNumber = 0
        Me.txtImportoMax.mrAlignment = 0
        Me.txtImportoMax.mrAppearance = 0
        Me.txtImportoMax.mrBorderStyle = 2
        Me.txtImportoMax.mrTextType = 0
        Me.txtImportoMax.Name = Resources2.StringTable.GetString2(63942)
        Me.txtImportoMax.NegativeAllowed = False
        Me.txtImportoMax.NumericEmptyIsNotZero = False
        Me.txtImportoMax.Range = False
        Me.txtImportoMax.RangeMax = 0
        Me.txtImportoMax.RangeMin = 0
        Me.txtImportoMax.ShortcutsEnabled = False
        Me.txtImportoMax.ShowCalendar = False
        Me.txtImportoMax.Size = New System.Drawing.Size(65, 21)
        Me.txtImportoMax.TabIndex = 4
        Me.txtImportoMax.TriangleColor = mrTextbox.mrTextbox._TriColor.tricolor
        Me.txtImportoMax.TriPosition = mrTextbox.mrTextbox._TriPos.tripos
        Me.txtImportoMax.ValidCharaters = ""
        Me.txtImportoMax.Value = New Date(2024, 8, 23, 15, 3, 55, 728)
        Me.txtImportoMax.WhatType = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(655, 43)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(25, 14)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = Resources2.StringTable.GetString2(226496)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(655, 22)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(25, 17)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = Resources2.StringTable.GetString2(226508)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(513, 22)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = Resources2.StringTable.GetString2(115134)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 16)
        Me.Label12.Name = Resources2.StringTable.GetString2(27932)
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(129, 17)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = Resources2.StringTable.GetString2(41394)
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 18)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 88)
        Me.ssTabRegIVA.Name = Resources2.StringTable.GetString2(115160)
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(1041, 108)
        Me.ssTabRegIVA.TabIndex = 17
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridRegIVA)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._ssTabRegIVA_TabPage0.Name = Resources2.StringTable.GetString2(115186)
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(1033, 82)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = Resources2.StringTable.GetString2(207216)
        '
        'gridRegIVA
        '
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(8, 5)
        Me.gridRegIVA.Name = Resources2.StringTable.GetString2(122164)
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LemonChiffon
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(761, 69)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 8
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 511)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1049, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 18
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(87, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(14, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(14, 22)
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(245, 22)
        Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(207238)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(204, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(226520)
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
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(230, 22)
        Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(480)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(32, 22)
        Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(42942)
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 264)
        Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
        Me.ProgressBar.Size = New System.Drawing.Size(1001, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 28
        Me.ProgressBar.Value = 100
        Me.ProgressBar.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(8, 296)
        Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 30
        Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(8, 248)
        Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 29
        Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
        Me.labeltop.Visible = False
        '
        'ExportXlsButton
        '
        Me.ExportXlsButton.BackColor = System.Drawing.Color.White
        Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportXlsButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ExportXlsButton.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportXlsButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.ExportXlsButton.Location = New System.Drawing.Point(100, 44)
        Me.ExportXlsButton.Name = Resources2.StringTable.GetString2(32360)
        Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportXlsButton.Size = New System.Drawing.Size(41, 39)
        Me.ExportXlsButton.TabIndex = 58
        Me.ExportXlsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportXlsButton.UseVisualStyleBackColor = False
        '
        'ExportPdfButton
        '
        Me.ExportPdfButton.BackColor = System.Drawing.Color.White
        Me.ExportPdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportPdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ExportPdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ExportPdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportPdfButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(52848)), System.Drawing.Image)
        Me.ExportPdfButton.Location = New System.Drawing.Point(143, 44)
        Me.ExportPdfButton.Name = Resources2.StringTable.GetString2(52876)
        Me.ExportPdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportPdfButton.Size = New System.Drawing.Size(42, 39)
        Me.ExportPdfButton.TabIndex = 59
        Me.ExportPdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExportPdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportPdfButton.UseVisualStyleBackColor = False
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1049, 533)
        Me.Controls.Add(Me.ExportPdfButton)
        Me.Controls.Add(Me.ExportXlsButton)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.flexTmp)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(226540)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Resources2.StringTable.GetString2(226592)
        CType(Me.flexTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
