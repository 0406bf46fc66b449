Namespace QuickMastro
Partial Class frm_ETS_ComunicazErogazioni
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ETS_ComunicazErogazioni))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP_INTESTAZIONE = New System.Windows.Forms.TabPage()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.RB_PredDaChiInvia = New System.Windows.Forms.RadioButton()
        Me.RB_PredContrib = New System.Windows.Forms.RadioButton()
        Me.txtCodFiscaleIntermediario = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtEmailComunicazioni = New mrTextbox.mrTextbox()
        Me._Label8_1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAnnoRiferimento = New mrTextbox.mrTextbox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RB_TIPOLOGIA_2 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_7 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_6 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_5 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_4 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_3 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_1 = New System.Windows.Forms.RadioButton()
        Me.RB_TIPOLOGIA_0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RB_Requisiti_SI = New System.Windows.Forms.RadioButton()
        Me.RB_Requisiti_NO = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtProvDom = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodFiscaleContrib = New mrTextbox.mrTextbox()
        Me.txtDenominazioneContrib = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtComuneDocFiscale = New mrTextbox.mrTextbox()
        Me._Label8_9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtProtDaSostituire = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProdocolloDaAnnullare = New mrTextbox.mrTextbox()
        Me.OptInvioAnnulla = New System.Windows.Forms.RadioButton()
        Me.OptInvioSosti = New System.Windows.Forms.RadioButton()
        Me.OptInvioOrdi = New System.Windows.Forms.RadioButton()
        Me.btnUscita = New System.Windows.Forms.Button()
        Me.cmdFileEntratel = New System.Windows.Forms.Button()
        Me.TP_EROGAZIONI = New System.Windows.Forms.TabPage()
        Me.btnAddRowsErogati = New System.Windows.Forms.Button()
        Me.btnDelErogazioni = New System.Windows.Forms.Button()
        Me.btnRegistraErogazioni = New System.Windows.Forms.Button()
        Me.btnDeSelezTuttiErogazioni = New System.Windows.Forms.Button()
        Me.btnSelezTuttiErogazioni = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnMaggioreErogati = New System.Windows.Forms.Button()
        Me.btnMinoreErogati = New System.Windows.Forms.Button()
        Me.txtImportoErogati = New mrTextbox.mrTextbox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.flexErogazioni = New UC_FLEXGRID.UC_DataGridView()
        Me.TP_RIMBORSI = New System.Windows.Forms.TabPage()
        Me.btnAddRowsRimborsi = New System.Windows.Forms.Button()
        Me.btnCancellaRimborsi = New System.Windows.Forms.Button()
        Me.btrRegistraRimborsi = New System.Windows.Forms.Button()
        Me.btnDeSelezTuttiRimborsi = New System.Windows.Forms.Button()
        Me.btnSelezTuttiRimborsi = New System.Windows.Forms.Button()
        Me.FrameSel = New System.Windows.Forms.GroupBox()
        Me.btnMaggioreRimborsi = New System.Windows.Forms.Button()
        Me.btnMinoreRimborsi = New System.Windows.Forms.Button()
        Me.txtImportoRimborsi = New mrTextbox.mrTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.flexRimborsi = New UC_FLEXGRID.UC_DataGridView()
        Me.TabControl1.SuspendLayout()
        Me.TP_INTESTAZIONE.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TP_EROGAZIONI.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.flexErogazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_RIMBORSI.SuspendLayout()
        Me.FrameSel.SuspendLayout()
        CType(Me.flexRimborsi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TP_INTESTAZIONE)
        Me.TabControl1.Controls.Add(Me.TP_EROGAZIONI)
        Me.TabControl1.Controls.Add(Me.TP_RIMBORSI)
        Me.TabControl1.ItemSize = New System.Drawing.Size(62, 32)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(989, 560)
        Me.TabControl1.TabIndex = 223
        Me.TabControl1.TabStop = False
        '
        'TP_INTESTAZIONE
        '
        Me.TP_INTESTAZIONE.BackColor = System.Drawing.Color.Silver
        Me.TP_INTESTAZIONE.Controls.Add(Me.btnHelp)
        Me.TP_INTESTAZIONE.Controls.Add(Me.Frame3)
        Me.TP_INTESTAZIONE.Controls.Add(Me.GroupBox5)
        Me.TP_INTESTAZIONE.Controls.Add(Me.GroupBox4)
        Me.TP_INTESTAZIONE.Controls.Add(Me.GroupBox3)
        Me.TP_INTESTAZIONE.Controls.Add(Me.GroupBox2)
        Me.TP_INTESTAZIONE.Controls.Add(Me.GroupBox1)
        Me.TP_INTESTAZIONE.Controls.Add(Me.btnUscita)
        Me.TP_INTESTAZIONE.Controls.Add(Me.cmdFileEntratel)
        Me.TP_INTESTAZIONE.Location = New System.Drawing.Point(4, 36)
        Me.TP_INTESTAZIONE.Name = "TP_INTESTAZIONE"
        Me.TP_INTESTAZIONE.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_INTESTAZIONE.Size = New System.Drawing.Size(981, 520)
        Me.TP_INTESTAZIONE.TabIndex = 0
        Me.TP_INTESTAZIONE.Text = "   Identificativo invio "
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.White
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(743, 472)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(36, 36)
        Me.btnHelp.TabIndex = 72
        Me.btnHelp.TabStop = False
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.RB_PredDaChiInvia)
        Me.Frame3.Controls.Add(Me.RB_PredContrib)
        Me.Frame3.Controls.Add(Me.txtCodFiscaleIntermediario)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(322, 341)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(330, 175)
        Me.Frame3.TabIndex = 71
        Me.Frame3.TabStop = False
        Me.Frame3.Text = " Servizio di identificazione diretta"
        '
        'RB_PredDaChiInvia
        '
        Me.RB_PredDaChiInvia.AutoSize = True
        Me.RB_PredDaChiInvia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_PredDaChiInvia.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.RB_PredDaChiInvia.Location = New System.Drawing.Point(16, 132)
        Me.RB_PredDaChiInvia.Name = "RB_PredDaChiInvia"
        Me.RB_PredDaChiInvia.Size = New System.Drawing.Size(254, 17)
        Me.RB_PredDaChiInvia.TabIndex = 35
        Me.RB_PredDaChiInvia.Text = "predisposto dal soggetto che trasmette"
        Me.RB_PredDaChiInvia.UseVisualStyleBackColor = True
        '
        'RB_PredContrib
        '
        Me.RB_PredContrib.AutoSize = True
        Me.RB_PredContrib.Checked = True
        Me.RB_PredContrib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_PredContrib.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.RB_PredContrib.Location = New System.Drawing.Point(16, 105)
        Me.RB_PredContrib.Name = "RB_PredContrib"
        Me.RB_PredContrib.Size = New System.Drawing.Size(233, 17)
        Me.RB_PredContrib.TabIndex = 34
        Me.RB_PredContrib.TabStop = True
        Me.RB_PredContrib.Text = "predisposizione da parte del contribuente"
        Me.RB_PredContrib.UseVisualStyleBackColor = True
        '
        'txtCodFiscaleIntermediario
        '
        Me.txtCodFiscaleIntermediario.AllowNegative = False
        Me.txtCodFiscaleIntermediario.AutoTab = False
        Me.txtCodFiscaleIntermediario.BorderColor = System.Drawing.Color.Black
        Me.txtCodFiscaleIntermediario.BP = False
        Me.txtCodFiscaleIntermediario.CMcopy = 17820
        Me.txtCodFiscaleIntermediario.CMcut = 17832
        Me.txtCodFiscaleIntermediario.CMdel = 17842
        Me.txtCodFiscaleIntermediario.CMpaste = 17852
        Me.txtCodFiscaleIntermediario.CtlEnabled = True
        Me.txtCodFiscaleIntermediario.DecimalPlaces = 0
        Me.txtCodFiscaleIntermediario.DecimalSign = CChar(".")
        Me.txtCodFiscaleIntermediario.ErrorBeep = False
        Me.txtCodFiscaleIntermediario.Flash = False
        Me.txtCodFiscaleIntermediario.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtCodFiscaleIntermediario.IsTextToBeSelected = False
        Me.txtCodFiscaleIntermediario.Location = New System.Drawing.Point(191, 32)
        Me.txtCodFiscaleIntermediario.MaxLength = 16
        Me.txtCodFiscaleIntermediario.MaxNumber = CType(0, Long)
        Me.txtCodFiscaleIntermediario.MinNumber = CType(0, Long)
        Me.txtCodFiscaleIntermediario.mrAlignment = 0
        Me.txtCodFiscaleIntermediario.mrAppearance = 0
        Me.txtCodFiscaleIntermediario.mrBorderStyle = 2
        Me.txtCodFiscaleIntermediario.mrTextType = 0
        Me.txtCodFiscaleIntermediario.Name = "txtCodFiscaleIntermediario"
        Me.txtCodFiscaleIntermediario.NegativeAllowed = False
        Me.txtCodFiscaleIntermediario.Range = False
        Me.txtCodFiscaleIntermediario.RangeMax = 0R
        Me.txtCodFiscaleIntermediario.RangeMin = 0R
        Me.txtCodFiscaleIntermediario.ShortcutsEnabled = False
        Me.txtCodFiscaleIntermediario.Size = New System.Drawing.Size(126, 20)
        Me.txtCodFiscaleIntermediario.TabIndex = 9
        Me.txtCodFiscaleIntermediario.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtCodFiscaleIntermediario.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtCodFiscaleIntermediario.WhatType = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(8, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(177, 32)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Codice Fiscale Intermediario trasmittente"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(8, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(309, 17)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Tipologia servizio telematico di identificazione diretta:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtEmailComunicazioni)
        Me.GroupBox5.Controls.Add(Me._Label8_1)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.txtAnnoRiferimento)
        Me.GroupBox5.Location = New System.Drawing.Point(664, 341)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(300, 82)
        Me.GroupBox5.TabIndex = 70
        Me.GroupBox5.TabStop = False
        '
        'txtEmailComunicazioni
        '
        Me.txtEmailComunicazioni.AllowNegative = False
        Me.txtEmailComunicazioni.AutoTab = False
        Me.txtEmailComunicazioni.BorderColor = System.Drawing.Color.Black
        Me.txtEmailComunicazioni.BP = False
        Me.txtEmailComunicazioni.CMcopy = 17820
        Me.txtEmailComunicazioni.CMcut = 17832
        Me.txtEmailComunicazioni.CMdel = 17842
        Me.txtEmailComunicazioni.CMpaste = 17852
        Me.txtEmailComunicazioni.CtlEnabled = True
        Me.txtEmailComunicazioni.DecimalPlaces = 0
        Me.txtEmailComunicazioni.DecimalSign = CChar(".")
        Me.txtEmailComunicazioni.ErrorBeep = False
        Me.txtEmailComunicazioni.Flash = False
        Me.txtEmailComunicazioni.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtEmailComunicazioni.IsTextToBeSelected = False
        Me.txtEmailComunicazioni.Location = New System.Drawing.Point(14, 54)
        Me.txtEmailComunicazioni.MaxLength = 40
        Me.txtEmailComunicazioni.MaxNumber = CType(0, Long)
        Me.txtEmailComunicazioni.MinNumber = CType(0, Long)
        Me.txtEmailComunicazioni.mrAlignment = 0
        Me.txtEmailComunicazioni.mrAppearance = 0
        Me.txtEmailComunicazioni.mrBorderStyle = 2
        Me.txtEmailComunicazioni.mrTextType = 0
        Me.txtEmailComunicazioni.Name = "txtEmailComunicazioni"
        Me.txtEmailComunicazioni.NegativeAllowed = False
        Me.txtEmailComunicazioni.Range = False
        Me.txtEmailComunicazioni.RangeMax = 0R
        Me.txtEmailComunicazioni.RangeMin = 0R
        Me.txtEmailComunicazioni.ShortcutsEnabled = False
        Me.txtEmailComunicazioni.Size = New System.Drawing.Size(277, 20)
        Me.txtEmailComunicazioni.TabIndex = 73
        Me.txtEmailComunicazioni.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtEmailComunicazioni.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtEmailComunicazioni.WhatType = 0
        '
        '_Label8_1
        '
        Me._Label8_1.BackColor = System.Drawing.Color.Transparent
        Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_1.Location = New System.Drawing.Point(11, 13)
        Me._Label8_1.Name = "_Label8_1"
        Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_1.Size = New System.Drawing.Size(103, 16)
        Me._Label8_1.TabIndex = 64
        Me._Label8_1.Text = "Anno di riferimento:"
        Me._Label8_1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(16, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(272, 14)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "Indirizzo Posta Elettronica:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAnnoRiferimento
        '
        Me.txtAnnoRiferimento.AllowNegative = False
        Me.txtAnnoRiferimento.AutoTab = False
        Me.txtAnnoRiferimento.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoRiferimento.BP = False
        Me.txtAnnoRiferimento.CMcopy = 17820
        Me.txtAnnoRiferimento.CMcut = 17832
        Me.txtAnnoRiferimento.CMdel = 17842
        Me.txtAnnoRiferimento.CMpaste = 17852
        Me.txtAnnoRiferimento.CtlEnabled = True
        Me.txtAnnoRiferimento.DecimalPlaces = 0
        Me.txtAnnoRiferimento.DecimalSign = CChar(".")
        Me.txtAnnoRiferimento.ErrorBeep = False
        Me.txtAnnoRiferimento.Flash = False
        Me.txtAnnoRiferimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnnoRiferimento.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtAnnoRiferimento.IsTextToBeSelected = False
        Me.txtAnnoRiferimento.Location = New System.Drawing.Point(118, 12)
        Me.txtAnnoRiferimento.MaxLength = 4
        Me.txtAnnoRiferimento.MaxNumber = CType(0, Long)
        Me.txtAnnoRiferimento.MinNumber = CType(0, Long)
        Me.txtAnnoRiferimento.mrAlignment = 0
        Me.txtAnnoRiferimento.mrAppearance = 0
        Me.txtAnnoRiferimento.mrBorderStyle = 2
        Me.txtAnnoRiferimento.mrTextType = 0
        Me.txtAnnoRiferimento.Name = "txtAnnoRiferimento"
        Me.txtAnnoRiferimento.NegativeAllowed = False
        Me.txtAnnoRiferimento.Range = False
        Me.txtAnnoRiferimento.RangeMax = 0R
        Me.txtAnnoRiferimento.RangeMin = 0R
        Me.txtAnnoRiferimento.ShortcutsEnabled = False
        Me.txtAnnoRiferimento.Size = New System.Drawing.Size(49, 20)
        Me.txtAnnoRiferimento.TabIndex = 61
        Me.txtAnnoRiferimento.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtAnnoRiferimento.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtAnnoRiferimento.WhatType = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_2)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_7)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_6)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_5)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_4)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_3)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_1)
        Me.GroupBox4.Controls.Add(Me.RB_TIPOLOGIA_0)
        Me.GroupBox4.Location = New System.Drawing.Point(15, 190)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(292, 327)
        Me.GroupBox4.TabIndex = 69
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Identificativo tipologia comunicazione"
        '
        'RB_TIPOLOGIA_2
        '
        Me.RB_TIPOLOGIA_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_2.Location = New System.Drawing.Point(12, 78)
        Me.RB_TIPOLOGIA_2.Name = "RB_TIPOLOGIA_2"
        Me.RB_TIPOLOGIA_2.Size = New System.Drawing.Size(274, 43)
        Me.RB_TIPOLOGIA_2.TabIndex = 81
        Me.RB_TIPOLOGIA_2.TabStop = True
        Me.RB_TIPOLOGIA_2.Text = "Comunicazione di versamenti, elargizioni e altri erogazioni liberali in denaro ani" &
    "mate da finalità sociali"
        Me.RB_TIPOLOGIA_2.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_7
        '
        Me.RB_TIPOLOGIA_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_7.Location = New System.Drawing.Point(11, 275)
        Me.RB_TIPOLOGIA_7.Name = "RB_TIPOLOGIA_7"
        Me.RB_TIPOLOGIA_7.Size = New System.Drawing.Size(274, 44)
        Me.RB_TIPOLOGIA_7.TabIndex = 80
        Me.RB_TIPOLOGIA_7.TabStop = True
        Me.RB_TIPOLOGIA_7.Text = "Dichiarazione sostitutiva della carta elettronica (barcode)"
        Me.RB_TIPOLOGIA_7.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_6
        '
        Me.RB_TIPOLOGIA_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_6.Location = New System.Drawing.Point(11, 215)
        Me.RB_TIPOLOGIA_6.Name = "RB_TIPOLOGIA_6"
        Me.RB_TIPOLOGIA_6.Size = New System.Drawing.Size(274, 56)
        Me.RB_TIPOLOGIA_6.TabIndex = 79
        Me.RB_TIPOLOGIA_6.TabStop = True
        Me.RB_TIPOLOGIA_6.Text = "Comunicazioni da inviare all'Agenzia delle entrate sulla base di provvedimenti eme" &
    "ssi della stessa AE"
        Me.RB_TIPOLOGIA_6.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_5
        '
        Me.RB_TIPOLOGIA_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_5.Location = New System.Drawing.Point(11, 185)
        Me.RB_TIPOLOGIA_5.Name = "RB_TIPOLOGIA_5"
        Me.RB_TIPOLOGIA_5.Size = New System.Drawing.Size(274, 25)
        Me.RB_TIPOLOGIA_5.TabIndex = 78
        Me.RB_TIPOLOGIA_5.TabStop = True
        Me.RB_TIPOLOGIA_5.Text = "Nuovo contribuente"
        Me.RB_TIPOLOGIA_5.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_4
        '
        Me.RB_TIPOLOGIA_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_4.Location = New System.Drawing.Point(11, 151)
        Me.RB_TIPOLOGIA_4.Name = "RB_TIPOLOGIA_4"
        Me.RB_TIPOLOGIA_4.Size = New System.Drawing.Size(274, 30)
        Me.RB_TIPOLOGIA_4.TabIndex = 77
        Me.RB_TIPOLOGIA_4.TabStop = True
        Me.RB_TIPOLOGIA_4.Text = "Rimborsi e relative richieste"
        Me.RB_TIPOLOGIA_4.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_3
        '
        Me.RB_TIPOLOGIA_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_3.Location = New System.Drawing.Point(11, 118)
        Me.RB_TIPOLOGIA_3.Name = "RB_TIPOLOGIA_3"
        Me.RB_TIPOLOGIA_3.Size = New System.Drawing.Size(274, 30)
        Me.RB_TIPOLOGIA_3.TabIndex = 76
        Me.RB_TIPOLOGIA_3.TabStop = True
        Me.RB_TIPOLOGIA_3.Text = "Comunicazione di revoca"
        Me.RB_TIPOLOGIA_3.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_1
        '
        Me.RB_TIPOLOGIA_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_1.Location = New System.Drawing.Point(11, 38)
        Me.RB_TIPOLOGIA_1.Name = "RB_TIPOLOGIA_1"
        Me.RB_TIPOLOGIA_1.Size = New System.Drawing.Size(274, 43)
        Me.RB_TIPOLOGIA_1.TabIndex = 75
        Me.RB_TIPOLOGIA_1.TabStop = True
        Me.RB_TIPOLOGIA_1.Text = "Comunicazione dei versamenti, elargizioni e altri erogazioni liberali in denaro an" &
    "imate da finalità sociali"
        Me.RB_TIPOLOGIA_1.UseVisualStyleBackColor = True
        '
        'RB_TIPOLOGIA_0
        '
        Me.RB_TIPOLOGIA_0.AutoSize = True
        Me.RB_TIPOLOGIA_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_TIPOLOGIA_0.Location = New System.Drawing.Point(11, 18)
        Me.RB_TIPOLOGIA_0.Name = "RB_TIPOLOGIA_0"
        Me.RB_TIPOLOGIA_0.Size = New System.Drawing.Size(80, 17)
        Me.RB_TIPOLOGIA_0.TabIndex = 74
        Me.RB_TIPOLOGIA_0.TabStop = True
        Me.RB_TIPOLOGIA_0.Text = "(Tipologia 0)"
        Me.RB_TIPOLOGIA_0.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RB_Requisiti_SI)
        Me.GroupBox3.Controls.Add(Me.RB_Requisiti_NO)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(322, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(491, 100)
        Me.GroupBox3.TabIndex = 68
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Possesso dei requisiti di cui all'art. 16 del d.l. n.189 del 2016"
        '
        'RB_Requisiti_SI
        '
        Me.RB_Requisiti_SI.AutoSize = True
        Me.RB_Requisiti_SI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Requisiti_SI.Location = New System.Drawing.Point(16, 57)
        Me.RB_Requisiti_SI.Name = "RB_Requisiti_SI"
        Me.RB_Requisiti_SI.Size = New System.Drawing.Size(414, 17)
        Me.RB_Requisiti_SI.TabIndex = 74
        Me.RB_Requisiti_SI.TabStop = True
        Me.RB_Requisiti_SI.Text = "SI, Il soggetto che trasmette è uno degli operatori ai quali è consentito il acces" &
    "so telematico ai servizi di consultazione dei dati di contribuenti"
        Me.RB_Requisiti_SI.UseVisualStyleBackColor = True
        '
        'RB_Requisiti_NO
        '
        Me.RB_Requisiti_NO.AutoSize = True
        Me.RB_Requisiti_NO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Requisiti_NO.Location = New System.Drawing.Point(16, 30)
        Me.RB_Requisiti_NO.Name = "RB_Requisiti_NO"
        Me.RB_Requisiti_NO.Size = New System.Drawing.Size(441, 17)
        Me.RB_Requisiti_NO.TabIndex = 73
        Me.RB_Requisiti_NO.TabStop = True
        Me.RB_Requisiti_NO.Text = "NO, Il soggetto che trasmette non è uno degli operatori ai quali è consentito il a" &
    "ccesso telematico ai servizi di consultazione dei dati di contribuenti."
        Me.RB_Requisiti_NO.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtProvDom)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtCodFiscaleContrib)
        Me.GroupBox2.Controls.Add(Me.txtDenominazioneContrib)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtComuneDocFiscale)
        Me.GroupBox2.Controls.Add(Me._Label8_9)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(322, 190)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(598, 136)
        Me.GroupBox2.TabIndex = 67
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dati del Contribuente"
        '
        'txtProvDom
        '
        Me.txtProvDom.AllowNegative = False
        Me.txtProvDom.AutoTab = False
        Me.txtProvDom.BorderColor = System.Drawing.Color.Black
        Me.txtProvDom.BP = False
        Me.txtProvDom.CMcopy = 17820
        Me.txtProvDom.CMcut = 17832
        Me.txtProvDom.CMdel = 17842
        Me.txtProvDom.CMpaste = 17852
        Me.txtProvDom.CtlEnabled = True
        Me.txtProvDom.DecimalPlaces = 0
        Me.txtProvDom.DecimalSign = CChar(".")
        Me.txtProvDom.ErrorBeep = False
        Me.txtProvDom.Flash = False
        Me.txtProvDom.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtProvDom.IsTextToBeSelected = False
        Me.txtProvDom.Location = New System.Drawing.Point(186, 105)
        Me.txtProvDom.MaxLength = 2
        Me.txtProvDom.MaxNumber = CType(0, Long)
        Me.txtProvDom.MinNumber = CType(0, Long)
        Me.txtProvDom.mrAlignment = 0
        Me.txtProvDom.mrAppearance = 0
        Me.txtProvDom.mrBorderStyle = 2
        Me.txtProvDom.mrTextType = 0
        Me.txtProvDom.Name = "txtProvDom"
        Me.txtProvDom.NegativeAllowed = False
        Me.txtProvDom.Range = False
        Me.txtProvDom.RangeMax = 0R
        Me.txtProvDom.RangeMin = 0R
        Me.txtProvDom.ShortcutsEnabled = False
        Me.txtProvDom.Size = New System.Drawing.Size(25, 20)
        Me.txtProvDom.TabIndex = 71
        Me.txtProvDom.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtProvDom.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtProvDom.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(11, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(175, 17)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Provincia del Domicilio Fiscale:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(11, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(174, 17)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Codice Fiscale Contribuente:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCodFiscaleContrib
        '
        Me.txtCodFiscaleContrib.AllowNegative = False
        Me.txtCodFiscaleContrib.AutoTab = False
        Me.txtCodFiscaleContrib.BorderColor = System.Drawing.Color.Black
        Me.txtCodFiscaleContrib.BP = False
        Me.txtCodFiscaleContrib.CMcopy = 17820
        Me.txtCodFiscaleContrib.CMcut = 17832
        Me.txtCodFiscaleContrib.CMdel = 17842
        Me.txtCodFiscaleContrib.CMpaste = 17852
        Me.txtCodFiscaleContrib.CtlEnabled = True
        Me.txtCodFiscaleContrib.DecimalPlaces = 0
        Me.txtCodFiscaleContrib.DecimalSign = CChar(".")
        Me.txtCodFiscaleContrib.ErrorBeep = False
        Me.txtCodFiscaleContrib.Flash = False
        Me.txtCodFiscaleContrib.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtCodFiscaleContrib.IsTextToBeSelected = False
        Me.txtCodFiscaleContrib.Location = New System.Drawing.Point(186, 23)
        Me.txtCodFiscaleContrib.MaxLength = 11
        Me.txtCodFiscaleContrib.MaxNumber = CType(0, Long)
        Me.txtCodFiscaleContrib.MinNumber = CType(0, Long)
        Me.txtCodFiscaleContrib.mrAlignment = 0
        Me.txtCodFiscaleContrib.mrAppearance = 0
        Me.txtCodFiscaleContrib.mrBorderStyle = 2
        Me.txtCodFiscaleContrib.mrTextType = 0
        Me.txtCodFiscaleContrib.Name = "txtCodFiscaleContrib"
        Me.txtCodFiscaleContrib.NegativeAllowed = False
        Me.txtCodFiscaleContrib.Range = False
        Me.txtCodFiscaleContrib.RangeMax = 0R
        Me.txtCodFiscaleContrib.RangeMin = 0R
        Me.txtCodFiscaleContrib.ShortcutsEnabled = False
        Me.txtCodFiscaleContrib.Size = New System.Drawing.Size(131, 20)
        Me.txtCodFiscaleContrib.TabIndex = 45
        Me.txtCodFiscaleContrib.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtCodFiscaleContrib.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtCodFiscaleContrib.WhatType = 0
        '
        'txtDenominazioneContrib
        '
        Me.txtDenominazioneContrib.AllowNegative = False
        Me.txtDenominazioneContrib.AutoTab = False
        Me.txtDenominazioneContrib.BorderColor = System.Drawing.Color.Black
        Me.txtDenominazioneContrib.BP = False
        Me.txtDenominazioneContrib.CMcopy = 17820
        Me.txtDenominazioneContrib.CMcut = 17832
        Me.txtDenominazioneContrib.CMdel = 17842
        Me.txtDenominazioneContrib.CMpaste = 17852
        Me.txtDenominazioneContrib.CtlEnabled = True
        Me.txtDenominazioneContrib.DecimalPlaces = 0
        Me.txtDenominazioneContrib.DecimalSign = CChar(".")
        Me.txtDenominazioneContrib.ErrorBeep = False
        Me.txtDenominazioneContrib.Flash = False
        Me.txtDenominazioneContrib.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtDenominazioneContrib.IsTextToBeSelected = False
        Me.txtDenominazioneContrib.Location = New System.Drawing.Point(186, 50)
        Me.txtDenominazioneContrib.MaxLength = 60
        Me.txtDenominazioneContrib.MaxNumber = CType(0, Long)
        Me.txtDenominazioneContrib.MinNumber = CType(0, Long)
        Me.txtDenominazioneContrib.mrAlignment = 0
        Me.txtDenominazioneContrib.mrAppearance = 0
        Me.txtDenominazioneContrib.mrBorderStyle = 2
        Me.txtDenominazioneContrib.mrTextType = 0
        Me.txtDenominazioneContrib.Name = "txtDenominazioneContrib"
        Me.txtDenominazioneContrib.NegativeAllowed = False
        Me.txtDenominazioneContrib.Range = False
        Me.txtDenominazioneContrib.RangeMax = 0R
        Me.txtDenominazioneContrib.RangeMin = 0R
        Me.txtDenominazioneContrib.ShortcutsEnabled = False
        Me.txtDenominazioneContrib.Size = New System.Drawing.Size(393, 20)
        Me.txtDenominazioneContrib.TabIndex = 44
        Me.txtDenominazioneContrib.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtDenominazioneContrib.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtDenominazioneContrib.WhatType = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(11, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(174, 17)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Denominazione:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtComuneDocFiscale
        '
        Me.txtComuneDocFiscale.AllowNegative = False
        Me.txtComuneDocFiscale.AutoTab = False
        Me.txtComuneDocFiscale.BorderColor = System.Drawing.Color.Black
        Me.txtComuneDocFiscale.BP = False
        Me.txtComuneDocFiscale.CMcopy = 17820
        Me.txtComuneDocFiscale.CMcut = 17832
        Me.txtComuneDocFiscale.CMdel = 17842
        Me.txtComuneDocFiscale.CMpaste = 17852
        Me.txtComuneDocFiscale.CtlEnabled = True
        Me.txtComuneDocFiscale.DecimalPlaces = 0
        Me.txtComuneDocFiscale.DecimalSign = CChar(".")
        Me.txtComuneDocFiscale.ErrorBeep = False
        Me.txtComuneDocFiscale.Flash = False
        Me.txtComuneDocFiscale.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtComuneDocFiscale.IsTextToBeSelected = False
        Me.txtComuneDocFiscale.Location = New System.Drawing.Point(186, 78)
        Me.txtComuneDocFiscale.MaxLength = 40
        Me.txtComuneDocFiscale.MaxNumber = CType(0, Long)
        Me.txtComuneDocFiscale.MinNumber = CType(0, Long)
        Me.txtComuneDocFiscale.mrAlignment = 0
        Me.txtComuneDocFiscale.mrAppearance = 0
        Me.txtComuneDocFiscale.mrBorderStyle = 2
        Me.txtComuneDocFiscale.mrTextType = 0
        Me.txtComuneDocFiscale.Name = "txtComuneDocFiscale"
        Me.txtComuneDocFiscale.NegativeAllowed = False
        Me.txtComuneDocFiscale.Range = False
        Me.txtComuneDocFiscale.RangeMax = 0R
        Me.txtComuneDocFiscale.RangeMin = 0R
        Me.txtComuneDocFiscale.ShortcutsEnabled = False
        Me.txtComuneDocFiscale.Size = New System.Drawing.Size(241, 20)
        Me.txtComuneDocFiscale.TabIndex = 61
        Me.txtComuneDocFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtComuneDocFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtComuneDocFiscale.WhatType = 0
        '
        '_Label8_9
        '
        Me._Label8_9.BackColor = System.Drawing.Color.Transparent
        Me._Label8_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_9.Location = New System.Drawing.Point(18, 79)
        Me._Label8_9.Name = "_Label8_9"
        Me._Label8_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_9.Size = New System.Drawing.Size(167, 17)
        Me._Label8_9.TabIndex = 70
        Me._Label8_9.Text = "Luogo Domicilio Fiscale:"
        Me._Label8_9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtProtDaSostituire)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtProdocolloDaAnnullare)
        Me.GroupBox1.Controls.Add(Me.OptInvioAnnulla)
        Me.GroupBox1.Controls.Add(Me.OptInvioSosti)
        Me.GroupBox1.Controls.Add(Me.OptInvioOrdi)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(15, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 163)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo invio"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(133, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Protocollo da sostituire"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProtDaSostituire
        '
        Me.txtProtDaSostituire.AllowNegative = False
        Me.txtProtDaSostituire.AutoTab = False
        Me.txtProtDaSostituire.BorderColor = System.Drawing.Color.Black
        Me.txtProtDaSostituire.BP = False
        Me.txtProtDaSostituire.CMcopy = 17820
        Me.txtProtDaSostituire.CMcut = 17832
        Me.txtProtDaSostituire.CMdel = 17842
        Me.txtProtDaSostituire.CMpaste = 17852
        Me.txtProtDaSostituire.CtlEnabled = True
        Me.txtProtDaSostituire.DecimalPlaces = 0
        Me.txtProtDaSostituire.DecimalSign = CChar(".")
        Me.txtProtDaSostituire.ErrorBeep = False
        Me.txtProtDaSostituire.Flash = False
        Me.txtProtDaSostituire.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtProtDaSostituire.IsTextToBeSelected = False
        Me.txtProtDaSostituire.Location = New System.Drawing.Point(152, 81)
        Me.txtProtDaSostituire.MaxLength = 17
        Me.txtProtDaSostituire.MaxNumber = CType(0, Long)
        Me.txtProtDaSostituire.MinNumber = CType(0, Long)
        Me.txtProtDaSostituire.mrAlignment = 0
        Me.txtProtDaSostituire.mrAppearance = 0
        Me.txtProtDaSostituire.mrBorderStyle = 2
        Me.txtProtDaSostituire.mrTextType = 0
        Me.txtProtDaSostituire.Name = "txtProtDaSostituire"
        Me.txtProtDaSostituire.NegativeAllowed = False
        Me.txtProtDaSostituire.Range = False
        Me.txtProtDaSostituire.RangeMax = 0R
        Me.txtProtDaSostituire.RangeMin = 0R
        Me.txtProtDaSostituire.ShortcutsEnabled = False
        Me.txtProtDaSostituire.Size = New System.Drawing.Size(102, 20)
        Me.txtProtDaSostituire.TabIndex = 103
        Me.txtProtDaSostituire.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtProtDaSostituire.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtProtDaSostituire.WhatType = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(133, 13)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "Protocollo da annullare"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProdocolloDaAnnullare
        '
        Me.txtProdocolloDaAnnullare.AllowNegative = False
        Me.txtProdocolloDaAnnullare.AutoTab = False
        Me.txtProdocolloDaAnnullare.BorderColor = System.Drawing.Color.Black
        Me.txtProdocolloDaAnnullare.BP = False
        Me.txtProdocolloDaAnnullare.CMcopy = 17820
        Me.txtProdocolloDaAnnullare.CMcut = 17832
        Me.txtProdocolloDaAnnullare.CMdel = 17842
        Me.txtProdocolloDaAnnullare.CMpaste = 17852
        Me.txtProdocolloDaAnnullare.CtlEnabled = True
        Me.txtProdocolloDaAnnullare.DecimalPlaces = 0
        Me.txtProdocolloDaAnnullare.DecimalSign = CChar(".")
        Me.txtProdocolloDaAnnullare.ErrorBeep = False
        Me.txtProdocolloDaAnnullare.Flash = False
        Me.txtProdocolloDaAnnullare.InputType = mrTextbox.mrTextbox._IType.itGenericaNumerica
        Me.txtProdocolloDaAnnullare.IsTextToBeSelected = False
        Me.txtProdocolloDaAnnullare.Location = New System.Drawing.Point(152, 130)
        Me.txtProdocolloDaAnnullare.MaxLength = 17
        Me.txtProdocolloDaAnnullare.MaxNumber = CType(0, Long)
        Me.txtProdocolloDaAnnullare.MinNumber = CType(0, Long)
        Me.txtProdocolloDaAnnullare.mrAlignment = 0
        Me.txtProdocolloDaAnnullare.mrAppearance = 0
        Me.txtProdocolloDaAnnullare.mrBorderStyle = 2
        Me.txtProdocolloDaAnnullare.mrTextType = 0
        Me.txtProdocolloDaAnnullare.Name = "txtProdocolloDaAnnullare"
        Me.txtProdocolloDaAnnullare.NegativeAllowed = False
        Me.txtProdocolloDaAnnullare.Range = False
        Me.txtProdocolloDaAnnullare.RangeMax = 0R
        Me.txtProdocolloDaAnnullare.RangeMin = 0R
        Me.txtProdocolloDaAnnullare.ShortcutsEnabled = False
        Me.txtProdocolloDaAnnullare.Size = New System.Drawing.Size(102, 20)
        Me.txtProdocolloDaAnnullare.TabIndex = 101
        Me.txtProdocolloDaAnnullare.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtProdocolloDaAnnullare.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtProdocolloDaAnnullare.WhatType = 0
        '
        'OptInvioAnnulla
        '
        Me.OptInvioAnnulla.BackColor = System.Drawing.Color.Transparent
        Me.OptInvioAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptInvioAnnulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptInvioAnnulla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptInvioAnnulla.Location = New System.Drawing.Point(17, 108)
        Me.OptInvioAnnulla.Name = "OptInvioAnnulla"
        Me.OptInvioAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptInvioAnnulla.Size = New System.Drawing.Size(237, 21)
        Me.OptInvioAnnulla.TabIndex = 100
        Me.OptInvioAnnulla.TabStop = True
        Me.OptInvioAnnulla.Text = "Annulla e sostituisci Comunicazione"
        Me.OptInvioAnnulla.UseVisualStyleBackColor = False
        '
        'OptInvioSosti
        '
        Me.OptInvioSosti.BackColor = System.Drawing.Color.Transparent
        Me.OptInvioSosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptInvioSosti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptInvioSosti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptInvioSosti.Location = New System.Drawing.Point(17, 59)
        Me.OptInvioSosti.Name = "OptInvioSosti"
        Me.OptInvioSosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptInvioSosti.Size = New System.Drawing.Size(237, 21)
        Me.OptInvioSosti.TabIndex = 99
        Me.OptInvioSosti.TabStop = True
        Me.OptInvioSosti.Text = "Sostituisci Comunicazione"
        Me.OptInvioSosti.UseVisualStyleBackColor = False
        '
        'OptInvioOrdi
        '
        Me.OptInvioOrdi.BackColor = System.Drawing.Color.Transparent
        Me.OptInvioOrdi.Checked = True
        Me.OptInvioOrdi.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptInvioOrdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptInvioOrdi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptInvioOrdi.Location = New System.Drawing.Point(17, 24)
        Me.OptInvioOrdi.Name = "OptInvioOrdi"
        Me.OptInvioOrdi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptInvioOrdi.Size = New System.Drawing.Size(237, 21)
        Me.OptInvioOrdi.TabIndex = 98
        Me.OptInvioOrdi.TabStop = True
        Me.OptInvioOrdi.Text = "Invio ordinario"
        Me.OptInvioOrdi.UseVisualStyleBackColor = False
        '
        'btnUscita
        '
        Me.btnUscita.BackColor = System.Drawing.Color.White
        Me.btnUscita.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUscita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUscita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUscita.Image = CType(resources.GetObject("btnUscita.Image"), System.Drawing.Image)
        Me.btnUscita.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUscita.Location = New System.Drawing.Point(794, 460)
        Me.btnUscita.Name = "btnUscita"
        Me.btnUscita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUscita.Size = New System.Drawing.Size(53, 48)
        Me.btnUscita.TabIndex = 65
        Me.btnUscita.TabStop = False
        Me.btnUscita.Text = "Esci"
        Me.btnUscita.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUscita.UseVisualStyleBackColor = False
        '
        'cmdFileEntratel
        '
        Me.cmdFileEntratel.BackColor = System.Drawing.Color.White
        Me.cmdFileEntratel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFileEntratel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFileEntratel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFileEntratel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFileEntratel.Image = CType(resources.GetObject("cmdFileEntratel.Image"), System.Drawing.Image)
        Me.cmdFileEntratel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFileEntratel.Location = New System.Drawing.Point(861, 453)
        Me.cmdFileEntratel.Name = "cmdFileEntratel"
        Me.cmdFileEntratel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFileEntratel.Size = New System.Drawing.Size(89, 55)
        Me.cmdFileEntratel.TabIndex = 59
        Me.cmdFileEntratel.Text = "Genera File Entratel"
        Me.cmdFileEntratel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFileEntratel.UseVisualStyleBackColor = False
        '
        'TP_EROGAZIONI
        '
        Me.TP_EROGAZIONI.BackColor = System.Drawing.Color.Silver
        Me.TP_EROGAZIONI.Controls.Add(Me.btnAddRowsErogati)
        Me.TP_EROGAZIONI.Controls.Add(Me.btnDelErogazioni)
        Me.TP_EROGAZIONI.Controls.Add(Me.btnRegistraErogazioni)
        Me.TP_EROGAZIONI.Controls.Add(Me.btnDeSelezTuttiErogazioni)
        Me.TP_EROGAZIONI.Controls.Add(Me.btnSelezTuttiErogazioni)
        Me.TP_EROGAZIONI.Controls.Add(Me.GroupBox7)
        Me.TP_EROGAZIONI.Controls.Add(Me.flexErogazioni)
        Me.TP_EROGAZIONI.Location = New System.Drawing.Point(4, 36)
        Me.TP_EROGAZIONI.Name = "TP_EROGAZIONI"
        Me.TP_EROGAZIONI.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_EROGAZIONI.Size = New System.Drawing.Size(981, 520)
        Me.TP_EROGAZIONI.TabIndex = 1
        Me.TP_EROGAZIONI.Text = "   Erogazioni   "
        '
        'btnAddRowsErogati
        '
        Me.btnAddRowsErogati.BackColor = System.Drawing.Color.White
        Me.btnAddRowsErogati.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddRowsErogati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddRowsErogati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddRowsErogati.Image = CType(resources.GetObject("btnAddRowsErogati.Image"), System.Drawing.Image)
        Me.btnAddRowsErogati.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRowsErogati.Location = New System.Drawing.Point(468, 193)
        Me.btnAddRowsErogati.Name = "btnAddRowsErogati"
        Me.btnAddRowsErogati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddRowsErogati.Size = New System.Drawing.Size(115, 40)
        Me.btnAddRowsErogati.TabIndex = 102
        Me.btnAddRowsErogati.TabStop = False
        Me.btnAddRowsErogati.Text = "Aggiungi"
        Me.btnAddRowsErogati.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRowsErogati.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAddRowsErogati.UseVisualStyleBackColor = False
        '
        'btnDelErogazioni
        '
        Me.btnDelErogazioni.BackColor = System.Drawing.Color.White
        Me.btnDelErogazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelErogazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelErogazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelErogazioni.Image = CType(resources.GetObject("btnDelErogazioni.Image"), System.Drawing.Image)
        Me.btnDelErogazioni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelErogazioni.Location = New System.Drawing.Point(468, 142)
        Me.btnDelErogazioni.Name = "btnDelErogazioni"
        Me.btnDelErogazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelErogazioni.Size = New System.Drawing.Size(115, 40)
        Me.btnDelErogazioni.TabIndex = 98
        Me.btnDelErogazioni.TabStop = False
        Me.btnDelErogazioni.Text = "Cancella"
        Me.btnDelErogazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDelErogazioni.UseVisualStyleBackColor = False
        '
        'btnRegistraErogazioni
        '
        Me.btnRegistraErogazioni.BackColor = System.Drawing.Color.White
        Me.btnRegistraErogazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRegistraErogazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegistraErogazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegistraErogazioni.Image = CType(resources.GetObject("btnRegistraErogazioni.Image"), System.Drawing.Image)
        Me.btnRegistraErogazioni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistraErogazioni.Location = New System.Drawing.Point(468, 447)
        Me.btnRegistraErogazioni.Name = "btnRegistraErogazioni"
        Me.btnRegistraErogazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRegistraErogazioni.Size = New System.Drawing.Size(115, 40)
        Me.btnRegistraErogazioni.TabIndex = 97
        Me.btnRegistraErogazioni.TabStop = False
        Me.btnRegistraErogazioni.Text = "Registra"
        Me.btnRegistraErogazioni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistraErogazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRegistraErogazioni.UseVisualStyleBackColor = False
        '
        'btnDeSelezTuttiErogazioni
        '
        Me.btnDeSelezTuttiErogazioni.BackColor = System.Drawing.Color.White
        Me.btnDeSelezTuttiErogazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeSelezTuttiErogazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeSelezTuttiErogazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeSelezTuttiErogazioni.Location = New System.Drawing.Point(719, 67)
        Me.btnDeSelezTuttiErogazioni.Name = "btnDeSelezTuttiErogazioni"
        Me.btnDeSelezTuttiErogazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDeSelezTuttiErogazioni.Size = New System.Drawing.Size(107, 25)
        Me.btnDeSelezTuttiErogazioni.TabIndex = 96
        Me.btnDeSelezTuttiErogazioni.TabStop = False
        Me.btnDeSelezTuttiErogazioni.Text = "deSeleziona tutti"
        Me.btnDeSelezTuttiErogazioni.UseVisualStyleBackColor = False
        '
        'btnSelezTuttiErogazioni
        '
        Me.btnSelezTuttiErogazioni.BackColor = System.Drawing.Color.White
        Me.btnSelezTuttiErogazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelezTuttiErogazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelezTuttiErogazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelezTuttiErogazioni.Location = New System.Drawing.Point(719, 29)
        Me.btnSelezTuttiErogazioni.Name = "btnSelezTuttiErogazioni"
        Me.btnSelezTuttiErogazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelezTuttiErogazioni.Size = New System.Drawing.Size(107, 25)
        Me.btnSelezTuttiErogazioni.TabIndex = 94
        Me.btnSelezTuttiErogazioni.TabStop = False
        Me.btnSelezTuttiErogazioni.Text = "Seleziona tutti"
        Me.btnSelezTuttiErogazioni.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.btnMaggioreErogati)
        Me.GroupBox7.Controls.Add(Me.btnMinoreErogati)
        Me.GroupBox7.Controls.Add(Me.txtImportoErogati)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox7.Location = New System.Drawing.Point(468, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox7.Size = New System.Drawing.Size(241, 112)
        Me.GroupBox7.TabIndex = 103
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Selezioni"
        '
        'btnMaggioreErogati
        '
        Me.btnMaggioreErogati.BackColor = System.Drawing.Color.White
        Me.btnMaggioreErogati.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaggioreErogati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMaggioreErogati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMaggioreErogati.Location = New System.Drawing.Point(46, 61)
        Me.btnMaggioreErogati.Name = "btnMaggioreErogati"
        Me.btnMaggioreErogati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMaggioreErogati.Size = New System.Drawing.Size(66, 25)
        Me.btnMaggioreErogati.TabIndex = 45
        Me.btnMaggioreErogati.TabStop = False
        Me.btnMaggioreErogati.Text = ">"
        Me.btnMaggioreErogati.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMaggioreErogati.UseVisualStyleBackColor = False
        '
        'btnMinoreErogati
        '
        Me.btnMinoreErogati.BackColor = System.Drawing.Color.White
        Me.btnMinoreErogati.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMinoreErogati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinoreErogati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMinoreErogati.Location = New System.Drawing.Point(133, 61)
        Me.btnMinoreErogati.Name = "btnMinoreErogati"
        Me.btnMinoreErogati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMinoreErogati.Size = New System.Drawing.Size(66, 25)
        Me.btnMinoreErogati.TabIndex = 44
        Me.btnMinoreErogati.TabStop = False
        Me.btnMinoreErogati.Text = "<"
        Me.btnMinoreErogati.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMinoreErogati.UseVisualStyleBackColor = False
        '
        'txtImportoErogati
        '
        Me.txtImportoErogati.AllowNegative = True
        Me.txtImportoErogati.AutoTab = False
        Me.txtImportoErogati.BorderColor = System.Drawing.Color.Black
        Me.txtImportoErogati.BP = False
        Me.txtImportoErogati.CMcopy = 17820
        Me.txtImportoErogati.CMcut = 17832
        Me.txtImportoErogati.CMdel = 17842
        Me.txtImportoErogati.CMpaste = 17852
        Me.txtImportoErogati.CtlEnabled = True
        Me.txtImportoErogati.DecimalPlaces = 2
        Me.txtImportoErogati.DecimalSign = CChar(".")
        Me.txtImportoErogati.ErrorBeep = False
        Me.txtImportoErogati.Flash = False
        Me.txtImportoErogati.InputType = mrTextbox.mrTextbox._IType.itEuro
        Me.txtImportoErogati.IsTextToBeSelected = False
        Me.txtImportoErogati.Location = New System.Drawing.Point(94, 28)
        Me.txtImportoErogati.MaxLength = 50
        Me.txtImportoErogati.MaxNumber = CType(0, Long)
        Me.txtImportoErogati.MinNumber = CType(0, Long)
        Me.txtImportoErogati.mrAlignment = 0
        Me.txtImportoErogati.mrAppearance = 0
        Me.txtImportoErogati.mrBorderStyle = 2
        Me.txtImportoErogati.mrTextType = 1
        Me.txtImportoErogati.Name = "txtImportoErogati"
        Me.txtImportoErogati.NegativeAllowed = True
        Me.txtImportoErogati.Range = False
        Me.txtImportoErogati.RangeMax = 0R
        Me.txtImportoErogati.RangeMin = 0R
        Me.txtImportoErogati.ShortcutsEnabled = False
        Me.txtImportoErogati.Size = New System.Drawing.Size(70, 20)
        Me.txtImportoErogati.TabIndex = 40
        Me.txtImportoErogati.TabStop = False
        Me.txtImportoErogati.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtImportoErogati.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtImportoErogati.WhatType = 1
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Importo >= "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexErogazioni
        '
        Me.flexErogazioni.AllowUserToAddRows = False
        Me.flexErogazioni.AllowUserToDeleteRows = False
        Me.flexErogazioni.AllowUserToResizeColumns = False
        Me.flexErogazioni.AllowUserToResizeRows = False
        Me.flexErogazioni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.flexErogazioni.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexErogazioni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexErogazioni.CausesValidation = False
        Me.flexErogazioni.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexErogazioni.ClipSeparators = ""
        Me.flexErogazioni.ColSel = 0
        Me.flexErogazioni.ColumCount = 0
        Me.flexErogazioni.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexErogazioni.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexErogazioni.DecimalSeparator = CChar(".")
        Me.flexErogazioni.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexErogazioni.EnableHeadersVisualStyles = False
        Me.flexErogazioni.ExtendLastCol = False
        Me.flexErogazioni.FixedCols = 0
        Me.flexErogazioni.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexErogazioni.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexErogazioni.IsNewTable = False
        Me.flexErogazioni.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexErogazioni.LeftCol = 0
        Me.flexErogazioni.Location = New System.Drawing.Point(6, 6)
        Me.flexErogazioni.Name = "flexErogazioni"
        Me.flexErogazioni.NextCurrentCol = -1
        Me.flexErogazioni.NextCurrentRow = -1
        Me.flexErogazioni.OnEnterGoNextCol = True
        Me.flexErogazioni.Row = 0
        Me.flexErogazioni.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexErogazioni.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexErogazioni.RowHeadersVisible = False
        Me.flexErogazioni.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexErogazioni.RowSel = 0
        Me.flexErogazioni.ScrollTrack = True
        Me.flexErogazioni.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexErogazioni.SetGridStyle = 7
        Me.flexErogazioni.ShowCellToolTips = False
        Me.flexErogazioni.Size = New System.Drawing.Size(445, 511)
        Me.flexErogazioni.StandardTab = True
        Me.flexErogazioni.StopPaint = False
        Me.flexErogazioni.TabIndex = 90
        '
        'TP_RIMBORSI
        '
        Me.TP_RIMBORSI.BackColor = System.Drawing.Color.Silver
        Me.TP_RIMBORSI.Controls.Add(Me.btnAddRowsRimborsi)
        Me.TP_RIMBORSI.Controls.Add(Me.btnCancellaRimborsi)
        Me.TP_RIMBORSI.Controls.Add(Me.btrRegistraRimborsi)
        Me.TP_RIMBORSI.Controls.Add(Me.btnDeSelezTuttiRimborsi)
        Me.TP_RIMBORSI.Controls.Add(Me.btnSelezTuttiRimborsi)
        Me.TP_RIMBORSI.Controls.Add(Me.FrameSel)
        Me.TP_RIMBORSI.Controls.Add(Me.flexRimborsi)
        Me.TP_RIMBORSI.Location = New System.Drawing.Point(4, 36)
        Me.TP_RIMBORSI.Name = "TP_RIMBORSI"
        Me.TP_RIMBORSI.Size = New System.Drawing.Size(981, 520)
        Me.TP_RIMBORSI.TabIndex = 2
        Me.TP_RIMBORSI.Text = "  Eventuali Rimborsi  "
        '
        'btnAddRowsRimborsi
        '
        Me.btnAddRowsRimborsi.BackColor = System.Drawing.Color.White
        Me.btnAddRowsRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddRowsRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddRowsRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddRowsRimborsi.Image = CType(resources.GetObject("btnAddRowsRimborsi.Image"), System.Drawing.Image)
        Me.btnAddRowsRimborsi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRowsRimborsi.Location = New System.Drawing.Point(468, 193)
        Me.btnAddRowsRimborsi.Name = "btnAddRowsRimborsi"
        Me.btnAddRowsRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddRowsRimborsi.Size = New System.Drawing.Size(115, 40)
        Me.btnAddRowsRimborsi.TabIndex = 101
        Me.btnAddRowsRimborsi.TabStop = False
        Me.btnAddRowsRimborsi.Text = "Aggiungi"
        Me.btnAddRowsRimborsi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRowsRimborsi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAddRowsRimborsi.UseVisualStyleBackColor = False
        '
        'btnCancellaRimborsi
        '
        Me.btnCancellaRimborsi.BackColor = System.Drawing.Color.White
        Me.btnCancellaRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancellaRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancellaRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancellaRimborsi.Image = CType(resources.GetObject("btnCancellaRimborsi.Image"), System.Drawing.Image)
        Me.btnCancellaRimborsi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancellaRimborsi.Location = New System.Drawing.Point(468, 142)
        Me.btnCancellaRimborsi.Name = "btnCancellaRimborsi"
        Me.btnCancellaRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancellaRimborsi.Size = New System.Drawing.Size(115, 40)
        Me.btnCancellaRimborsi.TabIndex = 100
        Me.btnCancellaRimborsi.TabStop = False
        Me.btnCancellaRimborsi.Text = "Cancella"
        Me.btnCancellaRimborsi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancellaRimborsi.UseVisualStyleBackColor = False
        '
        'btrRegistraRimborsi
        '
        Me.btrRegistraRimborsi.BackColor = System.Drawing.Color.White
        Me.btrRegistraRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btrRegistraRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btrRegistraRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btrRegistraRimborsi.Image = CType(resources.GetObject("btrRegistraRimborsi.Image"), System.Drawing.Image)
        Me.btrRegistraRimborsi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btrRegistraRimborsi.Location = New System.Drawing.Point(468, 447)
        Me.btrRegistraRimborsi.Name = "btrRegistraRimborsi"
        Me.btrRegistraRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btrRegistraRimborsi.Size = New System.Drawing.Size(115, 40)
        Me.btrRegistraRimborsi.TabIndex = 99
        Me.btrRegistraRimborsi.TabStop = False
        Me.btrRegistraRimborsi.Text = "Registra"
        Me.btrRegistraRimborsi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btrRegistraRimborsi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btrRegistraRimborsi.UseVisualStyleBackColor = False
        '
        'btnDeSelezTuttiRimborsi
        '
        Me.btnDeSelezTuttiRimborsi.BackColor = System.Drawing.Color.White
        Me.btnDeSelezTuttiRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeSelezTuttiRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeSelezTuttiRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeSelezTuttiRimborsi.Location = New System.Drawing.Point(719, 67)
        Me.btnDeSelezTuttiRimborsi.Name = "btnDeSelezTuttiRimborsi"
        Me.btnDeSelezTuttiRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDeSelezTuttiRimborsi.Size = New System.Drawing.Size(107, 25)
        Me.btnDeSelezTuttiRimborsi.TabIndex = 93
        Me.btnDeSelezTuttiRimborsi.TabStop = False
        Me.btnDeSelezTuttiRimborsi.Text = "deSeleziona tutti"
        Me.btnDeSelezTuttiRimborsi.UseVisualStyleBackColor = False
        '
        'btnSelezTuttiRimborsi
        '
        Me.btnSelezTuttiRimborsi.BackColor = System.Drawing.Color.White
        Me.btnSelezTuttiRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelezTuttiRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelezTuttiRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelezTuttiRimborsi.Location = New System.Drawing.Point(719, 29)
        Me.btnSelezTuttiRimborsi.Name = "btnSelezTuttiRimborsi"
        Me.btnSelezTuttiRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelezTuttiRimborsi.Size = New System.Drawing.Size(107, 25)
        Me.btnSelezTuttiRimborsi.TabIndex = 46
        Me.btnSelezTuttiRimborsi.TabStop = False
        Me.btnSelezTuttiRimborsi.Text = "Seleziona tutti"
        Me.btnSelezTuttiRimborsi.UseVisualStyleBackColor = False
        '
        'FrameSel
        '
        Me.FrameSel.BackColor = System.Drawing.Color.Transparent
        Me.FrameSel.Controls.Add(Me.btnMaggioreRimborsi)
        Me.FrameSel.Controls.Add(Me.btnMinoreRimborsi)
        Me.FrameSel.Controls.Add(Me.txtImportoRimborsi)
        Me.FrameSel.Controls.Add(Me.Label8)
        Me.FrameSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSel.Location = New System.Drawing.Point(468, 6)
        Me.FrameSel.Name = "FrameSel"
        Me.FrameSel.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSel.Size = New System.Drawing.Size(241, 112)
        Me.FrameSel.TabIndex = 92
        Me.FrameSel.TabStop = False
        Me.FrameSel.Text = "Selezioni"
        '
        'btnMaggioreRimborsi
        '
        Me.btnMaggioreRimborsi.BackColor = System.Drawing.Color.White
        Me.btnMaggioreRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaggioreRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMaggioreRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMaggioreRimborsi.Location = New System.Drawing.Point(46, 61)
        Me.btnMaggioreRimborsi.Name = "btnMaggioreRimborsi"
        Me.btnMaggioreRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMaggioreRimborsi.Size = New System.Drawing.Size(66, 25)
        Me.btnMaggioreRimborsi.TabIndex = 45
        Me.btnMaggioreRimborsi.TabStop = False
        Me.btnMaggioreRimborsi.Text = ">"
        Me.btnMaggioreRimborsi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMaggioreRimborsi.UseVisualStyleBackColor = False
        '
        'btnMinoreRimborsi
        '
        Me.btnMinoreRimborsi.BackColor = System.Drawing.Color.White
        Me.btnMinoreRimborsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMinoreRimborsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinoreRimborsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMinoreRimborsi.Location = New System.Drawing.Point(133, 61)
        Me.btnMinoreRimborsi.Name = "btnMinoreRimborsi"
        Me.btnMinoreRimborsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMinoreRimborsi.Size = New System.Drawing.Size(66, 25)
        Me.btnMinoreRimborsi.TabIndex = 44
        Me.btnMinoreRimborsi.TabStop = False
        Me.btnMinoreRimborsi.Text = "<"
        Me.btnMinoreRimborsi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMinoreRimborsi.UseVisualStyleBackColor = False
        '
        'txtImportoRimborsi
        '
        Me.txtImportoRimborsi.AllowNegative = True
        Me.txtImportoRimborsi.AutoTab = False
        Me.txtImportoRimborsi.BorderColor = System.Drawing.Color.Black
        Me.txtImportoRimborsi.BP = False
        Me.txtImportoRimborsi.CMcopy = 17820
        Me.txtImportoRimborsi.CMcut = 17832
        Me.txtImportoRimborsi.CMdel = 17842
        Me.txtImportoRimborsi.CMpaste = 17852
        Me.txtImportoRimborsi.CtlEnabled = True
        Me.txtImportoRimborsi.DecimalPlaces = 2
        Me.txtImportoRimborsi.DecimalSign = CChar(".")
        Me.txtImportoRimborsi.ErrorBeep = False
        Me.txtImportoRimborsi.Flash = False
        Me.txtImportoRimborsi.InputType = mrTextbox.mrTextbox._IType.itEuro
        Me.txtImportoRimborsi.IsTextToBeSelected = False
        Me.txtImportoRimborsi.Location = New System.Drawing.Point(94, 28)
        Me.txtImportoRimborsi.MaxLength = 50
        Me.txtImportoRimborsi.MaxNumber = CType(0, Long)
        Me.txtImportoRimborsi.MinNumber = CType(0, Long)
        Me.txtImportoRimborsi.mrAlignment = 0
        Me.txtImportoRimborsi.mrAppearance = 0
        Me.txtImportoRimborsi.mrBorderStyle = 2
        Me.txtImportoRimborsi.mrTextType = 1
        Me.txtImportoRimborsi.Name = "txtImportoRimborsi"
        Me.txtImportoRimborsi.NegativeAllowed = True
        Me.txtImportoRimborsi.Range = False
        Me.txtImportoRimborsi.RangeMax = 0R
        Me.txtImportoRimborsi.RangeMin = 0R
        Me.txtImportoRimborsi.ShortcutsEnabled = False
        Me.txtImportoRimborsi.Size = New System.Drawing.Size(70, 20)
        Me.txtImportoRimborsi.TabIndex = 40
        Me.txtImportoRimborsi.TabStop = False
        Me.txtImportoRimborsi.TriangleColor = mrTextbox.mrTextbox._TriColor.trCwithe
        Me.txtImportoRimborsi.TriPosition = mrTextbox.mrTextbox._TriPos.trRight
        Me.txtImportoRimborsi.WhatType = 1
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Importo >= "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexRimborsi
        '
        Me.flexRimborsi.AllowUserToAddRows = False
        Me.flexRimborsi.AllowUserToDeleteRows = False
        Me.flexRimborsi.AllowUserToResizeColumns = False
        Me.flexRimborsi.AllowUserToResizeRows = False
        Me.flexRimborsi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.flexRimborsi.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexRimborsi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexRimborsi.CausesValidation = False
        Me.flexRimborsi.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexRimborsi.ClipSeparators = ""
        Me.flexRimborsi.ColSel = 0
        Me.flexRimborsi.ColumCount = 0
        Me.flexRimborsi.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexRimborsi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexRimborsi.DecimalSeparator = CChar(".")
        Me.flexRimborsi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexRimborsi.EnableHeadersVisualStyles = False
        Me.flexRimborsi.ExtendLastCol = False
        Me.flexRimborsi.FixedCols = 0
        Me.flexRimborsi.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexRimborsi.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexRimborsi.IsNewTable = False
        Me.flexRimborsi.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexRimborsi.LeftCol = 0
        Me.flexRimborsi.Location = New System.Drawing.Point(3, 3)
        Me.flexRimborsi.Name = "flexRimborsi"
        Me.flexRimborsi.NextCurrentCol = -1
        Me.flexRimborsi.NextCurrentRow = -1
        Me.flexRimborsi.OnEnterGoNextCol = True
        Me.flexRimborsi.Row = 0
        Me.flexRimborsi.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexRimborsi.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexRimborsi.RowHeadersVisible = False
        Me.flexRimborsi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexRimborsi.RowSel = 0
        Me.flexRimborsi.ScrollTrack = True
        Me.flexRimborsi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexRimborsi.SetGridStyle = 7
        Me.flexRimborsi.ShowCellToolTips = False
        Me.flexRimborsi.Size = New System.Drawing.Size(445, 514)
        Me.flexRimborsi.StandardTab = True
        Me.flexRimborsi.StopPaint = False
        Me.flexRimborsi.TabIndex = 91
        '
        'frm_ETS_ComunicazErogazioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 760)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_ETS_ComunicazErogazioni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generazione file .EdP per comunicazione erogazioni"
        Me.TabControl1.ResumeLayout(False)
        Me.TP_INTESTAZIONE.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TP_EROGAZIONI.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.flexErogazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_RIMBORSI.ResumeLayout(False)
        Me.FrameSel.ResumeLayout(False)
        Me.FrameSel.PerformLayout()
        CType(Me.flexRimborsi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
