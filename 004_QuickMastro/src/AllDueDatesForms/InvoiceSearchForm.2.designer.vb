Namespace AllDueDatesForms
Partial Class InvoiceSearchForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceSearchForm))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdContabProvv = New System.Windows.Forms.Button()
        Me.cmdRipristina = New System.Windows.Forms.Button()
        Me.cmdMultiDelete = New System.Windows.Forms.Button()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.FrameProvv = New System.Windows.Forms.GroupBox()
        Me.chkDataScadenza = New System.Windows.Forms.CheckBox()
        Me.CheckDettaglioFT = New System.Windows.Forms.CheckBox()
        Me.chkSelAll = New System.Windows.Forms.CheckBox()
        Me.frameRipristina = New System.Windows.Forms.GroupBox()
        Me.FrameDelete = New System.Windows.Forms.GroupBox()
        Me.frameFiltro = New System.Windows.Forms.GroupBox()
        Me.txtTipoPagamento = New mrTextbox.mrTextbox()
        Me.txtNumReg = New mrTextbox.mrTextbox()
        Me.chkMovGen = New System.Windows.Forms.CheckBox()
        Me.chkFornitori = New System.Windows.Forms.CheckBox()
        Me.chkClienti = New System.Windows.Forms.CheckBox()
        Me.chkShowSaldate = New System.Windows.Forms.CheckBox()
        Me.chkNoScadenzePending = New System.Windows.Forms.CheckBox()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtNumFattura = New mrTextbox.mrTextbox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.labelCliForni = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.btnTotali = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameBottom = New System.Windows.Forms.GroupBox()
        Me.lblTrovate = New System.Windows.Forms.Label()
        Me.lblConsiglio = New System.Windows.Forms.Label()
        Me.lblTotale = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.FrameProvv.SuspendLayout()
        Me.frameRipristina.SuspendLayout()
        Me.FrameDelete.SuspendLayout()
        Me.frameFiltro.SuspendLayout()
        Me.frameTop.SuspendLayout()
        Me.FrameBottom.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdContabProvv
        '
        Me.cmdContabProvv.BackColor = System.Drawing.Color.White
        Me.cmdContabProvv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContabProvv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContabProvv.Font = New System.Drawing.Font("Palatino Linotype", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContabProvv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContabProvv.Image = CType(resources.GetObject("cmdContabProvv.Image"), System.Drawing.Image)
        Me.cmdContabProvv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdContabProvv.Location = New System.Drawing.Point(5, 11)
        Me.cmdContabProvv.Name = "cmdContabProvv"
        Me.cmdContabProvv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContabProvv.Size = New System.Drawing.Size(111, 46)
        Me.cmdContabProvv.TabIndex = 42
        Me.cmdContabProvv.Text = "Contabilizza provvisoralmente"
        Me.cmdContabProvv.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.cmdContabProvv, "Registra Flag Contab. Provvisoria")
        Me.cmdContabProvv.UseVisualStyleBackColor = False
        '
        'cmdRipristina
        '
        Me.cmdRipristina.BackColor = System.Drawing.Color.White
        Me.cmdRipristina.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRipristina.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRipristina.Font = New System.Drawing.Font("Palatino Linotype", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRipristina.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRipristina.Image = CType(resources.GetObject("cmdRipristina.Image"), System.Drawing.Image)
        Me.cmdRipristina.Location = New System.Drawing.Point(4, 9)
        Me.cmdRipristina.Name = "cmdRipristina"
        Me.cmdRipristina.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRipristina.Size = New System.Drawing.Size(66, 58)
        Me.cmdRipristina.TabIndex = 36
        Me.cmdRipristina.Text = "Ripristina"
        Me.cmdRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpTips.SetToolTip(Me.cmdRipristina, "Ripristina Pianificazione Cancellata")
        Me.cmdRipristina.UseVisualStyleBackColor = False
        '
        'cmdMultiDelete
        '
        Me.cmdMultiDelete.BackColor = System.Drawing.Color.White
        Me.cmdMultiDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMultiDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiDelete.Font = New System.Drawing.Font("Palatino Linotype", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultiDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMultiDelete.Image = CType(resources.GetObject("cmdMultiDelete.Image"), System.Drawing.Image)
        Me.cmdMultiDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMultiDelete.Location = New System.Drawing.Point(3, 9)
        Me.cmdMultiDelete.Name = "cmdMultiDelete"
        Me.cmdMultiDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMultiDelete.Size = New System.Drawing.Size(101, 57)
        Me.cmdMultiDelete.TabIndex = 34
        Me.cmdMultiDelete.Text = "Multi Cancella"
        Me.cmdMultiDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.cmdMultiDelete, "Tutto Già Registrato? Cancella senza confermare le condiz. del PGM e senza andare" &
        " su riepilogo")
        Me.cmdMultiDelete.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.Location = New System.Drawing.Point(509, 78)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(86, 33)
        Me.cmdApplica.TabIndex = 6
        Me.cmdApplica.Text = "Applica"
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.cmdApplica, "Applica filtro scritture da visualizzare")
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(99, 10)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(50, 42)
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpTips.SetToolTip(Me.cmdPrint, "Stampa Visualizzazione")
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'FrameProvv
        '
        Me.FrameProvv.BackColor = System.Drawing.Color.Transparent
        Me.FrameProvv.Controls.Add(Me.chkDataScadenza)
        Me.FrameProvv.Controls.Add(Me.cmdContabProvv)
        Me.FrameProvv.ForeColor = System.Drawing.Color.Black
        Me.FrameProvv.Location = New System.Drawing.Point(1, 54)
        Me.FrameProvv.Name = "FrameProvv"
        Me.FrameProvv.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProvv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProvv.Size = New System.Drawing.Size(221, 60)
        Me.FrameProvv.TabIndex = 41
        Me.FrameProvv.TabStop = False
        Me.FrameProvv.Visible = False
        '
        'chkDataScadenza
        '
        Me.chkDataScadenza.BackColor = System.Drawing.Color.Transparent
        Me.chkDataScadenza.Checked = True
        Me.chkDataScadenza.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDataScadenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDataScadenza.Font = New System.Drawing.Font("Palatino Linotype", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDataScadenza.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDataScadenza.Location = New System.Drawing.Point(123, 16)
        Me.chkDataScadenza.Name = "chkDataScadenza"
        Me.chkDataScadenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDataScadenza.Size = New System.Drawing.Size(77, 33)
        Me.chkDataScadenza.TabIndex = 43
        Me.chkDataScadenza.Text = "Da consider."
        Me.chkDataScadenza.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkDataScadenza.UseVisualStyleBackColor = False
        '
        'CheckDettaglioFT
        '
        Me.CheckDettaglioFT.BackColor = System.Drawing.Color.Transparent
        Me.CheckDettaglioFT.Checked = True
        Me.CheckDettaglioFT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDettaglioFT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDettaglioFT.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDettaglioFT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckDettaglioFT.Location = New System.Drawing.Point(236, 93)
        Me.CheckDettaglioFT.Name = "CheckDettaglioFT"
        Me.CheckDettaglioFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDettaglioFT.Size = New System.Drawing.Size(167, 18)
        Me.CheckDettaglioFT.TabIndex = 40
        Me.CheckDettaglioFT.Text = "Cerca in Dettaglio FT"
        Me.CheckDettaglioFT.UseVisualStyleBackColor = False
        '
        'chkSelAll
        '
        Me.chkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelAll.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSelAll.Location = New System.Drawing.Point(236, 75)
        Me.chkSelAll.Name = "chkSelAll"
        Me.chkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelAll.Size = New System.Drawing.Size(178, 18)
        Me.chkSelAll.TabIndex = 37
        Me.chkSelAll.Text = "Seleziona tutto per elaborare"
        Me.chkSelAll.UseVisualStyleBackColor = False
        '
        'frameRipristina
        '
        Me.frameRipristina.BackColor = System.Drawing.Color.Transparent
        Me.frameRipristina.Controls.Add(Me.cmdRipristina)
        Me.frameRipristina.ForeColor = System.Drawing.Color.Black
        Me.frameRipristina.Location = New System.Drawing.Point(224, 0)
        Me.frameRipristina.Name = "frameRipristina"
        Me.frameRipristina.Padding = New System.Windows.Forms.Padding(0)
        Me.frameRipristina.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRipristina.Size = New System.Drawing.Size(73, 73)
        Me.frameRipristina.TabIndex = 35
        Me.frameRipristina.TabStop = False
        Me.frameRipristina.Visible = False
        '
        'FrameDelete
        '
        Me.FrameDelete.BackColor = System.Drawing.Color.Transparent
        Me.FrameDelete.Controls.Add(Me.cmdMultiDelete)
        Me.FrameDelete.ForeColor = System.Drawing.Color.Black
        Me.FrameDelete.Location = New System.Drawing.Point(296, 0)
        Me.FrameDelete.Name = "FrameDelete"
        Me.FrameDelete.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDelete.Size = New System.Drawing.Size(108, 73)
        Me.FrameDelete.TabIndex = 33
        Me.FrameDelete.TabStop = False
        '
        'frameFiltro
        '
        Me.frameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.frameFiltro.Controls.Add(Me.cmdApplica)
        Me.frameFiltro.Controls.Add(Me.txtTipoPagamento)
        Me.frameFiltro.Controls.Add(Me.txtNumReg)
        Me.frameFiltro.Controls.Add(Me.chkMovGen)
        Me.frameFiltro.Controls.Add(Me.chkFornitori)
        Me.frameFiltro.Controls.Add(Me.chkClienti)
        Me.frameFiltro.Controls.Add(Me.chkShowSaldate)
        Me.frameFiltro.Controls.Add(Me.chkNoScadenzePending)
        Me.frameFiltro.Controls.Add(Me.mskConto)
        Me.frameFiltro.Controls.Add(Me.mskData2)
        Me.frameFiltro.Controls.Add(Me.mskData1)
        Me.frameFiltro.Controls.Add(Me.txtNumFattura)
        Me.frameFiltro.Controls.Add(Me.Label11)
        Me.frameFiltro.Controls.Add(Me.labelCliForni)
        Me.frameFiltro.Controls.Add(Me.Label4)
        Me.frameFiltro.Controls.Add(Me.Label5)
        Me.frameFiltro.Controls.Add(Me.Label9)
        Me.frameFiltro.Controls.Add(Me.Label8)
        Me.frameFiltro.Controls.Add(Me.Label10)
        Me.frameFiltro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFiltro.ForeColor = System.Drawing.Color.Black
        Me.frameFiltro.Location = New System.Drawing.Point(406, -1)
        Me.frameFiltro.Name = "frameFiltro"
        Me.frameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.frameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameFiltro.Size = New System.Drawing.Size(601, 116)
        Me.frameFiltro.TabIndex = 22
        Me.frameFiltro.TabStop = False
        Me.frameFiltro.Text = "Filtro visualizzazione"
        '
        'txtTipoPagamento
        '
        Me.txtTipoPagamento.AllowEmptyDateTextValue = False
        Me.txtTipoPagamento.AllowNegative = False
        Me.txtTipoPagamento.AutoTab = False
        Me.txtTipoPagamento.BorderColor = System.Drawing.Color.Black
        Me.txtTipoPagamento.BP = False
        Me.txtTipoPagamento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTipoPagamento.CMcopy = "&Copy"
        Me.txtTipoPagamento.CMcut = "&Cut"
        Me.txtTipoPagamento.CMdel = "&Delete"
        Me.txtTipoPagamento.CMpaste = "&Paste"
        Me.txtTipoPagamento.CtlEnabled = True
        Me.txtTipoPagamento.DecimalPlaces = 0
        Me.txtTipoPagamento.DecimalSign = "."
        Me.txtTipoPagamento.ErrorBeep = False
        Me.txtTipoPagamento.Flash = False
        Me.txtTipoPagamento.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoPagamento.InputType = mrTextbox.mrTextbox._IType.TypeText
        Me.txtTipoPagamento.IsTextToBeSelected = False
        Me.txtTipoPagamento.Location = New System.Drawing.Point(278, 64)
        Me.txtTipoPagamento.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTipoPagamento.MaxLength = 5
        Me.txtTipoPagamento.MaxNumber = CType(0, Long)
        Me.txtTipoPagamento.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTipoPagamento.MinNumber = CType(0, Long)
        Me.txtTipoPagamento.mrAlignment = 0
        Me.txtTipoPagamento.mrAppearance = 0
        Me.txtTipoPagamento.mrBorderStyle = 2
        Me.txtTipoPagamento.mrTextType = 0
        Me.txtTipoPagamento.Name = "txtTipoPagamento"
        Me.txtTipoPagamento.NegativeAllowed = False
        Me.txtTipoPagamento.NumericEmptyIsNotZero = False
        Me.txtTipoPagamento.Range = False
        Me.txtTipoPagamento.RangeMax = 0R
        Me.txtTipoPagamento.RangeMin = 0R
        Me.txtTipoPagamento.ShortcutsEnabled = False
        Me.txtTipoPagamento.ShowCalendar = False
        Me.txtTipoPagamento.Size = New System.Drawing.Size(41, 22)
        Me.txtTipoPagamento.TabIndex = 5
        Me.txtTipoPagamento.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtTipoPagamento.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.txtTipoPagamento.ValidCharaters = ""
        Me.txtTipoPagamento.Value = New Date(2024, 7, 10, 17, 0, 16, 854)
        Me.txtTipoPagamento.WhatType = 0
        '
        'txtNumReg
        '
        Me.txtNumReg.AllowEmptyDateTextValue = False
        Me.txtNumReg.AllowNegative = False
        Me.txtNumReg.AutoTab = False
        Me.txtNumReg.BorderColor = System.Drawing.Color.Black
        Me.txtNumReg.BP = False
        Me.txtNumReg.CMcopy = "&Copy"
        Me.txtNumReg.CMcut = "&Cut"
        Me.txtNumReg.CMdel = "&Delete"
        Me.txtNumReg.CMpaste = "&Paste"
        Me.txtNumReg.CtlEnabled = True
        Me.txtNumReg.DecimalPlaces = 0
        Me.txtNumReg.DecimalSign = "."
        Me.txtNumReg.ErrorBeep = False
        Me.txtNumReg.Flash = False
        Me.txtNumReg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumReg.InputType = mrTextbox.mrTextbox._IType.TypeText
        Me.txtNumReg.IsTextToBeSelected = False
        Me.txtNumReg.Location = New System.Drawing.Point(294, 40)
        Me.txtNumReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumReg.MaxLength = 1
        Me.txtNumReg.MaxNumber = CType(0, Long)
        Me.txtNumReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumReg.MinNumber = CType(0, Long)
        Me.txtNumReg.mrAlignment = 0
        Me.txtNumReg.mrAppearance = 0
        Me.txtNumReg.mrBorderStyle = 2
        Me.txtNumReg.mrTextType = 0
        Me.txtNumReg.Name = "txtNumReg"
        Me.txtNumReg.NegativeAllowed = False
        Me.txtNumReg.NumericEmptyIsNotZero = False
        Me.txtNumReg.Range = False
        Me.txtNumReg.RangeMax = 0R
        Me.txtNumReg.RangeMin = 0R
        Me.txtNumReg.ShortcutsEnabled = False
        Me.txtNumReg.ShowCalendar = False
        Me.txtNumReg.Size = New System.Drawing.Size(25, 22)
        Me.txtNumReg.TabIndex = 3
        Me.txtNumReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtNumReg.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.txtNumReg.ValidCharaters = ""
        Me.txtNumReg.Value = New Date(2024, 7, 10, 17, 0, 16, 858)
        Me.txtNumReg.WhatType = 0
        '
        'chkMovGen
        '
        Me.chkMovGen.BackColor = System.Drawing.Color.Transparent
        Me.chkMovGen.Checked = True
        Me.chkMovGen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMovGen.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMovGen.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMovGen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkMovGen.Location = New System.Drawing.Point(341, 79)
        Me.chkMovGen.Name = "chkMovGen"
        Me.chkMovGen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMovGen.Size = New System.Drawing.Size(215, 18)
        Me.chkMovGen.TabIndex = 39
        Me.chkMovGen.Text = "Mostra le partite generiche"
        Me.chkMovGen.UseVisualStyleBackColor = False
        '
        'chkFornitori
        '
        Me.chkFornitori.BackColor = System.Drawing.Color.Transparent
        Me.chkFornitori.Checked = True
        Me.chkFornitori.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFornitori.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFornitori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFornitori.Location = New System.Drawing.Point(341, 61)
        Me.chkFornitori.Name = "chkFornitori"
        Me.chkFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFornitori.Size = New System.Drawing.Size(158, 18)
        Me.chkFornitori.TabIndex = 32
        Me.chkFornitori.Text = "Mostra sottoconto Fornitore"
        Me.chkFornitori.UseVisualStyleBackColor = False
        '
        'chkClienti
        '
        Me.chkClienti.BackColor = System.Drawing.Color.Transparent
        Me.chkClienti.Checked = True
        Me.chkClienti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkClienti.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClienti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkClienti.Location = New System.Drawing.Point(341, 43)
        Me.chkClienti.Name = "chkClienti"
        Me.chkClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkClienti.Size = New System.Drawing.Size(214, 18)
        Me.chkClienti.TabIndex = 31
        Me.chkClienti.Text = "Mostra sottoconto Cliente (primo)"
        Me.chkClienti.UseVisualStyleBackColor = False
        '
        'chkShowSaldate
        '
        Me.chkShowSaldate.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSaldate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowSaldate.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowSaldate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowSaldate.Location = New System.Drawing.Point(341, 8)
        Me.chkShowSaldate.Name = "chkShowSaldate"
        Me.chkShowSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowSaldate.Size = New System.Drawing.Size(285, 18)
        Me.chkShowSaldate.TabIndex = 30
        Me.chkShowSaldate.Text = "Mostra le partite già saldate"
        Me.chkShowSaldate.UseVisualStyleBackColor = False
        '
        'chkNoScadenzePending
        '
        Me.chkNoScadenzePending.BackColor = System.Drawing.Color.Transparent
        Me.chkNoScadenzePending.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoScadenzePending.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoScadenzePending.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNoScadenzePending.Location = New System.Drawing.Point(341, 26)
        Me.chkNoScadenzePending.Name = "chkNoScadenzePending"
        Me.chkNoScadenzePending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoScadenzePending.Size = New System.Drawing.Size(284, 18)
        Me.chkNoScadenzePending.TabIndex = 29
        Me.chkNoScadenzePending.Text = "Non mostrare scadenze in sospeso"
        Me.chkNoScadenzePending.UseVisualStyleBackColor = False
        '
        'mskConto
        '
        Me.mskConto.AllowEmptyDateTextValue = False
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = "&Copy"
        Me.mskConto.CMcut = "&Cut"
        Me.mskConto.CMdel = "&Delete"
        Me.mskConto.CMpaste = "&Paste"
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = "."
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.TypeText
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(121, 40)
        Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MaxLength = 50
        Me.mskConto.MaxNumber = CType(0, Long)
        Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MinNumber = CType(0, Long)
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = 2
        Me.mskConto.mrTextType = 0
        Me.mskConto.Name = "mskConto"
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0R
        Me.mskConto.RangeMin = 0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.ShowCalendar = False
        Me.mskConto.Size = New System.Drawing.Size(57, 22)
        Me.mskConto.TabIndex = 2
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 10, 17, 0, 16, 874)
        Me.mskConto.WhatType = 0
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = "&Copy"
        Me.mskData2.CMcut = "&Cut"
        Me.mskData2.CMdel = "&Delete"
        Me.mskData2.CMpaste = "&Paste"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = "."
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.TypeDateTime
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(218, 13)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(102, 22)
        Me.mskData2.TabIndex = 1
        Me.mskData2.Text = "__/__/____"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "&Copy"
        Me.mskData1.CMcut = "&Cut"
        Me.mskData1.CMdel = "&Delete"
        Me.mskData1.CMpaste = "&Paste"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = "."
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.TypeDateTime
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(85, 13)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(102, 22)
        Me.mskData1.TabIndex = 0
        Me.mskData1.Text = "__/__/____"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'txtNumFattura
        '
        Me.txtNumFattura.AllowEmptyDateTextValue = False
        Me.txtNumFattura.AllowNegative = False
        Me.txtNumFattura.AutoTab = False
        Me.txtNumFattura.BorderColor = System.Drawing.Color.Black
        Me.txtNumFattura.BP = False
        Me.txtNumFattura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumFattura.CMcopy = "&Copy"
        Me.txtNumFattura.CMcut = "&Cut"
        Me.txtNumFattura.CMdel = "&Delete"
        Me.txtNumFattura.CMpaste = "&Paste"
        Me.txtNumFattura.CtlEnabled = True
        Me.txtNumFattura.DecimalPlaces = 0
        Me.txtNumFattura.DecimalSign = "."
        Me.txtNumFattura.ErrorBeep = False
        Me.txtNumFattura.Flash = False
        Me.txtNumFattura.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumFattura.InputType = mrTextbox.mrTextbox._IType.TypeText
        Me.txtNumFattura.IsTextToBeSelected = False
        Me.txtNumFattura.Location = New System.Drawing.Point(121, 64)
        Me.txtNumFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumFattura.MaxLength = 15
        Me.txtNumFattura.MaxNumber = CType(0, Long)
        Me.txtNumFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumFattura.MinNumber = CType(0, Long)
        Me.txtNumFattura.mrAlignment = 0
        Me.txtNumFattura.mrAppearance = 0
        Me.txtNumFattura.mrBorderStyle = 2
        Me.txtNumFattura.mrTextType = 0
        Me.txtNumFattura.Name = "txtNumFattura"
        Me.txtNumFattura.NegativeAllowed = False
        Me.txtNumFattura.NumericEmptyIsNotZero = False
        Me.txtNumFattura.Range = False
        Me.txtNumFattura.RangeMax = 0R
        Me.txtNumFattura.RangeMin = 0R
        Me.txtNumFattura.ShortcutsEnabled = False
        Me.txtNumFattura.ShowCalendar = False
        Me.txtNumFattura.Size = New System.Drawing.Size(49, 22)
        Me.txtNumFattura.TabIndex = 4
        Me.txtNumFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtNumFattura.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.txtNumFattura.ValidCharaters = ""
        Me.txtNumFattura.Value = New Date(2024, 7, 10, 17, 0, 16, 889)
        Me.txtNumFattura.WhatType = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 95)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(495, 17)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Escludi scadenze più vecchie di questo periodo (risp.a data 2 o data1 se data2 no" &
    "n definita)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelCliForni
        '
        Me.labelCliForni.BackColor = System.Drawing.Color.Transparent
        Me.labelCliForni.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCliForni.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCliForni.ForeColor = System.Drawing.Color.Black
        Me.labelCliForni.Location = New System.Drawing.Point(3, 45)
        Me.labelCliForni.Name = "labelCliForni"
        Me.labelCliForni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCliForni.Size = New System.Drawing.Size(118, 17)
        Me.labelCliForni.TabIndex = 28
        Me.labelCliForni.Text = "Risp.Sottoconto "
        Me.labelCliForni.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(199, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(21, 17)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Al"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(4, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(77, 17)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Dal periodo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(31, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(93, 17)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Incassi in contanti"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(173, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(107, 17)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Tipo pagamento"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(190, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(98, 17)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Numero fattura"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frameTop
        '
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.btnTotali)
        Me.frameTop.Controls.Add(Me.cmdPrint)
        Me.frameTop.Controls.Add(Me.cmdXLS)
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.ForeColor = System.Drawing.Color.Black
        Me.frameTop.Location = New System.Drawing.Point(1, 2)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(220, 59)
        Me.frameTop.TabIndex = 17
        Me.frameTop.TabStop = False
        '
        'btnTotali
        '
        Me.btnTotali.BackColor = System.Drawing.Color.White
        Me.btnTotali.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTotali.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTotali.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTotali.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTotali.Image = CType(resources.GetObject("btnTotali.Image"), System.Drawing.Image)
        Me.btnTotali.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTotali.Location = New System.Drawing.Point(150, 10)
        Me.btnTotali.Name = "btnTotali"
        Me.btnTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTotali.Size = New System.Drawing.Size(66, 42)
        Me.btnTotali.TabIndex = 11
        Me.btnTotali.Text = "Totali"
        Me.btnTotali.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTotali.UseVisualStyleBackColor = False
        Me.btnTotali.Visible = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(53, 10)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(45, 42)
        Me.cmdXLS.TabIndex = 9
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(4, 10)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 42)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        '_saveDialog
        '
        '
        'FrameBottom
        '
        Me.FrameBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameBottom.BackColor = System.Drawing.Color.Transparent
        Me.FrameBottom.Controls.Add(Me.lblTrovate)
        Me.FrameBottom.Controls.Add(Me.lblConsiglio)
        Me.FrameBottom.Controls.Add(Me.lblTotale)
        Me.FrameBottom.Controls.Add(Me.Label2)
        Me.FrameBottom.Controls.Add(Me.Label7)
        Me.FrameBottom.ForeColor = System.Drawing.Color.Black
        Me.FrameBottom.Location = New System.Drawing.Point(1, 460)
        Me.FrameBottom.Name = "FrameBottom"
        Me.FrameBottom.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameBottom.Size = New System.Drawing.Size(945, 41)
        Me.FrameBottom.TabIndex = 12
        Me.FrameBottom.TabStop = False
        '
        'lblTrovate
        '
        Me.lblTrovate.BackColor = System.Drawing.SystemColors.Window
        Me.lblTrovate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrovate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrovate.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrovate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTrovate.Location = New System.Drawing.Point(126, 13)
        Me.lblTrovate.Name = "lblTrovate"
        Me.lblTrovate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrovate.Size = New System.Drawing.Size(49, 22)
        Me.lblTrovate.TabIndex = 13
        Me.lblTrovate.Text = "0"
        Me.lblTrovate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblConsiglio
        '
        Me.lblConsiglio.BackColor = System.Drawing.Color.Transparent
        Me.lblConsiglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConsiglio.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConsiglio.ForeColor = System.Drawing.Color.Black
        Me.lblConsiglio.Location = New System.Drawing.Point(552, 16)
        Me.lblConsiglio.Name = "lblConsiglio"
        Me.lblConsiglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConsiglio.Size = New System.Drawing.Size(316, 17)
        Me.lblConsiglio.TabIndex = 18
        Me.lblConsiglio.Text = "OK"
        Me.lblConsiglio.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotale
        '
        Me.lblTotale.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotale.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotale.Location = New System.Drawing.Point(254, 13)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(129, 22)
        Me.lblTotale.TabIndex = 16
        Me.lblTotale.Text = "0"
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(181, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(75, 17)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Valore tot:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(4, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(122, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "N.Scadenze trovate:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 510)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1013, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 11
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel1.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(89, 22)
        Me._StatusBar1_Panel1.Text = "REGISTRAZIONE"
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel2.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(124, 22)
        Me._StatusBar1_Panel2.Text = "VISUALIZZAZIONE"
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel3.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(119, 22)
        Me._StatusBar1_Panel3.Text = "COMMESSE PGM"
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel4.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(129, 22)
        Me._StatusBar1_Panel4.Text = "CAUSALI PGM PER ANN"
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel5.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(126, 22)
        Me._StatusBar1_Panel5.Text = "CAUSALI PER STORICO"
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel6.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(133, 22)
        Me._StatusBar1_Panel6.Text = "MESI RIFERIMENTO"
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel7.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(125, 22)
        Me._StatusBar1_Panel7.Text = "CONTI CONTABILI"
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._StatusBar1_Panel8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._StatusBar1_Panel8.ForeColor = System.Drawing.Color.White
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(134, 22)
        Me._StatusBar1_Panel8.Text = "TABELLE EXTRACONT."
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DateFormat = "dd/MM/yyyy"
        Me.FlexConti.DecimalSeparator = "."
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(9, 122)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(996, 335)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 7
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 208)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(937, 25)
        Me.ProgressBar.TabIndex = 19
        Me.ProgressBar.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.AutoSize = True
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(8, 237)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(66, 16)
        Me.labelfondo.TabIndex = 21
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.AutoSize = True
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(8, 189)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(52, 16)
        Me.labeltop.TabIndex = 20
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'InvoiceSearchForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1013, 532)
        Me.Controls.Add(Me.frameFiltro)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.FrameProvv)
        Me.Controls.Add(Me.CheckDettaglioFT)
        Me.Controls.Add(Me.chkSelAll)
        Me.Controls.Add(Me.frameRipristina)
        Me.Controls.Add(Me.FrameDelete)
        Me.Controls.Add(Me.FrameBottom)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceSearchForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visualizzazione scadenze contabili"
        Me.FrameProvv.ResumeLayout(False)
        Me.frameRipristina.ResumeLayout(False)
        Me.FrameDelete.ResumeLayout(False)
        Me.frameFiltro.ResumeLayout(False)
        Me.frameFiltro.PerformLayout()
        Me.frameTop.ResumeLayout(False)
        Me.FrameBottom.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
