Namespace AccountingImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.chkEscludiHeaderFileSrc = New System.Windows.Forms.CheckBox()
        Me.flexSourceHeader = New UC_FLEXGRID.UC_DataGridView()
        Me.txtCodIVADefault = New System.Windows.Forms.TextBox()
        Me.chkMultiLine = New System.Windows.Forms.CheckBox()
        Me.txtDeskDefault = New System.Windows.Forms.TextBox()
        Me.flexTmp = New UC_FLEXGRID.UC_DataGridView()
        Me.cmdRicaricaFile = New System.Windows.Forms.Button()
        Me.cmdApplicaFiltro = New System.Windows.Forms.Button()
        Me.FlexInclusione = New UC_FLEXGRID.UC_DataGridView()
        Me.FlexSource = New UC_FLEXGRID.UC_DataGridView()
        Me.FlexEsclusione = New UC_FLEXGRID.UC_DataGridView()
        Me.txtDataFiltro1 = New mrTextbox.mrTextbox()
        Me.txtDataFiltro2 = New mrTextbox.mrTextbox()
        Me.txtCodDefault = New mrTextbox.mrTextbox()
        Me.txtCodDARE = New System.Windows.Forms.TextBox()
        Me.lblCodDare = New System.Windows.Forms.Label()
        Me.lblCodIVADefault = New System.Windows.Forms.Label()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.SectionLabel5 = New System.Windows.Forms.Label()
        Me.SectionLabel4 = New System.Windows.Forms.Label()
        Me.SectionLabel3 = New System.Windows.Forms.Label()
        Me.SectionLabel2 = New System.Windows.Forms.Label()
        Me.SectionLabel1 = New System.Windows.Forms.Label()
        Me.lblTitoloTemporale = New System.Windows.Forms.Label()
        Me.lblTitolo1 = New System.Windows.Forms.Label()
        Me.lblTitolo2 = New System.Windows.Forms.Label()
        Me._lblTitolo_2 = New System.Windows.Forms.Label()
        Me._lblTitolo_0 = New System.Windows.Forms.Label()
        Me._lblTitolo_1 = New System.Windows.Forms.Label()
        Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage()
        Me.FrameAbbinamento = New System.Windows.Forms.Panel()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.FrameCEE = New System.Windows.Forms.GroupBox()
        Me.txtFiltroSplitPayment = New System.Windows.Forms.TextBox()
        Me.chkGiroContoRitenute = New System.Windows.Forms.CheckBox()
        Me.txtFiltroIVADIFF = New System.Windows.Forms.TextBox()
        Me.txtFiltroNC = New System.Windows.Forms.TextBox()
        Me.txtCEE = New System.Windows.Forms.TextBox()
        Me.txtEXTRACEE = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_IVADIFF = New System.Windows.Forms.Label()
        Me.lblNotaCred = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.labelExtraCEE = New System.Windows.Forms.Label()
        Me.cmdVerificaConti = New System.Windows.Forms.Button()
        Me.flexAbbinamento = New UC_FLEXGRID.UC_DataGridView()
        Me.flexCodIVA = New UC_FLEXGRID.UC_DataGridView()
        Me.SecondaryLabel4 = New System.Windows.Forms.Label()
        Me.SecondaryLabel3 = New System.Windows.Forms.Label()
        Me.SecondaryLabel2 = New System.Windows.Forms.Label()
        Me.lbl_1b = New System.Windows.Forms.Label()
        Me.lblDescrive3 = New System.Windows.Forms.Label()
        Me.lblDescriveCodIVA = New System.Windows.Forms.Label()
        Me.FrameImporta = New System.Windows.Forms.GroupBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.flexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.flexTuttaLaPrimaNota = New UC_FLEXGRID.UC_DataGridView()
        Me.FlexPrimaNota = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.FrameHeader = New System.Windows.Forms.GroupBox()
        Me.chkNoPrevious = New System.Windows.Forms.CheckBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.optPDC = New System.Windows.Forms.RadioButton()
        Me.optPrimaNota = New System.Windows.Forms.RadioButton()
        Me.optFV = New System.Windows.Forms.RadioButton()
        Me.optFA = New System.Windows.Forms.RadioButton()
        Me.txtSeparatoreDeci = New mrTextbox.mrTextbox()
        Me._lblSepara_0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenSourceDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SSTab.SuspendLayout
        Me._SSTab_TabPage0.SuspendLayout
        Me.Frame4.SuspendLayout
        CType(Me.flexSourceHeader,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.flexTmp,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.FlexInclusione,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.FlexSource,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.FlexEsclusione,System.ComponentModel.ISupportInitialize).BeginInit
        Me._SSTab_TabPage1.SuspendLayout
        Me.FrameAbbinamento.SuspendLayout
        Me.FrameCEE.SuspendLayout
        CType(Me.flexAbbinamento,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.flexCodIVA,System.ComponentModel.ISupportInitialize).BeginInit
        Me.FrameImporta.SuspendLayout
        CType(Me.flexConti,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.flexTuttaLaPrimaNota,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.FlexPrimaNota,System.ComponentModel.ISupportInitialize).BeginInit
        Me.FrameHeader.SuspendLayout
        Me.SuspendLayout
        '
        'cmdFile
        '
        Me.cmdFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(225,Byte),Integer))
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFile.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(155878)),System.Drawing.Image)
        Me.cmdFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFile.Location = New System.Drawing.Point(879, 47)
        Me.cmdFile.Name = Resources2.StringTable.GetString2(155908)
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(114, 38)
        Me.cmdFile.TabIndex = 2
        Me.cmdFile.Text = Resources2.StringTable.GetString2(569176)
        Me.cmdFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdFile, Resources2.StringTable.GetString2(569248))
        Me.cmdFile.UseVisualStyleBackColor = false
        '
        'SSTab
        '
        Me.SSTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage1)
        Me.SSTab.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SSTab.ItemSize = New System.Drawing.Size(42, 24)
        Me.SSTab.Location = New System.Drawing.Point(0, 95)
        Me.SSTab.Name = Resources2.StringTable.GetString2(306482)
        Me.SSTab.SelectedIndex = 1
        Me.SSTab.Size = New System.Drawing.Size(1005, 529)
        Me.SSTab.TabIndex = 16
        '
        '_SSTab_TabPage0
        '
        Me._SSTab_TabPage0.Controls.Add(Me.Frame4)
        Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._SSTab_TabPage0.Name = Resources2.StringTable.GetString2(26576)
        Me._SSTab_TabPage0.Size = New System.Drawing.Size(997, 497)
        Me._SSTab_TabPage0.TabIndex = 0
        Me._SSTab_TabPage0.Text = Resources2.StringTable.GetString2(569346)
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.Frame4.Controls.Add(Me.chkEscludiHeaderFileSrc)
        Me.Frame4.Controls.Add(Me.flexSourceHeader)
        Me.Frame4.Controls.Add(Me.txtCodIVADefault)
        Me.Frame4.Controls.Add(Me.chkMultiLine)
        Me.Frame4.Controls.Add(Me.txtDeskDefault)
        Me.Frame4.Controls.Add(Me.flexTmp)
        Me.Frame4.Controls.Add(Me.cmdRicaricaFile)
        Me.Frame4.Controls.Add(Me.cmdApplicaFiltro)
        Me.Frame4.Controls.Add(Me.FlexInclusione)
        Me.Frame4.Controls.Add(Me.FlexSource)
        Me.Frame4.Controls.Add(Me.FlexEsclusione)
        Me.Frame4.Controls.Add(Me.txtDataFiltro1)
        Me.Frame4.Controls.Add(Me.txtDataFiltro2)
        Me.Frame4.Controls.Add(Me.txtCodDefault)
        Me.Frame4.Controls.Add(Me.txtCodDARE)
        Me.Frame4.Controls.Add(Me.lblCodDare)
        Me.Frame4.Controls.Add(Me.lblCodIVADefault)
        Me.Frame4.Controls.Add(Me.lblDefault)
        Me.Frame4.Controls.Add(Me.SectionLabel5)
        Me.Frame4.Controls.Add(Me.SectionLabel4)
        Me.Frame4.Controls.Add(Me.SectionLabel3)
        Me.Frame4.Controls.Add(Me.SectionLabel2)
        Me.Frame4.Controls.Add(Me.SectionLabel1)
        Me.Frame4.Controls.Add(Me.lblTitoloTemporale)
        Me.Frame4.Controls.Add(Me.lblTitolo1)
        Me.Frame4.Controls.Add(Me.lblTitolo2)
        Me.Frame4.Controls.Add(Me._lblTitolo_2)
        Me.Frame4.Controls.Add(Me._lblTitolo_0)
        Me.Frame4.Controls.Add(Me._lblTitolo_1)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(0, 0)
        Me.Frame4.Name = Resources2.StringTable.GetString2(58482)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(997, 497)
        Me.Frame4.TabIndex = 17
        '
        'chkEscludiHeaderFileSrc
        '
        Me.chkEscludiHeaderFileSrc.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiHeaderFileSrc.Checked = true
        Me.chkEscludiHeaderFileSrc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEscludiHeaderFileSrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiHeaderFileSrc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkEscludiHeaderFileSrc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludiHeaderFileSrc.Location = New System.Drawing.Point(6, 43)
        Me.chkEscludiHeaderFileSrc.Name = Resources2.StringTable.GetString2(569402)
        Me.chkEscludiHeaderFileSrc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiHeaderFileSrc.Size = New System.Drawing.Size(126, 33)
        Me.chkEscludiHeaderFileSrc.TabIndex = 68
        Me.chkEscludiHeaderFileSrc.Text = Resources2.StringTable.GetString2(569452)
        Me.chkEscludiHeaderFileSrc.UseVisualStyleBackColor = false
        '
        'flexSourceHeader
        '
        Me.flexSourceHeader.AllowUserToAddRows = false
        Me.flexSourceHeader.AllowUserToDeleteRows = false
        Me.flexSourceHeader.AllowUserToResizeColumns = false
        Me.flexSourceHeader.AllowUserToResizeRows = false
        Me.flexSourceHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.flexSourceHeader.BackColorFixed = System.Drawing.Color.LightGoldenrodYellow
        Me.flexSourceHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexSourceHeader.CausesValidation = false
        Me.flexSourceHeader.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexSourceHeader.ClipSeparators = ""
        Me.flexSourceHeader.ColSel = 0
        Me.flexSourceHeader.ColumCount = 0
        Me.flexSourceHeader.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexSourceHeader.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.flexSourceHeader.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexSourceHeader.DecimalSeparator = Resources2.StringTable.GetString2(584)
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flexSourceHeader.DefaultCellStyle = DataGridViewCellStyle10
        Me.flexSourceHeader.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexSourceHeader.EnableHeadersVisualStyles = false
        Me.flexSourceHeader.ExtendLastCol = false
        Me.flexSourceHeader.FixedCols = 0
        Me.flexSourceHeader.ForeColorFixed = System.Drawing.Color.LightGoldenrodYellow
        Me.flexSourceHeader.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexSourceHeader.IsNewTable = false
        Me.flexSourceHeader.IsOnHeaderClick_AvvisoRiordina = false
        Me.flexSourceHeader.LeftCol = 0
        Me.flexSourceHeader.Location = New System.Drawing.Point(136, 2)
        Me.flexSourceHeader.Name = Resources2.StringTable.GetString2(569516)
        Me.flexSourceHeader.NextCurrentCol = -1
        Me.flexSourceHeader.NextCurrentRow = -1
        Me.flexSourceHeader.OnEnterGoNextCol = false
        Me.flexSourceHeader.Row = 0
        Me.flexSourceHeader.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.LightGoldenrodYellow
        DataGridViewCellStyle11.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexSourceHeader.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.flexSourceHeader.RowHeadersVisible = false
        Me.flexSourceHeader.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexSourceHeader.RowSel = 0
        Me.flexSourceHeader.ScrollTrack = true
        Me.flexSourceHeader.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexSourceHeader.SetGridStyle = 7
        Me.flexSourceHeader.ShowCellToolTips = false
        Me.flexSourceHeader.Size = New System.Drawing.Size(857, 24)
        Me.flexSourceHeader.StandardTab = true
        Me.flexSourceHeader.StopPaint = false
        Me.flexSourceHeader.TabIndex = 72
        '
        'txtCodIVADefault
        '
        Me.txtCodIVADefault.AcceptsReturn = true
        Me.txtCodIVADefault.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodIVADefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodIVADefault.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCodIVADefault.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCodIVADefault.Location = New System.Drawing.Point(666, 448)
        Me.txtCodIVADefault.MaxLength = 5
        Me.txtCodIVADefault.Name = Resources2.StringTable.GetString2(562816)
        Me.txtCodIVADefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCodIVADefault.Size = New System.Drawing.Size(41, 20)
        Me.txtCodIVADefault.TabIndex = 64
        '
        'chkMultiLine
        '
        Me.chkMultiLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.chkMultiLine.Checked = true
        Me.chkMultiLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMultiLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMultiLine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkMultiLine.Location = New System.Drawing.Point(4, 116)
        Me.chkMultiLine.Name = Resources2.StringTable.GetString2(569552)
        Me.chkMultiLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMultiLine.Size = New System.Drawing.Size(128, 30)
        Me.chkMultiLine.TabIndex = 63
        Me.chkMultiLine.Text = Resources2.StringTable.GetString2(569580)
        Me.chkMultiLine.UseVisualStyleBackColor = false
        '
        'txtDeskDefault
        '
        Me.txtDeskDefault.AcceptsReturn = true
        Me.txtDeskDefault.BackColor = System.Drawing.Color.White
        Me.txtDeskDefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskDefault.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeskDefault.Enabled = false
        Me.txtDeskDefault.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeskDefault.Location = New System.Drawing.Point(666, 423)
        Me.txtDeskDefault.MaxLength = 0
        Me.txtDeskDefault.Name = Resources2.StringTable.GetString2(562852)
        Me.txtDeskDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeskDefault.Size = New System.Drawing.Size(241, 20)
        Me.txtDeskDefault.TabIndex = 60
        Me.txtDeskDefault.TabStop = false
        '
        'flexTmp
        '
        Me.flexTmp.AllowUserToAddRows = false
        Me.flexTmp.AllowUserToDeleteRows = false
        Me.flexTmp.AllowUserToResizeColumns = false
        Me.flexTmp.AllowUserToResizeRows = false
        Me.flexTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexTmp.CausesValidation = false
        Me.flexTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexTmp.ClipSeparators = ""
        Me.flexTmp.ColSel = 0
        Me.flexTmp.ColumCount = 0
        Me.flexTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexTmp.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexTmp.EnableHeadersVisualStyles = false
        Me.flexTmp.ExtendLastCol = false
        Me.flexTmp.FixedCols = 0
        Me.flexTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexTmp.IsNewTable = false
        Me.flexTmp.IsOnHeaderClick_AvvisoRiordina = false
        Me.flexTmp.LeftCol = 0
        Me.flexTmp.Location = New System.Drawing.Point(15, 445)
        Me.flexTmp.Name = Resources2.StringTable.GetString2(226194)
        Me.flexTmp.NextCurrentCol = -1
        Me.flexTmp.NextCurrentRow = -1
        Me.flexTmp.OnEnterGoNextCol = false
        Me.flexTmp.Row = 0
        Me.flexTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.flexTmp.RowHeadersVisible = false
        Me.flexTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexTmp.RowSel = 0
        Me.flexTmp.ScrollTrack = true
        Me.flexTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexTmp.SetGridStyle = 7
        Me.flexTmp.ShowCellToolTips = false
        Me.flexTmp.Size = New System.Drawing.Size(41, 41)
        Me.flexTmp.StandardTab = true
        Me.flexTmp.StopPaint = false
        Me.flexTmp.TabIndex = 29
        Me.flexTmp.Visible = false
        '
        'cmdRicaricaFile
        '
        Me.cmdRicaricaFile.BackColor = System.Drawing.Color.White
        Me.cmdRicaricaFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRicaricaFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRicaricaFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRicaricaFile.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(569642)),System.Drawing.Image)
        Me.cmdRicaricaFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRicaricaFile.Location = New System.Drawing.Point(9, 4)
        Me.cmdRicaricaFile.Name = Resources2.StringTable.GetString2(569688)
        Me.cmdRicaricaFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRicaricaFile.Size = New System.Drawing.Size(100, 33)
        Me.cmdRicaricaFile.TabIndex = 26
        Me.cmdRicaricaFile.Text = Resources2.StringTable.GetString2(569722)
        Me.cmdRicaricaFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRicaricaFile.UseVisualStyleBackColor = false
        '
        'cmdApplicaFiltro
        '
        Me.cmdApplicaFiltro.BackColor = System.Drawing.Color.White
        Me.cmdApplicaFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplicaFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplicaFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplicaFiltro.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(569752)),System.Drawing.Image)
        Me.cmdApplicaFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplicaFiltro.Location = New System.Drawing.Point(877, 454)
        Me.cmdApplicaFiltro.Name = Resources2.StringTable.GetString2(569800)
        Me.cmdApplicaFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplicaFiltro.Size = New System.Drawing.Size(114, 36)
        Me.cmdApplicaFiltro.TabIndex = 25
        Me.cmdApplicaFiltro.Text = Resources2.StringTable.GetString2(569836)
        Me.cmdApplicaFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdApplicaFiltro.UseVisualStyleBackColor = false
        '
        'FlexInclusione
        '
        Me.FlexInclusione.AllowUserToAddRows = false
        Me.FlexInclusione.AllowUserToDeleteRows = false
        Me.FlexInclusione.AllowUserToResizeColumns = false
        Me.FlexInclusione.AllowUserToResizeRows = false
        Me.FlexInclusione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FlexInclusione.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexInclusione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexInclusione.CausesValidation = false
        Me.FlexInclusione.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexInclusione.ClipSeparators = ""
        Me.FlexInclusione.ColSel = 0
        Me.FlexInclusione.ColumCount = 0
        Me.FlexInclusione.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexInclusione.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexInclusione.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexInclusione.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexInclusione.EnableHeadersVisualStyles = false
        Me.FlexInclusione.ExtendLastCol = false
        Me.FlexInclusione.FixedCols = 0
        Me.FlexInclusione.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexInclusione.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexInclusione.IsNewTable = false
        Me.FlexInclusione.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexInclusione.LeftCol = 0
        Me.FlexInclusione.Location = New System.Drawing.Point(136, 183)
        Me.FlexInclusione.Name = Resources2.StringTable.GetString2(569868)
        Me.FlexInclusione.NextCurrentCol = -1
        Me.FlexInclusione.NextCurrentRow = -1
        Me.FlexInclusione.OnEnterGoNextCol = false
        Me.FlexInclusione.Row = 0
        Me.FlexInclusione.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexInclusione.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.FlexInclusione.RowHeadersVisible = false
        Me.FlexInclusione.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexInclusione.RowSel = 0
        Me.FlexInclusione.ScrollTrack = true
        Me.FlexInclusione.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexInclusione.SetGridStyle = 7
        Me.FlexInclusione.ShowCellToolTips = false
        Me.FlexInclusione.Size = New System.Drawing.Size(857, 110)
        Me.FlexInclusione.StandardTab = true
        Me.FlexInclusione.StopPaint = false
        Me.FlexInclusione.TabIndex = 18
        '
        'FlexSource
        '
        Me.FlexSource.AllowUserToAddRows = false
        Me.FlexSource.AllowUserToDeleteRows = false
        Me.FlexSource.AllowUserToResizeColumns = false
        Me.FlexSource.AllowUserToResizeRows = false
        Me.FlexSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FlexSource.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexSource.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexSource.CausesValidation = false
        Me.FlexSource.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexSource.ClipSeparators = ""
        Me.FlexSource.ColSel = 0
        Me.FlexSource.ColumCount = 0
        Me.FlexSource.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexSource.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexSource.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexSource.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexSource.EnableHeadersVisualStyles = false
        Me.FlexSource.ExtendLastCol = false
        Me.FlexSource.FixedCols = 0
        Me.FlexSource.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexSource.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexSource.IsNewTable = false
        Me.FlexSource.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexSource.LeftCol = 0
        Me.FlexSource.Location = New System.Drawing.Point(136, 27)
        Me.FlexSource.Name = Resources2.StringTable.GetString2(380620)
        Me.FlexSource.NextCurrentCol = -1
        Me.FlexSource.NextCurrentRow = -1
        Me.FlexSource.OnEnterGoNextCol = false
        Me.FlexSource.Row = 0
        Me.FlexSource.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexSource.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.FlexSource.RowHeadersVisible = false
        Me.FlexSource.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexSource.RowSel = 0
        Me.FlexSource.ScrollTrack = true
        Me.FlexSource.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexSource.SetGridStyle = 7
        Me.FlexSource.ShowCellToolTips = false
        Me.FlexSource.Size = New System.Drawing.Size(857, 150)
        Me.FlexSource.StandardTab = true
        Me.FlexSource.StopPaint = false
        Me.FlexSource.TabIndex = 19
        '
        'FlexEsclusione
        '
        Me.FlexEsclusione.AllowUserToAddRows = false
        Me.FlexEsclusione.AllowUserToDeleteRows = false
        Me.FlexEsclusione.AllowUserToResizeColumns = false
        Me.FlexEsclusione.AllowUserToResizeRows = false
        Me.FlexEsclusione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FlexEsclusione.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexEsclusione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexEsclusione.CausesValidation = false
        Me.FlexEsclusione.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexEsclusione.ClipSeparators = ""
        Me.FlexEsclusione.ColSel = 0
        Me.FlexEsclusione.ColumCount = 0
        Me.FlexEsclusione.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexEsclusione.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexEsclusione.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexEsclusione.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexEsclusione.EnableHeadersVisualStyles = false
        Me.FlexEsclusione.ExtendLastCol = false
        Me.FlexEsclusione.FixedCols = 0
        Me.FlexEsclusione.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexEsclusione.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexEsclusione.IsNewTable = false
        Me.FlexEsclusione.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexEsclusione.LeftCol = 0
        Me.FlexEsclusione.Location = New System.Drawing.Point(136, 298)
        Me.FlexEsclusione.Name = Resources2.StringTable.GetString2(569900)
        Me.FlexEsclusione.NextCurrentCol = -1
        Me.FlexEsclusione.NextCurrentRow = -1
        Me.FlexEsclusione.OnEnterGoNextCol = false
        Me.FlexEsclusione.Row = 0
        Me.FlexEsclusione.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexEsclusione.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.FlexEsclusione.RowHeadersVisible = false
        Me.FlexEsclusione.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexEsclusione.RowSel = 0
        Me.FlexEsclusione.ScrollTrack = true
        Me.FlexEsclusione.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexEsclusione.SetGridStyle = 7
        Me.FlexEsclusione.ShowCellToolTips = false
        Me.FlexEsclusione.Size = New System.Drawing.Size(857, 110)
        Me.FlexEsclusione.StandardTab = true
        Me.FlexEsclusione.StopPaint = false
        Me.FlexEsclusione.TabIndex = 20
        '
        'txtDataFiltro1
        '
        Me.txtDataFiltro1.AllowNegative = true
        Me.txtDataFiltro1.AutoTab = false
        Me.txtDataFiltro1.BorderColor = System.Drawing.Color.Black
        Me.txtDataFiltro1.BP = true
        Me.txtDataFiltro1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDataFiltro1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDataFiltro1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDataFiltro1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDataFiltro1.CtlEnabled = true
        Me.txtDataFiltro1.DecimalPlaces = 2
        Me.txtDataFiltro1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDataFiltro1.ErrorBeep = true
        Me.txtDataFiltro1.Flash = false
        Me.txtDataFiltro1.InputType = CType(3,mrTextbox.mrTextbox._IType)
        Me.txtDataFiltro1.IsTextToBeSelected = false
        Me.txtDataFiltro1.Location = New System.Drawing.Point(176, 439)
        Me.txtDataFiltro1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro1.MaxLength = 10
        Me.txtDataFiltro1.MaxNumber = CType(0,Long)
        Me.txtDataFiltro1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro1.MinNumber = CType(0,Long)
        Me.txtDataFiltro1.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.mrLeft
        Me.txtDataFiltro1.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtDataFiltro1.mrBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDataFiltro1.mrTextType = mrTextbox.mrTextbox._TextType.mrDate
        Me.txtDataFiltro1.Name = Resources2.StringTable.GetString2(539574)
        Me.txtDataFiltro1.NegativeAllowed = true
        Me.txtDataFiltro1.NumericEmptyIsNotZero = false
        Me.txtDataFiltro1.Range = false
        Me.txtDataFiltro1.RangeMax = 0R
        Me.txtDataFiltro1.RangeMin = 0R
        Me.txtDataFiltro1.ShortcutsEnabled = false
        Me.txtDataFiltro1.ShowCalendar = true
        Me.txtDataFiltro1.Size = New System.Drawing.Size(88, 20)
        Me.txtDataFiltro1.TabIndex = 36
        Me.txtDataFiltro1.Text = Resources2.StringTable.GetString2(462138)
        Me.txtDataFiltro1.TriangleColor = CType(0,mrTextbox.mrTextbox._TriColor)
        Me.txtDataFiltro1.TriPosition = CType(0,mrTextbox.mrTextbox._TriPos)
        Me.txtDataFiltro1.ValidCharaters = ""
        Me.txtDataFiltro1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.txtDataFiltro1.WhatType = mrTextbox.mrTextbox._TextType.mrDate
        '
        'txtDataFiltro2
        '
        Me.txtDataFiltro2.AllowNegative = true
        Me.txtDataFiltro2.AutoTab = false
        Me.txtDataFiltro2.BorderColor = System.Drawing.Color.Black
        Me.txtDataFiltro2.BP = true
        Me.txtDataFiltro2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDataFiltro2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDataFiltro2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDataFiltro2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDataFiltro2.CtlEnabled = true
        Me.txtDataFiltro2.DecimalPlaces = 2
        Me.txtDataFiltro2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDataFiltro2.ErrorBeep = true
        Me.txtDataFiltro2.Flash = false
        Me.txtDataFiltro2.InputType = CType(3,mrTextbox.mrTextbox._IType)
        Me.txtDataFiltro2.IsTextToBeSelected = false
        Me.txtDataFiltro2.Location = New System.Drawing.Point(282, 439)
        Me.txtDataFiltro2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro2.MaxLength = 10
        Me.txtDataFiltro2.MaxNumber = CType(0,Long)
        Me.txtDataFiltro2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro2.MinNumber = CType(0,Long)
        Me.txtDataFiltro2.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.mrLeft
        Me.txtDataFiltro2.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtDataFiltro2.mrBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDataFiltro2.mrTextType = mrTextbox.mrTextbox._TextType.mrDate
        Me.txtDataFiltro2.Name = Resources2.StringTable.GetString2(539606)
        Me.txtDataFiltro2.NegativeAllowed = true
        Me.txtDataFiltro2.NumericEmptyIsNotZero = false
        Me.txtDataFiltro2.Range = false
        Me.txtDataFiltro2.RangeMax = 0R
        Me.txtDataFiltro2.RangeMin = 0R
        Me.txtDataFiltro2.ShortcutsEnabled = false
        Me.txtDataFiltro2.ShowCalendar = true
        Me.txtDataFiltro2.Size = New System.Drawing.Size(88, 20)
        Me.txtDataFiltro2.TabIndex = 37
        Me.txtDataFiltro2.Text = Resources2.StringTable.GetString2(462138)
        Me.txtDataFiltro2.TriangleColor = CType(0,mrTextbox.mrTextbox._TriColor)
        Me.txtDataFiltro2.TriPosition = CType(0,mrTextbox.mrTextbox._TriPos)
        Me.txtDataFiltro2.ValidCharaters = ""
        Me.txtDataFiltro2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.txtDataFiltro2.WhatType = mrTextbox.mrTextbox._TextType.mrDate
        '
        'txtCodDefault
        '
        Me.txtCodDefault.AllowNegative = false
        Me.txtCodDefault.AutoTab = false
        Me.txtCodDefault.BorderColor = System.Drawing.Color.Black
        Me.txtCodDefault.BP = false
        Me.txtCodDefault.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodDefault.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodDefault.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodDefault.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodDefault.CtlEnabled = true
        Me.txtCodDefault.DecimalPlaces = 0
        Me.txtCodDefault.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodDefault.ErrorBeep = false
        Me.txtCodDefault.Flash = false
        Me.txtCodDefault.InputType = CType(0,mrTextbox.mrTextbox._IType)
        Me.txtCodDefault.IsTextToBeSelected = false
        Me.txtCodDefault.Location = New System.Drawing.Point(602, 423)
        Me.txtCodDefault.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodDefault.MaxLength = 50
        Me.txtCodDefault.MaxNumber = CType(0,Long)
        Me.txtCodDefault.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodDefault.MinNumber = CType(0,Long)
        Me.txtCodDefault.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.mrLeft
        Me.txtCodDefault.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCodDefault.mrBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCodDefault.mrTextType = mrTextbox.mrTextbox._TextType.mrAlphanumString
        Me.txtCodDefault.Name = Resources2.StringTable.GetString2(569932)
        Me.txtCodDefault.NegativeAllowed = false
        Me.txtCodDefault.NumericEmptyIsNotZero = false
        Me.txtCodDefault.Range = false
        Me.txtCodDefault.RangeMax = 0R
        Me.txtCodDefault.RangeMin = 0R
        Me.txtCodDefault.ShortcutsEnabled = false
        Me.txtCodDefault.ShowCalendar = false
        Me.txtCodDefault.Size = New System.Drawing.Size(57, 20)
        Me.txtCodDefault.TabIndex = 61
        Me.txtCodDefault.TriangleColor = CType(0,mrTextbox.mrTextbox._TriColor)
        Me.txtCodDefault.TriPosition = CType(0,mrTextbox.mrTextbox._TriPos)
        Me.txtCodDefault.ValidCharaters = ""
        Me.txtCodDefault.Value = New Date(2024, 7, 10, 17, 50, 23, 766)
        Me.txtCodDefault.WhatType = mrTextbox.mrTextbox._TextType.mrAlphanumString
        '
        'txtCodDARE
        '
        Me.txtCodDARE.AcceptsReturn = true
        Me.txtCodDARE.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodDARE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodDARE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCodDARE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCodDARE.Location = New System.Drawing.Point(666, 472)
        Me.txtCodDARE.MaxLength = 5
        Me.txtCodDARE.Name = Resources2.StringTable.GetString2(569962)
        Me.txtCodDARE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCodDARE.Size = New System.Drawing.Size(49, 20)
        Me.txtCodDARE.TabIndex = 70
        Me.txtCodDARE.Visible = false
        '
        'lblCodDare
        '
        Me.lblCodDare.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblCodDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCodDare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodDare.Location = New System.Drawing.Point(497, 475)
        Me.lblCodDare.Name = Resources2.StringTable.GetString2(569986)
        Me.lblCodDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCodDare.Size = New System.Drawing.Size(166, 15)
        Me.lblCodDare.TabIndex = 71
        Me.lblCodDare.Text = Resources2.StringTable.GetString2(570010)
        Me.lblCodDare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCodDare.Visible = false
        '
        'lblCodIVADefault
        '
        Me.lblCodIVADefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblCodIVADefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCodIVADefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodIVADefault.Location = New System.Drawing.Point(509, 448)
        Me.lblCodIVADefault.Name = Resources2.StringTable.GetString2(563028)
        Me.lblCodIVADefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCodIVADefault.Size = New System.Drawing.Size(154, 22)
        Me.lblCodIVADefault.TabIndex = 65
        Me.lblCodIVADefault.Text = Resources2.StringTable.GetString2(563064)
        Me.lblCodIVADefault.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDefault
        '
        Me.lblDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefault.Location = New System.Drawing.Point(506, 420)
        Me.lblDefault.Name = Resources2.StringTable.GetString2(539742)
        Me.lblDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDefault.Size = New System.Drawing.Size(89, 33)
        Me.lblDefault.TabIndex = 62
        Me.lblDefault.Text = Resources2.StringTable.GetString2(570056)
        Me.lblDefault.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SectionLabel5
        '
        Me.SectionLabel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SectionLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.SectionLabel5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SectionLabel5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SectionLabel5.Location = New System.Drawing.Point(834, 470)
        Me.SectionLabel5.Name = Resources2.StringTable.GetString2(570104)
        Me.SectionLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SectionLabel5.Size = New System.Drawing.Size(35, 17)
        Me.SectionLabel5.TabIndex = 50
        Me.SectionLabel5.Text = Resources2.StringTable.GetString2(570118)
        Me.SectionLabel5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLabel4
        '
        Me.SectionLabel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SectionLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.SectionLabel4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SectionLabel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SectionLabel4.Location = New System.Drawing.Point(101, 440)
        Me.SectionLabel4.Name = Resources2.StringTable.GetString2(570132)
        Me.SectionLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SectionLabel4.Size = New System.Drawing.Size(35, 17)
        Me.SectionLabel4.TabIndex = 49
        Me.SectionLabel4.Text = Resources2.StringTable.GetString2(570146)
        Me.SectionLabel4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLabel3
        '
        Me.SectionLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SectionLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.SectionLabel3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SectionLabel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SectionLabel3.Location = New System.Drawing.Point(101, 391)
        Me.SectionLabel3.Name = Resources2.StringTable.GetString2(570160)
        Me.SectionLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SectionLabel3.Size = New System.Drawing.Size(35, 17)
        Me.SectionLabel3.TabIndex = 48
        Me.SectionLabel3.Text = Resources2.StringTable.GetString2(564522)
        Me.SectionLabel3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLabel2
        '
        Me.SectionLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SectionLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SectionLabel2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SectionLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SectionLabel2.Location = New System.Drawing.Point(101, 276)
        Me.SectionLabel2.Name = Resources2.StringTable.GetString2(570174)
        Me.SectionLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SectionLabel2.Size = New System.Drawing.Size(35, 17)
        Me.SectionLabel2.TabIndex = 47
        Me.SectionLabel2.Text = Resources2.StringTable.GetString2(570188)
        Me.SectionLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLabel1
        '
        Me.SectionLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SectionLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.SectionLabel1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SectionLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SectionLabel1.Location = New System.Drawing.Point(101, 160)
        Me.SectionLabel1.Name = Resources2.StringTable.GetString2(570202)
        Me.SectionLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SectionLabel1.Size = New System.Drawing.Size(35, 17)
        Me.SectionLabel1.TabIndex = 46
        Me.SectionLabel1.Text = Resources2.StringTable.GetString2(564242)
        Me.SectionLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitoloTemporale
        '
        Me.lblTitoloTemporale.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblTitoloTemporale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitoloTemporale.ForeColor = System.Drawing.Color.Black
        Me.lblTitoloTemporale.Location = New System.Drawing.Point(134, 421)
        Me.lblTitoloTemporale.Name = Resources2.StringTable.GetString2(564894)
        Me.lblTitoloTemporale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitoloTemporale.Size = New System.Drawing.Size(272, 17)
        Me.lblTitoloTemporale.TabIndex = 40
        Me.lblTitoloTemporale.Text = Resources2.StringTable.GetString2(570216)
        '
        'lblTitolo1
        '
        Me.lblTitolo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblTitolo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo1.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo1.Location = New System.Drawing.Point(144, 440)
        Me.lblTitolo1.Name = Resources2.StringTable.GetString2(539718)
        Me.lblTitolo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo1.Size = New System.Drawing.Size(32, 17)
        Me.lblTitolo1.TabIndex = 39
        Me.lblTitolo1.Text = Resources2.StringTable.GetString2(564886)
        Me.lblTitolo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitolo2
        '
        Me.lblTitolo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblTitolo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo2.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo2.Location = New System.Drawing.Point(258, 440)
        Me.lblTitolo2.Name = Resources2.StringTable.GetString2(539694)
        Me.lblTitolo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo2.Size = New System.Drawing.Size(24, 17)
        Me.lblTitolo2.TabIndex = 38
        Me.lblTitolo2.Text = Resources2.StringTable.GetString2(51966)
        Me.lblTitolo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblTitolo_2
        '
        Me._lblTitolo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me._lblTitolo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTitolo_2.ForeColor = System.Drawing.Color.Black
        Me._lblTitolo_2.Location = New System.Drawing.Point(6, 85)
        Me._lblTitolo_2.Name = Resources2.StringTable.GetString2(570322)
        Me._lblTitolo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTitolo_2.Size = New System.Drawing.Size(130, 30)
        Me._lblTitolo_2.TabIndex = 23
        Me._lblTitolo_2.Text = Resources2.StringTable.GetString2(570350)
        '
        '_lblTitolo_0
        '
        Me._lblTitolo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me._lblTitolo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTitolo_0.ForeColor = System.Drawing.Color.Black
        Me._lblTitolo_0.Location = New System.Drawing.Point(8, 183)
        Me._lblTitolo_0.Name = Resources2.StringTable.GetString2(570448)
        Me._lblTitolo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTitolo_0.Size = New System.Drawing.Size(128, 100)
        Me._lblTitolo_0.TabIndex = 22
        Me._lblTitolo_0.Text = Resources2.StringTable.GetString2(570476)
        '
        '_lblTitolo_1
        '
        Me._lblTitolo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me._lblTitolo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTitolo_1.ForeColor = System.Drawing.Color.Black
        Me._lblTitolo_1.Location = New System.Drawing.Point(8, 298)
        Me._lblTitolo_1.Name = Resources2.StringTable.GetString2(570730)
        Me._lblTitolo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTitolo_1.Size = New System.Drawing.Size(128, 112)
        Me._lblTitolo_1.TabIndex = 21
        Me._lblTitolo_1.Text = Resources2.StringTable.GetString2(570758)
        '
        '_SSTab_TabPage1
        '
        Me._SSTab_TabPage1.Controls.Add(Me.FrameAbbinamento)
        Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._SSTab_TabPage1.Name = Resources2.StringTable.GetString2(80874)
        Me._SSTab_TabPage1.Size = New System.Drawing.Size(997, 497)
        Me._SSTab_TabPage1.TabIndex = 1
        Me._SSTab_TabPage1.Text = Resources2.StringTable.GetString2(570998)
        '
        'FrameAbbinamento
        '
        Me.FrameAbbinamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.FrameAbbinamento.Controls.Add(Me.cmdClear)
        Me.FrameAbbinamento.Controls.Add(Me.FrameCEE)
        Me.FrameAbbinamento.Controls.Add(Me.cmdVerificaConti)
        Me.FrameAbbinamento.Controls.Add(Me.flexAbbinamento)
        Me.FrameAbbinamento.Controls.Add(Me.flexCodIVA)
        Me.FrameAbbinamento.Controls.Add(Me.SecondaryLabel4)
        Me.FrameAbbinamento.Controls.Add(Me.SecondaryLabel3)
        Me.FrameAbbinamento.Controls.Add(Me.SecondaryLabel2)
        Me.FrameAbbinamento.Controls.Add(Me.lbl_1b)
        Me.FrameAbbinamento.Controls.Add(Me.lblDescrive3)
        Me.FrameAbbinamento.Controls.Add(Me.lblDescriveCodIVA)
        Me.FrameAbbinamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameAbbinamento.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FrameAbbinamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAbbinamento.Location = New System.Drawing.Point(2, 2)
        Me.FrameAbbinamento.Name = Resources2.StringTable.GetString2(571070)
        Me.FrameAbbinamento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAbbinamento.Size = New System.Drawing.Size(991, 399)
        Me.FrameAbbinamento.TabIndex = 24
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClear.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(571106)),System.Drawing.Image)
        Me.cmdClear.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdClear.Location = New System.Drawing.Point(888, 168)
        Me.cmdClear.Name = Resources2.StringTable.GetString2(571138)
        Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClear.Size = New System.Drawing.Size(70, 36)
        Me.cmdClear.TabIndex = 68
        Me.cmdClear.Text = Resources2.StringTable.GetString2(399852)
        Me.cmdClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClear.UseVisualStyleBackColor = false
        '
        'FrameCEE
        '
        Me.FrameCEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.FrameCEE.Controls.Add(Me.txtFiltroSplitPayment)
        Me.FrameCEE.Controls.Add(Me.chkGiroContoRitenute)
        Me.FrameCEE.Controls.Add(Me.txtFiltroIVADIFF)
        Me.FrameCEE.Controls.Add(Me.txtFiltroNC)
        Me.FrameCEE.Controls.Add(Me.txtCEE)
        Me.FrameCEE.Controls.Add(Me.txtEXTRACEE)
        Me.FrameCEE.Controls.Add(Me.Label4)
        Me.FrameCEE.Controls.Add(Me.lbl_IVADIFF)
        Me.FrameCEE.Controls.Add(Me.lblNotaCred)
        Me.FrameCEE.Controls.Add(Me.Label2)
        Me.FrameCEE.Controls.Add(Me.labelExtraCEE)
        Me.FrameCEE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameCEE.Location = New System.Drawing.Point(64, 304)
        Me.FrameCEE.Name = Resources2.StringTable.GetString2(571158)
        Me.FrameCEE.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCEE.Size = New System.Drawing.Size(777, 73)
        Me.FrameCEE.TabIndex = 41
        Me.FrameCEE.TabStop = false
        Me.FrameCEE.Visible = false
        '
        'txtFiltroSplitPayment
        '
        Me.txtFiltroSplitPayment.AcceptsReturn = true
        Me.txtFiltroSplitPayment.BackColor = System.Drawing.SystemColors.Window
        Me.txtFiltroSplitPayment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltroSplitPayment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFiltroSplitPayment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFiltroSplitPayment.Location = New System.Drawing.Point(728, 47)
        Me.txtFiltroSplitPayment.MaxLength = 5
        Me.txtFiltroSplitPayment.Name = Resources2.StringTable.GetString2(571178)
        Me.txtFiltroSplitPayment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFiltroSplitPayment.Size = New System.Drawing.Size(41, 20)
        Me.txtFiltroSplitPayment.TabIndex = 72
        '
        'chkGiroContoRitenute
        '
        Me.chkGiroContoRitenute.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.chkGiroContoRitenute.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGiroContoRitenute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkGiroContoRitenute.Location = New System.Drawing.Point(3, 44)
        Me.chkGiroContoRitenute.Name = Resources2.StringTable.GetString2(571224)
        Me.chkGiroContoRitenute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGiroContoRitenute.Size = New System.Drawing.Size(225, 32)
        Me.chkGiroContoRitenute.TabIndex = 69
        Me.chkGiroContoRitenute.Text = Resources2.StringTable.GetString2(571268)
        Me.chkGiroContoRitenute.UseVisualStyleBackColor = false
        '
        'txtFiltroIVADIFF
        '
        Me.txtFiltroIVADIFF.AcceptsReturn = true
        Me.txtFiltroIVADIFF.BackColor = System.Drawing.SystemColors.Window
        Me.txtFiltroIVADIFF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltroIVADIFF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFiltroIVADIFF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFiltroIVADIFF.Location = New System.Drawing.Point(584, 48)
        Me.txtFiltroIVADIFF.MaxLength = 5
        Me.txtFiltroIVADIFF.Name = Resources2.StringTable.GetString2(571412)
        Me.txtFiltroIVADIFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFiltroIVADIFF.Size = New System.Drawing.Size(41, 20)
        Me.txtFiltroIVADIFF.TabIndex = 58
        '
        'txtFiltroNC
        '
        Me.txtFiltroNC.AcceptsReturn = true
        Me.txtFiltroNC.BackColor = System.Drawing.SystemColors.Window
        Me.txtFiltroNC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltroNC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFiltroNC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFiltroNC.Location = New System.Drawing.Point(584, 16)
        Me.txtFiltroNC.MaxLength = 5
        Me.txtFiltroNC.Name = Resources2.StringTable.GetString2(571448)
        Me.txtFiltroNC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFiltroNC.Size = New System.Drawing.Size(41, 20)
        Me.txtFiltroNC.TabIndex = 56
        '
        'txtCEE
        '
        Me.txtCEE.AcceptsReturn = true
        Me.txtCEE.BackColor = System.Drawing.SystemColors.Window
        Me.txtCEE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCEE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCEE.Location = New System.Drawing.Point(414, 16)
        Me.txtCEE.MaxLength = 5
        Me.txtCEE.Name = Resources2.StringTable.GetString2(571474)
        Me.txtCEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCEE.Size = New System.Drawing.Size(41, 20)
        Me.txtCEE.TabIndex = 45
        '
        'txtEXTRACEE
        '
        Me.txtEXTRACEE.AcceptsReturn = true
        Me.txtEXTRACEE.BackColor = System.Drawing.SystemColors.Window
        Me.txtEXTRACEE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEXTRACEE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEXTRACEE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEXTRACEE.Location = New System.Drawing.Point(414, 48)
        Me.txtEXTRACEE.MaxLength = 5
        Me.txtEXTRACEE.Name = Resources2.StringTable.GetString2(571490)
        Me.txtEXTRACEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEXTRACEE.Size = New System.Drawing.Size(41, 20)
        Me.txtEXTRACEE.TabIndex = 43
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(606, 44)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(121, 27)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = Resources2.StringTable.GetString2(571516)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_IVADIFF
        '
        Me.lbl_IVADIFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lbl_IVADIFF.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_IVADIFF.ForeColor = System.Drawing.Color.Black
        Me.lbl_IVADIFF.Location = New System.Drawing.Point(467, 43)
        Me.lbl_IVADIFF.Name = Resources2.StringTable.GetString2(571578)
        Me.lbl_IVADIFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_IVADIFF.Size = New System.Drawing.Size(113, 27)
        Me.lbl_IVADIFF.TabIndex = 59
        Me.lbl_IVADIFF.Text = Resources2.StringTable.GetString2(571604)
        Me.lbl_IVADIFF.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNotaCred
        '
        Me.lblNotaCred.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblNotaCred.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNotaCred.ForeColor = System.Drawing.Color.Black
        Me.lblNotaCred.Location = New System.Drawing.Point(467, 9)
        Me.lblNotaCred.Name = Resources2.StringTable.GetString2(571666)
        Me.lblNotaCred.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNotaCred.Size = New System.Drawing.Size(113, 27)
        Me.lblNotaCred.TabIndex = 57
        Me.lblNotaCred.Text = Resources2.StringTable.GetString2(571692)
        Me.lblNotaCred.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(203, 8)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(209, 27)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = Resources2.StringTable.GetString2(571758)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelExtraCEE
        '
        Me.labelExtraCEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.labelExtraCEE.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelExtraCEE.ForeColor = System.Drawing.Color.Black
        Me.labelExtraCEE.Location = New System.Drawing.Point(211, 45)
        Me.labelExtraCEE.Name = Resources2.StringTable.GetString2(571864)
        Me.labelExtraCEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelExtraCEE.Size = New System.Drawing.Size(201, 27)
        Me.labelExtraCEE.TabIndex = 42
        Me.labelExtraCEE.Text = Resources2.StringTable.GetString2(571894)
        Me.labelExtraCEE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdVerificaConti
        '
        Me.cmdVerificaConti.BackColor = System.Drawing.Color.White
        Me.cmdVerificaConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVerificaConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVerificaConti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVerificaConti.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(571982)),System.Drawing.Image)
        Me.cmdVerificaConti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVerificaConti.Location = New System.Drawing.Point(869, 336)
        Me.cmdVerificaConti.Name = Resources2.StringTable.GetString2(572030)
        Me.cmdVerificaConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVerificaConti.Size = New System.Drawing.Size(118, 41)
        Me.cmdVerificaConti.TabIndex = 31
        Me.cmdVerificaConti.Text = Resources2.StringTable.GetString2(572066)
        Me.cmdVerificaConti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdVerificaConti.UseVisualStyleBackColor = false
        '
        'flexAbbinamento
        '
        Me.flexAbbinamento.AllowUserToAddRows = false
        Me.flexAbbinamento.AllowUserToDeleteRows = false
        Me.flexAbbinamento.AllowUserToResizeColumns = false
        Me.flexAbbinamento.AllowUserToResizeRows = false
        Me.flexAbbinamento.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexAbbinamento.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexAbbinamento.CausesValidation = false
        Me.flexAbbinamento.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexAbbinamento.ClipSeparators = ""
        Me.flexAbbinamento.ColSel = 0
        Me.flexAbbinamento.ColumCount = 0
        Me.flexAbbinamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAbbinamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexAbbinamento.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexAbbinamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexAbbinamento.EnableHeadersVisualStyles = false
        Me.flexAbbinamento.ExtendLastCol = false
        Me.flexAbbinamento.FixedCols = 0
        Me.flexAbbinamento.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexAbbinamento.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexAbbinamento.IsNewTable = false
        Me.flexAbbinamento.IsOnHeaderClick_AvvisoRiordina = false
        Me.flexAbbinamento.LeftCol = 0
        Me.flexAbbinamento.Location = New System.Drawing.Point(296, 8)
        Me.flexAbbinamento.Name = Resources2.StringTable.GetString2(572102)
        Me.flexAbbinamento.NextCurrentCol = -1
        Me.flexAbbinamento.NextCurrentRow = -1
        Me.flexAbbinamento.OnEnterGoNextCol = false
        Me.flexAbbinamento.Row = 0
        Me.flexAbbinamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexAbbinamento.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.flexAbbinamento.RowHeadersVisible = false
        Me.flexAbbinamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexAbbinamento.RowSel = 0
        Me.flexAbbinamento.ScrollTrack = true
        Me.flexAbbinamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexAbbinamento.SetGridStyle = 7
        Me.flexAbbinamento.ShowCellToolTips = false
        Me.flexAbbinamento.Size = New System.Drawing.Size(689, 137)
        Me.flexAbbinamento.StandardTab = true
        Me.flexAbbinamento.StopPaint = false
        Me.flexAbbinamento.TabIndex = 32
        '
        'flexCodIVA
        '
        Me.flexCodIVA.AllowUserToAddRows = false
        Me.flexCodIVA.AllowUserToDeleteRows = false
        Me.flexCodIVA.AllowUserToResizeColumns = false
        Me.flexCodIVA.AllowUserToResizeRows = false
        Me.flexCodIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexCodIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexCodIVA.CausesValidation = false
        Me.flexCodIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexCodIVA.ClipSeparators = ""
        Me.flexCodIVA.ColSel = 0
        Me.flexCodIVA.ColumCount = 0
        Me.flexCodIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexCodIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexCodIVA.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexCodIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexCodIVA.EnableHeadersVisualStyles = false
        Me.flexCodIVA.ExtendLastCol = false
        Me.flexCodIVA.FixedCols = 0
        Me.flexCodIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexCodIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexCodIVA.IsNewTable = false
        Me.flexCodIVA.IsOnHeaderClick_AvvisoRiordina = false
        Me.flexCodIVA.LeftCol = 0
        Me.flexCodIVA.Location = New System.Drawing.Point(296, 168)
        Me.flexCodIVA.Name = Resources2.StringTable.GetString2(572136)
        Me.flexCodIVA.NextCurrentCol = -1
        Me.flexCodIVA.NextCurrentRow = -1
        Me.flexCodIVA.OnEnterGoNextCol = false
        Me.flexCodIVA.Row = 0
        Me.flexCodIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexCodIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.flexCodIVA.RowHeadersVisible = false
        Me.flexCodIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexCodIVA.RowSel = 0
        Me.flexCodIVA.ScrollTrack = true
        Me.flexCodIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexCodIVA.SetGridStyle = 7
        Me.flexCodIVA.ShowCellToolTips = false
        Me.flexCodIVA.Size = New System.Drawing.Size(579, 137)
        Me.flexCodIVA.StandardTab = true
        Me.flexCodIVA.StopPaint = false
        Me.flexCodIVA.TabIndex = 33
        Me.flexCodIVA.Visible = false
        '
        'SecondaryLabel4
        '
        Me.SecondaryLabel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SecondaryLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryLabel4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SecondaryLabel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SecondaryLabel4.Location = New System.Drawing.Point(836, 352)
        Me.SecondaryLabel4.Name = Resources2.StringTable.GetString2(572160)
        Me.SecondaryLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryLabel4.Size = New System.Drawing.Size(35, 17)
        Me.SecondaryLabel4.TabIndex = 54
        Me.SecondaryLabel4.Text = Resources2.StringTable.GetString2(570146)
        Me.SecondaryLabel4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SecondaryLabel3
        '
        Me.SecondaryLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SecondaryLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryLabel3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SecondaryLabel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SecondaryLabel3.Location = New System.Drawing.Point(23, 352)
        Me.SecondaryLabel3.Name = Resources2.StringTable.GetString2(572176)
        Me.SecondaryLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryLabel3.Size = New System.Drawing.Size(35, 17)
        Me.SecondaryLabel3.TabIndex = 53
        Me.SecondaryLabel3.Text = Resources2.StringTable.GetString2(564522)
        Me.SecondaryLabel3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SecondaryLabel2
        '
        Me.SecondaryLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.SecondaryLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryLabel2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SecondaryLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.SecondaryLabel2.Location = New System.Drawing.Point(256, 284)
        Me.SecondaryLabel2.Name = Resources2.StringTable.GetString2(572192)
        Me.SecondaryLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryLabel2.Size = New System.Drawing.Size(35, 17)
        Me.SecondaryLabel2.TabIndex = 52
        Me.SecondaryLabel2.Text = Resources2.StringTable.GetString2(570188)
        Me.SecondaryLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_1b
        '
        Me.lbl_1b.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lbl_1b.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_1b.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_1b.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.lbl_1b.Location = New System.Drawing.Point(256, 120)
        Me.lbl_1b.Name = Resources2.StringTable.GetString2(572208)
        Me.lbl_1b.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_1b.Size = New System.Drawing.Size(35, 17)
        Me.lbl_1b.TabIndex = 51
        Me.lbl_1b.Text = Resources2.StringTable.GetString2(564242)
        Me.lbl_1b.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDescrive3
        '
        Me.lblDescrive3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblDescrive3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescrive3.ForeColor = System.Drawing.Color.Black
        Me.lblDescrive3.Location = New System.Drawing.Point(0, 8)
        Me.lblDescrive3.Name = Resources2.StringTable.GetString2(572224)
        Me.lblDescrive3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescrive3.Size = New System.Drawing.Size(289, 105)
        Me.lblDescrive3.TabIndex = 35
        Me.lblDescrive3.Text = Resources2.StringTable.GetString2(572252)
        Me.lblDescrive3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDescriveCodIVA
        '
        Me.lblDescriveCodIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lblDescriveCodIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescriveCodIVA.ForeColor = System.Drawing.Color.Black
        Me.lblDescriveCodIVA.Location = New System.Drawing.Point(0, 168)
        Me.lblDescriveCodIVA.Name = Resources2.StringTable.GetString2(572484)
        Me.lblDescriveCodIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescriveCodIVA.Size = New System.Drawing.Size(289, 73)
        Me.lblDescriveCodIVA.TabIndex = 34
        Me.lblDescriveCodIVA.Text = Resources2.StringTable.GetString2(572522)
        Me.lblDescriveCodIVA.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescriveCodIVA.Visible = false
        '
        'FrameImporta
        '
        Me.FrameImporta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.FrameImporta.BackColor = System.Drawing.Color.Transparent
        Me.FrameImporta.Controls.Add(Me.cmdExit)
        Me.FrameImporta.Controls.Add(Me.cmdImport)
        Me.FrameImporta.Controls.Add(Me.flexConti)
        Me.FrameImporta.Controls.Add(Me.flexTuttaLaPrimaNota)
        Me.FrameImporta.Controls.Add(Me.FlexPrimaNota)
        Me.FrameImporta.Controls.Add(Me.ProgressBar)
        Me.FrameImporta.Controls.Add(Me.Label3)
        Me.FrameImporta.Controls.Add(Me.labeltop)
        Me.FrameImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameImporta.Location = New System.Drawing.Point(2, 619)
        Me.FrameImporta.Name = Resources2.StringTable.GetString2(565088)
        Me.FrameImporta.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameImporta.Size = New System.Drawing.Size(1001, 85)
        Me.FrameImporta.TabIndex = 11
        Me.FrameImporta.TabStop = false
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(238,Byte),Integer), CType(CType(238,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)),System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(680, 16)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(82, 38)
        Me.cmdExit.TabIndex = 30
        Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = false
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(225,Byte),Integer))
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdImport.ForeColor = System.Drawing.Color.Black
        Me.cmdImport.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(127812)),System.Drawing.Image)
        Me.cmdImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImport.Location = New System.Drawing.Point(881, 16)
        Me.cmdImport.Name = Resources2.StringTable.GetString2(127846)
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(114, 38)
        Me.cmdImport.TabIndex = 15
        Me.cmdImport.Text = Resources2.StringTable.GetString2(572720)
        Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImport.UseVisualStyleBackColor = false
        '
        'flexConti
        '
        Me.flexConti.AllowUserToAddRows = false
        Me.flexConti.AllowUserToDeleteRows = false
        Me.flexConti.AllowUserToResizeColumns = false
        Me.flexConti.AllowUserToResizeRows = false
        Me.flexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexConti.CausesValidation = false
        Me.flexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexConti.ClipSeparators = ""
        Me.flexConti.ColSel = 0
        Me.flexConti.ColumCount = 0
        Me.flexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexConti.EnableHeadersVisualStyles = false
        Me.flexConti.ExtendLastCol = false
        Me.flexConti.FixedCols = 0
        Me.flexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexConti.IsNewTable = false
        Me.flexConti.IsOnHeaderClick_AvvisoRiordina = false
        Me.flexConti.LeftCol = 0
        Me.flexConti.Location = New System.Drawing.Point(768, 25)
        Me.flexConti.Name = Resources2.StringTable.GetString2(128646)
        Me.flexConti.NextCurrentCol = -1
        Me.flexConti.NextCurrentRow = -1
        Me.flexConti.OnEnterGoNextCol = false
        Me.flexConti.Row = 0
        Me.flexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.flexConti.RowHeadersVisible = false
        Me.flexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexConti.RowSel = 0
        Me.flexConti.ScrollTrack = true
        Me.flexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexConti.SetGridStyle = 7
        Me.flexConti.ShowCellToolTips = false
        Me.flexConti.Size = New System.Drawing.Size(41, 25)
        Me.flexConti.StandardTab = true
        Me.flexConti.StopPaint = false
        Me.flexConti.TabIndex = 12
        Me.flexConti.Visible = false
        '
        'flexTuttaLaPrimaNota
        '
        Me.flexTuttaLaPrimaNota.AllowUserToAddRows = false
        Me.flexTuttaLaPrimaNota.AllowUserToDeleteRows = false
        Me.flexTuttaLaPrimaNota.AllowUserToResizeColumns = false
        Me.flexTuttaLaPrimaNota.AllowUserToResizeRows = false
        Me.flexTuttaLaPrimaNota.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexTuttaLaPrimaNota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexTuttaLaPrimaNota.CausesValidation = false
        Me.flexTuttaLaPrimaNota.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexTuttaLaPrimaNota.ClipSeparators = ""
        Me.flexTuttaLaPrimaNota.ColSel = 0
        Me.flexTuttaLaPrimaNota.ColumCount = 0
        Me.flexTuttaLaPrimaNota.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexTuttaLaPrimaNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexTuttaLaPrimaNota.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexTuttaLaPrimaNota.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexTuttaLaPrimaNota.EnableHeadersVisualStyles = false
        Me.flexTuttaLaPrimaNota.ExtendLastCol = false
        Me.flexTuttaLaPrimaNota.FixedCols = 0
        Me.flexTuttaLaPrimaNota.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexTuttaLaPrimaNota.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexTuttaLaPrimaNota.IsNewTable = false
        Me.flexTuttaLaPrimaNota.IsOnHeaderClick_AvvisoRiordina = false
        Me.flexTuttaLaPrimaNota.LeftCol = 0
        Me.flexTuttaLaPrimaNota.Location = New System.Drawing.Point(768, 49)
        Me.flexTuttaLaPrimaNota.Name = Resources2.StringTable.GetString2(555934)
        Me.flexTuttaLaPrimaNota.NextCurrentCol = -1
        Me.flexTuttaLaPrimaNota.NextCurrentRow = -1
        Me.flexTuttaLaPrimaNota.OnEnterGoNextCol = false
        Me.flexTuttaLaPrimaNota.Row = 0
        Me.flexTuttaLaPrimaNota.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTuttaLaPrimaNota.RowHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.flexTuttaLaPrimaNota.RowHeadersVisible = false
        Me.flexTuttaLaPrimaNota.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexTuttaLaPrimaNota.RowSel = 0
        Me.flexTuttaLaPrimaNota.ScrollTrack = true
        Me.flexTuttaLaPrimaNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexTuttaLaPrimaNota.SetGridStyle = 7
        Me.flexTuttaLaPrimaNota.ShowCellToolTips = false
        Me.flexTuttaLaPrimaNota.Size = New System.Drawing.Size(33, 25)
        Me.flexTuttaLaPrimaNota.StandardTab = true
        Me.flexTuttaLaPrimaNota.StopPaint = false
        Me.flexTuttaLaPrimaNota.TabIndex = 13
        Me.flexTuttaLaPrimaNota.Visible = false
        '
        'FlexPrimaNota
        '
        Me.FlexPrimaNota.AllowUserToAddRows = false
        Me.FlexPrimaNota.AllowUserToDeleteRows = false
        Me.FlexPrimaNota.AllowUserToResizeColumns = false
        Me.FlexPrimaNota.AllowUserToResizeRows = false
        Me.FlexPrimaNota.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrimaNota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexPrimaNota.CausesValidation = false
        Me.FlexPrimaNota.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexPrimaNota.ClipSeparators = ""
        Me.FlexPrimaNota.ColSel = 0
        Me.FlexPrimaNota.ColumCount = 0
        Me.FlexPrimaNota.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexPrimaNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexPrimaNota.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexPrimaNota.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexPrimaNota.EnableHeadersVisualStyles = false
        Me.FlexPrimaNota.ExtendLastCol = false
        Me.FlexPrimaNota.FixedCols = 0
        Me.FlexPrimaNota.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrimaNota.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexPrimaNota.IsNewTable = false
        Me.FlexPrimaNota.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexPrimaNota.LeftCol = 0
        Me.FlexPrimaNota.Location = New System.Drawing.Point(807, 52)
        Me.FlexPrimaNota.Name = Resources2.StringTable.GetString2(555978)
        Me.FlexPrimaNota.NextCurrentCol = -1
        Me.FlexPrimaNota.NextCurrentRow = -1
        Me.FlexPrimaNota.OnEnterGoNextCol = false
        Me.FlexPrimaNota.Row = 0
        Me.FlexPrimaNota.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexPrimaNota.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.FlexPrimaNota.RowHeadersVisible = false
        Me.FlexPrimaNota.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexPrimaNota.RowSel = 0
        Me.FlexPrimaNota.ScrollTrack = true
        Me.FlexPrimaNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexPrimaNota.SetGridStyle = 7
        Me.FlexPrimaNota.ShowCellToolTips = false
        Me.FlexPrimaNota.Size = New System.Drawing.Size(33, 25)
        Me.FlexPrimaNota.StandardTab = true
        Me.FlexPrimaNota.StopPaint = false
        Me.FlexPrimaNota.TabIndex = 14
        Me.FlexPrimaNota.Visible = false
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 25)
        Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
        Me.ProgressBar.Size = New System.Drawing.Size(665, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 27
        Me.ProgressBar.Visible = false
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.Label3.Location = New System.Drawing.Point(826, 32)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(49, 23)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = Resources2.StringTable.GetString2(572750)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(8, 9)
        Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 28
        Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
        Me.labeltop.Visible = false
        '
        'FrameHeader
        '
        Me.FrameHeader.BackColor = System.Drawing.Color.Transparent
        Me.FrameHeader.Controls.Add(Me.chkNoPrevious)
        Me.FrameHeader.Controls.Add(Me.cmdHelp)
        Me.FrameHeader.Controls.Add(Me.optPDC)
        Me.FrameHeader.Controls.Add(Me.cmdFile)
        Me.FrameHeader.Controls.Add(Me.optPrimaNota)
        Me.FrameHeader.Controls.Add(Me.optFV)
        Me.FrameHeader.Controls.Add(Me.optFA)
        Me.FrameHeader.Controls.Add(Me.txtSeparatoreDeci)
        Me.FrameHeader.Controls.Add(Me._lblSepara_0)
        Me.FrameHeader.Controls.Add(Me.Label1)
        Me.FrameHeader.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FrameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameHeader.Location = New System.Drawing.Point(2, -4)
        Me.FrameHeader.Name = Resources2.StringTable.GetString2(155704)
        Me.FrameHeader.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameHeader.Size = New System.Drawing.Size(1001, 94)
        Me.FrameHeader.TabIndex = 0
        Me.FrameHeader.TabStop = false
        '
        'chkNoPrevious
        '
        Me.chkNoPrevious.BackColor = System.Drawing.Color.Transparent
        Me.chkNoPrevious.Checked = true
        Me.chkNoPrevious.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoPrevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoPrevious.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkNoPrevious.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNoPrevious.Location = New System.Drawing.Point(875, 16)
        Me.chkNoPrevious.Name = Resources2.StringTable.GetString2(572766)
        Me.chkNoPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoPrevious.Size = New System.Drawing.Size(123, 19)
        Me.chkNoPrevious.TabIndex = 67
        Me.chkNoPrevious.Text = Resources2.StringTable.GetString2(572796)
        Me.chkNoPrevious.UseVisualStyleBackColor = false
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(168964)),System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(328, 52)
        Me.cmdHelp.Name = Resources2.StringTable.GetString2(168994)
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(33, 33)
        Me.cmdHelp.TabIndex = 66
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = false
        '
        'optPDC
        '
        Me.optPDC.BackColor = System.Drawing.Color.Transparent
        Me.optPDC.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPDC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optPDC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPDC.Location = New System.Drawing.Point(17, 8)
        Me.optPDC.Name = Resources2.StringTable.GetString2(572838)
        Me.optPDC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPDC.Size = New System.Drawing.Size(401, 24)
        Me.optPDC.TabIndex = 3
        Me.optPDC.Text = Resources2.StringTable.GetString2(572854)
        Me.optPDC.UseVisualStyleBackColor = false
        '
        'optPrimaNota
        '
        Me.optPrimaNota.BackColor = System.Drawing.Color.Transparent
        Me.optPrimaNota.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrimaNota.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optPrimaNota.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPrimaNota.Location = New System.Drawing.Point(17, 32)
        Me.optPrimaNota.Name = Resources2.StringTable.GetString2(573004)
        Me.optPrimaNota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrimaNota.Size = New System.Drawing.Size(153, 16)
        Me.optPrimaNota.TabIndex = 4
        Me.optPrimaNota.Text = Resources2.StringTable.GetString2(274154)
        Me.optPrimaNota.UseVisualStyleBackColor = false
        '
        'optFV
        '
        Me.optFV.BackColor = System.Drawing.Color.Transparent
        Me.optFV.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFV.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optFV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optFV.Location = New System.Drawing.Point(17, 72)
        Me.optFV.Name = Resources2.StringTable.GetString2(573032)
        Me.optFV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFV.Size = New System.Drawing.Size(145, 15)
        Me.optFV.TabIndex = 6
        Me.optFV.Text = Resources2.StringTable.GetString2(573046)
        Me.optFV.UseVisualStyleBackColor = false
        '
        'optFA
        '
        Me.optFA.BackColor = System.Drawing.Color.Transparent
        Me.optFA.Checked = true
        Me.optFA.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optFA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optFA.Location = New System.Drawing.Point(17, 52)
        Me.optFA.Name = Resources2.StringTable.GetString2(573086)
        Me.optFA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFA.Size = New System.Drawing.Size(153, 16)
        Me.optFA.TabIndex = 0
        Me.optFA.TabStop = true
        Me.optFA.Text = Resources2.StringTable.GetString2(573100)
        Me.optFA.UseVisualStyleBackColor = false
        '
        'txtSeparatoreDeci
        '
        Me.txtSeparatoreDeci.AllowNegative = false
        Me.txtSeparatoreDeci.AutoTab = false
        Me.txtSeparatoreDeci.BorderColor = System.Drawing.Color.Black
        Me.txtSeparatoreDeci.BP = false
        Me.txtSeparatoreDeci.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtSeparatoreDeci.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtSeparatoreDeci.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtSeparatoreDeci.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtSeparatoreDeci.CtlEnabled = true
        Me.txtSeparatoreDeci.DecimalPlaces = 0
        Me.txtSeparatoreDeci.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtSeparatoreDeci.ErrorBeep = false
        Me.txtSeparatoreDeci.Flash = false
        Me.txtSeparatoreDeci.InputType = CType(0,mrTextbox.mrTextbox._IType)
        Me.txtSeparatoreDeci.IsTextToBeSelected = false
        Me.txtSeparatoreDeci.Location = New System.Drawing.Point(808, 14)
        Me.txtSeparatoreDeci.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSeparatoreDeci.MaxLength = 50
        Me.txtSeparatoreDeci.MaxNumber = CType(0,Long)
        Me.txtSeparatoreDeci.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSeparatoreDeci.MinNumber = CType(0,Long)
        Me.txtSeparatoreDeci.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.mrLeft
        Me.txtSeparatoreDeci.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtSeparatoreDeci.mrBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSeparatoreDeci.mrTextType = mrTextbox.mrTextbox._TextType.mrAlphanumString
        Me.txtSeparatoreDeci.Name = Resources2.StringTable.GetString2(573142)
        Me.txtSeparatoreDeci.NegativeAllowed = false
        Me.txtSeparatoreDeci.NumericEmptyIsNotZero = false
        Me.txtSeparatoreDeci.Range = false
        Me.txtSeparatoreDeci.RangeMax = 0R
        Me.txtSeparatoreDeci.RangeMin = 0R
        Me.txtSeparatoreDeci.ShortcutsEnabled = false
        Me.txtSeparatoreDeci.ShowCalendar = false
        Me.txtSeparatoreDeci.Size = New System.Drawing.Size(25, 20)
        Me.txtSeparatoreDeci.TabIndex = 2
        Me.txtSeparatoreDeci.TabStop = false
        Me.txtSeparatoreDeci.Text = Resources2.StringTable.GetString2(584)
        Me.txtSeparatoreDeci.TriangleColor = CType(0,mrTextbox.mrTextbox._TriColor)
        Me.txtSeparatoreDeci.TriPosition = CType(0,mrTextbox.mrTextbox._TriPos)
        Me.txtSeparatoreDeci.ValidCharaters = ""
        Me.txtSeparatoreDeci.Value = New Date(2024, 7, 10, 17, 50, 23, 944)
        Me.txtSeparatoreDeci.WhatType = mrTextbox.mrTextbox._TextType.mrAlphanumString
        '
        '_lblSepara_0
        '
        Me._lblSepara_0.BackColor = System.Drawing.Color.Transparent
        Me._lblSepara_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSepara_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me._lblSepara_0.ForeColor = System.Drawing.Color.Black
        Me._lblSepara_0.Location = New System.Drawing.Point(633, 15)
        Me._lblSepara_0.Name = Resources2.StringTable.GetString2(159930)
        Me._lblSepara_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSepara_0.Size = New System.Drawing.Size(173, 19)
        Me._lblSepara_0.TabIndex = 10
        Me._lblSepara_0.Text = Resources2.StringTable.GetString2(573180)
        Me._lblSepara_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(367, 59)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(495, 31)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = resources.GetString(Resources2.StringTable.GetString2(159958))
        '
        'ImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1007, 711)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameImporta)
        Me.Controls.Add(Me.FrameHeader)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)),System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Name = Resources2.StringTable.GetString2(573240)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(573284)
        Me.SSTab.ResumeLayout(false)
        Me._SSTab_TabPage0.ResumeLayout(false)
        Me.Frame4.ResumeLayout(false)
        Me.Frame4.PerformLayout
        CType(Me.flexSourceHeader,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.flexTmp,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.FlexInclusione,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.FlexSource,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.FlexEsclusione,System.ComponentModel.ISupportInitialize).EndInit
        Me._SSTab_TabPage1.ResumeLayout(false)
        Me.FrameAbbinamento.ResumeLayout(false)
        Me.FrameCEE.ResumeLayout(false)
        Me.FrameCEE.PerformLayout
        CType(Me.flexAbbinamento,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.flexCodIVA,System.ComponentModel.ISupportInitialize).EndInit
        Me.FrameImporta.ResumeLayout(false)
        CType(Me.flexConti,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.flexTuttaLaPrimaNota,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.FlexPrimaNota,System.ComponentModel.ISupportInitialize).EndInit
        Me.FrameHeader.ResumeLayout(false)
        Me.FrameHeader.PerformLayout
        Me.ResumeLayout(false)

    End Sub

End Class
End Namespace
