Namespace AccrualReports
Partial Friend Class AccrualsForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla, mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccrualsForm))
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdRateoPassivo = New System.Windows.Forms.Button()
        Me.cmdCancRateo = New System.Windows.Forms.Button()
        Me.cmdRateoAttivo = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.FrameInsModCan = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.frameFiltro = New System.Windows.Forms.GroupBox()
        Me.chkInScadenza = New System.Windows.Forms.CheckBox()
        Me.chkRicavi = New System.Windows.Forms.CheckBox()
        Me.chkCosti = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.lblDeskConto = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FrameBottom = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblLetteAvere = New System.Windows.Forms.Label()
        Me.lblTotCompetenzeDare = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCompAnnoAvere = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblResiduoAvere = New System.Windows.Forms.Label()
        Me.lblCompPrecAvere = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblTotCompetenzeAvere = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblResiduoDare = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblLetteDare = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCompPrecDare = New System.Windows.Forms.Label()
        Me.lblValIniDare = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCompAnnoDare = New System.Windows.Forms.Label()
        Me.lblValIniAvere = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.FrameInsModCan.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.frameFiltro.SuspendLayout()
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.FrameBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRateoPassivo
        '
        Me.cmdRateoPassivo.BackColor = System.Drawing.Color.White
        Me.cmdRateoPassivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRateoPassivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRateoPassivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRateoPassivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRateoPassivo.Image = CType(resources.GetObject("cmdRateoPassivo.Image"), System.Drawing.Image)
        Me.cmdRateoPassivo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRateoPassivo.Location = New System.Drawing.Point(80, 16)
        Me.cmdRateoPassivo.Name = "cmdRateoPassivo"
        Me.cmdRateoPassivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRateoPassivo.Size = New System.Drawing.Size(73, 53)
        Me.cmdRateoPassivo.TabIndex = 35
        Me.cmdRateoPassivo.Text = "Risconto Passivo"
        Me.cmdRateoPassivo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip.SetToolTip(Me.cmdRateoPassivo, "Imposta/Modifica risconto passivo")
        Me.cmdRateoPassivo.UseVisualStyleBackColor = False
        '
        'cmdCancRateo
        '
        Me.cmdCancRateo.BackColor = System.Drawing.Color.White
        Me.cmdCancRateo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancRateo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancRateo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancRateo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancRateo.Image = CType(resources.GetObject("cmdCancRateo.Image"), System.Drawing.Image)
        Me.cmdCancRateo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancRateo.Location = New System.Drawing.Point(160, 16)
        Me.cmdCancRateo.Name = "cmdCancRateo"
        Me.cmdCancRateo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancRateo.Size = New System.Drawing.Size(49, 53)
        Me.cmdCancRateo.TabIndex = 34
        Me.cmdCancRateo.Text = "Cancella"
        Me.cmdCancRateo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancRateo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip.SetToolTip(Me.cmdCancRateo, "Rimuovi risconto")
        Me.cmdCancRateo.UseVisualStyleBackColor = False
        '
        'cmdRateoAttivo
        '
        Me.cmdRateoAttivo.BackColor = System.Drawing.Color.White
        Me.cmdRateoAttivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRateoAttivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRateoAttivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRateoAttivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRateoAttivo.Image = CType(resources.GetObject("cmdRateoAttivo.Image"), System.Drawing.Image)
        Me.cmdRateoAttivo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRateoAttivo.Location = New System.Drawing.Point(8, 16)
        Me.cmdRateoAttivo.Name = "cmdRateoAttivo"
        Me.cmdRateoAttivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRateoAttivo.Size = New System.Drawing.Size(65, 53)
        Me.cmdRateoAttivo.TabIndex = 33
        Me.cmdRateoAttivo.Text = "Rateo Attivo"
        Me.cmdRateoAttivo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip.SetToolTip(Me.cmdRateoAttivo, "Imposta/Modifica risconto passivo")
        Me.cmdRateoAttivo.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(58, 16)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(49, 53)
        Me.cmdPrint.TabIndex = 22
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(506, 41)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(47, 30)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.cmdOk, "Predisponi dati per il rateo")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'FrameInsModCan
        '
        Me.FrameInsModCan.BackColor = System.Drawing.Color.Transparent
        Me.FrameInsModCan.Controls.Add(Me.cmdRateoPassivo)
        Me.FrameInsModCan.Controls.Add(Me.cmdCancRateo)
        Me.FrameInsModCan.Controls.Add(Me.cmdRateoAttivo)
        Me.FrameInsModCan.ForeColor = System.Drawing.Color.Black
        Me.FrameInsModCan.Location = New System.Drawing.Point(751, 0)
        Me.FrameInsModCan.Name = "FrameInsModCan"
        Me.FrameInsModCan.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameInsModCan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameInsModCan.Size = New System.Drawing.Size(217, 78)
        Me.FrameInsModCan.TabIndex = 32
        Me.FrameInsModCan.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdXLS)
        Me.Frame2.Controls.Add(Me.cmdPrint)
        Me.Frame2.Controls.Add(Me.cmdExit)
        Me.Frame2.ForeColor = System.Drawing.Color.Black
        Me.Frame2.Location = New System.Drawing.Point(4, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(169, 78)
        Me.Frame2.TabIndex = 20
        Me.Frame2.TabStop = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(114, 16)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(49, 53)
        Me.cmdXLS.TabIndex = 23
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(6, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(46, 53)
        Me.cmdExit.TabIndex = 21
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'frameFiltro
        '
        Me.frameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.frameFiltro.Controls.Add(Me.chkInScadenza)
        Me.frameFiltro.Controls.Add(Me.chkRicavi)
        Me.frameFiltro.Controls.Add(Me.chkCosti)
        Me.frameFiltro.Controls.Add(Me.cmdOk)
        Me.frameFiltro.Controls.Add(Me.mskData2)
        Me.frameFiltro.Controls.Add(Me.mskData1)
        Me.frameFiltro.Controls.Add(Me.mskConto)
        Me.frameFiltro.Controls.Add(Me.lblDeskConto)
        Me.frameFiltro.Controls.Add(Me.Label11)
        Me.frameFiltro.Controls.Add(Me.Label9)
        Me.frameFiltro.Controls.Add(Me.Label8)
        Me.frameFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFiltro.ForeColor = System.Drawing.Color.Black
        Me.frameFiltro.Location = New System.Drawing.Point(175, 0)
        Me.frameFiltro.Name = "frameFiltro"
        Me.frameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.frameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameFiltro.Size = New System.Drawing.Size(574, 78)
        Me.frameFiltro.TabIndex = 15
        Me.frameFiltro.TabStop = False
        Me.frameFiltro.Text = "Filtro e controllo"
        '
        'chkInScadenza
        '
        Me.chkInScadenza.BackColor = System.Drawing.Color.Transparent
        Me.chkInScadenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInScadenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInScadenza.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkInScadenza.Location = New System.Drawing.Point(397, 11)
        Me.chkInScadenza.Name = "chkInScadenza"
        Me.chkInScadenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInScadenza.Size = New System.Drawing.Size(172, 17)
        Me.chkInScadenza.TabIndex = 46
        Me.chkInScadenza.Text = "Includi partite in scadenza"
        Me.chkInScadenza.UseVisualStyleBackColor = False
        '
        'chkRicavi
        '
        Me.chkRicavi.BackColor = System.Drawing.Color.Transparent
        Me.chkRicavi.Checked = True
        Me.chkRicavi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRicavi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRicavi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRicavi.Location = New System.Drawing.Point(231, 11)
        Me.chkRicavi.Name = "chkRicavi"
        Me.chkRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRicavi.Size = New System.Drawing.Size(162, 17)
        Me.chkRicavi.TabIndex = 25
        Me.chkRicavi.Text = "Rateo/Risconto su ricavi"
        Me.chkRicavi.UseVisualStyleBackColor = False
        '
        'chkCosti
        '
        Me.chkCosti.BackColor = System.Drawing.Color.Transparent
        Me.chkCosti.Checked = True
        Me.chkCosti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCosti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCosti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCosti.Location = New System.Drawing.Point(231, 32)
        Me.chkCosti.Name = "chkCosti"
        Me.chkCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCosti.Size = New System.Drawing.Size(162, 17)
        Me.chkCosti.TabIndex = 24
        Me.chkCosti.Text = "Rateo/Risconto su costi"
        Me.chkCosti.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = "&Copia"
        Me.mskData2.CMcut = "&Taglia"
        Me.mskData2.CMdel = "C&ancella"
        Me.mskData2.CMpaste = "&Incolla"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 2
        Me.mskData2.DecimalSign = ","
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.tbxDate
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(138, 17)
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
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(85, 20)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = "__/__/____"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.ColorBlack
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "&Copia"
        Me.mskData1.CMcut = "&Taglia"
        Me.mskData1.CMdel = "C&ancella"
        Me.mskData1.CMpaste = "&Incolla"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.tbxDate
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(33, 17)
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
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(86, 20)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = "__/__/____"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.ColorBlack
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'mskConto
        '
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = "&Copia"
        Me.mskConto.CMcut = "&Taglia"
        Me.mskConto.CMdel = "C&ancella"
        Me.mskConto.CMpaste = "&Incolla"
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = ","
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.tbxText
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(104, 51)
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
        Me.mskConto.Size = New System.Drawing.Size(97, 20)
        Me.mskConto.TabIndex = 3
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.ColorBlack
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 10, 17, 48, 46, 283)
        Me.mskConto.WhatType = 0
        '
        'lblDeskConto
        '
        Me.lblDeskConto.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeskConto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDeskConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeskConto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeskConto.Location = New System.Drawing.Point(208, 54)
        Me.lblDeskConto.Name = "lblDeskConto"
        Me.lblDeskConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskConto.Size = New System.Drawing.Size(281, 17)
        Me.lblDeskConto.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(89, 17)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Codice conto:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(118, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(17, 17)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "a:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(5, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(25, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "dal:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlexRatei
        '
        Me.FlexRatei.AllowUserToAddRows = False
        Me.FlexRatei.AllowUserToDeleteRows = False
        Me.FlexRatei.AllowUserToResizeColumns = False
        Me.FlexRatei.AllowUserToResizeRows = False
        Me.FlexRatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexRatei.CausesValidation = False
        Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexRatei.ClipSeparators = ""
        Me.FlexRatei.ColSel = 0
        Me.FlexRatei.ColumCount = 0
        Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexRatei.DecimalSeparator = ","
        Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexRatei.EnableHeadersVisualStyles = False
        Me.FlexRatei.ExtendLastCol = False
        Me.FlexRatei.FixedCols = 0
        Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexRatei.IsNewTable = False
        Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexRatei.LeftCol = 0
        Me.FlexRatei.Location = New System.Drawing.Point(0, 113)
        Me.FlexRatei.Name = "FlexRatei"
        Me.FlexRatei.NextCurrentCol = -1
        Me.FlexRatei.NextCurrentRow = -1
        Me.FlexRatei.OnEnterGoNextCol = True
        Me.FlexRatei.Row = 0
        Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.FlexRatei.RowHeadersVisible = False
        Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexRatei.RowSel = 0
        Me.FlexRatei.ScrollTrack = True
        Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexRatei.SetGridStyle = 7
        Me.FlexRatei.ShowCellToolTips = False
        Me.FlexRatei.Size = New System.Drawing.Size(969, 89)
        Me.FlexRatei.StandardTab = True
        Me.FlexRatei.StopPaint = False
        Me.FlexRatei.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 504)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(974, 22)
        Me.StatusBar1.TabIndex = 14
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Modo: Browse"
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
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(100, 22)
        Me._StatusBar1_Panel2.Text = "DB: Separato"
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
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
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
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(123, 22)
        Me._StatusBar1_Panel4.Text = "Leggi dettagli piano conti"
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
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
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
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameBottom
        '
        Me.FrameBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameBottom.BackColor = System.Drawing.Color.Transparent
        Me.FrameBottom.Controls.Add(Me.Label16)
        Me.FrameBottom.Controls.Add(Me.lblLetteAvere)
        Me.FrameBottom.Controls.Add(Me.lblTotCompetenzeDare)
        Me.FrameBottom.Controls.Add(Me.Label15)
        Me.FrameBottom.Controls.Add(Me.lblCompAnnoAvere)
        Me.FrameBottom.Controls.Add(Me.Label7)
        Me.FrameBottom.Controls.Add(Me.Label13)
        Me.FrameBottom.Controls.Add(Me.lblResiduoAvere)
        Me.FrameBottom.Controls.Add(Me.lblCompPrecAvere)
        Me.FrameBottom.Controls.Add(Me.Label10)
        Me.FrameBottom.Controls.Add(Me.lblTotCompetenzeAvere)
        Me.FrameBottom.Controls.Add(Me.Label12)
        Me.FrameBottom.Controls.Add(Me.lblResiduoDare)
        Me.FrameBottom.Controls.Add(Me.Label5)
        Me.FrameBottom.Controls.Add(Me.Label4)
        Me.FrameBottom.Controls.Add(Me.Label3)
        Me.FrameBottom.Controls.Add(Me.lblLetteDare)
        Me.FrameBottom.Controls.Add(Me.Label6)
        Me.FrameBottom.Controls.Add(Me.lblCompPrecDare)
        Me.FrameBottom.Controls.Add(Me.lblValIniDare)
        Me.FrameBottom.Controls.Add(Me.Label2)
        Me.FrameBottom.Controls.Add(Me.Label1)
        Me.FrameBottom.Controls.Add(Me.lblCompAnnoDare)
        Me.FrameBottom.Controls.Add(Me.lblValIniAvere)
        Me.FrameBottom.ForeColor = System.Drawing.Color.Black
        Me.FrameBottom.Location = New System.Drawing.Point(0, 416)
        Me.FrameBottom.Name = "FrameBottom"
        Me.FrameBottom.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameBottom.Size = New System.Drawing.Size(969, 89)
        Me.FrameBottom.TabIndex = 5
        Me.FrameBottom.TabStop = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(8, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(129, 17)
        Me.Label16.TabIndex = 45
        Me.Label16.Text = "Lettere di aggio dare:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLetteAvere
        '
        Me.lblLetteAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblLetteAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLetteAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLetteAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLetteAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLetteAvere.Location = New System.Drawing.Point(144, 48)
        Me.lblLetteAvere.Name = "lblLetteAvere"
        Me.lblLetteAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLetteAvere.Size = New System.Drawing.Size(49, 17)
        Me.lblLetteAvere.TabIndex = 44
        Me.lblLetteAvere.Text = "0"
        Me.lblLetteAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotCompetenzeDare
        '
        Me.lblTotCompetenzeDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotCompetenzeDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotCompetenzeDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotCompetenzeDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotCompetenzeDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotCompetenzeDare.Location = New System.Drawing.Point(472, 64)
        Me.lblTotCompetenzeDare.Name = "lblTotCompetenzeDare"
        Me.lblTotCompetenzeDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotCompetenzeDare.Size = New System.Drawing.Size(105, 17)
        Me.lblTotCompetenzeDare.TabIndex = 43
        Me.lblTotCompetenzeDare.Text = "0"
        Me.lblTotCompetenzeDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(272, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(193, 17)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Totale competenze dare:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompAnnoAvere
        '
        Me.lblCompAnnoAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompAnnoAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompAnnoAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompAnnoAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompAnnoAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompAnnoAvere.Location = New System.Drawing.Point(824, 48)
        Me.lblCompAnnoAvere.Name = "lblCompAnnoAvere"
        Me.lblCompAnnoAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompAnnoAvere.Size = New System.Drawing.Size(129, 17)
        Me.lblCompAnnoAvere.TabIndex = 41
        Me.lblCompAnnoAvere.Text = "0"
        Me.lblCompAnnoAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(608, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(209, 17)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Competenza anno avere:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(608, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(209, 17)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "(Saldo iniziale + Resisduo dare):"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblResiduoAvere
        '
        Me.lblResiduoAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblResiduoAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResiduoAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblResiduoAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResiduoAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblResiduoAvere.Location = New System.Drawing.Point(824, 32)
        Me.lblResiduoAvere.Name = "lblResiduoAvere"
        Me.lblResiduoAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblResiduoAvere.Size = New System.Drawing.Size(129, 17)
        Me.lblResiduoAvere.TabIndex = 38
        Me.lblResiduoAvere.Text = "0"
        Me.lblResiduoAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompPrecAvere
        '
        Me.lblCompPrecAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompPrecAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompPrecAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompPrecAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompPrecAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompPrecAvere.Location = New System.Drawing.Point(824, 16)
        Me.lblCompPrecAvere.Name = "lblCompPrecAvere"
        Me.lblCompPrecAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompPrecAvere.Size = New System.Drawing.Size(129, 17)
        Me.lblCompPrecAvere.TabIndex = 37
        Me.lblCompPrecAvere.Text = "0"
        Me.lblCompPrecAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(608, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(209, 17)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Competenza precedente avere:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotCompetenzeAvere
        '
        Me.lblTotCompetenzeAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotCompetenzeAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotCompetenzeAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotCompetenzeAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotCompetenzeAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotCompetenzeAvere.Location = New System.Drawing.Point(824, 64)
        Me.lblTotCompetenzeAvere.Name = "lblTotCompetenzeAvere"
        Me.lblTotCompetenzeAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotCompetenzeAvere.Size = New System.Drawing.Size(129, 17)
        Me.lblTotCompetenzeAvere.TabIndex = 31
        Me.lblTotCompetenzeAvere.Text = "0"
        Me.lblTotCompetenzeAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(608, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(209, 17)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Totale competenze avere:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblResiduoDare
        '
        Me.lblResiduoDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblResiduoDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResiduoDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblResiduoDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResiduoDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblResiduoDare.Location = New System.Drawing.Point(472, 32)
        Me.lblResiduoDare.Name = "lblResiduoDare"
        Me.lblResiduoDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblResiduoDare.Size = New System.Drawing.Size(105, 17)
        Me.lblResiduoDare.TabIndex = 29
        Me.lblResiduoDare.Text = "0"
        Me.lblResiduoDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(272, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(193, 17)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Residuo dare:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(272, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(193, 17)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Lettere di aggio anno precedente:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(272, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(193, 17)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Totale competenze dare:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLetteDare
        '
        Me.lblLetteDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblLetteDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLetteDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLetteDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLetteDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLetteDare.Location = New System.Drawing.Point(144, 16)
        Me.lblLetteDare.Name = "lblLetteDare"
        Me.lblLetteDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLetteDare.Size = New System.Drawing.Size(49, 17)
        Me.lblLetteDare.TabIndex = 13
        Me.lblLetteDare.Text = "0"
        Me.lblLetteDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(129, 17)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Lettere di aggio avere:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompPrecDare
        '
        Me.lblCompPrecDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompPrecDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompPrecDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompPrecDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompPrecDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompPrecDare.Location = New System.Drawing.Point(472, 16)
        Me.lblCompPrecDare.Name = "lblCompPrecDare"
        Me.lblCompPrecDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompPrecDare.Size = New System.Drawing.Size(105, 17)
        Me.lblCompPrecDare.TabIndex = 11
        Me.lblCompPrecDare.Text = "0"
        Me.lblCompPrecDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValIniDare
        '
        Me.lblValIniDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblValIniDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblValIniDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblValIniDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValIniDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValIniDare.Location = New System.Drawing.Point(144, 32)
        Me.lblValIniDare.Name = "lblValIniDare"
        Me.lblValIniDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblValIniDare.Size = New System.Drawing.Size(97, 17)
        Me.lblValIniDare.TabIndex = 10
        Me.lblValIniDare.Text = "0"
        Me.lblValIniDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Lettere di aggio dare:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Saldo iniziale avere:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompAnnoDare
        '
        Me.lblCompAnnoDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompAnnoDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompAnnoDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompAnnoDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompAnnoDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompAnnoDare.Location = New System.Drawing.Point(472, 48)
        Me.lblCompAnnoDare.Name = "lblCompAnnoDare"
        Me.lblCompAnnoDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompAnnoDare.Size = New System.Drawing.Size(105, 17)
        Me.lblCompAnnoDare.TabIndex = 7
        Me.lblCompAnnoDare.Text = "0"
        Me.lblCompAnnoDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValIniAvere
        '
        Me.lblValIniAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblValIniAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblValIniAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblValIniAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValIniAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValIniAvere.Location = New System.Drawing.Point(144, 64)
        Me.lblValIniAvere.Name = "lblValIniAvere"
        Me.lblValIniAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblValIniAvere.Size = New System.Drawing.Size(97, 17)
        Me.lblValIniAvere.TabIndex = 6
        Me.lblValIniAvere.Text = "0"
        Me.lblValIniAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(10, 256)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(951, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 48
        Me.ProgressBar.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(8, 238)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 50
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(8, 288)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 49
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.Black
        Me.lblHelp.Location = New System.Drawing.Point(7, 82)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(961, 28)
        Me.lblHelp.TabIndex = 47
        Me.lblHelp.Text = resources.GetString("lblHelp.Text")
        '
        'frmRateiRisconti
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(974, 526)
        Me.Controls.Add(Me.FrameInsModCan)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.frameFiltro)
        Me.Controls.Add(Me.FlexRatei)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FrameBottom)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.lblHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRateiRisconti"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione ratei/risconti"
        Me.FrameInsModCan.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.frameFiltro.ResumeLayout(False)
        Me.frameFiltro.PerformLayout()
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.FrameBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
