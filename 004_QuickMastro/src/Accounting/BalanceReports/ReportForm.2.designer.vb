Namespace Accounting.BalanceReports
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.FrameRiordina = New System.Windows.Forms.GroupBox()
        Me.cmdInfo = New System.Windows.Forms.Button()
        Me.cmdDettaglio = New System.Windows.Forms.Button()
        Me.FrameBottoni = New System.Windows.Forms.GroupBox()
        Me.chkVisualizzazioneAnalitica = New System.Windows.Forms.CheckBox()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.frameNote = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.chkProspettoDettagliato = New System.Windows.Forms.CheckBox()
        Me.chkEscludiNonIncPG = New System.Windows.Forms.CheckBox()
        Me.rbIncassi = New System.Windows.Forms.RadioButton()
        Me.rbPagamenti = New System.Windows.Forms.RadioButton()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.chkEscludiSaldate = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.mskCliForni = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.labelCliForni = New System.Windows.Forms.Label()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameBottom = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTrovate = New System.Windows.Forms.Label()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRipresaSaldiAnniPrec = New System.Windows.Forms.Button()
        Me.FrameRiordina.SuspendLayout()
        Me.FrameBottoni.SuspendLayout()
        Me.frameNote.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.frameTop.SuspendLayout()
        Me.FrameBottom.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(57, 11)
        Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(44, 43)
        Me.cmdPrint.TabIndex = 19
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'FrameRiordina
        '
        Me.FrameRiordina.BackColor = System.Drawing.Color.Transparent
        Me.FrameRiordina.Controls.Add(Me.cmdInfo)
        Me.FrameRiordina.Controls.Add(Me.cmdDettaglio)
        Me.FrameRiordina.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameRiordina.ForeColor = System.Drawing.Color.DimGray
        Me.FrameRiordina.Location = New System.Drawing.Point(795, 0)
        Me.FrameRiordina.Name = Resources2.StringTable.GetString2(516346)
        Me.FrameRiordina.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRiordina.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRiordina.Size = New System.Drawing.Size(143, 81)
        Me.FrameRiordina.TabIndex = 29
        Me.FrameRiordina.TabStop = False
        Me.FrameRiordina.Text = Resources2.StringTable.GetString2(101258)
        '
        'cmdInfo
        '
        Me.cmdInfo.BackColor = System.Drawing.Color.White
        Me.cmdInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInfo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInfo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(516376)), System.Drawing.Image)
        Me.cmdInfo.Location = New System.Drawing.Point(102, 16)
        Me.cmdInfo.Name = Resources2.StringTable.GetString2(516406)
        Me.cmdInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInfo.Size = New System.Drawing.Size(36, 44)
        Me.cmdInfo.TabIndex = 32
        Me.cmdInfo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdInfo.UseVisualStyleBackColor = False
        '
        'cmdDettaglio
        '
        Me.cmdDettaglio.BackColor = System.Drawing.Color.White
        Me.cmdDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDettaglio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDettaglio.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDettaglio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDettaglio.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(516424)), System.Drawing.Image)
        Me.cmdDettaglio.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDettaglio.Location = New System.Drawing.Point(8, 16)
        Me.cmdDettaglio.Name = Resources2.StringTable.GetString2(516464)
        Me.cmdDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDettaglio.Size = New System.Drawing.Size(91, 57)
        Me.cmdDettaglio.TabIndex = 30
        Me.cmdDettaglio.Text = Resources2.StringTable.GetString2(516492)
        Me.cmdDettaglio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDettaglio.UseVisualStyleBackColor = False
        Me.cmdDettaglio.Visible = False
        '
        'FrameBottoni
        '
        Me.FrameBottoni.BackColor = System.Drawing.Color.Transparent
        Me.FrameBottoni.Controls.Add(Me.chkVisualizzazioneAnalitica)
        Me.FrameBottoni.Controls.Add(Me.PdfButton)
        Me.FrameBottoni.Controls.Add(Me.cmdExit)
        Me.FrameBottoni.Controls.Add(Me.cmdXLS)
        Me.FrameBottoni.Controls.Add(Me.cmdPrint)
        Me.FrameBottoni.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.FrameBottoni.Location = New System.Drawing.Point(3, 0)
        Me.FrameBottoni.Name = Resources2.StringTable.GetString2(68452)
        Me.FrameBottoni.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameBottoni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameBottoni.Size = New System.Drawing.Size(204, 81)
        Me.FrameBottoni.TabIndex = 18
        Me.FrameBottoni.TabStop = False
        '
        'chkVisualizzazioneAnalitica
        '
        Me.chkVisualizzazioneAnalitica.BackColor = System.Drawing.Color.Transparent
        Me.chkVisualizzazioneAnalitica.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVisualizzazioneAnalitica.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisualizzazioneAnalitica.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.chkVisualizzazioneAnalitica.Location = New System.Drawing.Point(9, 60)
        Me.chkVisualizzazioneAnalitica.Name = Resources2.StringTable.GetString2(516570)
        Me.chkVisualizzazioneAnalitica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVisualizzazioneAnalitica.Size = New System.Drawing.Size(172, 17)
        Me.chkVisualizzazioneAnalitica.TabIndex = 62
        Me.chkVisualizzazioneAnalitica.TabStop = False
        Me.chkVisualizzazioneAnalitica.Text = Resources2.StringTable.GetString2(47900)
        Me.chkVisualizzazioneAnalitica.UseVisualStyleBackColor = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(52848)), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(109, 11)
        Me.PdfButton.Name = Resources2.StringTable.GetString2(52876)
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(40, 43)
        Me.PdfButton.TabIndex = 58
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(6, 11)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 43)
        Me.cmdExit.TabIndex = 21
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(158, 11)
        Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(40, 43)
        Me.cmdXLS.TabIndex = 20
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'frameNote
        '
        Me.frameNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameNote.BackColor = System.Drawing.Color.Transparent
        Me.frameNote.Controls.Add(Me.Label3)
        Me.frameNote.Controls.Add(Me.Label2)
        Me.frameNote.Controls.Add(Me.Label1)
        Me.frameNote.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameNote.Location = New System.Drawing.Point(293, 456)
        Me.frameNote.Name = Resources2.StringTable.GetString2(516628)
        Me.frameNote.Padding = New System.Windows.Forms.Padding(0)
        Me.frameNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameNote.Size = New System.Drawing.Size(670, 58)
        Me.frameNote.TabIndex = 14
        Me.frameNote.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 40)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(601, 14)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = Resources2.StringTable.GetString2(516650)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 24)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(601, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = Resources2.StringTable.GetString2(516866)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(505, 17)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = Resources2.StringTable.GetString2(517110)
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 517)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 8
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(517248)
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
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frameTop
        '
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.chkProspettoDettagliato)
        Me.frameTop.Controls.Add(Me.chkEscludiNonIncPG)
        Me.frameTop.Controls.Add(Me.rbIncassi)
        Me.frameTop.Controls.Add(Me.rbPagamenti)
        Me.frameTop.Controls.Add(Me.cmdFiltro)
        Me.frameTop.Controls.Add(Me.chkEscludiSaldate)
        Me.frameTop.Controls.Add(Me.mskData2)
        Me.frameTop.Controls.Add(Me.mskData1)
        Me.frameTop.Controls.Add(Me.mskCliForni)
        Me.frameTop.Controls.Add(Me.Label5)
        Me.frameTop.Controls.Add(Me.Label4)
        Me.frameTop.Controls.Add(Me.labelCliForni)
        Me.frameTop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.frameTop.Location = New System.Drawing.Point(210, 0)
        Me.frameTop.Name = Resources2.StringTable.GetString2(35980)
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(579, 81)
        Me.frameTop.TabIndex = 12
        Me.frameTop.TabStop = False
        '
        'chkProspettoDettagliato
        '
        Me.chkProspettoDettagliato.BackColor = System.Drawing.Color.Transparent
        Me.chkProspettoDettagliato.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProspettoDettagliato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProspettoDettagliato.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkProspettoDettagliato.Location = New System.Drawing.Point(219, 16)
        Me.chkProspettoDettagliato.Name = Resources2.StringTable.GetString2(517280)
        Me.chkProspettoDettagliato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProspettoDettagliato.Size = New System.Drawing.Size(169, 17)
        Me.chkProspettoDettagliato.TabIndex = 31
        Me.chkProspettoDettagliato.Text = Resources2.StringTable.GetString2(517330)
        Me.chkProspettoDettagliato.UseVisualStyleBackColor = False
        '
        'chkEscludiNonIncPG
        '
        Me.chkEscludiNonIncPG.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiNonIncPG.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiNonIncPG.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludiNonIncPG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludiNonIncPG.Location = New System.Drawing.Point(219, 56)
        Me.chkEscludiNonIncPG.Name = Resources2.StringTable.GetString2(517376)
        Me.chkEscludiNonIncPG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiNonIncPG.Size = New System.Drawing.Size(233, 17)
        Me.chkEscludiNonIncPG.TabIndex = 28
        Me.chkEscludiNonIncPG.Text = Resources2.StringTable.GetString2(517416)
        Me.chkEscludiNonIncPG.UseVisualStyleBackColor = False
        '
        'rbIncassi
        '
        Me.rbIncassi.BackColor = System.Drawing.Color.Transparent
        Me.rbIncassi.Checked = True
        Me.rbIncassi.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbIncassi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIncassi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rbIncassi.Location = New System.Drawing.Point(8, 18)
        Me.rbIncassi.Name = Resources2.StringTable.GetString2(517496)
        Me.rbIncassi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbIncassi.Size = New System.Drawing.Size(82, 24)
        Me.rbIncassi.TabIndex = 0
        Me.rbIncassi.TabStop = True
        Me.rbIncassi.Text = Resources2.StringTable.GetString2(504614)
        Me.rbIncassi.UseVisualStyleBackColor = False
        '
        'rbPagamenti
        '
        Me.rbPagamenti.BackColor = System.Drawing.Color.Transparent
        Me.rbPagamenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbPagamenti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPagamenti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rbPagamenti.Location = New System.Drawing.Point(8, 46)
        Me.rbPagamenti.Name = Resources2.StringTable.GetString2(517518)
        Me.rbPagamenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbPagamenti.Size = New System.Drawing.Size(80, 24)
        Me.rbPagamenti.TabIndex = 1
        Me.rbPagamenti.TabStop = True
        Me.rbPagamenti.Text = Resources2.StringTable.GetString2(517544)
        Me.rbPagamenti.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(40784)), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(523, 37)
        Me.cmdFiltro.Name = Resources2.StringTable.GetString2(40818)
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(49, 36)
        Me.cmdFiltro.TabIndex = 6
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'chkEscludiSaldate
        '
        Me.chkEscludiSaldate.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiSaldate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiSaldate.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludiSaldate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludiSaldate.Location = New System.Drawing.Point(219, 36)
        Me.chkEscludiSaldate.Name = Resources2.StringTable.GetString2(517566)
        Me.chkEscludiSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiSaldate.Size = New System.Drawing.Size(225, 16)
        Me.chkEscludiSaldate.TabIndex = 5
        Me.chkEscludiSaldate.Text = Resources2.StringTable.GetString2(517604)
        Me.chkEscludiSaldate.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 2
        Me.mskData2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(123, 48)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0L
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = 0L
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(87, 20)
        Me.mskData2.TabIndex = 3
        Me.mskData2.Text = Resources2.StringTable.GetString2(462138)
        Me.mskData2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData2.WhatType = CType(2, Short)
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(123, 16)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0L
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0L
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(87, 20)
        Me.mskData1.TabIndex = 2
        Me.mskData1.Text = Resources2.StringTable.GetString2(462138)
        Me.mskData1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData1.WhatType = CType(2, Short)
        '
        'mskCliForni
        '
        Me.mskCliForni.AllowEmptyDateTextValue = False
        Me.mskCliForni.AllowNegative = False
        Me.mskCliForni.AutoTab = False
        Me.mskCliForni.BorderColor = System.Drawing.Color.Black
        Me.mskCliForni.BP = False
        Me.mskCliForni.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskCliForni.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskCliForni.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskCliForni.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskCliForni.CtlEnabled = True
        Me.mskCliForni.DecimalPlaces = 0
        Me.mskCliForni.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskCliForni.ErrorBeep = False
        Me.mskCliForni.Flash = False
        Me.mskCliForni.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.mskCliForni.IsTextToBeSelected = False
        Me.mskCliForni.Location = New System.Drawing.Point(483, 11)
        Me.mskCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskCliForni.MaxLength = 50
        Me.mskCliForni.MaxNumber = 0L
        Me.mskCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskCliForni.MinNumber = 0L
        Me.mskCliForni.mrAlignment = 0
        Me.mskCliForni.mrAppearance = 0
        Me.mskCliForni.mrBorderStyle = 2
        Me.mskCliForni.mrTextType = 0
        Me.mskCliForni.Name = Resources2.StringTable.GetString2(517664)
        Me.mskCliForni.NegativeAllowed = False
        Me.mskCliForni.NumericEmptyIsNotZero = False
        Me.mskCliForni.Range = False
        Me.mskCliForni.RangeMax = 0R
        Me.mskCliForni.RangeMin = 0R
        Me.mskCliForni.ShortcutsEnabled = False
        Me.mskCliForni.ShowCalendar = False
        Me.mskCliForni.Size = New System.Drawing.Size(89, 20)
        Me.mskCliForni.TabIndex = 4
        Me.mskCliForni.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskCliForni.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskCliForni.ValidCharaters = ""
        Me.mskCliForni.Value = New Date(2024, 7, 10, 17, 47, 42, 952)
        Me.mskCliForni.WhatType = CType(0, Short)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(98, 22)
        Me.Label5.Name = Resources2.StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(25, 17)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = Resources2.StringTable.GetString2(462162)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(106, 54)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(17, 17)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = Resources2.StringTable.GetString2(115124)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelCliForni
        '
        Me.labelCliForni.BackColor = System.Drawing.Color.Transparent
        Me.labelCliForni.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCliForni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCliForni.ForeColor = System.Drawing.Color.Black
        Me.labelCliForni.Location = New System.Drawing.Point(364, 16)
        Me.labelCliForni.Name = Resources2.StringTable.GetString2(517690)
        Me.labelCliForni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCliForni.Size = New System.Drawing.Size(119, 17)
        Me.labelCliForni.TabIndex = 22
        Me.labelCliForni.Text = Resources2.StringTable.GetString2(517720)
        Me.labelCliForni.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameBottom
        '
        Me.FrameBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameBottom.BackColor = System.Drawing.Color.Transparent
        Me.FrameBottom.Controls.Add(Me.Label7)
        Me.FrameBottom.Controls.Add(Me.lblTrovate)
        Me.FrameBottom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.FrameBottom.Location = New System.Drawing.Point(8, 456)
        Me.FrameBottom.Name = Resources2.StringTable.GetString2(517752)
        Me.FrameBottom.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameBottom.Size = New System.Drawing.Size(161, 58)
        Me.FrameBottom.TabIndex = 9
        Me.FrameBottom.TabStop = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = Resources2.StringTable.GetString2(39706)
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(97, 33)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = Resources2.StringTable.GetString2(517778)
        '
        'lblTrovate
        '
        Me.lblTrovate.BackColor = System.Drawing.Color.Transparent
        Me.lblTrovate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrovate.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrovate.ForeColor = System.Drawing.Color.Black
        Me.lblTrovate.Location = New System.Drawing.Point(112, 24)
        Me.lblTrovate.Name = Resources2.StringTable.GetString2(517820)
        Me.lblTrovate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrovate.Size = New System.Drawing.Size(41, 25)
        Me.lblTrovate.TabIndex = 10
        Me.lblTrovate.Text = Resources2.StringTable.GetString2(1580)
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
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
        Me.FlexConti.Location = New System.Drawing.Point(8, 88)
        Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(989, 41)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 7
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 160)
        Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
        Me.ProgressBar.Size = New System.Drawing.Size(945, 25)
        Me.ProgressBar.TabIndex = 25
        Me.ProgressBar.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(8, 142)
        Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 27
        Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
        Me.labeltop.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(8, 192)
        Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 26
        Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnRipresaSaldiAnniPrec)
        Me.GroupBox1.Location = New System.Drawing.Point(168, 456)
        Me.GroupBox1.Name = Resources2.StringTable.GetString2(27480)
        Me.GroupBox1.Size = New System.Drawing.Size(121, 58)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'btnRipresaSaldiAnniPrec
        '
        Me.btnRipresaSaldiAnniPrec.BackColor = System.Drawing.Color.White
        Me.btnRipresaSaldiAnniPrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRipresaSaldiAnniPrec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRipresaSaldiAnniPrec.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRipresaSaldiAnniPrec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRipresaSaldiAnniPrec.Location = New System.Drawing.Point(5, 13)
        Me.btnRipresaSaldiAnniPrec.Name = Resources2.StringTable.GetString2(517844)
        Me.btnRipresaSaldiAnniPrec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRipresaSaldiAnniPrec.Size = New System.Drawing.Size(111, 38)
        Me.btnRipresaSaldiAnniPrec.TabIndex = 17
        Me.btnRipresaSaldiAnniPrec.Text = Resources2.StringTable.GetString2(517894)
        Me.btnRipresaSaldiAnniPrec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRipresaSaldiAnniPrec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnRipresaSaldiAnniPrec.UseVisualStyleBackColor = False
        '
        'ReportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 539)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FrameRiordina)
        Me.Controls.Add(Me.FrameBottoni)
        Me.Controls.Add(Me.frameNote)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.FrameBottom)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.labelfondo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(517962)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(518000)
        Me.FrameRiordina.ResumeLayout(False)
        Me.FrameBottoni.ResumeLayout(False)
        Me.frameNote.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.frameTop.ResumeLayout(False)
        Me.frameTop.PerformLayout()
        Me.FrameBottom.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
