Namespace TaxReports
Partial Friend Class TaxReportForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxReportForm))
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.SSTabCEE = New System.Windows.Forms.TabControl()
        Me._SSTabCEE_TabPage0 = New System.Windows.Forms.TabPage()
        Me.frameBilCee = New System.Windows.Forms.Panel()
        Me.FlexFiscale = New UC_FLEXGRID.UC_DataGridView()
        Me._SSTabCEE_TabPage1 = New System.Windows.Forms.TabPage()
        Me.frameImposte = New System.Windows.Forms.Panel()
        Me.FlexImposte = New UC_FLEXGRID.UC_DataGridView()
        Me._SSTabCEE_TabPage2 = New System.Windows.Forms.TabPage()
        Me.frameFiscale = New System.Windows.Forms.Panel()
        Me.flexRettificheIRAP = New UC_FLEXGRID.UC_DataGridView()
        Me.flexRettificheIRES = New UC_FLEXGRID.UC_DataGridView()
        Me._txtAccIRES_0 = New mrTextbox.mrTextbox()
        Me.flexVariazioniIRAP = New UC_FLEXGRID.UC_DataGridView()
        Me._txtAccIRES_1 = New mrTextbox.mrTextbox()
        Me.flexVariazExtraIRES = New UC_FLEXGRID.UC_DataGridView()
        Me._txtAccIRAP_0 = New mrTextbox.mrTextbox()
        Me._txtAccIRAP_1 = New mrTextbox.mrTextbox()
        Me.txtAliqIRES = New mrTextbox.mrTextbox()
        Me.txtAliqIRAP = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LabelAccontoIRES2 = New System.Windows.Forms.Label()
        Me.LabelAccontoIRES1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelIRES = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.chkDataStampa = New System.Windows.Forms.CheckBox()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.chkShowConto = New System.Windows.Forms.CheckBox()
        Me.chkShowDifferenza = New System.Windows.Forms.CheckBox()
        Me.SSTabCEE.SuspendLayout()
        Me._SSTabCEE_TabPage0.SuspendLayout()
        Me.frameBilCee.SuspendLayout()
        CType(Me.FlexFiscale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTabCEE_TabPage1.SuspendLayout()
        Me.frameImposte.SuspendLayout()
        CType(Me.FlexImposte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTabCEE_TabPage2.SuspendLayout()
        Me.frameFiscale.SuspendLayout()
        CType(Me.flexRettificheIRAP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexRettificheIRES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexVariazioniIRAP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexVariazExtraIRES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(89, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(44, 41)
        Me.cmdPrint.TabIndex = 66
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdPrint, "Stampa pagina corrente")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(4, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(79, 41)
        Me.cmdExit.TabIndex = 68
        Me.cmdExit.Text = "&Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdExit, "Esci dal programma")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Honeydew
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(268, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(90, 41)
        Me.cmdOK.TabIndex = 88
        Me.cmdOK.Text = "&Ricalcola"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(139, 4)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(48, 41)
        Me.cmdXLS.TabIndex = 67
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'SSTabCEE
        '
        Me.SSTabCEE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTabCEE.Controls.Add(Me._SSTabCEE_TabPage0)
        Me.SSTabCEE.Controls.Add(Me._SSTabCEE_TabPage1)
        Me.SSTabCEE.Controls.Add(Me._SSTabCEE_TabPage2)
        Me.SSTabCEE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabCEE.ItemSize = New System.Drawing.Size(42, 24)
        Me.SSTabCEE.Location = New System.Drawing.Point(0, 56)
        Me.SSTabCEE.Name = "SSTabCEE"
        Me.SSTabCEE.SelectedIndex = 0
        Me.SSTabCEE.Size = New System.Drawing.Size(998, 578)
        Me.SSTabCEE.TabIndex = 69
        '
        '_SSTabCEE_TabPage0
        '
        Me._SSTabCEE_TabPage0.Controls.Add(Me.frameBilCee)
        Me._SSTabCEE_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._SSTabCEE_TabPage0.Name = "_SSTabCEE_TabPage0"
        Me._SSTabCEE_TabPage0.Size = New System.Drawing.Size(990, 546)
        Me._SSTabCEE_TabPage0.TabIndex = 0
        Me._SSTabCEE_TabPage0.Text = "Bilancio CEE"
        '
        'frameBilCee
        '
        Me.frameBilCee.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameBilCee.Controls.Add(Me.FlexFiscale)
        Me.frameBilCee.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameBilCee.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameBilCee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameBilCee.Location = New System.Drawing.Point(0, 0)
        Me.frameBilCee.Name = "frameBilCee"
        Me.frameBilCee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBilCee.Size = New System.Drawing.Size(990, 546)
        Me.frameBilCee.TabIndex = 84
        '
        'FlexFiscale
        '
        Me.FlexFiscale.AllowUserToAddRows = False
        Me.FlexFiscale.AllowUserToDeleteRows = False
        Me.FlexFiscale.AllowUserToResizeColumns = False
        Me.FlexFiscale.AllowUserToResizeRows = False
        Me.FlexFiscale.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFiscale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexFiscale.CausesValidation = False
        Me.FlexFiscale.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexFiscale.ClipSeparators = ""
        Me.FlexFiscale.ColSel = 0
        Me.FlexFiscale.ColumCount = 0
        Me.FlexFiscale.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexFiscale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexFiscale.DateFormat = "dd/MM/yyyy"
        Me.FlexFiscale.DecimalSeparator = ","
        Me.FlexFiscale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexFiscale.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexFiscale.EnableHeadersVisualStyles = False
        Me.FlexFiscale.ExtendLastCol = False
        Me.FlexFiscale.FixedCols = 0
        Me.FlexFiscale.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFiscale.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexFiscale.IsNewTable = False
        Me.FlexFiscale.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexFiscale.LeftCol = 0
        Me.FlexFiscale.Location = New System.Drawing.Point(0, 0)
        Me.FlexFiscale.Name = "FlexFiscale"
        Me.FlexFiscale.NextCurrentCol = -1
        Me.FlexFiscale.NextCurrentRow = -1
        Me.FlexFiscale.OnEnterGoNextCol = True
        Me.FlexFiscale.Row = 0
        Me.FlexFiscale.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexFiscale.RowHeadersDefaultCellStyle = dataGridViewCellStyle7
        Me.FlexFiscale.RowHeadersVisible = False
        Me.FlexFiscale.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexFiscale.RowSel = 0
        Me.FlexFiscale.ScrollTrack = True
        Me.FlexFiscale.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexFiscale.SetGridStyle = CType(7, Short)
        Me.FlexFiscale.ShowCellToolTips = False
        Me.FlexFiscale.Size = New System.Drawing.Size(990, 546)
        Me.FlexFiscale.StandardTab = True
        Me.FlexFiscale.StopPaint = False
        Me.FlexFiscale.TabIndex = 86
        '
        '_SSTabCEE_TabPage1
        '
        Me._SSTabCEE_TabPage1.Controls.Add(Me.frameImposte)
        Me._SSTabCEE_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._SSTabCEE_TabPage1.Name = "_SSTabCEE_TabPage1"
        Me._SSTabCEE_TabPage1.Size = New System.Drawing.Size(990, 546)
        Me._SSTabCEE_TabPage1.TabIndex = 1
        Me._SSTabCEE_TabPage1.Text = "Bilancio imposte"
        '
        'frameImposte
        '
        Me.frameImposte.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameImposte.Controls.Add(Me.FlexImposte)
        Me.frameImposte.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameImposte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameImposte.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameImposte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameImposte.Location = New System.Drawing.Point(0, 0)
        Me.frameImposte.Name = "frameImposte"
        Me.frameImposte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameImposte.Size = New System.Drawing.Size(990, 546)
        Me.frameImposte.TabIndex = 86
        '
        'FlexImposte
        '
        Me.FlexImposte.AllowUserToAddRows = False
        Me.FlexImposte.AllowUserToDeleteRows = False
        Me.FlexImposte.AllowUserToResizeColumns = False
        Me.FlexImposte.AllowUserToResizeRows = False
        Me.FlexImposte.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexImposte.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexImposte.CausesValidation = False
        Me.FlexImposte.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexImposte.ClipSeparators = ""
        Me.FlexImposte.ColSel = 0
        Me.FlexImposte.ColumCount = 0
        Me.FlexImposte.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexImposte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexImposte.DateFormat = "dd/MM/yyyy"
        Me.FlexImposte.DecimalSeparator = ","
        Me.FlexImposte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexImposte.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexImposte.EnableHeadersVisualStyles = False
        Me.FlexImposte.ExtendLastCol = False
        Me.FlexImposte.FixedCols = 0
        Me.FlexImposte.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexImposte.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexImposte.IsNewTable = False
        Me.FlexImposte.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexImposte.LeftCol = 0
        Me.FlexImposte.Location = New System.Drawing.Point(0, 0)
        Me.FlexImposte.Name = "FlexImposte"
        Me.FlexImposte.NextCurrentCol = -1
        Me.FlexImposte.NextCurrentRow = -1
        Me.FlexImposte.OnEnterGoNextCol = True
        Me.FlexImposte.Row = 0
        Me.FlexImposte.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexImposte.RowHeadersDefaultCellStyle = dataGridViewCellStyle8
        Me.FlexImposte.RowHeadersVisible = False
        Me.FlexImposte.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexImposte.RowSel = 0
        Me.FlexImposte.ScrollTrack = True
        Me.FlexImposte.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexImposte.SetGridStyle = CType(7, Short)
        Me.FlexImposte.ShowCellToolTips = False
        Me.FlexImposte.Size = New System.Drawing.Size(990, 546)
        Me.FlexImposte.StandardTab = True
        Me.FlexImposte.StopPaint = False
        Me.FlexImposte.TabIndex = 87
        '
        '_SSTabCEE_TabPage2
        '
        Me._SSTabCEE_TabPage2.Controls.Add(Me.frameFiscale)
        Me._SSTabCEE_TabPage2.Location = New System.Drawing.Point(4, 28)
        Me._SSTabCEE_TabPage2.Name = "_SSTabCEE_TabPage2"
        Me._SSTabCEE_TabPage2.Size = New System.Drawing.Size(990, 546)
        Me._SSTabCEE_TabPage2.TabIndex = 2
        Me._SSTabCEE_TabPage2.Text = "Impostazioni"
        '
        'frameFiscale
        '
        Me.frameFiscale.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameFiscale.Controls.Add(Me.flexRettificheIRAP)
        Me.frameFiscale.Controls.Add(Me.flexRettificheIRES)
        Me.frameFiscale.Controls.Add(Me._txtAccIRES_0)
        Me.frameFiscale.Controls.Add(Me.flexVariazioniIRAP)
        Me.frameFiscale.Controls.Add(Me._txtAccIRES_1)
        Me.frameFiscale.Controls.Add(Me.flexVariazExtraIRES)
        Me.frameFiscale.Controls.Add(Me._txtAccIRAP_0)
        Me.frameFiscale.Controls.Add(Me._txtAccIRAP_1)
        Me.frameFiscale.Controls.Add(Me.txtAliqIRES)
        Me.frameFiscale.Controls.Add(Me.txtAliqIRAP)
        Me.frameFiscale.Controls.Add(Me.Label7)
        Me.frameFiscale.Controls.Add(Me.Label4)
        Me.frameFiscale.Controls.Add(Me.Label12)
        Me.frameFiscale.Controls.Add(Me.Label11)
        Me.frameFiscale.Controls.Add(Me.Label16)
        Me.frameFiscale.Controls.Add(Me.Label15)
        Me.frameFiscale.Controls.Add(Me.LabelAccontoIRES2)
        Me.frameFiscale.Controls.Add(Me.LabelAccontoIRES1)
        Me.frameFiscale.Controls.Add(Me.Label6)
        Me.frameFiscale.Controls.Add(Me.Label5)
        Me.frameFiscale.Controls.Add(Me.Label3)
        Me.frameFiscale.Controls.Add(Me.Label2)
        Me.frameFiscale.Controls.Add(Me.LabelIRES)
        Me.frameFiscale.Controls.Add(Me.Label9)
        Me.frameFiscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameFiscale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameFiscale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameFiscale.Location = New System.Drawing.Point(0, 0)
        Me.frameFiscale.Name = "frameFiscale"
        Me.frameFiscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameFiscale.Size = New System.Drawing.Size(990, 546)
        Me.frameFiscale.TabIndex = 71
        Me.frameFiscale.Text = "Impostazioni"
        '
        'flexRettificheIRAP
        '
        Me.flexRettificheIRAP.AllowUserToAddRows = False
        Me.flexRettificheIRAP.AllowUserToDeleteRows = False
        Me.flexRettificheIRAP.AllowUserToResizeColumns = False
        Me.flexRettificheIRAP.AllowUserToResizeRows = False
        Me.flexRettificheIRAP.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexRettificheIRAP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexRettificheIRAP.CausesValidation = False
        Me.flexRettificheIRAP.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexRettificheIRAP.ClipSeparators = ""
        Me.flexRettificheIRAP.ColSel = 0
        Me.flexRettificheIRAP.ColumCount = 0
        Me.flexRettificheIRAP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexRettificheIRAP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexRettificheIRAP.DateFormat = "dd/MM/yyyy"
        Me.flexRettificheIRAP.DecimalSeparator = ","
        Me.flexRettificheIRAP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexRettificheIRAP.EnableHeadersVisualStyles = False
        Me.flexRettificheIRAP.ExtendLastCol = False
        Me.flexRettificheIRAP.FixedCols = 0
        Me.flexRettificheIRAP.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexRettificheIRAP.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexRettificheIRAP.IsNewTable = False
        Me.flexRettificheIRAP.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexRettificheIRAP.LeftCol = 0
        Me.flexRettificheIRAP.Location = New System.Drawing.Point(418, 303)
        Me.flexRettificheIRAP.Name = "flexRettificheIRAP"
        Me.flexRettificheIRAP.NextCurrentCol = -1
        Me.flexRettificheIRAP.NextCurrentRow = -1
        Me.flexRettificheIRAP.OnEnterGoNextCol = True
        Me.flexRettificheIRAP.Row = 0
        Me.flexRettificheIRAP.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexRettificheIRAP.RowHeadersDefaultCellStyle = dataGridViewCellStyle9
        Me.flexRettificheIRAP.RowHeadersVisible = False
        Me.flexRettificheIRAP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexRettificheIRAP.RowSel = 0
        Me.flexRettificheIRAP.ScrollTrack = True
        Me.flexRettificheIRAP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexRettificheIRAP.SetGridStyle = CType(7, Short)
        Me.flexRettificheIRAP.ShowCellToolTips = False
        Me.flexRettificheIRAP.Size = New System.Drawing.Size(390, 119)
        Me.flexRettificheIRAP.StandardTab = True
        Me.flexRettificheIRAP.StopPaint = False
        Me.flexRettificheIRAP.TabIndex = 97
        '
        'flexRettificheIRES
        '
        Me.flexRettificheIRES.AllowUserToAddRows = False
        Me.flexRettificheIRES.AllowUserToDeleteRows = False
        Me.flexRettificheIRES.AllowUserToResizeColumns = False
        Me.flexRettificheIRES.AllowUserToResizeRows = False
        Me.flexRettificheIRES.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexRettificheIRES.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexRettificheIRES.CausesValidation = False
        Me.flexRettificheIRES.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexRettificheIRES.ClipSeparators = ""
        Me.flexRettificheIRES.ColSel = 0
        Me.flexRettificheIRES.ColumCount = 0
        Me.flexRettificheIRES.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexRettificheIRES.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexRettificheIRES.DateFormat = "dd/MM/yyyy"
        Me.flexRettificheIRES.DecimalSeparator = ","
        Me.flexRettificheIRES.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexRettificheIRES.EnableHeadersVisualStyles = False
        Me.flexRettificheIRES.ExtendLastCol = False
        Me.flexRettificheIRES.FixedCols = 0
        Me.flexRettificheIRES.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexRettificheIRES.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexRettificheIRES.IsNewTable = False
        Me.flexRettificheIRES.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexRettificheIRES.LeftCol = 0
        Me.flexRettificheIRES.Location = New System.Drawing.Point(16, 303)
        Me.flexRettificheIRES.Name = "flexRettificheIRES"
        Me.flexRettificheIRES.NextCurrentCol = -1
        Me.flexRettificheIRES.NextCurrentRow = -1
        Me.flexRettificheIRES.OnEnterGoNextCol = True
        Me.flexRettificheIRES.Row = 0
        Me.flexRettificheIRES.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexRettificheIRES.RowHeadersDefaultCellStyle = dataGridViewCellStyle10
        Me.flexRettificheIRES.RowHeadersVisible = False
        Me.flexRettificheIRES.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexRettificheIRES.RowSel = 0
        Me.flexRettificheIRES.ScrollTrack = True
        Me.flexRettificheIRES.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexRettificheIRES.SetGridStyle = CType(7, Short)
        Me.flexRettificheIRES.ShowCellToolTips = False
        Me.flexRettificheIRES.Size = New System.Drawing.Size(390, 119)
        Me.flexRettificheIRES.StandardTab = True
        Me.flexRettificheIRES.StopPaint = False
        Me.flexRettificheIRES.TabIndex = 96
        '
        '_txtAccIRES_0
        '
        Me._txtAccIRES_0.AllowEmptyDateTextValue = False
        Me._txtAccIRES_0.AllowNegative = False
        Me._txtAccIRES_0.AutoTab = False
        Me._txtAccIRES_0.BorderColor = System.Drawing.Color.Black
        Me._txtAccIRES_0.BP = False
        Me._txtAccIRES_0.CMcopy = "&Copia"
        Me._txtAccIRES_0.CMcut = "&Taglia"
        Me._txtAccIRES_0.CMdel = "&Elimina"
        Me._txtAccIRES_0.CMpaste = "&Incolla"
        Me._txtAccIRES_0.CtlEnabled = True
        Me._txtAccIRES_0.DecimalPlaces = 0
        Me._txtAccIRES_0.DecimalSign = ","
        Me._txtAccIRES_0.ErrorBeep = False
        Me._txtAccIRES_0.Flash = False
        Me._txtAccIRES_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAccIRES_0.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me._txtAccIRES_0.IsTextToBeSelected = False
        Me._txtAccIRES_0.Location = New System.Drawing.Point(309, 424)
        Me._txtAccIRES_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRES_0.MaxLength = 50
        Me._txtAccIRES_0.MaxNumber = CType(0, Long)
        Me._txtAccIRES_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRES_0.MinNumber = CType(0, Long)
        Me._txtAccIRES_0.mrAlignment = 0
        Me._txtAccIRES_0.mrAppearance = 0
        Me._txtAccIRES_0.mrBorderStyle = 2
        Me._txtAccIRES_0.mrTextType = 0
        Me._txtAccIRES_0.Name = "_txtAccIRES_0"
        Me._txtAccIRES_0.NegativeAllowed = False
        Me._txtAccIRES_0.NumericEmptyIsNotZero = False
        Me._txtAccIRES_0.Range = False
        Me._txtAccIRES_0.RangeMax = 0.0R
        Me._txtAccIRES_0.RangeMin = 0.0R
        Me._txtAccIRES_0.ShortcutsEnabled = False
        Me._txtAccIRES_0.ShowCalendar = False
        Me._txtAccIRES_0.Size = New System.Drawing.Size(97, 22)
        Me._txtAccIRES_0.TabIndex = 31
        Me._txtAccIRES_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtAccIRES_0.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me._txtAccIRES_0.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me._txtAccIRES_0.ValidCharaters = ""
        Me._txtAccIRES_0.Value = New Date(2024, 10, 10, 17, 3, 41, 443)
        Me._txtAccIRES_0.WhatType = 0
        '
        'flexVariazioniIRAP
        '
        Me.flexVariazioniIRAP.AllowUserToAddRows = False
        Me.flexVariazioniIRAP.AllowUserToDeleteRows = False
        Me.flexVariazioniIRAP.AllowUserToResizeColumns = False
        Me.flexVariazioniIRAP.AllowUserToResizeRows = False
        Me.flexVariazioniIRAP.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexVariazioniIRAP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexVariazioniIRAP.CausesValidation = False
        Me.flexVariazioniIRAP.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexVariazioniIRAP.ClipSeparators = ""
        Me.flexVariazioniIRAP.ColSel = 0
        Me.flexVariazioniIRAP.ColumCount = 0
        Me.flexVariazioniIRAP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexVariazioniIRAP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexVariazioniIRAP.DateFormat = "dd/MM/yyyy"
        Me.flexVariazioniIRAP.DecimalSeparator = ","
        Me.flexVariazioniIRAP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexVariazioniIRAP.EnableHeadersVisualStyles = False
        Me.flexVariazioniIRAP.ExtendLastCol = False
        Me.flexVariazioniIRAP.FixedCols = 0
        Me.flexVariazioniIRAP.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexVariazioniIRAP.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexVariazioniIRAP.IsNewTable = False
        Me.flexVariazioniIRAP.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexVariazioniIRAP.LeftCol = 0
        Me.flexVariazioniIRAP.Location = New System.Drawing.Point(418, 47)
        Me.flexVariazioniIRAP.Name = "flexVariazioniIRAP"
        Me.flexVariazioniIRAP.NextCurrentCol = -1
        Me.flexVariazioniIRAP.NextCurrentRow = -1
        Me.flexVariazioniIRAP.OnEnterGoNextCol = True
        Me.flexVariazioniIRAP.Row = 0
        Me.flexVariazioniIRAP.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexVariazioniIRAP.RowHeadersDefaultCellStyle = dataGridViewCellStyle11
        Me.flexVariazioniIRAP.RowHeadersVisible = False
        Me.flexVariazioniIRAP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexVariazioniIRAP.RowSel = 0
        Me.flexVariazioniIRAP.ScrollTrack = True
        Me.flexVariazioniIRAP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexVariazioniIRAP.SetGridStyle = CType(7, Short)
        Me.flexVariazioniIRAP.ShowCellToolTips = False
        Me.flexVariazioniIRAP.Size = New System.Drawing.Size(390, 234)
        Me.flexVariazioniIRAP.StandardTab = True
        Me.flexVariazioniIRAP.StopPaint = False
        Me.flexVariazioniIRAP.TabIndex = 95
        '
        '_txtAccIRES_1
        '
        Me._txtAccIRES_1.AllowEmptyDateTextValue = False
        Me._txtAccIRES_1.AllowNegative = False
        Me._txtAccIRES_1.AutoTab = False
        Me._txtAccIRES_1.BorderColor = System.Drawing.Color.Black
        Me._txtAccIRES_1.BP = False
        Me._txtAccIRES_1.CMcopy = "&Copia"
        Me._txtAccIRES_1.CMcut = "&Taglia"
        Me._txtAccIRES_1.CMdel = "&Elimina"
        Me._txtAccIRES_1.CMpaste = "&Incolla"
        Me._txtAccIRES_1.CtlEnabled = True
        Me._txtAccIRES_1.DecimalPlaces = 0
        Me._txtAccIRES_1.DecimalSign = ","
        Me._txtAccIRES_1.ErrorBeep = False
        Me._txtAccIRES_1.Flash = False
        Me._txtAccIRES_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAccIRES_1.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me._txtAccIRES_1.IsTextToBeSelected = False
        Me._txtAccIRES_1.Location = New System.Drawing.Point(309, 448)
        Me._txtAccIRES_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRES_1.MaxLength = 50
        Me._txtAccIRES_1.MaxNumber = CType(0, Long)
        Me._txtAccIRES_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRES_1.MinNumber = CType(0, Long)
        Me._txtAccIRES_1.mrAlignment = 0
        Me._txtAccIRES_1.mrAppearance = 0
        Me._txtAccIRES_1.mrBorderStyle = 2
        Me._txtAccIRES_1.mrTextType = 0
        Me._txtAccIRES_1.Name = "_txtAccIRES_1"
        Me._txtAccIRES_1.NegativeAllowed = False
        Me._txtAccIRES_1.NumericEmptyIsNotZero = False
        Me._txtAccIRES_1.Range = False
        Me._txtAccIRES_1.RangeMax = 0.0R
        Me._txtAccIRES_1.RangeMin = 0.0R
        Me._txtAccIRES_1.ShortcutsEnabled = False
        Me._txtAccIRES_1.ShowCalendar = False
        Me._txtAccIRES_1.Size = New System.Drawing.Size(97, 22)
        Me._txtAccIRES_1.TabIndex = 32
        Me._txtAccIRES_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtAccIRES_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me._txtAccIRES_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me._txtAccIRES_1.ValidCharaters = ""
        Me._txtAccIRES_1.Value = New Date(2024, 10, 10, 17, 3, 41, 451)
        Me._txtAccIRES_1.WhatType = 0
        '
        'flexVariazExtraIRES
        '
        Me.flexVariazExtraIRES.AllowUserToAddRows = False
        Me.flexVariazExtraIRES.AllowUserToDeleteRows = False
        Me.flexVariazExtraIRES.AllowUserToResizeColumns = False
        Me.flexVariazExtraIRES.AllowUserToResizeRows = False
        Me.flexVariazExtraIRES.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexVariazExtraIRES.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexVariazExtraIRES.CausesValidation = False
        Me.flexVariazExtraIRES.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexVariazExtraIRES.ClipSeparators = ""
        Me.flexVariazExtraIRES.ColSel = 0
        Me.flexVariazExtraIRES.ColumCount = 0
        Me.flexVariazExtraIRES.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexVariazExtraIRES.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexVariazExtraIRES.DateFormat = "dd/MM/yyyy"
        Me.flexVariazExtraIRES.DecimalSeparator = ","
        Me.flexVariazExtraIRES.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexVariazExtraIRES.EnableHeadersVisualStyles = False
        Me.flexVariazExtraIRES.ExtendLastCol = False
        Me.flexVariazExtraIRES.FixedCols = 0
        Me.flexVariazExtraIRES.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexVariazExtraIRES.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexVariazExtraIRES.IsNewTable = False
        Me.flexVariazExtraIRES.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexVariazExtraIRES.LeftCol = 0
        Me.flexVariazExtraIRES.Location = New System.Drawing.Point(16, 47)
        Me.flexVariazExtraIRES.Name = "flexVariazExtraIRES"
        Me.flexVariazExtraIRES.NextCurrentCol = -1
        Me.flexVariazExtraIRES.NextCurrentRow = -1
        Me.flexVariazExtraIRES.OnEnterGoNextCol = True
        Me.flexVariazExtraIRES.Row = 0
        Me.flexVariazExtraIRES.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexVariazExtraIRES.RowHeadersDefaultCellStyle = dataGridViewCellStyle12
        Me.flexVariazExtraIRES.RowHeadersVisible = False
        Me.flexVariazExtraIRES.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexVariazExtraIRES.RowSel = 0
        Me.flexVariazExtraIRES.ScrollTrack = True
        Me.flexVariazExtraIRES.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexVariazExtraIRES.SetGridStyle = CType(7, Short)
        Me.flexVariazExtraIRES.ShowCellToolTips = False
        Me.flexVariazExtraIRES.Size = New System.Drawing.Size(390, 234)
        Me.flexVariazExtraIRES.StandardTab = True
        Me.flexVariazExtraIRES.StopPaint = False
        Me.flexVariazExtraIRES.TabIndex = 94
        '
        '_txtAccIRAP_0
        '
        Me._txtAccIRAP_0.AllowEmptyDateTextValue = False
        Me._txtAccIRAP_0.AllowNegative = False
        Me._txtAccIRAP_0.AutoTab = False
        Me._txtAccIRAP_0.BorderColor = System.Drawing.Color.Black
        Me._txtAccIRAP_0.BP = False
        Me._txtAccIRAP_0.CMcopy = "&Copia"
        Me._txtAccIRAP_0.CMcut = "&Taglia"
        Me._txtAccIRAP_0.CMdel = "&Elimina"
        Me._txtAccIRAP_0.CMpaste = "&Incolla"
        Me._txtAccIRAP_0.CtlEnabled = True
        Me._txtAccIRAP_0.DecimalPlaces = 0
        Me._txtAccIRAP_0.DecimalSign = ","
        Me._txtAccIRAP_0.ErrorBeep = False
        Me._txtAccIRAP_0.Flash = False
        Me._txtAccIRAP_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAccIRAP_0.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me._txtAccIRAP_0.IsTextToBeSelected = False
        Me._txtAccIRAP_0.Location = New System.Drawing.Point(711, 424)
        Me._txtAccIRAP_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRAP_0.MaxLength = 50
        Me._txtAccIRAP_0.MaxNumber = CType(0, Long)
        Me._txtAccIRAP_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRAP_0.MinNumber = CType(0, Long)
        Me._txtAccIRAP_0.mrAlignment = 0
        Me._txtAccIRAP_0.mrAppearance = 0
        Me._txtAccIRAP_0.mrBorderStyle = 2
        Me._txtAccIRAP_0.mrTextType = 0
        Me._txtAccIRAP_0.Name = "_txtAccIRAP_0"
        Me._txtAccIRAP_0.NegativeAllowed = False
        Me._txtAccIRAP_0.NumericEmptyIsNotZero = False
        Me._txtAccIRAP_0.Range = False
        Me._txtAccIRAP_0.RangeMax = 0.0R
        Me._txtAccIRAP_0.RangeMin = 0.0R
        Me._txtAccIRAP_0.ShortcutsEnabled = False
        Me._txtAccIRAP_0.ShowCalendar = False
        Me._txtAccIRAP_0.Size = New System.Drawing.Size(97, 22)
        Me._txtAccIRAP_0.TabIndex = 64
        Me._txtAccIRAP_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtAccIRAP_0.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me._txtAccIRAP_0.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me._txtAccIRAP_0.ValidCharaters = ""
        Me._txtAccIRAP_0.Value = New Date(2024, 10, 10, 17, 3, 41, 458)
        Me._txtAccIRAP_0.WhatType = 0
        '
        '_txtAccIRAP_1
        '
        Me._txtAccIRAP_1.AllowEmptyDateTextValue = False
        Me._txtAccIRAP_1.AllowNegative = False
        Me._txtAccIRAP_1.AutoTab = False
        Me._txtAccIRAP_1.BorderColor = System.Drawing.Color.Black
        Me._txtAccIRAP_1.BP = False
        Me._txtAccIRAP_1.CMcopy = "&Copia"
        Me._txtAccIRAP_1.CMcut = "&Taglia"
        Me._txtAccIRAP_1.CMdel = "&Elimina"
        Me._txtAccIRAP_1.CMpaste = "&Incolla"
        Me._txtAccIRAP_1.CtlEnabled = True
        Me._txtAccIRAP_1.DecimalPlaces = 0
        Me._txtAccIRAP_1.DecimalSign = ","
        Me._txtAccIRAP_1.ErrorBeep = False
        Me._txtAccIRAP_1.Flash = False
        Me._txtAccIRAP_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAccIRAP_1.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me._txtAccIRAP_1.IsTextToBeSelected = False
        Me._txtAccIRAP_1.Location = New System.Drawing.Point(711, 448)
        Me._txtAccIRAP_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRAP_1.MaxLength = 50
        Me._txtAccIRAP_1.MaxNumber = CType(0, Long)
        Me._txtAccIRAP_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtAccIRAP_1.MinNumber = CType(0, Long)
        Me._txtAccIRAP_1.mrAlignment = 0
        Me._txtAccIRAP_1.mrAppearance = 0
        Me._txtAccIRAP_1.mrBorderStyle = 2
        Me._txtAccIRAP_1.mrTextType = 0
        Me._txtAccIRAP_1.Name = "_txtAccIRAP_1"
        Me._txtAccIRAP_1.NegativeAllowed = False
        Me._txtAccIRAP_1.NumericEmptyIsNotZero = False
        Me._txtAccIRAP_1.Range = False
        Me._txtAccIRAP_1.RangeMax = 0.0R
        Me._txtAccIRAP_1.RangeMin = 0.0R
        Me._txtAccIRAP_1.ShortcutsEnabled = False
        Me._txtAccIRAP_1.ShowCalendar = False
        Me._txtAccIRAP_1.Size = New System.Drawing.Size(97, 22)
        Me._txtAccIRAP_1.TabIndex = 65
        Me._txtAccIRAP_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtAccIRAP_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me._txtAccIRAP_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me._txtAccIRAP_1.ValidCharaters = ""
        Me._txtAccIRAP_1.Value = New Date(2024, 10, 10, 17, 3, 41, 462)
        Me._txtAccIRAP_1.WhatType = 0
        '
        'txtAliqIRES
        '
        Me.txtAliqIRES.AllowEmptyDateTextValue = False
        Me.txtAliqIRES.AllowNegative = False
        Me.txtAliqIRES.AutoTab = False
        Me.txtAliqIRES.BorderColor = System.Drawing.Color.Black
        Me.txtAliqIRES.BP = False
        Me.txtAliqIRES.CMcopy = "&Copia"
        Me.txtAliqIRES.CMcut = "&Taglia"
        Me.txtAliqIRES.CMdel = "&Elimina"
        Me.txtAliqIRES.CMpaste = "&Incolla"
        Me.txtAliqIRES.CtlEnabled = True
        Me.txtAliqIRES.DecimalPlaces = 0
        Me.txtAliqIRES.DecimalSign = ","
        Me.txtAliqIRES.ErrorBeep = False
        Me.txtAliqIRES.Flash = False
        Me.txtAliqIRES.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtAliqIRES.IsTextToBeSelected = False
        Me.txtAliqIRES.Location = New System.Drawing.Point(208, 5)
        Me.txtAliqIRES.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliqIRES.MaxLength = 50
        Me.txtAliqIRES.MaxNumber = CType(0, Long)
        Me.txtAliqIRES.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliqIRES.MinNumber = CType(0, Long)
        Me.txtAliqIRES.mrAlignment = 0
        Me.txtAliqIRES.mrAppearance = 0
        Me.txtAliqIRES.mrBorderStyle = 2
        Me.txtAliqIRES.mrTextType = 0
        Me.txtAliqIRES.Name = "txtAliqIRES"
        Me.txtAliqIRES.NegativeAllowed = False
        Me.txtAliqIRES.NumericEmptyIsNotZero = False
        Me.txtAliqIRES.Range = False
        Me.txtAliqIRES.RangeMax = 0.0R
        Me.txtAliqIRES.RangeMin = 0.0R
        Me.txtAliqIRES.ShortcutsEnabled = False
        Me.txtAliqIRES.ShowCalendar = False
        Me.txtAliqIRES.Size = New System.Drawing.Size(49, 26)
        Me.txtAliqIRES.TabIndex = 0
        Me.txtAliqIRES.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliqIRES.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtAliqIRES.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtAliqIRES.ValidCharaters = ""
        Me.txtAliqIRES.Value = New Date(2024, 10, 10, 17, 3, 41, 467)
        Me.txtAliqIRES.WhatType = 0
        '
        'txtAliqIRAP
        '
        Me.txtAliqIRAP.AllowEmptyDateTextValue = False
        Me.txtAliqIRAP.AllowNegative = False
        Me.txtAliqIRAP.AutoTab = False
        Me.txtAliqIRAP.BorderColor = System.Drawing.Color.Black
        Me.txtAliqIRAP.BP = False
        Me.txtAliqIRAP.CMcopy = "&Copia"
        Me.txtAliqIRAP.CMcut = "&Taglia"
        Me.txtAliqIRAP.CMdel = "&Elimina"
        Me.txtAliqIRAP.CMpaste = "&Incolla"
        Me.txtAliqIRAP.CtlEnabled = True
        Me.txtAliqIRAP.DecimalPlaces = 0
        Me.txtAliqIRAP.DecimalSign = ","
        Me.txtAliqIRAP.ErrorBeep = False
        Me.txtAliqIRAP.Flash = False
        Me.txtAliqIRAP.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtAliqIRAP.IsTextToBeSelected = False
        Me.txtAliqIRAP.Location = New System.Drawing.Point(568, 5)
        Me.txtAliqIRAP.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliqIRAP.MaxLength = 50
        Me.txtAliqIRAP.MaxNumber = CType(0, Long)
        Me.txtAliqIRAP.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliqIRAP.MinNumber = CType(0, Long)
        Me.txtAliqIRAP.mrAlignment = 0
        Me.txtAliqIRAP.mrAppearance = 0
        Me.txtAliqIRAP.mrBorderStyle = 2
        Me.txtAliqIRAP.mrTextType = 0
        Me.txtAliqIRAP.Name = "txtAliqIRAP"
        Me.txtAliqIRAP.NegativeAllowed = False
        Me.txtAliqIRAP.NumericEmptyIsNotZero = False
        Me.txtAliqIRAP.Range = False
        Me.txtAliqIRAP.RangeMax = 0.0R
        Me.txtAliqIRAP.RangeMin = 0.0R
        Me.txtAliqIRAP.ShortcutsEnabled = False
        Me.txtAliqIRAP.ShowCalendar = False
        Me.txtAliqIRAP.Size = New System.Drawing.Size(49, 26)
        Me.txtAliqIRAP.TabIndex = 33
        Me.txtAliqIRAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliqIRAP.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtAliqIRAP.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtAliqIRAP.ValidCharaters = ""
        Me.txtAliqIRAP.Value = New Date(2024, 10, 10, 17, 3, 41, 471)
        Me.txtAliqIRAP.WhatType = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(16, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(217, 17)
        Me.Label7.TabIndex = 91
        Me.Label7.Text = "Rettifiche in aumento"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(384, 288)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(217, 17)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "Rettifiche in aumento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(620, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(25, 17)
        Me.Label12.TabIndex = 83
        Me.Label12.Text = "%"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(259, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(25, 17)
        Me.Label11.TabIndex = 82
        Me.Label11.Text = "%"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(564, 453)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(145, 17)
        Me.Label16.TabIndex = 81
        Me.Label16.Text = "Accento IRAP 2a rata"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(564, 429)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(145, 17)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "Accento IRAP 1a rata"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAccontoIRES2
        '
        Me.LabelAccontoIRES2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelAccontoIRES2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAccontoIRES2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAccontoIRES2.ForeColor = System.Drawing.Color.Black
        Me.LabelAccontoIRES2.Location = New System.Drawing.Point(178, 453)
        Me.LabelAccontoIRES2.Name = "LabelAccontoIRES2"
        Me.LabelAccontoIRES2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAccontoIRES2.Size = New System.Drawing.Size(129, 17)
        Me.LabelAccontoIRES2.TabIndex = 79
        Me.LabelAccontoIRES2.Text = "Accento IRES 2a rata"
        Me.LabelAccontoIRES2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAccontoIRES1
        '
        Me.LabelAccontoIRES1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelAccontoIRES1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAccontoIRES1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAccontoIRES1.ForeColor = System.Drawing.Color.Black
        Me.LabelAccontoIRES1.Location = New System.Drawing.Point(178, 429)
        Me.LabelAccontoIRES1.Name = "LabelAccontoIRES1"
        Me.LabelAccontoIRES1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAccontoIRES1.Size = New System.Drawing.Size(129, 17)
        Me.LabelAccontoIRES1.TabIndex = 78
        Me.LabelAccontoIRES1.Text = "Accento IRES 1a rata"
        Me.LabelAccontoIRES1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(452, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(105, 25)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "A R E S"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(696, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(89, 17)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Variazioni IRAP"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(337, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Variazioni IRAP"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(185, 17)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Variazioni Extra IRES"
        '
        'LabelIRES
        '
        Me.LabelIRES.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelIRES.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelIRES.Font = New System.Drawing.Font("Arial", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIRES.ForeColor = System.Drawing.Color.Black
        Me.LabelIRES.Location = New System.Drawing.Point(104, 1)
        Me.LabelIRES.Name = "LabelIRES"
        Me.LabelIRES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelIRES.Size = New System.Drawing.Size(97, 25)
        Me.LabelIRES.TabIndex = 72
        Me.LabelIRES.Text = "I R E S"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(384, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(217, 17)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "Rettifiche in diminuzione"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 637)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 24)
        Me.StatusBar1.TabIndex = 70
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
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 24)
        Me._StatusBar1_Panel1.Text = "StatusBarPanel"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDataStampa
        '
        Me.chkDataStampa.BackColor = System.Drawing.Color.Transparent
        Me.chkDataStampa.Checked = True
        Me.chkDataStampa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDataStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDataStampa.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDataStampa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDataStampa.Location = New System.Drawing.Point(711, 5)
        Me.chkDataStampa.Name = "chkDataStampa"
        Me.chkDataStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDataStampa.Size = New System.Drawing.Size(281, 17)
        Me.chkDataStampa.TabIndex = 89
        Me.chkDataStampa.Text = "Senza data stampa"
        Me.chkDataStampa.UseVisualStyleBackColor = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("btnPDF.Image"), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(193, 4)
        Me.PdfButton.Name = "btnPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(48, 41)
        Me.PdfButton.TabIndex = 90
        Me.PdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'chkShowConto
        '
        Me.chkShowConto.BackColor = System.Drawing.Color.Transparent
        Me.chkShowConto.Checked = True
        Me.chkShowConto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowConto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowConto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowConto.Location = New System.Drawing.Point(383, 5)
        Me.chkShowConto.Name = "chkShowConto"
        Me.chkShowConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowConto.Size = New System.Drawing.Size(281, 17)
        Me.chkShowConto.TabIndex = 91
        Me.chkShowConto.Text = "Mostra i conti"
        Me.chkShowConto.UseVisualStyleBackColor = False
        '
        'chkShowDifferenza
        '
        Me.chkShowDifferenza.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDifferenza.Checked = True
        Me.chkShowDifferenza.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowDifferenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowDifferenza.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowDifferenza.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowDifferenza.Location = New System.Drawing.Point(383, 28)
        Me.chkShowDifferenza.Name = "chkShowDifferenza"
        Me.chkShowDifferenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowDifferenza.Size = New System.Drawing.Size(281, 17)
        Me.chkShowDifferenza.TabIndex = 92
        Me.chkShowDifferenza.Text = "Mostra le differenze"
        Me.chkShowDifferenza.UseVisualStyleBackColor = False
        '
        'FRMIresCee
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.chkShowDifferenza)
        Me.Controls.Add(Me.chkShowConto)
        Me.Controls.Add(Me.PdfButton)
        Me.Controls.Add(Me.chkDataStampa)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.SSTabCEE)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMIresCee"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bilancio CEE"
        Me.SSTabCEE.ResumeLayout(False)
        Me._SSTabCEE_TabPage0.ResumeLayout(False)
        Me.frameBilCee.ResumeLayout(False)
        CType(Me.FlexFiscale, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTabCEE_TabPage1.ResumeLayout(False)
        Me.frameImposte.ResumeLayout(False)
        CType(Me.FlexImposte, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTabCEE_TabPage2.ResumeLayout(False)
        Me.frameFiscale.ResumeLayout(False)
        Me.frameFiscale.PerformLayout()
        CType(Me.flexRettificheIRAP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexRettificheIRES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexVariazioniIRAP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexVariazExtraIRES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
