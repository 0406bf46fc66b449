Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.CheckIntestaBanca = New System.Windows.Forms.CheckBox()
        Me.cmdStampaRiba2 = New System.Windows.Forms.Button()
        Me.CheckIntestaCliente = New System.Windows.Forms.CheckBox()
        Me.cmdFileCBI = New System.Windows.Forms.Button()
        Me.cmdSalva = New System.Windows.Forms.Button()
        Me.cmdStampaRIBA = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.FrameRIBA = New System.Windows.Forms.GroupBox()
        Me.cmdListaBanche = New System.Windows.Forms.Button()
        Me.txtScadenzaRIBA = New mrTextbox.mrTextbox()
        Me.txtImportoRIBA = New mrTextbox.mrTextbox()
        Me.txtABIBanca = New mrTextbox.mrTextbox()
        Me.txtCABBanca = New mrTextbox.mrTextbox()
        Me.txtShowCodCliente = New mrTextbox.mrTextbox()
        Me.txtShowDeskCliente = New mrTextbox.mrTextbox()
        Me.txtShowNumFT = New mrTextbox.mrTextbox()
        Me.txtShowDataDoc = New mrTextbox.mrTextbox()
        Me.txtCCBanca = New mrTextbox.mrTextbox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblNomeBanca = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.txtImporto1 = New mrTextbox.mrTextbox()
        Me.txtImporto2 = New mrTextbox.mrTextbox()
        Me.chkRibaDaConta = New System.Windows.Forms.CheckBox()
        Me.chkSelAll = New System.Windows.Forms.CheckBox()
        Me.chkPending = New System.Windows.Forms.CheckBox()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.txtData2 = New mrTextbox.mrTextbox()
        Me.txtData1 = New mrTextbox.mrTextbox()
        Me.txtCodCliente = New mrTextbox.mrTextbox()
        Me.txtDeskCliente = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
        Me.flexGriglia = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FrameRIBA.SuspendLayout()
        Me.FrameFiltro.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.flexGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckIntestaBanca
        '
        Me.CheckIntestaBanca.BackColor = System.Drawing.Color.Transparent
        Me.CheckIntestaBanca.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckIntestaBanca.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckIntestaBanca.Location = New System.Drawing.Point(193, 94)
        Me.CheckIntestaBanca.Name = "CheckIntestaBanca"
        Me.CheckIntestaBanca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckIntestaBanca.Size = New System.Drawing.Size(112, 15)
        Me.CheckIntestaBanca.TabIndex = 48
        Me.CheckIntestaBanca.Text = "Intesta Banca"
        Me._toolTip.SetToolTip(Me.CheckIntestaBanca, "Se l' opzione viene selezionata nel modulo di stampa verranno inseriti i dati anag" &
        "rafici della Ns Banca d' Appoggio.")
        Me.CheckIntestaBanca.UseVisualStyleBackColor = False
        '
        'cmdStampaRiba2
        '
        Me.cmdStampaRiba2.BackColor = System.Drawing.Color.White
        Me.cmdStampaRiba2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaRiba2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaRiba2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaRiba2.Image = CType(resources.GetObject("cmdStampaRiba2.Image"), System.Drawing.Image)
        Me.cmdStampaRiba2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStampaRiba2.Location = New System.Drawing.Point(4, 76)
        Me.cmdStampaRiba2.Name = "cmdStampaRiba2"
        Me.cmdStampaRiba2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaRiba2.Size = New System.Drawing.Size(83, 34)
        Me.cmdStampaRiba2.TabIndex = 47
        Me.cmdStampaRiba2.Text = "RIBA (&1)"
        Me.cmdStampaRiba2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdStampaRiba2, "Stampa della RIBA.")
        Me.cmdStampaRiba2.UseVisualStyleBackColor = False
        '
        'CheckIntestaCliente
        '
        Me.CheckIntestaCliente.BackColor = System.Drawing.Color.Transparent
        Me.CheckIntestaCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckIntestaCliente.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckIntestaCliente.Location = New System.Drawing.Point(193, 74)
        Me.CheckIntestaCliente.Name = "CheckIntestaCliente"
        Me.CheckIntestaCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckIntestaCliente.Size = New System.Drawing.Size(120, 18)
        Me.CheckIntestaCliente.TabIndex = 46
        Me.CheckIntestaCliente.Text = "Intesta Cliente"
        Me._toolTip.SetToolTip(Me.CheckIntestaCliente, "Se l' opzione viene selezionata nel modulo di stampa verranno inseriti i dati anag" &
        "rafici del Cliente.")
        Me.CheckIntestaCliente.UseVisualStyleBackColor = False
        '
        'cmdFileCBI
        '
        Me.cmdFileCBI.BackColor = System.Drawing.Color.White
        Me.cmdFileCBI.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFileCBI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFileCBI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFileCBI.Image = CType(resources.GetObject("cmdFileCBI.Image"), System.Drawing.Image)
        Me.cmdFileCBI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFileCBI.Location = New System.Drawing.Point(193, 2)
        Me.cmdFileCBI.Name = "cmdFileCBI"
        Me.cmdFileCBI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFileCBI.Size = New System.Drawing.Size(90, 36)
        Me.cmdFileCBI.TabIndex = 45
        Me.cmdFileCBI.Text = "CBI (&E)"
        Me.cmdFileCBI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdFileCBI, "Salvataggio RIBA in formato per il Cliente.")
        Me.cmdFileCBI.UseVisualStyleBackColor = False
        '
        'cmdSalva
        '
        Me.cmdSalva.BackColor = System.Drawing.Color.White
        Me.cmdSalva.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSalva.Location = New System.Drawing.Point(884, 49)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSalva.Size = New System.Drawing.Size(90, 36)
        Me.cmdSalva.TabIndex = 26
        Me.cmdSalva.TabStop = False
        Me.cmdSalva.Text = "&Salva"
        Me.cmdSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdSalva, "Salvataggio Dati della  Banca.")
        Me.cmdSalva.UseVisualStyleBackColor = False
        '
        'cmdStampaRIBA
        '
        Me.cmdStampaRIBA.BackColor = System.Drawing.Color.White
        Me.cmdStampaRIBA.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaRIBA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaRIBA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaRIBA.Image = CType(resources.GetObject("cmdStampaRIBA.Image"), System.Drawing.Image)
        Me.cmdStampaRIBA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStampaRIBA.Location = New System.Drawing.Point(4, 40)
        Me.cmdStampaRIBA.Name = "cmdStampaRIBA"
        Me.cmdStampaRIBA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaRIBA.Size = New System.Drawing.Size(83, 34)
        Me.cmdStampaRIBA.TabIndex = 22
        Me.cmdStampaRIBA.Text = "RIBA (&R)"
        Me.cmdStampaRIBA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdStampaRIBA, "Stampa della RIBA.")
        Me.cmdStampaRIBA.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 2)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(83, 36)
        Me.cmdAnnulla.TabIndex = 4
        Me.cmdAnnulla.Text = "A&nnulla"
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdAnnulla, "Esci dall'archivio e annulla la registrazione.")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(96, 2)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(53, 36)
        Me.cmdXLS.TabIndex = 3
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdXLS, "Crea file di Excel con i dati visibili nel programma.")
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(96, 76)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(90, 34)
        Me.cmdPrint.TabIndex = 2
        Me.cmdPrint.Text = "Stampa Elenco"
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdPrint, "Stampa Elenco Clienti")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'FrameRIBA
        '
        Me.FrameRIBA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameRIBA.BackColor = System.Drawing.Color.Transparent
        Me.FrameRIBA.Controls.Add(Me.cmdSalva)
        Me.FrameRIBA.Controls.Add(Me.cmdListaBanche)
        Me.FrameRIBA.Controls.Add(Me.txtScadenzaRIBA)
        Me.FrameRIBA.Controls.Add(Me.txtImportoRIBA)
        Me.FrameRIBA.Controls.Add(Me.txtABIBanca)
        Me.FrameRIBA.Controls.Add(Me.txtCABBanca)
        Me.FrameRIBA.Controls.Add(Me.txtShowCodCliente)
        Me.FrameRIBA.Controls.Add(Me.txtShowDeskCliente)
        Me.FrameRIBA.Controls.Add(Me.txtShowNumFT)
        Me.FrameRIBA.Controls.Add(Me.txtShowDataDoc)
        Me.FrameRIBA.Controls.Add(Me.txtCCBanca)
        Me.FrameRIBA.Controls.Add(Me.Label15)
        Me.FrameRIBA.Controls.Add(Me.lblNomeBanca)
        Me.FrameRIBA.Controls.Add(Me.Label10)
        Me.FrameRIBA.Controls.Add(Me.Label11)
        Me.FrameRIBA.Controls.Add(Me.Label12)
        Me.FrameRIBA.Controls.Add(Me.Label13)
        Me.FrameRIBA.Controls.Add(Me.Label14)
        Me.FrameRIBA.Controls.Add(Me.Label7)
        Me.FrameRIBA.Controls.Add(Me.Label8)
        Me.FrameRIBA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameRIBA.Location = New System.Drawing.Point(8, 493)
        Me.FrameRIBA.Name = "FrameRIBA"
        Me.FrameRIBA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRIBA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRIBA.Size = New System.Drawing.Size(986, 97)
        Me.FrameRIBA.TabIndex = 24
        Me.FrameRIBA.TabStop = False
        Me.FrameRIBA.Text = "RIBA"
        Me.FrameRIBA.Visible = False
        '
        'cmdListaBanche
        '
        Me.cmdListaBanche.BackColor = System.Drawing.Color.White
        Me.cmdListaBanche.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListaBanche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdListaBanche.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListaBanche.Image = CType(resources.GetObject("cmdListaBanche.Image"), System.Drawing.Image)
        Me.cmdListaBanche.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdListaBanche.Location = New System.Drawing.Point(214, 49)
        Me.cmdListaBanche.Name = "cmdListaBanche"
        Me.cmdListaBanche.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListaBanche.Size = New System.Drawing.Size(104, 36)
        Me.cmdListaBanche.TabIndex = 25
        Me.cmdListaBanche.Text = "&Lista Banche"
        Me.cmdListaBanche.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdListaBanche.UseVisualStyleBackColor = False
        '
        'txtScadenzaRIBA
        '
        Me.txtScadenzaRIBA.AllowEmptyDateTextValue = False
        Me.txtScadenzaRIBA.AllowNegative = False
        Me.txtScadenzaRIBA.AutoTab = False
        Me.txtScadenzaRIBA.BorderColor = System.Drawing.Color.Black
        Me.txtScadenzaRIBA.BP = False
        Me.txtScadenzaRIBA.CMcopy = "Copia"
        Me.txtScadenzaRIBA.CMcut = "Taglia"
        Me.txtScadenzaRIBA.CMdel = "Elimina"
        Me.txtScadenzaRIBA.CMpaste = "Incolla"
        Me.txtScadenzaRIBA.CtlEnabled = True
        Me.txtScadenzaRIBA.DecimalPlaces = 0
        Me.txtScadenzaRIBA.DecimalSign = "."
        Me.txtScadenzaRIBA.ErrorBeep = False
        Me.txtScadenzaRIBA.Flash = False
        Me.txtScadenzaRIBA.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtScadenzaRIBA.IsTextToBeSelected = False
        Me.txtScadenzaRIBA.Location = New System.Drawing.Point(88, 40)
        Me.txtScadenzaRIBA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtScadenzaRIBA.MaxLength = 10
        Me.txtScadenzaRIBA.MaxNumber = 0
        Me.txtScadenzaRIBA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtScadenzaRIBA.MinNumber = 0
        Me.txtScadenzaRIBA.mrAlignment = CType(0, Short)
        Me.txtScadenzaRIBA.mrAppearance = CType(0, Short)
        Me.txtScadenzaRIBA.mrBorderStyle = CType(2, Short)
        Me.txtScadenzaRIBA.mrTextType = CType(0, Short)
        Me.txtScadenzaRIBA.Name = "txtScadenzaRIBA"
        Me.txtScadenzaRIBA.NegativeAllowed = False
        Me.txtScadenzaRIBA.NumericEmptyIsNotZero = False
        Me.txtScadenzaRIBA.Range = False
        Me.txtScadenzaRIBA.RangeMax = 0R
        Me.txtScadenzaRIBA.RangeMin = 0R
        Me.txtScadenzaRIBA.ShortcutsEnabled = False
        Me.txtScadenzaRIBA.ShowCalendar = False
        Me.txtScadenzaRIBA.Size = New System.Drawing.Size(65, 20)
        Me.txtScadenzaRIBA.TabIndex = 27
        Me.txtScadenzaRIBA.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtScadenzaRIBA.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtScadenzaRIBA.ValidCharaters = ""
        Me.txtScadenzaRIBA.Value = New Date(2024, 11, 13, 8, 48, 38, 958)
        Me.txtScadenzaRIBA.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtImportoRIBA
        '
        Me.txtImportoRIBA.AllowEmptyDateTextValue = False
        Me.txtImportoRIBA.AllowNegative = False
        Me.txtImportoRIBA.AutoTab = False
        Me.txtImportoRIBA.BorderColor = System.Drawing.Color.Black
        Me.txtImportoRIBA.BP = False
        Me.txtImportoRIBA.CMcopy = "Copia"
        Me.txtImportoRIBA.CMcut = "Taglia"
        Me.txtImportoRIBA.CMdel = "Elimina"
        Me.txtImportoRIBA.CMpaste = "Incolla"
        Me.txtImportoRIBA.CtlEnabled = True
        Me.txtImportoRIBA.DecimalPlaces = 0
        Me.txtImportoRIBA.DecimalSign = "."
        Me.txtImportoRIBA.ErrorBeep = False
        Me.txtImportoRIBA.Flash = False
        Me.txtImportoRIBA.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtImportoRIBA.IsTextToBeSelected = False
        Me.txtImportoRIBA.Location = New System.Drawing.Point(88, 64)
        Me.txtImportoRIBA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImportoRIBA.MaxLength = 50
        Me.txtImportoRIBA.MaxNumber = 0
        Me.txtImportoRIBA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImportoRIBA.MinNumber = 0
        Me.txtImportoRIBA.mrAlignment = CType(0, Short)
        Me.txtImportoRIBA.mrAppearance = CType(0, Short)
        Me.txtImportoRIBA.mrBorderStyle = CType(2, Short)
        Me.txtImportoRIBA.mrTextType = CType(0, Short)
        Me.txtImportoRIBA.Name = "txtImportoRIBA"
        Me.txtImportoRIBA.NegativeAllowed = False
        Me.txtImportoRIBA.NumericEmptyIsNotZero = False
        Me.txtImportoRIBA.Range = False
        Me.txtImportoRIBA.RangeMax = 0R
        Me.txtImportoRIBA.RangeMin = 0R
        Me.txtImportoRIBA.ShortcutsEnabled = False
        Me.txtImportoRIBA.ShowCalendar = False
        Me.txtImportoRIBA.Size = New System.Drawing.Size(105, 20)
        Me.txtImportoRIBA.TabIndex = 28
        Me.txtImportoRIBA.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtImportoRIBA.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtImportoRIBA.ValidCharaters = ""
        Me.txtImportoRIBA.Value = New Date(2024, 11, 13, 8, 48, 38, 991)
        Me.txtImportoRIBA.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtABIBanca
        '
        Me.txtABIBanca.AllowEmptyDateTextValue = False
        Me.txtABIBanca.AllowNegative = False
        Me.txtABIBanca.AutoTab = False
        Me.txtABIBanca.BorderColor = System.Drawing.Color.Black
        Me.txtABIBanca.BP = False
        Me.txtABIBanca.CMcopy = "Copia"
        Me.txtABIBanca.CMcut = "Taglia"
        Me.txtABIBanca.CMdel = "Elimina"
        Me.txtABIBanca.CMpaste = "Incolla"
        Me.txtABIBanca.CtlEnabled = True
        Me.txtABIBanca.DecimalPlaces = 0
        Me.txtABIBanca.DecimalSign = "."
        Me.txtABIBanca.ErrorBeep = False
        Me.txtABIBanca.Flash = False
        Me.txtABIBanca.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtABIBanca.IsTextToBeSelected = False
        Me.txtABIBanca.Location = New System.Drawing.Point(488, 40)
        Me.txtABIBanca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtABIBanca.MaxLength = 5
        Me.txtABIBanca.MaxNumber = 0
        Me.txtABIBanca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtABIBanca.MinNumber = 0
        Me.txtABIBanca.mrAlignment = CType(0, Short)
        Me.txtABIBanca.mrAppearance = CType(0, Short)
        Me.txtABIBanca.mrBorderStyle = CType(2, Short)
        Me.txtABIBanca.mrTextType = CType(0, Short)
        Me.txtABIBanca.Name = "txtABIBanca"
        Me.txtABIBanca.NegativeAllowed = False
        Me.txtABIBanca.NumericEmptyIsNotZero = False
        Me.txtABIBanca.Range = False
        Me.txtABIBanca.RangeMax = 0R
        Me.txtABIBanca.RangeMin = 0R
        Me.txtABIBanca.ShortcutsEnabled = False
        Me.txtABIBanca.ShowCalendar = False
        Me.txtABIBanca.Size = New System.Drawing.Size(49, 20)
        Me.txtABIBanca.TabIndex = 29
        Me.txtABIBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtABIBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtABIBanca.ValidCharaters = ""
        Me.txtABIBanca.Value = New Date(2024, 11, 13, 8, 48, 38, 995)
        Me.txtABIBanca.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtCABBanca
        '
        Me.txtCABBanca.AllowEmptyDateTextValue = False
        Me.txtCABBanca.AllowNegative = False
        Me.txtCABBanca.AutoTab = False
        Me.txtCABBanca.BorderColor = System.Drawing.Color.Black
        Me.txtCABBanca.BP = False
        Me.txtCABBanca.CMcopy = "Copia"
        Me.txtCABBanca.CMcut = "Taglia"
        Me.txtCABBanca.CMdel = "Elimina"
        Me.txtCABBanca.CMpaste = "Incolla"
        Me.txtCABBanca.CtlEnabled = True
        Me.txtCABBanca.DecimalPlaces = 0
        Me.txtCABBanca.DecimalSign = "."
        Me.txtCABBanca.ErrorBeep = False
        Me.txtCABBanca.Flash = False
        Me.txtCABBanca.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtCABBanca.IsTextToBeSelected = False
        Me.txtCABBanca.Location = New System.Drawing.Point(488, 64)
        Me.txtCABBanca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCABBanca.MaxLength = 5
        Me.txtCABBanca.MaxNumber = 0
        Me.txtCABBanca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCABBanca.MinNumber = 0
        Me.txtCABBanca.mrAlignment = CType(0, Short)
        Me.txtCABBanca.mrAppearance = CType(0, Short)
        Me.txtCABBanca.mrBorderStyle = CType(2, Short)
        Me.txtCABBanca.mrTextType = CType(0, Short)
        Me.txtCABBanca.Name = "txtCABBanca"
        Me.txtCABBanca.NegativeAllowed = False
        Me.txtCABBanca.NumericEmptyIsNotZero = False
        Me.txtCABBanca.Range = False
        Me.txtCABBanca.RangeMax = 0R
        Me.txtCABBanca.RangeMin = 0R
        Me.txtCABBanca.ShortcutsEnabled = False
        Me.txtCABBanca.ShowCalendar = False
        Me.txtCABBanca.Size = New System.Drawing.Size(49, 20)
        Me.txtCABBanca.TabIndex = 30
        Me.txtCABBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCABBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtCABBanca.ValidCharaters = ""
        Me.txtCABBanca.Value = New Date(2024, 11, 13, 8, 48, 38, 998)
        Me.txtCABBanca.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtShowCodCliente
        '
        Me.txtShowCodCliente.AllowEmptyDateTextValue = False
        Me.txtShowCodCliente.AllowNegative = False
        Me.txtShowCodCliente.AutoTab = False
        Me.txtShowCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtShowCodCliente.BP = False
        Me.txtShowCodCliente.CMcopy = "Copia"
        Me.txtShowCodCliente.CMcut = "Taglia"
        Me.txtShowCodCliente.CMdel = "Elimina"
        Me.txtShowCodCliente.CMpaste = "Incolla"
        Me.txtShowCodCliente.CtlEnabled = True
        Me.txtShowCodCliente.DecimalPlaces = 0
        Me.txtShowCodCliente.DecimalSign = "."
        Me.txtShowCodCliente.ErrorBeep = False
        Me.txtShowCodCliente.Flash = False
        Me.txtShowCodCliente.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtShowCodCliente.IsTextToBeSelected = False
        Me.txtShowCodCliente.Location = New System.Drawing.Point(88, 16)
        Me.txtShowCodCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtShowCodCliente.MaxLength = 7
        Me.txtShowCodCliente.MaxNumber = 0
        Me.txtShowCodCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtShowCodCliente.MinNumber = 0
        Me.txtShowCodCliente.mrAlignment = CType(0, Short)
        Me.txtShowCodCliente.mrAppearance = CType(0, Short)
        Me.txtShowCodCliente.mrBorderStyle = CType(2, Short)
        Me.txtShowCodCliente.mrTextType = CType(0, Short)
        Me.txtShowCodCliente.Name = "txtShowCodCliente"
        Me.txtShowCodCliente.NegativeAllowed = False
        Me.txtShowCodCliente.NumericEmptyIsNotZero = False
        Me.txtShowCodCliente.Range = False
        Me.txtShowCodCliente.RangeMax = 0R
        Me.txtShowCodCliente.RangeMin = 0R
        Me.txtShowCodCliente.ShortcutsEnabled = False
        Me.txtShowCodCliente.ShowCalendar = False
        Me.txtShowCodCliente.Size = New System.Drawing.Size(73, 20)
        Me.txtShowCodCliente.TabIndex = 32
        Me.txtShowCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtShowCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtShowCodCliente.ValidCharaters = ""
        Me.txtShowCodCliente.Value = New Date(2024, 11, 13, 8, 48, 39, 2)
        Me.txtShowCodCliente.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtShowDeskCliente
        '
        Me.txtShowDeskCliente.AllowEmptyDateTextValue = False
        Me.txtShowDeskCliente.AllowNegative = False
        Me.txtShowDeskCliente.AutoTab = False
        Me.txtShowDeskCliente.BorderColor = System.Drawing.Color.Black
        Me.txtShowDeskCliente.BP = False
        Me.txtShowDeskCliente.CMcopy = "Copia"
        Me.txtShowDeskCliente.CMcut = "Taglia"
        Me.txtShowDeskCliente.CMdel = "Elimina"
        Me.txtShowDeskCliente.CMpaste = "Incolla"
        Me.txtShowDeskCliente.CtlEnabled = True
        Me.txtShowDeskCliente.DecimalPlaces = 0
        Me.txtShowDeskCliente.DecimalSign = "."
        Me.txtShowDeskCliente.Enabled = False
        Me.txtShowDeskCliente.ErrorBeep = False
        Me.txtShowDeskCliente.Flash = False
        Me.txtShowDeskCliente.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtShowDeskCliente.IsTextToBeSelected = False
        Me.txtShowDeskCliente.Location = New System.Drawing.Point(168, 16)
        Me.txtShowDeskCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtShowDeskCliente.MaxLength = 50
        Me.txtShowDeskCliente.MaxNumber = 0
        Me.txtShowDeskCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtShowDeskCliente.MinNumber = 0
        Me.txtShowDeskCliente.mrAlignment = CType(0, Short)
        Me.txtShowDeskCliente.mrAppearance = CType(0, Short)
        Me.txtShowDeskCliente.mrBorderStyle = CType(2, Short)
        Me.txtShowDeskCliente.mrTextType = CType(0, Short)
        Me.txtShowDeskCliente.Name = "txtShowDeskCliente"
        Me.txtShowDeskCliente.NegativeAllowed = False
        Me.txtShowDeskCliente.NumericEmptyIsNotZero = False
        Me.txtShowDeskCliente.Range = False
        Me.txtShowDeskCliente.RangeMax = 0R
        Me.txtShowDeskCliente.RangeMin = 0R
        Me.txtShowDeskCliente.ReadOnly = True
        Me.txtShowDeskCliente.ShortcutsEnabled = False
        Me.txtShowDeskCliente.ShowCalendar = False
        Me.txtShowDeskCliente.Size = New System.Drawing.Size(369, 20)
        Me.txtShowDeskCliente.TabIndex = 33
        Me.txtShowDeskCliente.TabStop = False
        Me.txtShowDeskCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtShowDeskCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtShowDeskCliente.ValidCharaters = ""
        Me.txtShowDeskCliente.Value = New Date(2024, 11, 13, 8, 48, 39, 5)
        Me.txtShowDeskCliente.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtShowNumFT
        '
        Me.txtShowNumFT.AllowEmptyDateTextValue = False
        Me.txtShowNumFT.AllowNegative = False
        Me.txtShowNumFT.AutoTab = False
        Me.txtShowNumFT.BorderColor = System.Drawing.Color.Black
        Me.txtShowNumFT.BP = False
        Me.txtShowNumFT.CMcopy = "Copia"
        Me.txtShowNumFT.CMcut = "Taglia"
        Me.txtShowNumFT.CMdel = "Elimina"
        Me.txtShowNumFT.CMpaste = "Incolla"
        Me.txtShowNumFT.CtlEnabled = True
        Me.txtShowNumFT.DecimalPlaces = 0
        Me.txtShowNumFT.DecimalSign = "."
        Me.txtShowNumFT.ErrorBeep = False
        Me.txtShowNumFT.Flash = False
        Me.txtShowNumFT.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtShowNumFT.IsTextToBeSelected = False
        Me.txtShowNumFT.Location = New System.Drawing.Point(784, 16)
        Me.txtShowNumFT.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtShowNumFT.MaxLength = 50
        Me.txtShowNumFT.MaxNumber = 0
        Me.txtShowNumFT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtShowNumFT.MinNumber = 0
        Me.txtShowNumFT.mrAlignment = CType(0, Short)
        Me.txtShowNumFT.mrAppearance = CType(0, Short)
        Me.txtShowNumFT.mrBorderStyle = CType(2, Short)
        Me.txtShowNumFT.mrTextType = CType(0, Short)
        Me.txtShowNumFT.Name = "txtShowNumFT"
        Me.txtShowNumFT.NegativeAllowed = False
        Me.txtShowNumFT.NumericEmptyIsNotZero = False
        Me.txtShowNumFT.Range = False
        Me.txtShowNumFT.RangeMax = 0R
        Me.txtShowNumFT.RangeMin = 0R
        Me.txtShowNumFT.ShortcutsEnabled = False
        Me.txtShowNumFT.ShowCalendar = False
        Me.txtShowNumFT.Size = New System.Drawing.Size(73, 20)
        Me.txtShowNumFT.TabIndex = 40
        Me.txtShowNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtShowNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtShowNumFT.ValidCharaters = ""
        Me.txtShowNumFT.Value = New Date(2024, 11, 13, 8, 48, 39, 9)
        Me.txtShowNumFT.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtShowDataDoc
        '
        Me.txtShowDataDoc.AllowEmptyDateTextValue = False
        Me.txtShowDataDoc.AllowNegative = False
        Me.txtShowDataDoc.AutoTab = False
        Me.txtShowDataDoc.BorderColor = System.Drawing.Color.Black
        Me.txtShowDataDoc.BP = False
        Me.txtShowDataDoc.CMcopy = "Copia"
        Me.txtShowDataDoc.CMcut = "Taglia"
        Me.txtShowDataDoc.CMdel = "Elimina"
        Me.txtShowDataDoc.CMpaste = "Incolla"
        Me.txtShowDataDoc.CtlEnabled = True
        Me.txtShowDataDoc.DecimalPlaces = 0
        Me.txtShowDataDoc.DecimalSign = "."
        Me.txtShowDataDoc.ErrorBeep = False
        Me.txtShowDataDoc.Flash = False
        Me.txtShowDataDoc.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtShowDataDoc.IsTextToBeSelected = False
        Me.txtShowDataDoc.Location = New System.Drawing.Point(784, 40)
        Me.txtShowDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtShowDataDoc.MaxLength = 10
        Me.txtShowDataDoc.MaxNumber = 0
        Me.txtShowDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtShowDataDoc.MinNumber = 0
        Me.txtShowDataDoc.mrAlignment = CType(0, Short)
        Me.txtShowDataDoc.mrAppearance = CType(0, Short)
        Me.txtShowDataDoc.mrBorderStyle = CType(2, Short)
        Me.txtShowDataDoc.mrTextType = CType(0, Short)
        Me.txtShowDataDoc.Name = "txtShowDataDoc"
        Me.txtShowDataDoc.NegativeAllowed = False
        Me.txtShowDataDoc.NumericEmptyIsNotZero = False
        Me.txtShowDataDoc.Range = False
        Me.txtShowDataDoc.RangeMax = 0R
        Me.txtShowDataDoc.RangeMin = 0R
        Me.txtShowDataDoc.ShortcutsEnabled = False
        Me.txtShowDataDoc.ShowCalendar = False
        Me.txtShowDataDoc.Size = New System.Drawing.Size(73, 20)
        Me.txtShowDataDoc.TabIndex = 42
        Me.txtShowDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtShowDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtShowDataDoc.ValidCharaters = ""
        Me.txtShowDataDoc.Value = New Date(2024, 11, 13, 8, 48, 39, 12)
        Me.txtShowDataDoc.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtCCBanca
        '
        Me.txtCCBanca.AllowEmptyDateTextValue = False
        Me.txtCCBanca.AllowNegative = False
        Me.txtCCBanca.AutoTab = False
        Me.txtCCBanca.BorderColor = System.Drawing.Color.Black
        Me.txtCCBanca.BP = False
        Me.txtCCBanca.CMcopy = "Copia"
        Me.txtCCBanca.CMcut = "Taglia"
        Me.txtCCBanca.CMdel = "Elimina"
        Me.txtCCBanca.CMpaste = "Incolla"
        Me.txtCCBanca.CtlEnabled = True
        Me.txtCCBanca.DecimalPlaces = 0
        Me.txtCCBanca.DecimalSign = "."
        Me.txtCCBanca.ErrorBeep = False
        Me.txtCCBanca.Flash = False
        Me.txtCCBanca.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtCCBanca.IsTextToBeSelected = False
        Me.txtCCBanca.Location = New System.Drawing.Point(544, 40)
        Me.txtCCBanca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCCBanca.MaxLength = 12
        Me.txtCCBanca.MaxNumber = 0
        Me.txtCCBanca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCCBanca.MinNumber = 0
        Me.txtCCBanca.mrAlignment = CType(0, Short)
        Me.txtCCBanca.mrAppearance = CType(0, Short)
        Me.txtCCBanca.mrBorderStyle = CType(2, Short)
        Me.txtCCBanca.mrTextType = CType(0, Short)
        Me.txtCCBanca.Name = "txtCCBanca"
        Me.txtCCBanca.NegativeAllowed = False
        Me.txtCCBanca.NumericEmptyIsNotZero = False
        Me.txtCCBanca.Range = False
        Me.txtCCBanca.RangeMax = 0R
        Me.txtCCBanca.RangeMin = 0R
        Me.txtCCBanca.ShortcutsEnabled = False
        Me.txtCCBanca.ShowCalendar = False
        Me.txtCCBanca.Size = New System.Drawing.Size(145, 20)
        Me.txtCCBanca.TabIndex = 31
        Me.txtCCBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCCBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtCCBanca.ValidCharaters = ""
        Me.txtCCBanca.Value = New Date(2024, 11, 13, 8, 48, 39, 15)
        Me.txtCCBanca.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(544, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(145, 17)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "C/C BANCARIO"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNomeBanca
        '
        Me.lblNomeBanca.BackColor = System.Drawing.Color.Transparent
        Me.lblNomeBanca.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNomeBanca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeBanca.Location = New System.Drawing.Point(544, 67)
        Me.lblNomeBanca.Name = "lblNomeBanca"
        Me.lblNomeBanca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNomeBanca.Size = New System.Drawing.Size(281, 17)
        Me.lblNomeBanca.TabIndex = 43
        Me.lblNomeBanca.Text = "Nome Banca"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(684, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(101, 17)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Data Scadenza"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(82, 17)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "Importo RIBA"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(81, 17)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Data RIBA"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(321, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(168, 17)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "CAB"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(320, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(171, 17)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "ABI"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(82, 17)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Codice"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(708, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(77, 17)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "n° Ft."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Silver
        Me.FrameFiltro.Controls.Add(Me.txtImporto1)
        Me.FrameFiltro.Controls.Add(Me.txtImporto2)
        Me.FrameFiltro.Controls.Add(Me.chkRibaDaConta)
        Me.FrameFiltro.Controls.Add(Me.chkSelAll)
        Me.FrameFiltro.Controls.Add(Me.chkPending)
        Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
        Me.FrameFiltro.Controls.Add(Me.txtData2)
        Me.FrameFiltro.Controls.Add(Me.txtData1)
        Me.FrameFiltro.Controls.Add(Me.txtCodCliente)
        Me.FrameFiltro.Controls.Add(Me.txtDeskCliente)
        Me.FrameFiltro.Controls.Add(Me.Label4)
        Me.FrameFiltro.Controls.Add(Me.Label9)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.Controls.Add(Me.Label6)
        Me.FrameFiltro.Controls.Add(Me.Label5)
        Me.FrameFiltro.Controls.Add(Me.Label1)
        Me.FrameFiltro.Controls.Add(Me.Label2)
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(289, 0)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(711, 115)
        Me.FrameFiltro.TabIndex = 7
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "Filtro"
        '
        'txtImporto1
        '
        Me.txtImporto1.AllowEmptyDateTextValue = False
        Me.txtImporto1.AllowNegative = False
        Me.txtImporto1.AutoTab = False
        Me.txtImporto1.BorderColor = System.Drawing.Color.Black
        Me.txtImporto1.BP = False
        Me.txtImporto1.CMcopy = "Copia"
        Me.txtImporto1.CMcut = "Taglia"
        Me.txtImporto1.CMdel = "Elimina"
        Me.txtImporto1.CMpaste = "Incolla"
        Me.txtImporto1.CtlEnabled = True
        Me.txtImporto1.DecimalPlaces = 0
        Me.txtImporto1.DecimalSign = "."
        Me.txtImporto1.ErrorBeep = False
        Me.txtImporto1.Flash = False
        Me.txtImporto1.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtImporto1.IsTextToBeSelected = False
        Me.txtImporto1.Location = New System.Drawing.Point(366, 24)
        Me.txtImporto1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImporto1.MaxLength = 50
        Me.txtImporto1.MaxNumber = 0
        Me.txtImporto1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImporto1.MinNumber = 0
        Me.txtImporto1.mrAlignment = CType(0, Short)
        Me.txtImporto1.mrAppearance = CType(0, Short)
        Me.txtImporto1.mrBorderStyle = CType(2, Short)
        Me.txtImporto1.mrTextType = CType(0, Short)
        Me.txtImporto1.Name = "txtImporto1"
        Me.txtImporto1.NegativeAllowed = False
        Me.txtImporto1.NumericEmptyIsNotZero = False
        Me.txtImporto1.Range = False
        Me.txtImporto1.RangeMax = 0R
        Me.txtImporto1.RangeMin = 0R
        Me.txtImporto1.ShortcutsEnabled = False
        Me.txtImporto1.ShowCalendar = False
        Me.txtImporto1.Size = New System.Drawing.Size(89, 20)
        Me.txtImporto1.TabIndex = 12
        Me.txtImporto1.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtImporto1.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtImporto1.ValidCharaters = ""
        Me.txtImporto1.Value = New Date(2024, 11, 13, 8, 48, 39, 70)
        Me.txtImporto1.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtImporto2
        '
        Me.txtImporto2.AllowEmptyDateTextValue = False
        Me.txtImporto2.AllowNegative = False
        Me.txtImporto2.AutoTab = False
        Me.txtImporto2.BorderColor = System.Drawing.Color.Black
        Me.txtImporto2.BP = False
        Me.txtImporto2.CMcopy = "Copia"
        Me.txtImporto2.CMcut = "Taglia"
        Me.txtImporto2.CMdel = "Elimina"
        Me.txtImporto2.CMpaste = "Incolla"
        Me.txtImporto2.CtlEnabled = True
        Me.txtImporto2.DecimalPlaces = 0
        Me.txtImporto2.DecimalSign = "."
        Me.txtImporto2.ErrorBeep = False
        Me.txtImporto2.Flash = False
        Me.txtImporto2.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtImporto2.IsTextToBeSelected = False
        Me.txtImporto2.Location = New System.Drawing.Point(494, 24)
        Me.txtImporto2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImporto2.MaxLength = 50
        Me.txtImporto2.MaxNumber = 0
        Me.txtImporto2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImporto2.MinNumber = 0
        Me.txtImporto2.mrAlignment = CType(0, Short)
        Me.txtImporto2.mrAppearance = CType(0, Short)
        Me.txtImporto2.mrBorderStyle = CType(2, Short)
        Me.txtImporto2.mrTextType = CType(0, Short)
        Me.txtImporto2.Name = "txtImporto2"
        Me.txtImporto2.NegativeAllowed = False
        Me.txtImporto2.NumericEmptyIsNotZero = False
        Me.txtImporto2.Range = False
        Me.txtImporto2.RangeMax = 0R
        Me.txtImporto2.RangeMin = 0R
        Me.txtImporto2.ShortcutsEnabled = False
        Me.txtImporto2.ShowCalendar = False
        Me.txtImporto2.Size = New System.Drawing.Size(89, 20)
        Me.txtImporto2.TabIndex = 13
        Me.txtImporto2.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtImporto2.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtImporto2.ValidCharaters = ""
        Me.txtImporto2.Value = New Date(2024, 11, 13, 8, 48, 39, 73)
        Me.txtImporto2.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'chkRibaDaConta
        '
        Me.chkRibaDaConta.BackColor = System.Drawing.Color.Transparent
        Me.chkRibaDaConta.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRibaDaConta.Enabled = False
        Me.chkRibaDaConta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRibaDaConta.Location = New System.Drawing.Point(463, 49)
        Me.chkRibaDaConta.Name = "chkRibaDaConta"
        Me.chkRibaDaConta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRibaDaConta.Size = New System.Drawing.Size(230, 17)
        Me.chkRibaDaConta.TabIndex = 24
        Me.chkRibaDaConta.Text = "Mostra Solo RIBA da Contabilizzare"
        Me.chkRibaDaConta.UseVisualStyleBackColor = False
        '
        'chkSelAll
        '
        Me.chkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSelAll.Location = New System.Drawing.Point(463, 72)
        Me.chkSelAll.Name = "chkSelAll"
        Me.chkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelAll.Size = New System.Drawing.Size(168, 17)
        Me.chkSelAll.TabIndex = 23
        Me.chkSelAll.Text = "DeSeleziona Tutti"
        Me.chkSelAll.UseVisualStyleBackColor = False
        '
        'chkPending
        '
        Me.chkPending.BackColor = System.Drawing.Color.Transparent
        Me.chkPending.Checked = True
        Me.chkPending.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPending.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPending.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkPending.Location = New System.Drawing.Point(463, 88)
        Me.chkPending.Name = "chkPending"
        Me.chkPending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPending.Size = New System.Drawing.Size(177, 25)
        Me.chkPending.TabIndex = 8
        Me.chkPending.Text = "Mostra Solo da Pagare/Incassare"
        Me.chkPending.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(647, 76)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(52, 34)
        Me.cmdFiltro.TabIndex = 0
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'txtData2
        '
        Me.txtData2.AllowEmptyDateTextValue = False
        Me.txtData2.AllowNegative = False
        Me.txtData2.AutoTab = False
        Me.txtData2.BorderColor = System.Drawing.Color.Black
        Me.txtData2.BP = True
        Me.txtData2.CMcopy = "Copia"
        Me.txtData2.CMcut = "Taglia"
        Me.txtData2.CMdel = "Elimina"
        Me.txtData2.CMpaste = "Incolla"
        Me.txtData2.CtlEnabled = True
        Me.txtData2.DecimalPlaces = 0
        Me.txtData2.DecimalSign = "."
        Me.txtData2.ErrorBeep = True
        Me.txtData2.Flash = False
        Me.txtData2.InputType = mrTextbox.mrTextbox._IType.m_Date
        Me.txtData2.IsTextToBeSelected = False
        Me.txtData2.Location = New System.Drawing.Point(224, 24)
        Me.txtData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtData2.MaxLength = 10
        Me.txtData2.MaxNumber = 0
        Me.txtData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtData2.MinNumber = 0
        Me.txtData2.mrAlignment = CType(0, Short)
        Me.txtData2.mrAppearance = CType(0, Short)
        Me.txtData2.mrBorderStyle = CType(2, Short)
        Me.txtData2.mrTextType = CType(2, Short)
        Me.txtData2.Name = "txtData2"
        Me.txtData2.NegativeAllowed = False
        Me.txtData2.NumericEmptyIsNotZero = False
        Me.txtData2.Range = False
        Me.txtData2.RangeMax = 0R
        Me.txtData2.RangeMin = 0R
        Me.txtData2.ShortcutsEnabled = False
        Me.txtData2.ShowCalendar = True
        Me.txtData2.Size = New System.Drawing.Size(86, 20)
        Me.txtData2.TabIndex = 11
        Me.txtData2.Text = "__/__/____"
        Me.txtData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtData2.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtData2.ValidCharaters = ""
        Me.txtData2.Value = New Date(2024, 11, 13, 8, 48, 39, 58)
        Me.txtData2.WhatType = mrTextbox.mrTextbox._WType.C_DATA
        '
        'txtData1
        '
        Me.txtData1.AllowEmptyDateTextValue = False
        Me.txtData1.AllowNegative = False
        Me.txtData1.AutoTab = False
        Me.txtData1.BorderColor = System.Drawing.Color.Black
        Me.txtData1.BP = True
        Me.txtData1.CMcopy = "Copia"
        Me.txtData1.CMcut = "Taglia"
        Me.txtData1.CMdel = "Elimina"
        Me.txtData1.CMpaste = "Incolla"
        Me.txtData1.CtlEnabled = True
        Me.txtData1.DecimalPlaces = 0
        Me.txtData1.DecimalSign = "."
        Me.txtData1.ErrorBeep = True
        Me.txtData1.Flash = False
        Me.txtData1.InputType = mrTextbox.mrTextbox._IType.m_Date
        Me.txtData1.IsTextToBeSelected = False
        Me.txtData1.Location = New System.Drawing.Point(111, 24)
        Me.txtData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtData1.MaxLength = 10
        Me.txtData1.MaxNumber = 0
        Me.txtData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtData1.MinNumber = 0
        Me.txtData1.mrAlignment = CType(0, Short)
        Me.txtData1.mrAppearance = CType(0, Short)
        Me.txtData1.mrBorderStyle = CType(2, Short)
        Me.txtData1.mrTextType = CType(2, Short)
        Me.txtData1.Name = "txtData1"
        Me.txtData1.NegativeAllowed = False
        Me.txtData1.NumericEmptyIsNotZero = False
        Me.txtData1.Range = False
        Me.txtData1.RangeMax = 0R
        Me.txtData1.RangeMin = 0R
        Me.txtData1.ShortcutsEnabled = False
        Me.txtData1.ShowCalendar = True
        Me.txtData1.Size = New System.Drawing.Size(86, 20)
        Me.txtData1.TabIndex = 9
        Me.txtData1.Text = "__/__/____"
        Me.txtData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtData1.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtData1.ValidCharaters = ""
        Me.txtData1.Value = New Date(2024, 11, 13, 8, 48, 39, 61)
        Me.txtData1.WhatType = mrTextbox.mrTextbox._WType.C_DATA
        '
        'txtCodCliente
        '
        Me.txtCodCliente.AllowEmptyDateTextValue = False
        Me.txtCodCliente.AllowNegative = False
        Me.txtCodCliente.AutoTab = False
        Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliente.BP = False
        Me.txtCodCliente.CMcopy = "Copia"
        Me.txtCodCliente.CMcut = "Taglia"
        Me.txtCodCliente.CMdel = "Elimina"
        Me.txtCodCliente.CMpaste = "Incolla"
        Me.txtCodCliente.CtlEnabled = True
        Me.txtCodCliente.DecimalPlaces = 0
        Me.txtCodCliente.DecimalSign = "."
        Me.txtCodCliente.ErrorBeep = False
        Me.txtCodCliente.Flash = False
        Me.txtCodCliente.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtCodCliente.IsTextToBeSelected = False
        Me.txtCodCliente.Location = New System.Drawing.Point(111, 53)
        Me.txtCodCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MaxLength = 50
        Me.txtCodCliente.MaxNumber = 0
        Me.txtCodCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MinNumber = 0
        Me.txtCodCliente.mrAlignment = CType(0, Short)
        Me.txtCodCliente.mrAppearance = CType(0, Short)
        Me.txtCodCliente.mrBorderStyle = CType(2, Short)
        Me.txtCodCliente.mrTextType = CType(0, Short)
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.NegativeAllowed = False
        Me.txtCodCliente.NumericEmptyIsNotZero = False
        Me.txtCodCliente.Range = False
        Me.txtCodCliente.RangeMax = 0R
        Me.txtCodCliente.RangeMin = 0R
        Me.txtCodCliente.ShortcutsEnabled = False
        Me.txtCodCliente.ShowCalendar = False
        Me.txtCodCliente.Size = New System.Drawing.Size(73, 20)
        Me.txtCodCliente.TabIndex = 14
        Me.txtCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtCodCliente.ValidCharaters = ""
        Me.txtCodCliente.Value = New Date(2024, 11, 13, 8, 48, 39, 65)
        Me.txtCodCliente.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'txtDeskCliente
        '
        Me.txtDeskCliente.AllowEmptyDateTextValue = False
        Me.txtDeskCliente.AllowNegative = False
        Me.txtDeskCliente.AutoTab = False
        Me.txtDeskCliente.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliente.BP = False
        Me.txtDeskCliente.CMcopy = "Copia"
        Me.txtDeskCliente.CMcut = "Taglia"
        Me.txtDeskCliente.CMdel = "Elimina"
        Me.txtDeskCliente.CMpaste = "Incolla"
        Me.txtDeskCliente.CtlEnabled = True
        Me.txtDeskCliente.DecimalPlaces = 0
        Me.txtDeskCliente.DecimalSign = "."
        Me.txtDeskCliente.ErrorBeep = False
        Me.txtDeskCliente.Flash = False
        Me.txtDeskCliente.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtDeskCliente.IsTextToBeSelected = False
        Me.txtDeskCliente.Location = New System.Drawing.Point(191, 53)
        Me.txtDeskCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente.MaxLength = 50
        Me.txtDeskCliente.MaxNumber = 0
        Me.txtDeskCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente.MinNumber = 0
        Me.txtDeskCliente.mrAlignment = CType(0, Short)
        Me.txtDeskCliente.mrAppearance = CType(0, Short)
        Me.txtDeskCliente.mrBorderStyle = CType(2, Short)
        Me.txtDeskCliente.mrTextType = CType(0, Short)
        Me.txtDeskCliente.Name = "txtDeskCliente"
        Me.txtDeskCliente.NegativeAllowed = False
        Me.txtDeskCliente.NumericEmptyIsNotZero = False
        Me.txtDeskCliente.Range = False
        Me.txtDeskCliente.RangeMax = 0R
        Me.txtDeskCliente.RangeMin = 0R
        Me.txtDeskCliente.ShortcutsEnabled = False
        Me.txtDeskCliente.ShowCalendar = False
        Me.txtDeskCliente.Size = New System.Drawing.Size(265, 20)
        Me.txtDeskCliente.TabIndex = 20
        Me.txtDeskCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtDeskCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtDeskCliente.ValidCharaters = ""
        Me.txtDeskCliente.Value = New Date(2024, 11, 13, 8, 48, 39, 76)
        Me.txtDeskCliente.WhatType = mrTextbox.mrTextbox._WType.C_ALLES
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(28, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(432, 28)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Mostra RIBA da Pagare in* Euro"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(342, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(25, 17)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Da"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(374, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(217, 17)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Importo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(478, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(17, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "a"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(100, 17)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Codice"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(100, 17)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Data"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(205, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "a"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(52, 28)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 116)
        Me.ssTabRegIVA.Name = "ssTabRegIVA"
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(1000, 372)
        Me.ssTabRegIVA.TabIndex = 5
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.flexGriglia)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 32)
        Me._ssTabRegIVA_TabPage0.Name = "_ssTabRegIVA_TabPage0"
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(992, 336)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = "RIBA"
        '
        'flexGriglia
        '
        Me.flexGriglia.AllowUserToAddRows = False
        Me.flexGriglia.AllowUserToDeleteRows = False
        Me.flexGriglia.AllowUserToResizeColumns = False
        Me.flexGriglia.AllowUserToResizeRows = False
        Me.flexGriglia.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGriglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGriglia.CausesValidation = False
        Me.flexGriglia.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGriglia.ClipSeparators = ""
        Me.flexGriglia.ColSel = 0
        Me.flexGriglia.ColumCount = 0
        Me.flexGriglia.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGriglia.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGriglia.DateFormat = "dd/MM/yyyy"
        Me.flexGriglia.DecimalSeparator = "."
        Me.flexGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexGriglia.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGriglia.EnableHeadersVisualStyles = False
        Me.flexGriglia.ExtendLastCol = False
        Me.flexGriglia.FixedCols = 0
        Me.flexGriglia.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGriglia.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGriglia.IsNewTable = False
        Me.flexGriglia.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGriglia.LeftCol = 0
        Me.flexGriglia.Location = New System.Drawing.Point(0, 0)
        Me.flexGriglia.Name = "flexGriglia"
        Me.flexGriglia.NextCurrentCol = -1
        Me.flexGriglia.NextCurrentRow = -1
        Me.flexGriglia.OnEnterGoNextCol = False
        Me.flexGriglia.Row = 0
        Me.flexGriglia.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGriglia.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexGriglia.RowHeadersVisible = False
        Me.flexGriglia.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGriglia.RowSel = 0
        Me.flexGriglia.ScrollTrack = True
        Me.flexGriglia.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGriglia.SetGridStyle = 7
        Me.flexGriglia.ShowCellToolTips = False
        Me.flexGriglia.Size = New System.Drawing.Size(992, 336)
        Me.flexGriglia.StandardTab = True
        Me.flexGriglia.StopPaint = False
        Me.flexGriglia.TabIndex = 1
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 592)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 6
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "REC 0/0"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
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
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(245, 22)
        Me._StatusBar1_Panel3.Text = "ETICHETTA voce"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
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
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(100, 22)
        Me._StatusBar1_Panel5.Text = "Importo"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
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
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(105, 22)
        Me._StatusBar1_Panel7.Text = "Scad.Applicato"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ReportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 614)
        Me.Controls.Add(Me.CheckIntestaBanca)
        Me.Controls.Add(Me.cmdStampaRiba2)
        Me.Controls.Add(Me.CheckIntestaCliente)
        Me.Controls.Add(Me.cmdFileCBI)
        Me.Controls.Add(Me.FrameRIBA)
        Me.Controls.Add(Me.cmdStampaRIBA)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Archivio RIBA da Pagare/Incassare"
        Me.FrameRIBA.ResumeLayout(False)
        Me.FrameRIBA.PerformLayout()
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.flexGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
