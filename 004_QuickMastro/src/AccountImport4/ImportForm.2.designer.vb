Namespace AccountImport4
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me._helpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.chkSoloArtInOrdini = New System.Windows.Forms.CheckBox()
        Me.chkSoloArtInOrdini_JSON = New System.Windows.Forms.CheckBox()
        Me.frameBarradistato = New System.Windows.Forms.GroupBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.frmImporta = New System.Windows.Forms.GroupBox()
        Me.txtPercorsoArticoli = New mrTextbox.mrTextbox()
        Me.txtPercorsoOrdini = New mrTextbox.mrTextbox()
        Me.chkIgnoraMsgEsistenti = New System.Windows.Forms.CheckBox()
        Me.txtPercorsoConti = New mrTextbox.mrTextbox()
        Me.chkIgnoraVariazDenomiazione = New System.Windows.Forms.CheckBox()
        Me.chkAggiornaConti = New System.Windows.Forms.CheckBox()
        Me.chkNumerazioneOrdini = New System.Windows.Forms.CheckBox()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdPercorsoConti = New System.Windows.Forms.Button()
        Me.cmdPercorsoOrdini = New System.Windows.Forms.Button()
        Me.cmbRegistro = New System.Windows.Forms.ComboBox()
        Me.frameHelp = New System.Windows.Forms.GroupBox()
        Me.lblHelp2 = New System.Windows.Forms.Label()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.cmdPercorsoArticoli = New System.Windows.Forms.Button()
        Me.chkAggiornaArticoli = New System.Windows.Forms.CheckBox()
        Me.flexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.flexOrdini = New UC_FLEXGRID.UC_DataGridView()
        Me.flexArticoli = New UC_FLEXGRID.UC_DataGridView()
        Me.ImageArticoliOK = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.imageContiOK = New System.Windows.Forms.PictureBox()
        Me.ImageOrdiniOK = New System.Windows.Forms.PictureBox()
        Me.imageContiError = New System.Windows.Forms.PictureBox()
        Me.imageOrdiniError = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImageArticoliError = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FilePicker = New System.Windows.Forms.OpenFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControlImporta = New System.Windows.Forms.TabControl()
        Me.TabPageJSON = New System.Windows.Forms.TabPage()
        Me.chkRicercaClientiNeiMastri = New System.Windows.Forms.CheckBox()
        Me.chkInvertiColli = New System.Windows.Forms.CheckBox()
        Me.btnJSON = New System.Windows.Forms.Button()
        Me.cmbMastroCliente = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkIgnoraMsgEsistenti_JSON = New System.Windows.Forms.CheckBox()
        Me.chkIgnoraVariazDenomiazione_JSON = New System.Windows.Forms.CheckBox()
        Me.chkAggiornaConti_JSON = New System.Windows.Forms.CheckBox()
        Me.chkNumerazioneOrdini_JSON = New System.Windows.Forms.CheckBox()
        Me.cmdImport_JSON = New System.Windows.Forms.Button()
        Me.cmbRegistro_JSON = New System.Windows.Forms.ComboBox()
        Me.chkAggiornaArticoli_JSON = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.imageJSONOK = New System.Windows.Forms.PictureBox()
        Me.txtPercorsoJSON = New mrTextbox.mrTextbox()
        Me.cmdPercorsoJSON = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.imageJSONError = New System.Windows.Forms.PictureBox()
        Me.TabPageCSV = New System.Windows.Forms.TabPage()
        Me.txtNumDecimali = New mrTextbox.mrTextbox()
        Me.txtNumDecimali_QTY = New mrTextbox.mrTextbox()
        Me._Label8_3 = New System.Windows.Forms.Label()
        Me._Label8_32 = New System.Windows.Forms.Label()
        Me.frameBarradistato.SuspendLayout()
        Me.frmImporta.SuspendLayout()
        Me.frameHelp.SuspendLayout()
        CType(Me.flexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexOrdini, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexArticoli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageArticoliOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageOrdiniOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageOrdiniError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageArticoliError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.TabControlImporta.SuspendLayout()
        Me.TabPageJSON.SuspendLayout()
        CType(Me.imageJSONOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageJSONError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCSV.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSoloArtInOrdini
        '
        Me.chkSoloArtInOrdini.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloArtInOrdini.Checked = True
        Me.chkSoloArtInOrdini.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoloArtInOrdini.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloArtInOrdini.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloArtInOrdini.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSoloArtInOrdini.Location = New System.Drawing.Point(456, 84)
        Me.chkSoloArtInOrdini.Name = "chkSoloArtInOrdini"
        Me.chkSoloArtInOrdini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloArtInOrdini.Size = New System.Drawing.Size(161, 17)
        Me.chkSoloArtInOrdini.TabIndex = 32
        Me.chkSoloArtInOrdini.Text = "Carica solo articoli"
        Me._helpToolTip.SetToolTip(Me.chkSoloArtInOrdini, "Attenzore: in caso l'evento di importazione dell'anagrafica sia fatto per la prima" & _
        " volta per una ditta, deselezionare col mouse il bottone, in caso contrario sele" & _
        "zionare il bottone.")
        Me.chkSoloArtInOrdini.UseVisualStyleBackColor = False
        '
        'chkSoloArtInOrdini_JSON
        '
        Me.chkSoloArtInOrdini_JSON.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloArtInOrdini_JSON.Checked = True
        Me.chkSoloArtInOrdini_JSON.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoloArtInOrdini_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloArtInOrdini_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloArtInOrdini_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSoloArtInOrdini_JSON.Location = New System.Drawing.Point(196, 87)
        Me.chkSoloArtInOrdini_JSON.Name = "chkSoloArtInOrdini_JSON"
        Me.chkSoloArtInOrdini_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloArtInOrdini_JSON.Size = New System.Drawing.Size(161, 17)
        Me.chkSoloArtInOrdini_JSON.TabIndex = 46
        Me.chkSoloArtInOrdini_JSON.Text = "Carica solo articoli"
        Me._helpToolTip.SetToolTip(Me.chkSoloArtInOrdini_JSON, "Attenzore: in caso l'evento di importazione dell'anagrafica sia fatto per la prima" & _
        " volta per una ditta, deselezionare col mouse il bottone, in caso contrario sele" & _
        "zionare il bottone.")
        Me.chkSoloArtInOrdini_JSON.UseVisualStyleBackColor = False
        '
        'frameBarradistato
        '
        Me.frameBarradistato.BackColor = System.Drawing.Color.Transparent
        Me.frameBarradistato.Controls.Add(Me.ProgressBar)
        Me.frameBarradistato.Controls.Add(Me.labelfondo)
        Me.frameBarradistato.Controls.Add(Me.labeltop)
        Me.frameBarradistato.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameBarradistato.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.frameBarradistato.Location = New System.Drawing.Point(167, 3)
        Me.frameBarradistato.Name = "frameBarradistato"
        Me.frameBarradistato.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBarradistato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBarradistato.Size = New System.Drawing.Size(644, 77)
        Me.frameBarradistato.TabIndex = 26
        Me.frameBarradistato.TabStop = False
        Me.frameBarradistato.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(16, 29)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(607, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 27
        Me.ProgressBar.Value = 100
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(16, 58)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(689, 17)
        Me.labelfondo.TabIndex = 29
        Me.labelfondo.Text = "labelfondo"
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(16, 10)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 28
        Me.labeltop.Text = "labeltop"
        '
        'frmImporta
        '
        Me.frmImporta.BackColor = System.Drawing.Color.Transparent
        Me.frmImporta.Controls.Add(Me.txtPercorsoArticoli)
        Me.frmImporta.Controls.Add(Me.txtPercorsoOrdini)
        Me.frmImporta.Controls.Add(Me.chkSoloArtInOrdini)
        Me.frmImporta.Controls.Add(Me.chkIgnoraMsgEsistenti)
        Me.frmImporta.Controls.Add(Me.txtPercorsoConti)
        Me.frmImporta.Controls.Add(Me.chkIgnoraVariazDenomiazione)
        Me.frmImporta.Controls.Add(Me.chkAggiornaConti)
        Me.frmImporta.Controls.Add(Me.chkNumerazioneOrdini)
        Me.frmImporta.Controls.Add(Me.cmdImport)
        Me.frmImporta.Controls.Add(Me.cmdPercorsoConti)
        Me.frmImporta.Controls.Add(Me.cmdPercorsoOrdini)
        Me.frmImporta.Controls.Add(Me.cmbRegistro)
        Me.frmImporta.Controls.Add(Me.frameHelp)
        Me.frmImporta.Controls.Add(Me.cmdPercorsoArticoli)
        Me.frmImporta.Controls.Add(Me.chkAggiornaArticoli)
        Me.frmImporta.Controls.Add(Me.flexConti)
        Me.frmImporta.Controls.Add(Me.flexOrdini)
        Me.frmImporta.Controls.Add(Me.flexArticoli)
        Me.frmImporta.Controls.Add(Me.ImageArticoliOK)
        Me.frmImporta.Controls.Add(Me.Label1)
        Me.frmImporta.Controls.Add(Me.Label2)
        Me.frmImporta.Controls.Add(Me.imageContiOK)
        Me.frmImporta.Controls.Add(Me.ImageOrdiniOK)
        Me.frmImporta.Controls.Add(Me.imageContiError)
        Me.frmImporta.Controls.Add(Me.imageOrdiniError)
        Me.frmImporta.Controls.Add(Me.Label3)
        Me.frmImporta.Controls.Add(Me.ImageArticoliError)
        Me.frmImporta.Controls.Add(Me.Label4)
        Me.frmImporta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmImporta.ForeColor = System.Drawing.Color.Black
        Me.frmImporta.Location = New System.Drawing.Point(6, 6)
        Me.frmImporta.Name = "frmImporta"
        Me.frmImporta.Padding = New System.Windows.Forms.Padding(0)
        Me.frmImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmImporta.Size = New System.Drawing.Size(783, 273)
        Me.frmImporta.TabIndex = 1
        Me.frmImporta.TabStop = False
        Me.frmImporta.Text = "Caricamento Anagrafiche"
        '
        'txtPercorsoArticoli
        '
        Me.txtPercorsoArticoli.AllowEmptyDateTextValue = False
        Me.txtPercorsoArticoli.AllowNegative = False
        Me.txtPercorsoArticoli.AutoTab = False
        Me.txtPercorsoArticoli.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoArticoli.BP = False
        Me.txtPercorsoArticoli.CMcopy = "Copia"
        Me.txtPercorsoArticoli.CMcut = "Taglia"
        Me.txtPercorsoArticoli.CMdel = "Cancella"
        Me.txtPercorsoArticoli.CMpaste = "Incolla"
        Me.txtPercorsoArticoli.CtlEnabled = True
        Me.txtPercorsoArticoli.DecimalPlaces = 0
        Me.txtPercorsoArticoli.DecimalSign = ","
        Me.txtPercorsoArticoli.ErrorBeep = False
        Me.txtPercorsoArticoli.Flash = False
        Me.txtPercorsoArticoli.InputType = mrTextbox.mrTextbox._IType.A_Default
        Me.txtPercorsoArticoli.IsTextToBeSelected = False
        Me.txtPercorsoArticoli.Location = New System.Drawing.Point(192, 60)
        Me.txtPercorsoArticoli.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoArticoli.MaxLength = 50
        Me.txtPercorsoArticoli.MaxNumber = 0
        Me.txtPercorsoArticoli.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoArticoli.MinNumber = 0
        Me.txtPercorsoArticoli.mrAlignment = 0
        Me.txtPercorsoArticoli.mrAppearance = 0
        Me.txtPercorsoArticoli.mrBorderStyle = 2
        Me.txtPercorsoArticoli.mrTextType = 0
        Me.txtPercorsoArticoli.Name = "txtPercorsoArticoli"
        Me.txtPercorsoArticoli.NegativeAllowed = False
        Me.txtPercorsoArticoli.NumericEmptyIsNotZero = False
        Me.txtPercorsoArticoli.Range = False
        Me.txtPercorsoArticoli.RangeMax = 0R
        Me.txtPercorsoArticoli.RangeMin = 0R
        Me.txtPercorsoArticoli.ShortcutsEnabled = False
        Me.txtPercorsoArticoli.ShowCalendar = False
        Me.txtPercorsoArticoli.Size = New System.Drawing.Size(409, 21)
        Me.txtPercorsoArticoli.TabIndex = 16
        Me.txtPercorsoArticoli.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtPercorsoArticoli.TriPosition = mrTextbox.mrTextbox._TriPos.LeftOfText
        Me.txtPercorsoArticoli.ValidCharaters = ""
        Me.txtPercorsoArticoli.Value = New Date(2024, 11, 25, 14, 53, 50, 120)
        Me.txtPercorsoArticoli.WhatType = 0
        '
        'txtPercorsoOrdini
        '
        Me.txtPercorsoOrdini.AllowEmptyDateTextValue = False
        Me.txtPercorsoOrdini.AllowNegative = False
        Me.txtPercorsoOrdini.AutoTab = False
        Me.txtPercorsoOrdini.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoOrdini.BP = False
        Me.txtPercorsoOrdini.CMcopy = "Copia"
        Me.txtPercorsoOrdini.CMcut = "Taglia"
        Me.txtPercorsoOrdini.CMdel = "Cancella"
        Me.txtPercorsoOrdini.CMpaste = "Incolla"
        Me.txtPercorsoOrdini.CtlEnabled = True
        Me.txtPercorsoOrdini.DecimalPlaces = 0
        Me.txtPercorsoOrdini.DecimalSign = ","
        Me.txtPercorsoOrdini.ErrorBeep = False
        Me.txtPercorsoOrdini.Flash = False
        Me.txtPercorsoOrdini.InputType = mrTextbox.mrTextbox._IType.A_Default
        Me.txtPercorsoOrdini.IsTextToBeSelected = False
        Me.txtPercorsoOrdini.Location = New System.Drawing.Point(192, 105)
        Me.txtPercorsoOrdini.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoOrdini.MaxLength = 50
        Me.txtPercorsoOrdini.MaxNumber = 0
        Me.txtPercorsoOrdini.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoOrdini.MinNumber = 0
        Me.txtPercorsoOrdini.mrAlignment = 0
        Me.txtPercorsoOrdini.mrAppearance = 0
        Me.txtPercorsoOrdini.mrBorderStyle = 2
        Me.txtPercorsoOrdini.mrTextType = 0
        Me.txtPercorsoOrdini.Name = "txtPercorsoOrdini"
        Me.txtPercorsoOrdini.NegativeAllowed = False
        Me.txtPercorsoOrdini.NumericEmptyIsNotZero = False
        Me.txtPercorsoOrdini.Range = False
        Me.txtPercorsoOrdini.RangeMax = 0R
        Me.txtPercorsoOrdini.RangeMin = 0R
        Me.txtPercorsoOrdini.ShortcutsEnabled = False
        Me.txtPercorsoOrdini.ShowCalendar = False
        Me.txtPercorsoOrdini.Size = New System.Drawing.Size(409, 21)
        Me.txtPercorsoOrdini.TabIndex = 14
        Me.txtPercorsoOrdini.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtPercorsoOrdini.TriPosition = mrTextbox.mrTextbox._TriPos.LeftOfText
        Me.txtPercorsoOrdini.ValidCharaters = ""
        Me.txtPercorsoOrdini.Value = New Date(2024, 11, 25, 14, 53, 50, 124)
        Me.txtPercorsoOrdini.WhatType = 0
        '
        'chkIgnoraMsgEsistenti
        '
        Me.chkIgnoraMsgEsistenti.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoraMsgEsistenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoraMsgEsistenti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoraMsgEsistenti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIgnoraMsgEsistenti.Location = New System.Drawing.Point(192, 145)
        Me.chkIgnoraMsgEsistenti.Name = "chkIgnoraMsgEsistenti"
        Me.chkIgnoraMsgEsistenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoraMsgEsistenti.Size = New System.Drawing.Size(305, 17)
        Me.chkIgnoraMsgEsistenti.TabIndex = 31
        Me.chkIgnoraMsgEsistenti.Text = "Ignora errori campi testo troppo lunghi"
        Me.chkIgnoraMsgEsistenti.UseVisualStyleBackColor = False
        '
        'txtPercorsoConti
        '
        Me.txtPercorsoConti.AllowEmptyDateTextValue = False
        Me.txtPercorsoConti.AllowNegative = False
        Me.txtPercorsoConti.AutoTab = False
        Me.txtPercorsoConti.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoConti.BP = False
        Me.txtPercorsoConti.CMcopy = "Copia"
        Me.txtPercorsoConti.CMcut = "Taglia"
        Me.txtPercorsoConti.CMdel = "Cancella"
        Me.txtPercorsoConti.CMpaste = "Incolla"
        Me.txtPercorsoConti.CtlEnabled = True
        Me.txtPercorsoConti.DecimalPlaces = 0
        Me.txtPercorsoConti.DecimalSign = ","
        Me.txtPercorsoConti.ErrorBeep = False
        Me.txtPercorsoConti.Flash = False
        Me.txtPercorsoConti.InputType = mrTextbox.mrTextbox._IType.A_Default
        Me.txtPercorsoConti.IsTextToBeSelected = False
        Me.txtPercorsoConti.Location = New System.Drawing.Point(192, 16)
        Me.txtPercorsoConti.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoConti.MaxLength = 50
        Me.txtPercorsoConti.MaxNumber = 0
        Me.txtPercorsoConti.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoConti.MinNumber = 0
        Me.txtPercorsoConti.mrAlignment = 0
        Me.txtPercorsoConti.mrAppearance = 0
        Me.txtPercorsoConti.mrBorderStyle = 2
        Me.txtPercorsoConti.mrTextType = 0
        Me.txtPercorsoConti.Name = "txtPercorsoConti"
        Me.txtPercorsoConti.NegativeAllowed = False
        Me.txtPercorsoConti.NumericEmptyIsNotZero = False
        Me.txtPercorsoConti.Range = False
        Me.txtPercorsoConti.RangeMax = 0R
        Me.txtPercorsoConti.RangeMin = 0R
        Me.txtPercorsoConti.ShortcutsEnabled = False
        Me.txtPercorsoConti.ShowCalendar = False
        Me.txtPercorsoConti.Size = New System.Drawing.Size(409, 21)
        Me.txtPercorsoConti.TabIndex = 12
        Me.txtPercorsoConti.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtPercorsoConti.TriPosition = mrTextbox.mrTextbox._TriPos.LeftOfText
        Me.txtPercorsoConti.ValidCharaters = ""
        Me.txtPercorsoConti.Value = New Date(2024, 11, 25, 14, 53, 50, 129)
        Me.txtPercorsoConti.WhatType = 0
        '
        'chkIgnoraVariazDenomiazione
        '
        Me.chkIgnoraVariazDenomiazione.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoraVariazDenomiazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoraVariazDenomiazione.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoraVariazDenomiazione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIgnoraVariazDenomiazione.Location = New System.Drawing.Point(408, 40)
        Me.chkIgnoraVariazDenomiazione.Name = "chkIgnoraVariazDenomiazione"
        Me.chkIgnoraVariazDenomiazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoraVariazDenomiazione.Size = New System.Drawing.Size(221, 17)
        Me.chkIgnoraVariazDenomiazione.TabIndex = 30
        Me.chkIgnoraVariazDenomiazione.Text = "Ignora variaz. Denomin."
        Me.chkIgnoraVariazDenomiazione.UseVisualStyleBackColor = False
        '
        'chkAggiornaConti
        '
        Me.chkAggiornaConti.BackColor = System.Drawing.Color.Transparent
        Me.chkAggiornaConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAggiornaConti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAggiornaConti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAggiornaConti.Location = New System.Drawing.Point(192, 39)
        Me.chkAggiornaConti.Name = "chkAggiornaConti"
        Me.chkAggiornaConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAggiornaConti.Size = New System.Drawing.Size(201, 17)
        Me.chkAggiornaConti.TabIndex = 25
        Me.chkAggiornaConti.Text = "Aggiorna Conti di eventi esistenti"
        Me.chkAggiornaConti.UseVisualStyleBackColor = False
        '
        'chkNumerazioneOrdini
        '
        Me.chkNumerazioneOrdini.BackColor = System.Drawing.Color.Transparent
        Me.chkNumerazioneOrdini.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumerazioneOrdini.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumerazioneOrdini.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumerazioneOrdini.Location = New System.Drawing.Point(192, 129)
        Me.chkNumerazioneOrdini.Name = "chkNumerazioneOrdini"
        Me.chkNumerazioneOrdini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumerazioneOrdini.Size = New System.Drawing.Size(353, 17)
        Me.chkNumerazioneOrdini.TabIndex = 22
        Me.chkNumerazioneOrdini.Text = "Mantiene la numerazione dei Documenti (in caso di importazione)"
        Me.chkNumerazioneOrdini.UseVisualStyleBackColor = False
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.White
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Image = CType(resources.GetObject("cmdImport.Image"), System.Drawing.Image)
        Me.cmdImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImport.Location = New System.Drawing.Point(646, 212)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(126, 43)
        Me.cmdImport.TabIndex = 13
        Me.cmdImport.Text = "Importa"
        Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'cmdPercorsoConti
        '
        Me.cmdPercorsoConti.BackColor = System.Drawing.Color.White
        Me.cmdPercorsoConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoConti.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoConti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoConti.Location = New System.Drawing.Point(606, 16)
        Me.cmdPercorsoConti.Name = "cmdPercorsoConti"
        Me.cmdPercorsoConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoConti.Size = New System.Drawing.Size(26, 21)
        Me.cmdPercorsoConti.TabIndex = 11
        Me.cmdPercorsoConti.Text = "..."
        Me.cmdPercorsoConti.UseVisualStyleBackColor = False
        '
        'cmdPercorsoOrdini
        '
        Me.cmdPercorsoOrdini.BackColor = System.Drawing.Color.White
        Me.cmdPercorsoOrdini.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoOrdini.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoOrdini.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoOrdini.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoOrdini.Location = New System.Drawing.Point(606, 105)
        Me.cmdPercorsoOrdini.Name = "cmdPercorsoOrdini"
        Me.cmdPercorsoOrdini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoOrdini.Size = New System.Drawing.Size(26, 21)
        Me.cmdPercorsoOrdini.TabIndex = 10
        Me.cmdPercorsoOrdini.Text = "..."
        Me.cmdPercorsoOrdini.UseVisualStyleBackColor = False
        '
        'cmbRegistro
        '
        Me.cmbRegistro.BackColor = System.Drawing.SystemColors.Window
        Me.cmbRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegistro.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegistro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRegistro.Location = New System.Drawing.Point(192, 169)
        Me.cmbRegistro.Name = "cmbRegistro"
        Me.cmbRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRegistro.Size = New System.Drawing.Size(55, 21)
        Me.cmbRegistro.TabIndex = 7
        Me.cmbRegistro.Text = ""
        '
        'frameHelp
        '
        Me.frameHelp.BackColor = System.Drawing.Color.Transparent
        Me.frameHelp.Controls.Add(Me.lblHelp2)
        Me.frameHelp.Controls.Add(Me.lblHelp)
        Me.frameHelp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameHelp.ForeColor = System.Drawing.Color.Black
        Me.frameHelp.Location = New System.Drawing.Point(8, 200)
        Me.frameHelp.Name = "frameHelp"
        Me.frameHelp.Padding = New System.Windows.Forms.Padding(0)
        Me.frameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameHelp.Size = New System.Drawing.Size(561, 73)
        Me.frameHelp.TabIndex = 4
        Me.frameHelp.TabStop = False
        Me.frameHelp.Text = "Informazioni"
        '
        'lblHelp2
        '
        Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp2.ForeColor = System.Drawing.Color.Black
        Me.lblHelp2.Location = New System.Drawing.Point(8, 34)
        Me.lblHelp2.Name = "lblHelp2"
        Me.lblHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp2.Size = New System.Drawing.Size(545, 33)
        Me.lblHelp2.TabIndex = 6
        Me.lblHelp2.Text = "Sullo stesso PC sono presenti manuale in pdf ed il programma di riferimento."
        Me.lblHelp2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.Black
        Me.lblHelp.Location = New System.Drawing.Point(8, 18)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(545, 17)
        Me.lblHelp.TabIndex = 5
        Me.lblHelp.Text = "Per l'Importazione fare riferimento al manuale (contenuto in doc dello shared)."
        Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdPercorsoArticoli
        '
        Me.cmdPercorsoArticoli.BackColor = System.Drawing.Color.White
        Me.cmdPercorsoArticoli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoArticoli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoArticoli.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoArticoli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoArticoli.Location = New System.Drawing.Point(606, 60)
        Me.cmdPercorsoArticoli.Name = "cmdPercorsoArticoli"
        Me.cmdPercorsoArticoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoArticoli.Size = New System.Drawing.Size(26, 21)
        Me.cmdPercorsoArticoli.TabIndex = 3
        Me.cmdPercorsoArticoli.Text = "..."
        Me.cmdPercorsoArticoli.UseVisualStyleBackColor = False
        '
        'chkAggiornaArticoli
        '
        Me.chkAggiornaArticoli.BackColor = System.Drawing.Color.Transparent
        Me.chkAggiornaArticoli.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAggiornaArticoli.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAggiornaArticoli.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAggiornaArticoli.Location = New System.Drawing.Point(192, 84)
        Me.chkAggiornaArticoli.Name = "chkAggiornaArticoli"
        Me.chkAggiornaArticoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAggiornaArticoli.Size = New System.Drawing.Size(257, 17)
        Me.chkAggiornaArticoli.TabIndex = 2
        Me.chkAggiornaArticoli.Text = "Aggiorna Anagrafica Articoli (Esistenti)"
        Me.chkAggiornaArticoli.UseVisualStyleBackColor = False
        '
        'flexConti
        '
        Me.flexConti.AllowUserToAddRows = False
        Me.flexConti.AllowUserToDeleteRows = False
        Me.flexConti.AllowUserToResizeColumns = False
        Me.flexConti.AllowUserToResizeRows = False
        Me.flexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexConti.CausesValidation = False
        Me.flexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexConti.ClipSeparators = ""
        Me.flexConti.ColSel = 0
        Me.flexConti.ColumCount = 0
        Me.flexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexConti.DecimalSeparator = ","
        Me.flexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexConti.EnableHeadersVisualStyles = False
        Me.flexConti.ExtendLastCol = False
        Me.flexConti.FixedCols = 0
        Me.flexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexConti.IsNewTable = False
        Me.flexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexConti.LeftCol = 0
        Me.flexConti.Location = New System.Drawing.Point(683, 97)
        Me.flexConti.Name = "flexConti"
        Me.flexConti.NextCurrentCol = -1
        Me.flexConti.NextCurrentRow = -1
        Me.flexConti.OnEnterGoNextCol = True
        Me.flexConti.Row = 0
        Me.flexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexConti.RowHeadersVisible = False
        Me.flexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexConti.RowSel = 0
        Me.flexConti.ScrollTrack = True
        Me.flexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexConti.SetGridStyle = 7
        Me.flexConti.ShowCellToolTips = False
        Me.flexConti.Size = New System.Drawing.Size(89, 33)
        Me.flexConti.StandardTab = True
        Me.flexConti.StopPaint = False
        Me.flexConti.TabIndex = 8
        Me.flexConti.Visible = False
        '
        'flexOrdini
        '
        Me.flexOrdini.AllowUserToAddRows = False
        Me.flexOrdini.AllowUserToDeleteRows = False
        Me.flexOrdini.AllowUserToResizeColumns = False
        Me.flexOrdini.AllowUserToResizeRows = False
        Me.flexOrdini.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexOrdini.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexOrdini.CausesValidation = False
        Me.flexOrdini.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexOrdini.ClipSeparators = ""
        Me.flexOrdini.ColSel = 0
        Me.flexOrdini.ColumCount = 0
        Me.flexOrdini.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexOrdini.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexOrdini.DecimalSeparator = ","
        Me.flexOrdini.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexOrdini.EnableHeadersVisualStyles = False
        Me.flexOrdini.ExtendLastCol = False
        Me.flexOrdini.FixedCols = 0
        Me.flexOrdini.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexOrdini.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexOrdini.IsNewTable = False
        Me.flexOrdini.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexOrdini.LeftCol = 0
        Me.flexOrdini.Location = New System.Drawing.Point(592, 184)
        Me.flexOrdini.Name = "flexOrdini"
        Me.flexOrdini.NextCurrentCol = -1
        Me.flexOrdini.NextCurrentRow = -1
        Me.flexOrdini.OnEnterGoNextCol = True
        Me.flexOrdini.Row = 0
        Me.flexOrdini.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexOrdini.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexOrdini.RowHeadersVisible = False
        Me.flexOrdini.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexOrdini.RowSel = 0
        Me.flexOrdini.ScrollTrack = True
        Me.flexOrdini.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexOrdini.SetGridStyle = 7
        Me.flexOrdini.ShowCellToolTips = False
        Me.flexOrdini.Size = New System.Drawing.Size(49, 65)
        Me.flexOrdini.StandardTab = True
        Me.flexOrdini.StopPaint = False
        Me.flexOrdini.TabIndex = 15
        Me.flexOrdini.Visible = False
        '
        'flexArticoli
        '
        Me.flexArticoli.AllowUserToAddRows = False
        Me.flexArticoli.AllowUserToDeleteRows = False
        Me.flexArticoli.AllowUserToResizeColumns = False
        Me.flexArticoli.AllowUserToResizeRows = False
        Me.flexArticoli.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexArticoli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexArticoli.CausesValidation = False
        Me.flexArticoli.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexArticoli.ClipSeparators = ""
        Me.flexArticoli.ColSel = 0
        Me.flexArticoli.ColumCount = 0
        Me.flexArticoli.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexArticoli.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexArticoli.DecimalSeparator = ","
        Me.flexArticoli.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexArticoli.EnableHeadersVisualStyles = False
        Me.flexArticoli.ExtendLastCol = False
        Me.flexArticoli.FixedCols = 0
        Me.flexArticoli.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexArticoli.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexArticoli.IsNewTable = False
        Me.flexArticoli.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexArticoli.LeftCol = 0
        Me.flexArticoli.Location = New System.Drawing.Point(684, 56)
        Me.flexArticoli.Name = "flexArticoli"
        Me.flexArticoli.NextCurrentCol = -1
        Me.flexArticoli.NextCurrentRow = -1
        Me.flexArticoli.OnEnterGoNextCol = True
        Me.flexArticoli.Row = 0
        Me.flexArticoli.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexArticoli.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.flexArticoli.RowHeadersVisible = False
        Me.flexArticoli.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexArticoli.RowSel = 0
        Me.flexArticoli.ScrollTrack = True
        Me.flexArticoli.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexArticoli.SetGridStyle = 7
        Me.flexArticoli.ShowCellToolTips = False
        Me.flexArticoli.Size = New System.Drawing.Size(89, 33)
        Me.flexArticoli.StandardTab = True
        Me.flexArticoli.StopPaint = False
        Me.flexArticoli.TabIndex = 17
        Me.flexArticoli.Visible = False
        '
        'ImageArticoliOK
        '
        Me.ImageArticoliOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageArticoliOK.Image = CType(resources.GetObject("ImageArticoliOK.Image"), System.Drawing.Image)
        Me.ImageArticoliOK.Location = New System.Drawing.Point(168, 60)
        Me.ImageArticoliOK.Name = "ImageArticoliOK"
        Me.ImageArticoliOK.Size = New System.Drawing.Size(24, 24)
        Me.ImageArticoliOK.TabIndex = 33
        Me.ImageArticoliOK.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(148, 17)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Percorso Conti:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(153, 17)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Percorso Numerazione:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imageContiOK
        '
        Me.imageContiOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageContiOK.Image = CType(resources.GetObject("imageContiOK.Image"), System.Drawing.Image)
        Me.imageContiOK.Location = New System.Drawing.Point(168, 16)
        Me.imageContiOK.Name = "imageContiOK"
        Me.imageContiOK.Size = New System.Drawing.Size(24, 24)
        Me.imageContiOK.TabIndex = 34
        Me.imageContiOK.TabStop = False
        '
        'ImageOrdiniOK
        '
        Me.ImageOrdiniOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageOrdiniOK.Image = CType(resources.GetObject("ImageOrdiniOK.Image"), System.Drawing.Image)
        Me.ImageOrdiniOK.Location = New System.Drawing.Point(168, 105)
        Me.ImageOrdiniOK.Name = "ImageOrdiniOK"
        Me.ImageOrdiniOK.Size = New System.Drawing.Size(24, 24)
        Me.ImageOrdiniOK.TabIndex = 35
        Me.ImageOrdiniOK.TabStop = False
        '
        'imageContiError
        '
        Me.imageContiError.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageContiError.Image = CType(resources.GetObject("imageContiError.Image"), System.Drawing.Image)
        Me.imageContiError.Location = New System.Drawing.Point(160, 16)
        Me.imageContiError.Name = "imageContiError"
        Me.imageContiError.Size = New System.Drawing.Size(24, 24)
        Me.imageContiError.TabIndex = 36
        Me.imageContiError.TabStop = False
        '
        'imageOrdiniError
        '
        Me.imageOrdiniError.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageOrdiniError.Image = CType(resources.GetObject("imageOrdiniError.Image"), System.Drawing.Image)
        Me.imageOrdiniError.Location = New System.Drawing.Point(160, 105)
        Me.imageOrdiniError.Name = "imageOrdiniError"
        Me.imageOrdiniError.Size = New System.Drawing.Size(24, 24)
        Me.imageOrdiniError.TabIndex = 37
        Me.imageOrdiniError.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(4, 171)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(187, 17)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Registro Carico/Scarico:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImageArticoliError
        '
        Me.ImageArticoliError.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageArticoliError.Image = CType(resources.GetObject("ImageArticoliError.Image"), System.Drawing.Image)
        Me.ImageArticoliError.Location = New System.Drawing.Point(160, 60)
        Me.ImageArticoliError.Name = "ImageArticoliError"
        Me.ImageArticoliError.Size = New System.Drawing.Size(24, 24)
        Me.ImageArticoliError.TabIndex = 38
        Me.ImageArticoliError.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(6, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(153, 17)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Percorso Articoli:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(12, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 41)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 516)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(839, 22)
        Me.StatusBar1.TabIndex = 0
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Anomalie"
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
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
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
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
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
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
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
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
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
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControlImporta
        '
        Me.TabControlImporta.Controls.Add(Me.TabPageJSON)
        Me.TabControlImporta.Controls.Add(Me.TabPageCSV)
        Me.TabControlImporta.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlImporta.ItemSize = New System.Drawing.Size(128, 24)
        Me.TabControlImporta.Location = New System.Drawing.Point(12, 91)
        Me.TabControlImporta.Name = "TabControlImporta"
        Me.TabControlImporta.SelectedIndex = 0
        Me.TabControlImporta.Size = New System.Drawing.Size(799, 314)
        Me.TabControlImporta.TabIndex = 27
        '
        'TabPageJSON
        '
        Me.TabPageJSON.BackColor = System.Drawing.Color.LightGray
        Me.TabPageJSON.Controls.Add(Me.chkRicercaClientiNeiMastri)
        Me.TabPageJSON.Controls.Add(Me.chkInvertiColli)
        Me.TabPageJSON.Controls.Add(Me.btnJSON)
        Me.TabPageJSON.Controls.Add(Me.cmbMastroCliente)
        Me.TabPageJSON.Controls.Add(Me.Label7)
        Me.TabPageJSON.Controls.Add(Me.chkSoloArtInOrdini_JSON)
        Me.TabPageJSON.Controls.Add(Me.chkIgnoraMsgEsistenti_JSON)
        Me.TabPageJSON.Controls.Add(Me.chkIgnoraVariazDenomiazione_JSON)
        Me.TabPageJSON.Controls.Add(Me.chkAggiornaConti_JSON)
        Me.TabPageJSON.Controls.Add(Me.chkNumerazioneOrdini_JSON)
        Me.TabPageJSON.Controls.Add(Me.cmdImport_JSON)
        Me.TabPageJSON.Controls.Add(Me.cmbRegistro_JSON)
        Me.TabPageJSON.Controls.Add(Me.chkAggiornaArticoli_JSON)
        Me.TabPageJSON.Controls.Add(Me.Label6)
        Me.TabPageJSON.Controls.Add(Me.imageJSONOK)
        Me.TabPageJSON.Controls.Add(Me.txtPercorsoJSON)
        Me.TabPageJSON.Controls.Add(Me.cmdPercorsoJSON)
        Me.TabPageJSON.Controls.Add(Me.Label5)
        Me.TabPageJSON.Controls.Add(Me.imageJSONError)
        Me.TabPageJSON.Location = New System.Drawing.Point(4, 28)
        Me.TabPageJSON.Name = "TabPageJSON"
        Me.TabPageJSON.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageJSON.Size = New System.Drawing.Size(791, 282)
        Me.TabPageJSON.TabIndex = 0
        Me.TabPageJSON.Text = "Importazione JSON"
        '
        'chkRicercaClientiNeiMastri
        '
        Me.chkRicercaClientiNeiMastri.BackColor = System.Drawing.Color.Transparent
        Me.chkRicercaClientiNeiMastri.Checked = True
        Me.chkRicercaClientiNeiMastri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRicercaClientiNeiMastri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRicercaClientiNeiMastri.Enabled = False
        Me.chkRicercaClientiNeiMastri.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.chkRicercaClientiNeiMastri.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRicercaClientiNeiMastri.Location = New System.Drawing.Point(196, 255)
        Me.chkRicercaClientiNeiMastri.Name = "chkRicercaClientiNeiMastri"
        Me.chkRicercaClientiNeiMastri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRicercaClientiNeiMastri.Size = New System.Drawing.Size(337, 21)
        Me.chkRicercaClientiNeiMastri.TabIndex = 224
        Me.chkRicercaClientiNeiMastri.Text = "Ricerca e carica i clienti nei Mastri (se non contabilizzati)."
        Me.chkRicercaClientiNeiMastri.UseVisualStyleBackColor = False
        '
        'chkInvertiColli
        '
        Me.chkInvertiColli.BackColor = System.Drawing.Color.Transparent
        Me.chkInvertiColli.Checked = True
        Me.chkInvertiColli.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInvertiColli.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInvertiColli.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInvertiColli.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkInvertiColli.Location = New System.Drawing.Point(196, 63)
        Me.chkInvertiColli.Name = "chkInvertiColli"
        Me.chkInvertiColli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInvertiColli.Size = New System.Drawing.Size(578, 17)
        Me.chkInvertiColli.TabIndex = 50
        Me.chkInvertiColli.Text = "Inverti valori trovati in CODICE COLLI (da testo a numerocartella e viceversa)"
        Me.chkInvertiColli.UseVisualStyleBackColor = False
        '
        'btnJSON
        '
        Me.btnJSON.BackColor = System.Drawing.Color.White
        Me.btnJSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnJSON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnJSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnJSON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnJSON.Image = CType(resources.GetObject("btnJSON.Image"), System.Drawing.Image)
        Me.btnJSON.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnJSON.Location = New System.Drawing.Point(6, 46)
        Me.btnJSON.Name = "btnJSON"
        Me.btnJSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnJSON.Size = New System.Drawing.Size(82, 35)
        Me.btnJSON.TabIndex = 49
        Me.btnJSON.Text = "JSON"
        Me.btnJSON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnJSON.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnJSON.UseVisualStyleBackColor = False
        '
        'cmbMastroCliente
        '
        Me.cmbMastroCliente.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMastroCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMastroCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMastroCliente.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMastroCliente.Location = New System.Drawing.Point(196, 232)
        Me.cmbMastroCliente.Name = "cmbMastroCliente"
        Me.cmbMastroCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMastroCliente.Size = New System.Drawing.Size(220, 21)
        Me.cmbMastroCliente.TabIndex = 47
        Me.cmbMastroCliente.Text = ""
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 234)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(187, 17)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Mastro Clienti:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIgnoraMsgEsistenti_JSON
        '
        Me.chkIgnoraMsgEsistenti_JSON.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoraMsgEsistenti_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoraMsgEsistenti_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoraMsgEsistenti_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIgnoraMsgEsistenti_JSON.Location = New System.Drawing.Point(196, 154)
        Me.chkIgnoraMsgEsistenti_JSON.Name = "chkIgnoraMsgEsistenti_JSON"
        Me.chkIgnoraMsgEsistenti_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoraMsgEsistenti_JSON.Size = New System.Drawing.Size(305, 17)
        Me.chkIgnoraMsgEsistenti_JSON.TabIndex = 45
        Me.chkIgnoraMsgEsistenti_JSON.Text = "Ignora errori campi testo troppo lunghi"
        Me.chkIgnoraMsgEsistenti_JSON.UseVisualStyleBackColor = False
        '
        'chkIgnoraVariazDenomiazione_JSON
        '
        Me.chkIgnoraVariazDenomiazione_JSON.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoraVariazDenomiazione_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoraVariazDenomiazione_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoraVariazDenomiazione_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIgnoraVariazDenomiazione_JSON.Location = New System.Drawing.Point(412, 41)
        Me.chkIgnoraVariazDenomiazione_JSON.Name = "chkIgnoraVariazDenomiazione_JSON"
        Me.chkIgnoraVariazDenomiazione_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoraVariazDenomiazione_JSON.Size = New System.Drawing.Size(221, 17)
        Me.chkIgnoraVariazDenomiazione_JSON.TabIndex = 44
        Me.chkIgnoraVariazDenomiazione_JSON.Text = "Ignora variaz. Denomin."
        Me.chkIgnoraVariazDenomiazione_JSON.UseVisualStyleBackColor = False
        '
        'chkAggiornaConti_JSON
        '
        Me.chkAggiornaConti_JSON.BackColor = System.Drawing.Color.Transparent
        Me.chkAggiornaConti_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAggiornaConti_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAggiornaConti_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAggiornaConti_JSON.Location = New System.Drawing.Point(196, 40)
        Me.chkAggiornaConti_JSON.Name = "chkAggiornaConti_JSON"
        Me.chkAggiornaConti_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAggiornaConti_JSON.Size = New System.Drawing.Size(201, 17)
        Me.chkAggiornaConti_JSON.TabIndex = 43
        Me.chkAggiornaConti_JSON.Text = "Aggiorna Conti di eventi esistenti"
        Me.chkAggiornaConti_JSON.UseVisualStyleBackColor = False
        '
        'chkNumerazioneOrdini_JSON
        '
        Me.chkNumerazioneOrdini_JSON.BackColor = System.Drawing.Color.Transparent
        Me.chkNumerazioneOrdini_JSON.Checked = True
        Me.chkNumerazioneOrdini_JSON.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumerazioneOrdini_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumerazioneOrdini_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumerazioneOrdini_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumerazioneOrdini_JSON.Location = New System.Drawing.Point(196, 110)
        Me.chkNumerazioneOrdini_JSON.Name = "chkNumerazioneOrdini_JSON"
        Me.chkNumerazioneOrdini_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumerazioneOrdini_JSON.Size = New System.Drawing.Size(392, 17)
        Me.chkNumerazioneOrdini_JSON.TabIndex = 42
        Me.chkNumerazioneOrdini_JSON.Text = "Mantiene la numerazione dei Documenti (in caso di importazione)\"
        Me.chkNumerazioneOrdini_JSON.UseVisualStyleBackColor = False
        '
        'cmdImport_JSON
        '
        Me.cmdImport_JSON.BackColor = System.Drawing.Color.White
        Me.cmdImport_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport_JSON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport_JSON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport_JSON.Image = CType(resources.GetObject("cmdImport_JSON.Image"), System.Drawing.Image)
        Me.cmdImport_JSON.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImport_JSON.Location = New System.Drawing.Point(610, 220)
        Me.cmdImport_JSON.Name = "cmdImport_JSON"
        Me.cmdImport_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport_JSON.Size = New System.Drawing.Size(126, 43)
        Me.cmdImport_JSON.TabIndex = 40
        Me.cmdImport_JSON.Text = "Importa"
        Me.cmdImport_JSON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImport_JSON.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImport_JSON.UseVisualStyleBackColor = False
        '
        'cmbRegistro_JSON
        '
        Me.cmbRegistro_JSON.BackColor = System.Drawing.SystemColors.Window
        Me.cmbRegistro_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegistro_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegistro_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRegistro_JSON.Location = New System.Drawing.Point(196, 199)
        Me.cmbRegistro_JSON.Name = "cmbRegistro_JSON"
        Me.cmbRegistro_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRegistro_JSON.Size = New System.Drawing.Size(55, 21)
        Me.cmbRegistro_JSON.TabIndex = 39
        Me.cmbRegistro_JSON.Text = ""
        '
        'chkAggiornaArticoli_JSON
        '
        Me.chkAggiornaArticoli_JSON.BackColor = System.Drawing.Color.Transparent
        Me.chkAggiornaArticoli_JSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAggiornaArticoli_JSON.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAggiornaArticoli_JSON.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAggiornaArticoli_JSON.Location = New System.Drawing.Point(196, 133)
        Me.chkAggiornaArticoli_JSON.Name = "chkAggiornaArticoli_JSON"
        Me.chkAggiornaArticoli_JSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAggiornaArticoli_JSON.Size = New System.Drawing.Size(257, 17)
        Me.chkAggiornaArticoli_JSON.TabIndex = 38
        Me.chkAggiornaArticoli_JSON.Text = "Aggiorna Anagrafica Articoli (Esistenti)"
        Me.chkAggiornaArticoli_JSON.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 201)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(187, 17)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "Registro Carico/Scarico:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imageJSONOK
        '
        Me.imageJSONOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageJSONOK.Image = CType(resources.GetObject("imageJSONOK.Image"), System.Drawing.Image)
        Me.imageJSONOK.Location = New System.Drawing.Point(172, 12)
        Me.imageJSONOK.Name = "imageJSONOK"
        Me.imageJSONOK.Size = New System.Drawing.Size(24, 24)
        Me.imageJSONOK.TabIndex = 35
        Me.imageJSONOK.TabStop = False
        Me.imageJSONOK.Visible = False
        '
        'txtPercorsoJSON
        '
        Me.txtPercorsoJSON.AllowEmptyDateTextValue = False
        Me.txtPercorsoJSON.AllowNegative = False
        Me.txtPercorsoJSON.AutoTab = False
        Me.txtPercorsoJSON.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoJSON.BP = False
        Me.txtPercorsoJSON.CMcopy = "Copia"
        Me.txtPercorsoJSON.CMcut = "Taglia"
        Me.txtPercorsoJSON.CMdel = "Cancella"
        Me.txtPercorsoJSON.CMpaste = "Incolla"
        Me.txtPercorsoJSON.CtlEnabled = True
        Me.txtPercorsoJSON.DecimalPlaces = 0
        Me.txtPercorsoJSON.DecimalSign = ","
        Me.txtPercorsoJSON.ErrorBeep = False
        Me.txtPercorsoJSON.Flash = False
        Me.txtPercorsoJSON.InputType = mrTextbox.mrTextbox._IType.A_Default
        Me.txtPercorsoJSON.IsTextToBeSelected = False
        Me.txtPercorsoJSON.Location = New System.Drawing.Point(196, 15)
        Me.txtPercorsoJSON.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoJSON.MaxLength = 50
        Me.txtPercorsoJSON.MaxNumber = 0
        Me.txtPercorsoJSON.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoJSON.MinNumber = 0
        Me.txtPercorsoJSON.mrAlignment = 0
        Me.txtPercorsoJSON.mrAppearance = 0
        Me.txtPercorsoJSON.mrBorderStyle = 2
        Me.txtPercorsoJSON.mrTextType = 0
        Me.txtPercorsoJSON.Name = "txtPercorsoJSON"
        Me.txtPercorsoJSON.NegativeAllowed = False
        Me.txtPercorsoJSON.NumericEmptyIsNotZero = False
        Me.txtPercorsoJSON.Range = False
        Me.txtPercorsoJSON.RangeMax = 0R
        Me.txtPercorsoJSON.RangeMin = 0R
        Me.txtPercorsoJSON.ShortcutsEnabled = False
        Me.txtPercorsoJSON.ShowCalendar = False
        Me.txtPercorsoJSON.Size = New System.Drawing.Size(409, 21)
        Me.txtPercorsoJSON.TabIndex = 23
        Me.txtPercorsoJSON.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtPercorsoJSON.TriPosition = mrTextbox.mrTextbox._TriPos.LeftOfText
        Me.txtPercorsoJSON.ValidCharaters = ""
        Me.txtPercorsoJSON.Value = New Date(2024, 11, 25, 14, 53, 50, 280)
        Me.txtPercorsoJSON.WhatType = 0
        '
        'cmdPercorsoJSON
        '
        Me.cmdPercorsoJSON.BackColor = System.Drawing.Color.Honeydew
        Me.cmdPercorsoJSON.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoJSON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoJSON.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoJSON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoJSON.Location = New System.Drawing.Point(610, 6)
        Me.cmdPercorsoJSON.Name = "cmdPercorsoJSON"
        Me.cmdPercorsoJSON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoJSON.Size = New System.Drawing.Size(40, 30)
        Me.cmdPercorsoJSON.TabIndex = 22
        Me.cmdPercorsoJSON.Text = "..."
        Me.cmdPercorsoJSON.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Verdana", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(148, 17)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Percorso JSON:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imageJSONError
        '
        Me.imageJSONError.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageJSONError.Image = CType(resources.GetObject("imageJSONError.Image"), System.Drawing.Image)
        Me.imageJSONError.Location = New System.Drawing.Point(164, 12)
        Me.imageJSONError.Name = "imageJSONError"
        Me.imageJSONError.Size = New System.Drawing.Size(24, 24)
        Me.imageJSONError.TabIndex = 37
        Me.imageJSONError.TabStop = False
        Me.imageJSONError.Visible = False
        '
        'TabPageCSV
        '
        Me.TabPageCSV.BackColor = System.Drawing.Color.LightGray
        Me.TabPageCSV.Controls.Add(Me.frmImporta)
        Me.TabPageCSV.Location = New System.Drawing.Point(4, 28)
        Me.TabPageCSV.Name = "TabPageCSV"
        Me.TabPageCSV.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCSV.Size = New System.Drawing.Size(791, 282)
        Me.TabPageCSV.TabIndex = 1
        Me.TabPageCSV.Text = "Importazione CSV (Json --> CSV)"
        '
        'txtNumDecimali
        '
        Me.txtNumDecimali.AllowEmptyDateTextValue = False
        Me.txtNumDecimali.AllowNegative = True
        Me.txtNumDecimali.AutoTab = False
        Me.txtNumDecimali.BorderColor = System.Drawing.Color.Black
        Me.txtNumDecimali.BP = False
        Me.txtNumDecimali.CMcopy = "Copia"
        Me.txtNumDecimali.CMcut = "Taglia"
        Me.txtNumDecimali.CMdel = "Cancella"
        Me.txtNumDecimali.CMpaste = "Incolla"
        Me.txtNumDecimali.CtlEnabled = True
        Me.txtNumDecimali.DecimalPlaces = 0
        Me.txtNumDecimali.DecimalSign = ","
        Me.txtNumDecimali.Enabled = False
        Me.txtNumDecimali.ErrorBeep = False
        Me.txtNumDecimali.Flash = False
        Me.txtNumDecimali.InputType = mrTextbox.mrTextbox._IType.B_Numeric
        Me.txtNumDecimali.IsTextToBeSelected = False
        Me.txtNumDecimali.Location = New System.Drawing.Point(28, 441)
        Me.txtNumDecimali.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumDecimali.MaxLength = 1
        Me.txtNumDecimali.MaxNumber = 4
        Me.txtNumDecimali.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumDecimali.MinNumber = 0
        Me.txtNumDecimali.mrAlignment = 0
        Me.txtNumDecimali.mrAppearance = 0
        Me.txtNumDecimali.mrBorderStyle = 2
        Me.txtNumDecimali.mrTextType = 1
        Me.txtNumDecimali.Name = "txtNumDecimali"
        Me.txtNumDecimali.NegativeAllowed = True
        Me.txtNumDecimali.NumericEmptyIsNotZero = False
        Me.txtNumDecimali.Range = False
        Me.txtNumDecimali.RangeMax = 4.0R
        Me.txtNumDecimali.RangeMin = 0R
        Me.txtNumDecimali.ShortcutsEnabled = False
        Me.txtNumDecimali.ShowCalendar = False
        Me.txtNumDecimali.Size = New System.Drawing.Size(25, 20)
        Me.txtNumDecimali.TabIndex = 137
        Me.txtNumDecimali.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumDecimali.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNumDecimali.TriPosition = mrTextbox.mrTextbox._TriPos.LeftOfText
        Me.txtNumDecimali.ValidCharaters = ""
        Me.txtNumDecimali.Value = New Date(2024, 7, 15, 11, 1, 44, 539)
        Me.txtNumDecimali.WhatType = 1
        '
        'txtNumDecimali_QTY
        '
        Me.txtNumDecimali_QTY.AllowEmptyDateTextValue = False
        Me.txtNumDecimali_QTY.AllowNegative = True
        Me.txtNumDecimali_QTY.AutoTab = False
        Me.txtNumDecimali_QTY.BorderColor = System.Drawing.Color.Black
        Me.txtNumDecimali_QTY.BP = False
        Me.txtNumDecimali_QTY.CMcopy = "Copia"
        Me.txtNumDecimali_QTY.CMcut = "Taglia"
        Me.txtNumDecimali_QTY.CMdel = "Cancella"
        Me.txtNumDecimali_QTY.CMpaste = "Incolla"
        Me.txtNumDecimali_QTY.CtlEnabled = True
        Me.txtNumDecimali_QTY.DecimalPlaces = 0
        Me.txtNumDecimali_QTY.DecimalSign = ","
        Me.txtNumDecimali_QTY.Enabled = False
        Me.txtNumDecimali_QTY.ErrorBeep = False
        Me.txtNumDecimali_QTY.Flash = False
        Me.txtNumDecimali_QTY.InputType = mrTextbox.mrTextbox._IType.B_Numeric
        Me.txtNumDecimali_QTY.IsTextToBeSelected = False
        Me.txtNumDecimali_QTY.Location = New System.Drawing.Point(27, 411)
        Me.txtNumDecimali_QTY.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumDecimali_QTY.MaxLength = 1
        Me.txtNumDecimali_QTY.MaxNumber = 4
        Me.txtNumDecimali_QTY.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumDecimali_QTY.MinNumber = 0
        Me.txtNumDecimali_QTY.mrAlignment = 0
        Me.txtNumDecimali_QTY.mrAppearance = 0
        Me.txtNumDecimali_QTY.mrBorderStyle = 2
        Me.txtNumDecimali_QTY.mrTextType = 1
        Me.txtNumDecimali_QTY.Name = "txtNumDecimali_QTY"
        Me.txtNumDecimali_QTY.NegativeAllowed = True
        Me.txtNumDecimali_QTY.NumericEmptyIsNotZero = False
        Me.txtNumDecimali_QTY.Range = False
        Me.txtNumDecimali_QTY.RangeMax = 4.0R
        Me.txtNumDecimali_QTY.RangeMin = 0R
        Me.txtNumDecimali_QTY.ShortcutsEnabled = False
        Me.txtNumDecimali_QTY.ShowCalendar = False
        Me.txtNumDecimali_QTY.Size = New System.Drawing.Size(25, 20)
        Me.txtNumDecimali_QTY.TabIndex = 138
        Me.txtNumDecimali_QTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumDecimali_QTY.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNumDecimali_QTY.TriPosition = mrTextbox.mrTextbox._TriPos.LeftOfText
        Me.txtNumDecimali_QTY.ValidCharaters = ""
        Me.txtNumDecimali_QTY.Value = New Date(2024, 7, 15, 11, 1, 44, 548)
        Me.txtNumDecimali_QTY.WhatType = 1
        '
        '_Label8_3
        '
        Me._Label8_3.BackColor = System.Drawing.Color.Transparent
        Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_3.ForeColor = System.Drawing.Color.Black
        Me._Label8_3.Location = New System.Drawing.Point(58, 414)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(441, 17)
        Me._Label8_3.TabIndex = 139
        Me._Label8_3.Text = "numMaxDecimaliQt?:"
        '
        '_Label8_32
        '
        Me._Label8_32.BackColor = System.Drawing.Color.Transparent
        Me._Label8_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_32.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_32.ForeColor = System.Drawing.Color.Black
        Me._Label8_32.Location = New System.Drawing.Point(58, 445)
        Me._Label8_32.Name = "_Label8_32"
        Me._Label8_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_32.Size = New System.Drawing.Size(456, 17)
        Me._Label8_32.TabIndex = 136
        Me._Label8_32.Text = "numMaxDecimaliImporto?:"
        '
        'ImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(839, 538)
        Me.Controls.Add(Me.txtNumDecimali)
        Me.Controls.Add(Me.txtNumDecimali_QTY)
        Me.Controls.Add(Me._Label8_3)
        Me.Controls.Add(Me._Label8_32)
        Me.Controls.Add(Me.TabControlImporta)
        Me.Controls.Add(Me.frameBarradistato)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importazione Anagrafiche Quickmastro NET (InterBusiness,ZetaSoftware,ecc...)"
        Me.frameBarradistato.ResumeLayout(False)
        Me.frmImporta.ResumeLayout(False)
        Me.frmImporta.PerformLayout()
        Me.frameHelp.ResumeLayout(False)
        CType(Me.flexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexOrdini, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexArticoli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageArticoliOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageOrdiniOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageOrdiniError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageArticoliError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.TabControlImporta.ResumeLayout(False)
        Me.TabPageJSON.ResumeLayout(False)
        Me.TabPageJSON.PerformLayout()
        CType(Me.imageJSONOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageJSONError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCSV.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
End Namespace
