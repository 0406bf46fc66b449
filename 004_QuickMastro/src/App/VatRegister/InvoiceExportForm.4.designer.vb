Namespace App.VatRegister
Partial Class InvoiceExportForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceExportForm))
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdFileTS = New System.Windows.Forms.Button()
        Me.cmdFileCONAD = New System.Windows.Forms.Button()
        Me.cmdStampaDoc = New System.Windows.Forms.Button()
        Me.cmdStampaRiepilogo = New System.Windows.Forms.Button()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.chkCodCliente = New System.Windows.Forms.CheckBox()
        Me.chkDeskArticolo = New System.Windows.Forms.CheckBox()
        Me.chkCodArticoli = New System.Windows.Forms.CheckBox()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.FrameSel = New System.Windows.Forms.GroupBox()
        Me.chkShowCodDestinatario = New System.Windows.Forms.CheckBox()
        Me.chkModPagamento = New System.Windows.Forms.CheckBox()
        Me.btnCancellaXMLMultipla = New CButtonLib.CButton()
        Me.chkVisualizzazioneAnalitica = New System.Windows.Forms.CheckBox()
        Me.txtEmail = New mrTextbox.mrTextbox()
        Me.chkColIBAN = New System.Windows.Forms.CheckBox()
        Me.chkShowDataScad = New System.Windows.Forms.CheckBox()
        Me.chkSelSenzaXML = New System.Windows.Forms.CheckBox()
        Me.chkSelAll = New System.Windows.Forms.CheckBox()
        Me.chkShowColEmail = New System.Windows.Forms.CheckBox()
        Me.CheckShowAnnota = New System.Windows.Forms.CheckBox()
        Me.chkCodFisc = New System.Windows.Forms.CheckBox()
        Me.FrameFTE = New System.Windows.Forms.GroupBox()
        Me.btnFatturaElettronicaMassiva = New CButtonLib.CButton()
        Me.cmdCreaNotaCredito = New CButtonLib.CButton()
        Me.cmdXMLCumulativa = New CButtonLib.CButton()
        Me.cmdXML = New CButtonLib.CButton()
        Me.cmdCheckCFPI = New System.Windows.Forms.Button()
        Me.cmdCheckXML = New System.Windows.Forms.Button()
        Me.flexTmp = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.chkModPag = New System.Windows.Forms.CheckBox()
        Me.txtImportoMin = New mrTextbox.mrTextbox()
        Me.txtImportoMax = New mrTextbox.mrTextbox()
        Me.chkAllegatiTXT = New System.Windows.Forms.CheckBox()
        Me.chkSoloDocEvasi = New System.Windows.Forms.CheckBox()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.chkNonPagati = New System.Windows.Forms.CheckBox()
        Me.chkSoloPagati = New System.Windows.Forms.CheckBox()
        Me.chkEsitiNS = New System.Windows.Forms.CheckBox()
        Me.chkEsitiRCNMC = New System.Windows.Forms.CheckBox()
        Me.chkShowRitenute = New System.Windows.Forms.CheckBox()
        Me.chkInevasi = New System.Windows.Forms.CheckBox()
        Me.chkDestinatario = New System.Windows.Forms.CheckBox()
        Me.chkAnnotazioni = New System.Windows.Forms.CheckBox()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.CheckPIVA = New System.Windows.Forms.CheckBox()
        Me.CheckDesk = New System.Windows.Forms.CheckBox()
        Me.txtTestoRicerca = New mrTextbox.mrTextbox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me.ExportSaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.cmdWhatsApp = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdPDF = New System.Windows.Forms.Button()
        Me.TabControlBottoni = New System.Windows.Forms.TabControl()
        Me.TabPageFattura = New System.Windows.Forms.TabPage()
        Me.TabPageRicerca = New System.Windows.Forms.TabPage()
        Me.TabPageAzioni = New System.Windows.Forms.TabPage()
        Me.TabPageTSConad = New System.Windows.Forms.TabPage()
        Me.TabPageTabella = New System.Windows.Forms.TabPage()
        Me.tabLegenda = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ContextMenuStripAzioni = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FrameSel.SuspendLayout()
        Me.FrameFTE.SuspendLayout()
        CType(Me.flexTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFiltro.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.TabControlBottoni.SuspendLayout()
        Me.TabPageFattura.SuspendLayout()
        Me.TabPageRicerca.SuspendLayout()
        Me.TabPageAzioni.SuspendLayout()
        Me.TabPageTSConad.SuspendLayout()
        Me.TabPageTabella.SuspendLayout()
        Me.tabLegenda.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFileTS
        '
        Me.cmdFileTS.BackColor = System.Drawing.Color.White
        Me.cmdFileTS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFileTS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFileTS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFileTS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFileTS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFileTS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(915594)), System.Drawing.Image)
        Me.cmdFileTS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFileTS.Location = New System.Drawing.Point(17, 12)
        Me.cmdFileTS.Name = Resources2.StringTable.GetString2(915628)
        Me.cmdFileTS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFileTS.Size = New System.Drawing.Size(117, 40)
        Me.cmdFileTS.TabIndex = 11
        Me.cmdFileTS.Text = Resources2.StringTable.GetString2(915650)
        Me.cmdFileTS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdFileTS, Resources2.StringTable.GetString2(915698))
        Me.cmdFileTS.UseVisualStyleBackColor = False
        Me.cmdFileTS.Visible = False
        '
        'cmdFileCONAD
        '
        Me.cmdFileCONAD.BackColor = System.Drawing.Color.White
        Me.cmdFileCONAD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFileCONAD.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFileCONAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFileCONAD.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFileCONAD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFileCONAD.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(915778)), System.Drawing.Image)
        Me.cmdFileCONAD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFileCONAD.Location = New System.Drawing.Point(17, 67)
        Me.cmdFileCONAD.Name = Resources2.StringTable.GetString2(915818)
        Me.cmdFileCONAD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFileCONAD.Size = New System.Drawing.Size(118, 40)
        Me.cmdFileCONAD.TabIndex = 12
        Me.cmdFileCONAD.Text = Resources2.StringTable.GetString2(915846)
        Me.cmdFileCONAD.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdFileCONAD, Resources2.StringTable.GetString2(915890))
        Me.cmdFileCONAD.UseVisualStyleBackColor = False
        Me.cmdFileCONAD.Visible = False
        '
        'cmdStampaDoc
        '
        Me.cmdStampaDoc.BackColor = System.Drawing.Color.White
        Me.cmdStampaDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdStampaDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStampaDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaDoc.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(915942)), System.Drawing.Image)
        Me.cmdStampaDoc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStampaDoc.Location = New System.Drawing.Point(119, 7)
        Me.cmdStampaDoc.Name = Resources2.StringTable.GetString2(915982)
        Me.cmdStampaDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaDoc.Size = New System.Drawing.Size(101, 37)
        Me.cmdStampaDoc.TabIndex = 10
        Me.cmdStampaDoc.Text = Resources2.StringTable.GetString2(916010)
        Me.cmdStampaDoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdStampaDoc, Resources2.StringTable.GetString2(916052))
        Me.cmdStampaDoc.UseVisualStyleBackColor = False
        '
        'cmdStampaRiepilogo
        '
        Me.cmdStampaRiepilogo.BackColor = System.Drawing.Color.White
        Me.cmdStampaRiepilogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaRiepilogo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdStampaRiepilogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaRiepilogo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStampaRiepilogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaRiepilogo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(916132)), System.Drawing.Image)
        Me.cmdStampaRiepilogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStampaRiepilogo.Location = New System.Drawing.Point(6, 50)
        Me.cmdStampaRiepilogo.Name = Resources2.StringTable.GetString2(916184)
        Me.cmdStampaRiepilogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaRiepilogo.Size = New System.Drawing.Size(101, 37)
        Me.cmdStampaRiepilogo.TabIndex = 7
        Me.cmdStampaRiepilogo.Text = Resources2.StringTable.GetString2(916224)
        Me.cmdStampaRiepilogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStampaRiepilogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdStampaRiepilogo, Resources2.StringTable.GetString2(916260))
        Me.cmdStampaRiepilogo.UseVisualStyleBackColor = False
        '
        'cmdSend
        '
        Me.cmdSend.BackColor = System.Drawing.Color.White
        Me.cmdSend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSend.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSend.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSend.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(769188)), System.Drawing.Image)
        Me.cmdSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSend.Location = New System.Drawing.Point(230, 7)
        Me.cmdSend.Name = Resources2.StringTable.GetString2(769218)
        Me.cmdSend.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSend.Size = New System.Drawing.Size(111, 37)
        Me.cmdSend.TabIndex = 9
        Me.cmdSend.Text = Resources2.StringTable.GetString2(916366)
        Me.cmdSend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdSend, Resources2.StringTable.GetString2(684942))
        Me.cmdSend.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(6, 7)
        Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(101, 37)
        Me.cmdPrint.TabIndex = 6
        Me.cmdPrint.Text = Resources2.StringTable.GetString2(916410)
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'chkCodCliente
        '
        Me.chkCodCliente.BackColor = System.Drawing.Color.Transparent
        Me.chkCodCliente.Checked = True
        Me.chkCodCliente.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCodCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodCliente.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCodCliente.Location = New System.Drawing.Point(357, 28)
        Me.chkCodCliente.Name = Resources2.StringTable.GetString2(916452)
        Me.chkCodCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodCliente.Size = New System.Drawing.Size(121, 15)
        Me.chkCodCliente.TabIndex = 35
        Me.chkCodCliente.TabStop = False
        Me.chkCodCliente.Text = Resources2.StringTable.GetString2(619692)
        Me.HelpToolTip.SetToolTip(Me.chkCodCliente, Resources2.StringTable.GetString2(226056))
        Me.chkCodCliente.UseVisualStyleBackColor = False
        '
        'chkDeskArticolo
        '
        Me.chkDeskArticolo.BackColor = System.Drawing.Color.Transparent
        Me.chkDeskArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeskArticolo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeskArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeskArticolo.Location = New System.Drawing.Point(217, 99)
        Me.chkDeskArticolo.Name = Resources2.StringTable.GetString2(225750)
        Me.chkDeskArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeskArticolo.Size = New System.Drawing.Size(121, 15)
        Me.chkDeskArticolo.TabIndex = 24
        Me.chkDeskArticolo.TabStop = False
        Me.chkDeskArticolo.Text = Resources2.StringTable.GetString2(225784)
        Me.HelpToolTip.SetToolTip(Me.chkDeskArticolo, Resources2.StringTable.GetString2(225828))
        Me.chkDeskArticolo.UseVisualStyleBackColor = False
        '
        'chkCodArticoli
        '
        Me.chkCodArticoli.BackColor = System.Drawing.Color.Transparent
        Me.chkCodArticoli.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodArticoli.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodArticoli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCodArticoli.Location = New System.Drawing.Point(217, 82)
        Me.chkCodArticoli.Name = Resources2.StringTable.GetString2(225990)
        Me.chkCodArticoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodArticoli.Size = New System.Drawing.Size(121, 15)
        Me.chkCodArticoli.TabIndex = 23
        Me.chkCodArticoli.TabStop = False
        Me.chkCodArticoli.Text = Resources2.StringTable.GetString2(40034)
        Me.HelpToolTip.SetToolTip(Me.chkCodArticoli, Resources2.StringTable.GetString2(226056))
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
        Me.cmdAnnulla.Size = New System.Drawing.Size(84, 39)
        Me.cmdAnnulla.TabIndex = 13
        Me.cmdAnnulla.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdAnnulla, Resources2.StringTable.GetString2(39746))
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'FrameSel
        '
        Me.FrameSel.BackColor = System.Drawing.Color.LightGray
        Me.FrameSel.Controls.Add(Me.chkModPagamento)
        Me.FrameSel.Controls.Add(Me.btnCancellaXMLMultipla)
        Me.FrameSel.Controls.Add(Me.chkVisualizzazioneAnalitica)
        Me.FrameSel.Controls.Add(Me.txtEmail)
        Me.FrameSel.Controls.Add(Me.chkColIBAN)
        Me.FrameSel.Controls.Add(Me.chkShowDataScad)
        Me.FrameSel.Controls.Add(Me.chkSelSenzaXML)
        Me.FrameSel.Controls.Add(Me.chkSelAll)
        Me.FrameSel.Controls.Add(Me.chkShowColEmail)
        Me.FrameSel.Controls.Add(Me.CheckShowAnnota)
        Me.FrameSel.Controls.Add(Me.chkCodFisc)
        Me.FrameSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameSel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSel.Location = New System.Drawing.Point(3, 3)
        Me.FrameSel.Name = Resources2.StringTable.GetString2(125834)
        Me.FrameSel.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSel.Size = New System.Drawing.Size(944, 113)
        Me.FrameSel.TabIndex = 43
        Me.FrameSel.TabStop = False
        '
        'chkShowCodDestinatario
        '
        Me.chkShowCodDestinatario.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCodDestinatario.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowCodDestinatario.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowCodDestinatario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowCodDestinatario.Location = New System.Drawing.Point(543, 76)
        Me.chkShowCodDestinatario.Name = Resources2.StringTable.GetString2(916482)
        Me.chkShowCodDestinatario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowCodDestinatario.Size = New System.Drawing.Size(219, 16)
        Me.chkShowCodDestinatario.TabIndex = 63
        Me.chkShowCodDestinatario.TabStop = False
        Me.chkShowCodDestinatario.Text = Resources2.StringTable.GetString2(916530)
        Me.chkShowCodDestinatario.UseVisualStyleBackColor = False
        '
        'chkModPagamento
        '
        Me.chkModPagamento.BackColor = System.Drawing.Color.Transparent
        Me.chkModPagamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkModPagamento.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkModPagamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkModPagamento.Location = New System.Drawing.Point(211, 63)
        Me.chkModPagamento.Name = Resources2.StringTable.GetString2(916604)
        Me.chkModPagamento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkModPagamento.Size = New System.Drawing.Size(241, 17)
        Me.chkModPagamento.TabIndex = 62
        Me.chkModPagamento.TabStop = False
        Me.chkModPagamento.Text = Resources2.StringTable.GetString2(916638)
        Me.chkModPagamento.UseVisualStyleBackColor = False
        '
        'btnCancellaXMLMultipla
        '
        Me.btnCancellaXMLMultipla.BackColor = System.Drawing.Color.White
        Me.btnCancellaXMLMultipla.BorderColor = System.Drawing.Color.Black
        Me.btnCancellaXMLMultipla.ColorFillSolid = System.Drawing.Color.White
        Me.btnCancellaXMLMultipla.DesignerSelected = False
        Me.btnCancellaXMLMultipla.DimFactorClick = 50
        Me.btnCancellaXMLMultipla.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnCancellaXMLMultipla.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancellaXMLMultipla.ForeColor = System.Drawing.Color.Black
        Me.btnCancellaXMLMultipla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancellaXMLMultipla.ImageIndex = 0
        Me.btnCancellaXMLMultipla.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnCancellaXMLMultipla.Location = New System.Drawing.Point(714, 8)
        Me.btnCancellaXMLMultipla.Name = Resources2.StringTable.GetString2(916722)
        Me.btnCancellaXMLMultipla.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(916770)), System.Drawing.Image)
        Me.btnCancellaXMLMultipla.SideImageSize = New System.Drawing.Size(24, 24)
        Me.btnCancellaXMLMultipla.Size = New System.Drawing.Size(126, 36)
        Me.btnCancellaXMLMultipla.TabIndex = 53
        Me.btnCancellaXMLMultipla.Text = Resources2.StringTable.GetString2(916838)
        Me.btnCancellaXMLMultipla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancellaXMLMultipla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancellaXMLMultipla.TextMargin = New System.Windows.Forms.Padding(34, 2, 2, 2)
        Me.btnCancellaXMLMultipla.TextShadow = System.Drawing.Color.Black
        Me.btnCancellaXMLMultipla.TextShadowShow = False
        '
        'chkVisualizzazioneAnalitica
        '
        Me.chkVisualizzazioneAnalitica.BackColor = System.Drawing.Color.Transparent
        Me.chkVisualizzazioneAnalitica.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVisualizzazioneAnalitica.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisualizzazioneAnalitica.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.chkVisualizzazioneAnalitica.Location = New System.Drawing.Point(714, 81)
        Me.chkVisualizzazioneAnalitica.Name = Resources2.StringTable.GetString2(516570)
        Me.chkVisualizzazioneAnalitica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVisualizzazioneAnalitica.Size = New System.Drawing.Size(224, 22)
        Me.chkVisualizzazioneAnalitica.TabIndex = 61
        Me.chkVisualizzazioneAnalitica.TabStop = False
        Me.chkVisualizzazioneAnalitica.Text = Resources2.StringTable.GetString2(47900)
        Me.chkVisualizzazioneAnalitica.UseVisualStyleBackColor = False
        '
        'txtEmail
        '
        Me.txtEmail.AllowEmptyDateTextValue = False
        Me.txtEmail.AllowNegative = False
        Me.txtEmail.AutoTab = False
        Me.txtEmail.BorderColor = System.Drawing.Color.Black
        Me.txtEmail.BP = False
        Me.txtEmail.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtEmail.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtEmail.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtEmail.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtEmail.CtlEnabled = True
        Me.txtEmail.DecimalPlaces = 0
        Me.txtEmail.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtEmail.ErrorBeep = False
        Me.txtEmail.Flash = False
        Me.txtEmail.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtEmail.IsTextToBeSelected = False
        Me.txtEmail.Location = New System.Drawing.Point(8, 85)
        Me.txtEmail.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.MaxNumber = 0
        Me.txtEmail.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtEmail.MinNumber = 0
        Me.txtEmail.mrAlignment = 0
        Me.txtEmail.mrAppearance = 0
        Me.txtEmail.mrBorderStyle = 2
        Me.txtEmail.mrTextType = 0
        Me.txtEmail.Name = Resources2.StringTable.GetString2(447614)
        Me.txtEmail.NegativeAllowed = False
        Me.txtEmail.NumericEmptyIsNotZero = False
        Me.txtEmail.Range = False
        Me.txtEmail.RangeMax = 0R
        Me.txtEmail.RangeMin = 0R
        Me.txtEmail.ShortcutsEnabled = False
        Me.txtEmail.ShowCalendar = False
        Me.txtEmail.Size = New System.Drawing.Size(219, 18)
        Me.txtEmail.TabIndex = 45
        Me.txtEmail.TabStop = False
        Me.txtEmail.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.txtEmail.TriPosition = mrTextbox.mrTextbox._TriPos.SopraDestra
        Me.txtEmail.ValidCharaters = ""
        Me.txtEmail.Value = New Date(2024, 9, 25, 8, 29, 27, 823)
        Me.txtEmail.WhatType = 0
        '
        'chkColIBAN
        '
        Me.chkColIBAN.BackColor = System.Drawing.Color.Transparent
        Me.chkColIBAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkColIBAN.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkColIBAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkColIBAN.Location = New System.Drawing.Point(211, 26)
        Me.chkColIBAN.Name = Resources2.StringTable.GetString2(916902)
        Me.chkColIBAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkColIBAN.Size = New System.Drawing.Size(204, 17)
        Me.chkColIBAN.TabIndex = 52
        Me.chkColIBAN.TabStop = False
        Me.chkColIBAN.Text = Resources2.StringTable.GetString2(916926)
        Me.chkColIBAN.UseVisualStyleBackColor = False
        '
        'chkShowDataScad
        '
        Me.chkShowDataScad.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDataScad.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowDataScad.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowDataScad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowDataScad.Location = New System.Drawing.Point(211, 8)
        Me.chkShowDataScad.Name = Resources2.StringTable.GetString2(916970)
        Me.chkShowDataScad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowDataScad.Size = New System.Drawing.Size(204, 17)
        Me.chkShowDataScad.TabIndex = 51
        Me.chkShowDataScad.TabStop = False
        Me.chkShowDataScad.Text = Resources2.StringTable.GetString2(917004)
        Me.chkShowDataScad.UseVisualStyleBackColor = False
        '
        'chkSelSenzaXML
        '
        Me.chkSelSenzaXML.BackColor = System.Drawing.Color.Transparent
        Me.chkSelSenzaXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelSenzaXML.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelSenzaXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSelSenzaXML.Location = New System.Drawing.Point(8, 26)
        Me.chkSelSenzaXML.Name = Resources2.StringTable.GetString2(917066)
        Me.chkSelSenzaXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelSenzaXML.Size = New System.Drawing.Size(204, 17)
        Me.chkSelSenzaXML.TabIndex = 50
        Me.chkSelSenzaXML.TabStop = False
        Me.chkSelSenzaXML.Text = Resources2.StringTable.GetString2(917098)
        Me.chkSelSenzaXML.UseVisualStyleBackColor = False
        '
        'chkSelAll
        '
        Me.chkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelAll.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSelAll.Location = New System.Drawing.Point(8, 8)
        Me.chkSelAll.Name = Resources2.StringTable.GetString2(194926)
        Me.chkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelAll.Size = New System.Drawing.Size(204, 17)
        Me.chkSelAll.TabIndex = 48
        Me.chkSelAll.TabStop = False
        Me.chkSelAll.Text = Resources2.StringTable.GetString2(123906)
        Me.chkSelAll.UseVisualStyleBackColor = False
        '
        'chkShowColEmail
        '
        Me.chkShowColEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkShowColEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowColEmail.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowColEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowColEmail.Location = New System.Drawing.Point(8, 60)
        Me.chkShowColEmail.Name = Resources2.StringTable.GetString2(917152)
        Me.chkShowColEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowColEmail.Size = New System.Drawing.Size(204, 17)
        Me.chkShowColEmail.TabIndex = 47
        Me.chkShowColEmail.TabStop = False
        Me.chkShowColEmail.Text = Resources2.StringTable.GetString2(917186)
        Me.chkShowColEmail.UseVisualStyleBackColor = False
        '
        'CheckShowAnnota
        '
        Me.CheckShowAnnota.BackColor = System.Drawing.Color.Transparent
        Me.CheckShowAnnota.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckShowAnnota.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckShowAnnota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckShowAnnota.Location = New System.Drawing.Point(8, 43)
        Me.CheckShowAnnota.Name = Resources2.StringTable.GetString2(917238)
        Me.CheckShowAnnota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckShowAnnota.Size = New System.Drawing.Size(198, 17)
        Me.CheckShowAnnota.TabIndex = 46
        Me.CheckShowAnnota.TabStop = False
        Me.CheckShowAnnota.Text = Resources2.StringTable.GetString2(917272)
        Me.CheckShowAnnota.UseVisualStyleBackColor = False
        '
        'chkCodFisc
        '
        Me.chkCodFisc.BackColor = System.Drawing.Color.Transparent
        Me.chkCodFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodFisc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodFisc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCodFisc.Location = New System.Drawing.Point(211, 45)
        Me.chkCodFisc.Name = Resources2.StringTable.GetString2(917336)
        Me.chkCodFisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodFisc.Size = New System.Drawing.Size(204, 17)
        Me.chkCodFisc.TabIndex = 44
        Me.chkCodFisc.TabStop = False
        Me.chkCodFisc.Text = Resources2.StringTable.GetString2(917360)
        Me.chkCodFisc.UseVisualStyleBackColor = False
        '
        'FrameFTE
        '
        Me.FrameFTE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameFTE.BackColor = System.Drawing.Color.LightGray
        Me.FrameFTE.Controls.Add(Me.btnFatturaElettronicaMassiva)
        Me.FrameFTE.Controls.Add(Me.cmdCreaNotaCredito)
        Me.FrameFTE.Controls.Add(Me.cmdXMLCumulativa)
        Me.FrameFTE.Controls.Add(Me.cmdXML)
        Me.FrameFTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFTE.Location = New System.Drawing.Point(1, -4)
        Me.FrameFTE.Name = Resources2.StringTable.GetString2(917420)
        Me.FrameFTE.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFTE.Size = New System.Drawing.Size(944, 120)
        Me.FrameFTE.TabIndex = 40
        Me.FrameFTE.TabStop = False
        Me.FrameFTE.Visible = False
        '
        'btnFatturaElettronicaMassiva
        '
        Me.btnFatturaElettronicaMassiva.BackColor = System.Drawing.Color.White
        Me.btnFatturaElettronicaMassiva.BorderColor = System.Drawing.Color.Black
        Me.btnFatturaElettronicaMassiva.ColorFillSolid = System.Drawing.Color.White
        Me.btnFatturaElettronicaMassiva.DesignerSelected = False
        Me.btnFatturaElettronicaMassiva.DimFactorClick = 50
        Me.btnFatturaElettronicaMassiva.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnFatturaElettronicaMassiva.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFatturaElettronicaMassiva.ForeColor = System.Drawing.Color.Black
        Me.btnFatturaElettronicaMassiva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFatturaElettronicaMassiva.ImageIndex = 0
        Me.btnFatturaElettronicaMassiva.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnFatturaElettronicaMassiva.Location = New System.Drawing.Point(326, 10)
        Me.btnFatturaElettronicaMassiva.Name = Resources2.StringTable.GetString2(917440)
        Me.btnFatturaElettronicaMassiva.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(917500)), System.Drawing.Image)
        Me.btnFatturaElettronicaMassiva.SideImageSize = New System.Drawing.Size(42, 42)
        Me.btnFatturaElettronicaMassiva.Size = New System.Drawing.Size(145, 45)
        Me.btnFatturaElettronicaMassiva.TabIndex = 61
        Me.btnFatturaElettronicaMassiva.Text = Resources2.StringTable.GetString2(917580)
        Me.btnFatturaElettronicaMassiva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFatturaElettronicaMassiva.TextMargin = New System.Windows.Forms.Padding(34, 2, 2, 2)
        Me.btnFatturaElettronicaMassiva.TextShadow = System.Drawing.Color.Black
        Me.btnFatturaElettronicaMassiva.TextShadowShow = False
        '
        'cmdCreaNotaCredito
        '
        Me.cmdCreaNotaCredito.BackColor = System.Drawing.Color.White
        Me.cmdCreaNotaCredito.BorderColor = System.Drawing.Color.Black
        Me.cmdCreaNotaCredito.ColorFillSolid = System.Drawing.Color.MistyRose
        Me.cmdCreaNotaCredito.DesignerSelected = False
        Me.cmdCreaNotaCredito.DimFactorClick = 50
        Me.cmdCreaNotaCredito.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdCreaNotaCredito.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreaNotaCredito.ForeColor = System.Drawing.Color.Black
        Me.cmdCreaNotaCredito.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCreaNotaCredito.ImageIndex = 0
        Me.cmdCreaNotaCredito.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdCreaNotaCredito.Location = New System.Drawing.Point(168, 66)
        Me.cmdCreaNotaCredito.Name = Resources2.StringTable.GetString2(917638)
        Me.cmdCreaNotaCredito.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(917678)), System.Drawing.Image)
        Me.cmdCreaNotaCredito.SideImageSize = New System.Drawing.Size(28, 28)
        Me.cmdCreaNotaCredito.Size = New System.Drawing.Size(145, 45)
        Me.cmdCreaNotaCredito.TabIndex = 60
        Me.cmdCreaNotaCredito.Text = Resources2.StringTable.GetString2(917738)
        Me.cmdCreaNotaCredito.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCreaNotaCredito.TextMargin = New System.Windows.Forms.Padding(34, 4, 2, 2)
        Me.cmdCreaNotaCredito.TextShadow = System.Drawing.Color.Black
        Me.cmdCreaNotaCredito.TextShadowShow = False
        '
        'cmdXMLCumulativa
        '
        Me.cmdXMLCumulativa.BackColor = System.Drawing.Color.White
        Me.cmdXMLCumulativa.BorderColor = System.Drawing.Color.Black
        Me.cmdXMLCumulativa.ColorFillSolid = System.Drawing.Color.White
        Me.cmdXMLCumulativa.DesignerSelected = False
        Me.cmdXMLCumulativa.DimFactorClick = 50
        Me.cmdXMLCumulativa.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdXMLCumulativa.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXMLCumulativa.ForeColor = System.Drawing.Color.Black
        Me.cmdXMLCumulativa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXMLCumulativa.ImageIndex = 0
        Me.cmdXMLCumulativa.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdXMLCumulativa.Location = New System.Drawing.Point(11, 66)
        Me.cmdXMLCumulativa.Name = Resources2.StringTable.GetString2(917782)
        Me.cmdXMLCumulativa.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(917818)), System.Drawing.Image)
        Me.cmdXMLCumulativa.SideImageSize = New System.Drawing.Size(32, 42)
        Me.cmdXMLCumulativa.Size = New System.Drawing.Size(145, 45)
        Me.cmdXMLCumulativa.TabIndex = 45
        Me.cmdXMLCumulativa.Text = Resources2.StringTable.GetString2(917874)
        Me.cmdXMLCumulativa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdXMLCumulativa.TextMargin = New System.Windows.Forms.Padding(34, 4, 2, 2)
        Me.cmdXMLCumulativa.TextShadow = System.Drawing.Color.Black
        Me.cmdXMLCumulativa.TextShadowShow = False
        '
        'cmdXML
        '
        Me.cmdXML.BackColor = System.Drawing.Color.White
        Me.cmdXML.BorderColor = System.Drawing.Color.Black
        Me.cmdXML.ColorFillSolid = System.Drawing.Color.Honeydew
        Me.cmdXML.DesignerSelected = False
        Me.cmdXML.DimFactorClick = 50
        Me.cmdXML.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdXML.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXML.ForeColor = System.Drawing.Color.Black
        Me.cmdXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXML.ImageIndex = 0
        Me.cmdXML.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdXML.Location = New System.Drawing.Point(11, 10)
        Me.cmdXML.Name = Resources2.StringTable.GetString2(917938)
        Me.cmdXML.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(917954)), System.Drawing.Image)
        Me.cmdXML.SideImageSize = New System.Drawing.Size(28, 28)
        Me.cmdXML.Size = New System.Drawing.Size(145, 45)
        Me.cmdXML.TabIndex = 44
        Me.cmdXML.Text = Resources2.StringTable.GetString2(917990)
        Me.cmdXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdXML.TextMargin = New System.Windows.Forms.Padding(34, 2, 2, 2)
        Me.cmdXML.TextShadow = System.Drawing.Color.Black
        Me.cmdXML.TextShadowShow = False
        '
        'cmdCheckCFPI
        '
        Me.cmdCheckCFPI.BackColor = System.Drawing.Color.White
        Me.cmdCheckCFPI.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCheckCFPI.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCheckCFPI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCheckCFPI.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckCFPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCheckCFPI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCheckCFPI.Location = New System.Drawing.Point(3, 110)
        Me.cmdCheckCFPI.Name = Resources2.StringTable.GetString2(918048)
        Me.cmdCheckCFPI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCheckCFPI.Size = New System.Drawing.Size(84, 37)
        Me.cmdCheckCFPI.TabIndex = 15
        Me.cmdCheckCFPI.Text = Resources2.StringTable.GetString2(918076)
        Me.cmdCheckCFPI.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCheckCFPI.UseVisualStyleBackColor = False
        '
        'cmdCheckXML
        '
        Me.cmdCheckXML.BackColor = System.Drawing.Color.White
        Me.cmdCheckXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCheckXML.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCheckXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCheckXML.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCheckXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCheckXML.Location = New System.Drawing.Point(3, 71)
        Me.cmdCheckXML.Name = Resources2.StringTable.GetString2(918114)
        Me.cmdCheckXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCheckXML.Size = New System.Drawing.Size(84, 33)
        Me.cmdCheckXML.TabIndex = 14
        Me.cmdCheckXML.Text = Resources2.StringTable.GetString2(918140)
        Me.cmdCheckXML.UseVisualStyleBackColor = False
        Me.cmdCheckXML.Visible = False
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
        Me.flexTmp.DateFormat = Resources2.StringTable.GetString2(99166)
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
        Me.flexTmp.Location = New System.Drawing.Point(1056, 112)
        Me.flexTmp.Name = Resources2.StringTable.GetString2(226194)
        Me.flexTmp.NextCurrentCol = -1
        Me.flexTmp.NextCurrentRow = -1
        Me.flexTmp.OnEnterGoNextCol = True
        Me.flexTmp.Row = 0
        Me.flexTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTmp.RowHeadersDefaultCellStyle = dataGridViewCellStyle1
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
        Me.FrameFiltro.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameFiltro.BackColor = System.Drawing.Color.LightGray
        Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
        Me.FrameFiltro.Controls.Add(Me.chkShowCodDestinatario)
        Me.FrameFiltro.Controls.Add(Me.chkModPag)
        Me.FrameFiltro.Controls.Add(Me.txtImportoMin)
        Me.FrameFiltro.Controls.Add(Me.txtImportoMax)
        Me.FrameFiltro.Controls.Add(Me.chkAllegatiTXT)
        Me.FrameFiltro.Controls.Add(Me.chkSoloDocEvasi)
        Me.FrameFiltro.Controls.Add(Me.chkNonPagati)
        Me.FrameFiltro.Controls.Add(Me.chkSoloPagati)
        Me.FrameFiltro.Controls.Add(Me.chkEsitiNS)
        Me.FrameFiltro.Controls.Add(Me.chkEsitiRCNMC)
        Me.FrameFiltro.Controls.Add(Me.chkShowRitenute)
        Me.FrameFiltro.Controls.Add(Me.chkCodCliente)
        Me.FrameFiltro.Controls.Add(Me.chkInevasi)
        Me.FrameFiltro.Controls.Add(Me.chkDeskArticolo)
        Me.FrameFiltro.Controls.Add(Me.chkCodArticoli)
        Me.FrameFiltro.Controls.Add(Me.chkDestinatario)
        Me.FrameFiltro.Controls.Add(Me.chkAnnotazioni)
        Me.FrameFiltro.Controls.Add(Me.chkEmail)
        Me.FrameFiltro.Controls.Add(Me.CheckPIVA)
        Me.FrameFiltro.Controls.Add(Me.CheckDesk)
        Me.FrameFiltro.Controls.Add(Me.txtTestoRicerca)
        Me.FrameFiltro.Controls.Add(Me.mskData2)
        Me.FrameFiltro.Controls.Add(Me.mskData1)
        Me.FrameFiltro.Controls.Add(Me.Label4)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.Controls.Add(Me.Label1)
        Me.FrameFiltro.Controls.Add(Me.Label12)
        Me.FrameFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(3, -5)
        Me.FrameFiltro.Name = Resources2.StringTable.GetString2(183878)
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(946, 123)
        Me.FrameFiltro.TabIndex = 19
        Me.FrameFiltro.TabStop = False
        '
        'chkModPag
        '
        Me.chkModPag.BackColor = System.Drawing.Color.Transparent
        Me.chkModPag.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkModPag.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkModPag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkModPag.Location = New System.Drawing.Point(543, 99)
        Me.chkModPag.Name = Resources2.StringTable.GetString2(918162)
        Me.chkModPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkModPag.Size = New System.Drawing.Size(145, 17)
        Me.chkModPag.TabIndex = 58
        Me.chkModPag.TabStop = False
        Me.chkModPag.Text = Resources2.StringTable.GetString2(918184)
        Me.chkModPag.UseVisualStyleBackColor = False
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
        Me.txtImportoMin.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportoMin.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtImportoMin.IsTextToBeSelected = False
        Me.txtImportoMin.Location = New System.Drawing.Point(608, 46)
        Me.txtImportoMin.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImportoMin.MaxLength = 10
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
        Me.txtImportoMin.RangeMax = 0R
        Me.txtImportoMin.RangeMin = 0R
        Me.txtImportoMin.ShortcutsEnabled = False
        Me.txtImportoMin.ShowCalendar = False
        Me.txtImportoMin.Size = New System.Drawing.Size(80, 23)
        Me.txtImportoMin.TabIndex = 3
        Me.txtImportoMin.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.txtImportoMin.TriPosition = mrTextbox.mrTextbox._TriPos.SopraDestra
        Me.txtImportoMin.ValidCharaters = ""
        Me.txtImportoMin.Value = New Date(2024, 9, 25, 8, 29, 27, 929)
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
        Me.txtImportoMax.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportoMax.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtImportoMax.IsTextToBeSelected = False
        Me.txtImportoMax.Location = New System.Drawing.Point(733, 47)
        Me.txtImportoMax.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImportoMax.MaxLength = 10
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
        Me.txtImportoMax.RangeMax = 0R
        Me.txtImportoMax.RangeMin = 0R
        Me.txtImportoMax.ShortcutsEnabled = False
        Me.txtImportoMax.ShowCalendar = False
        Me.txtImportoMax.Size = New System.Drawing.Size(80, 23)
        Me.txtImportoMax.TabIndex = 4
        Me.txtImportoMax.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.txtImportoMax.TriPosition = mrTextbox.mrTextbox._TriPos.SopraDestra
        Me.txtImportoMax.ValidCharaters = ""
        Me.txtImportoMax.Value = New Date(2024, 9, 25, 8, 29, 27, 933)
        Me.txtImportoMax.WhatType = 0
        '
        'chkAllegatiTXT
        '
        Me.chkAllegatiTXT.BackColor = System.Drawing.Color.Transparent
        Me.chkAllegatiTXT.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllegatiTXT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllegatiTXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAllegatiTXT.Location = New System.Drawing.Point(357, 46)
        Me.chkAllegatiTXT.Name = Resources2.StringTable.GetString2(918230)
        Me.chkAllegatiTXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllegatiTXT.Size = New System.Drawing.Size(121, 17)
        Me.chkAllegatiTXT.TabIndex = 57
        Me.chkAllegatiTXT.TabStop = False
        Me.chkAllegatiTXT.Text = Resources2.StringTable.GetString2(918262)
        Me.chkAllegatiTXT.UseVisualStyleBackColor = False
        '
        'chkSoloDocEvasi
        '
        Me.chkSoloDocEvasi.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloDocEvasi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloDocEvasi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloDocEvasi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSoloDocEvasi.Location = New System.Drawing.Point(8, 80)
        Me.chkSoloDocEvasi.Name = Resources2.StringTable.GetString2(792222)
        Me.chkSoloDocEvasi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloDocEvasi.Size = New System.Drawing.Size(195, 15)
        Me.chkSoloDocEvasi.TabIndex = 56
        Me.chkSoloDocEvasi.TabStop = False
        Me.chkSoloDocEvasi.Text = Resources2.StringTable.GetString2(792256)
        Me.chkSoloDocEvasi.UseVisualStyleBackColor = False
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
        Me.cmdFiltro.Location = New System.Drawing.Point(755, 90)
        Me.cmdFiltro.Name = Resources2.StringTable.GetString2(40818)
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(85, 29)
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
        Me.chkNonPagati.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNonPagati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNonPagati.Location = New System.Drawing.Point(357, 80)
        Me.chkNonPagati.Name = Resources2.StringTable.GetString2(226310)
        Me.chkNonPagati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNonPagati.Size = New System.Drawing.Size(139, 17)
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
        Me.chkSoloPagati.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloPagati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSoloPagati.Location = New System.Drawing.Point(357, 62)
        Me.chkSoloPagati.Name = Resources2.StringTable.GetString2(226362)
        Me.chkSoloPagati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloPagati.Size = New System.Drawing.Size(139, 17)
        Me.chkSoloPagati.TabIndex = 54
        Me.chkSoloPagati.TabStop = False
        Me.chkSoloPagati.Text = Resources2.StringTable.GetString2(226392)
        Me.chkSoloPagati.UseVisualStyleBackColor = False
        Me.chkSoloPagati.Visible = False
        '
        'chkEsitiNS
        '
        Me.chkEsitiNS.BackColor = System.Drawing.Color.Transparent
        Me.chkEsitiNS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEsitiNS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEsitiNS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEsitiNS.Location = New System.Drawing.Point(357, 10)
        Me.chkEsitiNS.Name = Resources2.StringTable.GetString2(918298)
        Me.chkEsitiNS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEsitiNS.Size = New System.Drawing.Size(145, 15)
        Me.chkEsitiNS.TabIndex = 53
        Me.chkEsitiNS.TabStop = False
        Me.chkEsitiNS.Text = Resources2.StringTable.GetString2(918322)
        Me.chkEsitiNS.UseVisualStyleBackColor = False
        Me.chkEsitiNS.Visible = False
        '
        'chkEsitiRCNMC
        '
        Me.chkEsitiRCNMC.BackColor = System.Drawing.Color.Transparent
        Me.chkEsitiRCNMC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEsitiRCNMC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEsitiRCNMC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEsitiRCNMC.Location = New System.Drawing.Point(357, 99)
        Me.chkEsitiRCNMC.Name = Resources2.StringTable.GetString2(792314)
        Me.chkEsitiRCNMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEsitiRCNMC.Size = New System.Drawing.Size(145, 15)
        Me.chkEsitiRCNMC.TabIndex = 52
        Me.chkEsitiRCNMC.TabStop = False
        Me.chkEsitiRCNMC.Text = Resources2.StringTable.GetString2(792344)
        Me.chkEsitiRCNMC.UseVisualStyleBackColor = False
        Me.chkEsitiRCNMC.Visible = False
        '
        'chkShowRitenute
        '
        Me.chkShowRitenute.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRitenute.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowRitenute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowRitenute.Location = New System.Drawing.Point(8, 48)
        Me.chkShowRitenute.Name = Resources2.StringTable.GetString2(918362)
        Me.chkShowRitenute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowRitenute.Size = New System.Drawing.Size(194, 15)
        Me.chkShowRitenute.TabIndex = 49
        Me.chkShowRitenute.TabStop = False
        Me.chkShowRitenute.Text = Resources2.StringTable.GetString2(918396)
        Me.chkShowRitenute.UseVisualStyleBackColor = False
        '
        'chkInevasi
        '
        Me.chkInevasi.BackColor = System.Drawing.Color.Transparent
        Me.chkInevasi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInevasi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInevasi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInevasi.Location = New System.Drawing.Point(8, 64)
        Me.chkInevasi.Name = Resources2.StringTable.GetString2(918458)
        Me.chkInevasi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInevasi.Size = New System.Drawing.Size(195, 15)
        Me.chkInevasi.TabIndex = 27
        Me.chkInevasi.TabStop = False
        Me.chkInevasi.Text = Resources2.StringTable.GetString2(918482)
        Me.chkInevasi.UseVisualStyleBackColor = False
        '
        'chkDestinatario
        '
        Me.chkDestinatario.BackColor = System.Drawing.Color.Transparent
        Me.chkDestinatario.Checked = True
        Me.chkDestinatario.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDestinatario.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDestinatario.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDestinatario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDestinatario.Location = New System.Drawing.Point(217, 64)
        Me.chkDestinatario.Name = Resources2.StringTable.GetString2(918550)
        Me.chkDestinatario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDestinatario.Size = New System.Drawing.Size(121, 15)
        Me.chkDestinatario.TabIndex = 22
        Me.chkDestinatario.TabStop = False
        Me.chkDestinatario.Text = Resources2.StringTable.GetString2(765312)
        Me.chkDestinatario.UseVisualStyleBackColor = False
        '
        'chkAnnotazioni
        '
        Me.chkAnnotazioni.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnotazioni.Checked = True
        Me.chkAnnotazioni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnnotazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnotazioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnotazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAnnotazioni.Location = New System.Drawing.Point(217, 46)
        Me.chkAnnotazioni.Name = Resources2.StringTable.GetString2(226408)
        Me.chkAnnotazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnotazioni.Size = New System.Drawing.Size(121, 15)
        Me.chkAnnotazioni.TabIndex = 7
        Me.chkAnnotazioni.TabStop = False
        Me.chkAnnotazioni.Text = Resources2.StringTable.GetString2(226440)
        Me.chkAnnotazioni.UseVisualStyleBackColor = False
        '
        'chkEmail
        '
        Me.chkEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkEmail.Checked = True
        Me.chkEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmail.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmail.Location = New System.Drawing.Point(217, 29)
        Me.chkEmail.Name = Resources2.StringTable.GetString2(918584)
        Me.chkEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmail.Size = New System.Drawing.Size(121, 15)
        Me.chkEmail.TabIndex = 6
        Me.chkEmail.TabStop = False
        Me.chkEmail.Text = Resources2.StringTable.GetString2(4272)
        Me.chkEmail.UseVisualStyleBackColor = False
        '
        'CheckPIVA
        '
        Me.CheckPIVA.BackColor = System.Drawing.Color.Transparent
        Me.CheckPIVA.Checked = True
        Me.CheckPIVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckPIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckPIVA.Location = New System.Drawing.Point(217, 10)
        Me.CheckPIVA.Name = Resources2.StringTable.GetString2(918604)
        Me.CheckPIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPIVA.Size = New System.Drawing.Size(121, 15)
        Me.CheckPIVA.TabIndex = 5
        Me.CheckPIVA.TabStop = False
        Me.CheckPIVA.Text = Resources2.StringTable.GetString2(918626)
        Me.CheckPIVA.UseVisualStyleBackColor = False
        '
        'CheckDesk
        '
        Me.CheckDesk.BackColor = System.Drawing.Color.Transparent
        Me.CheckDesk.Checked = True
        Me.CheckDesk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDesk.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDesk.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDesk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDesk.Location = New System.Drawing.Point(8, 97)
        Me.CheckDesk.Name = Resources2.StringTable.GetString2(918666)
        Me.CheckDesk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDesk.Size = New System.Drawing.Size(197, 17)
        Me.CheckDesk.TabIndex = 4
        Me.CheckDesk.TabStop = False
        Me.CheckDesk.Text = Resources2.StringTable.GetString2(918688)
        Me.CheckDesk.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckDesk.UseVisualStyleBackColor = False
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
        Me.txtTestoRicerca.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtTestoRicerca.IsTextToBeSelected = False
        Me.txtTestoRicerca.Location = New System.Drawing.Point(8, 24)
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
        Me.txtTestoRicerca.RangeMax = 0R
        Me.txtTestoRicerca.RangeMin = 0R
        Me.txtTestoRicerca.ShortcutsEnabled = False
        Me.txtTestoRicerca.ShowCalendar = False
        Me.txtTestoRicerca.Size = New System.Drawing.Size(172, 21)
        Me.txtTestoRicerca.TabIndex = 0
        Me.txtTestoRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.txtTestoRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.SopraDestra
        Me.txtTestoRicerca.ValidCharaters = ""
        Me.txtTestoRicerca.Value = New Date(2024, 9, 25, 8, 29, 27, 913)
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
        Me.mskData2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.Data
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(717, 18)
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
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(96, 23)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = Resources2.StringTable.GetString2(203266)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.SopraDestra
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
        Me.mskData1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.Data
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(608, 18)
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
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(95, 23)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = Resources2.StringTable.GetString2(203266)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.SopraDestra
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2021, 7, 19, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(692, 50)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(38, 14)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = Resources2.StringTable.GetString2(918722)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(534, 50)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(71, 17)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = Resources2.StringTable.GetString2(918736)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(540, 22)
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
        Me.Label12.Location = New System.Drawing.Point(8, 10)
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
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 153)
        Me.ssTabRegIVA.Name = Resources2.StringTable.GetString2(115160)
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(1041, 92)
        Me.ssTabRegIVA.TabIndex = 17
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridRegIVA)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._ssTabRegIVA_TabPage0.Name = Resources2.StringTable.GetString2(115186)
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(1033, 66)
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
        Me.gridRegIVA.DateFormat = Resources2.StringTable.GetString2(99166)
        Me.gridRegIVA.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(0, 0)
        Me.gridRegIVA.Name = Resources2.StringTable.GetString2(122164)
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LemonChiffon
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(1033, 66)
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
        Me.StatusBar1.Size = New System.Drawing.Size(1083, 22)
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
        Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(918764)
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
        Me.labelfondo.Text = Resources2.StringTable.GetString2(584)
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
        Me.labeltop.Text = Resources2.StringTable.GetString2(584)
        Me.labeltop.Visible = False
        '
        'cmdWhatsApp
        '
        Me.cmdWhatsApp.BackColor = System.Drawing.Color.White
        Me.cmdWhatsApp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWhatsApp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdWhatsApp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhatsApp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhatsApp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWhatsApp.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(918814)), System.Drawing.Image)
        Me.cmdWhatsApp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdWhatsApp.Location = New System.Drawing.Point(230, 50)
        Me.cmdWhatsApp.Name = Resources2.StringTable.GetString2(918852)
        Me.cmdWhatsApp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWhatsApp.Size = New System.Drawing.Size(111, 37)
        Me.cmdWhatsApp.TabIndex = 44
        Me.cmdWhatsApp.Text = Resources2.StringTable.GetString2(918878)
        Me.cmdWhatsApp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdWhatsApp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhatsApp.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdXLS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(354, 50)
        Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(51, 37)
        Me.cmdXLS.TabIndex = 58
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdPDF
        '
        Me.cmdPDF.BackColor = System.Drawing.Color.White
        Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPDF.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(52848)), System.Drawing.Image)
        Me.cmdPDF.Location = New System.Drawing.Point(354, 7)
        Me.cmdPDF.Name = Resources2.StringTable.GetString2(52876)
        Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPDF.Size = New System.Drawing.Size(51, 37)
        Me.cmdPDF.TabIndex = 59
        Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPDF.UseVisualStyleBackColor = False
        '
        'TabControlBottoni
        '
        Me.TabControlBottoni.Controls.Add(Me.TabPageFattura)
        Me.TabControlBottoni.Controls.Add(Me.TabPageRicerca)
        Me.TabControlBottoni.Controls.Add(Me.TabPageAzioni)
        Me.TabControlBottoni.Controls.Add(Me.TabPageTSConad)
        Me.TabControlBottoni.Controls.Add(Me.TabPageTabella)
        Me.TabControlBottoni.Controls.Add(Me.tabLegenda)
        Me.TabControlBottoni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlBottoni.ItemSize = New System.Drawing.Size(135, 22)
        Me.TabControlBottoni.Location = New System.Drawing.Point(92, 2)
        Me.TabControlBottoni.Name = Resources2.StringTable.GetString2(918898)
        Me.TabControlBottoni.SelectedIndex = 0
        Me.TabControlBottoni.Size = New System.Drawing.Size(958, 149)
        Me.TabControlBottoni.TabIndex = 60
        '
        'TabPageFattura
        '
        Me.TabPageFattura.Controls.Add(Me.FrameFTE)
        Me.TabPageFattura.Location = New System.Drawing.Point(4, 26)
        Me.TabPageFattura.Name = Resources2.StringTable.GetString2(918936)
        Me.TabPageFattura.Size = New System.Drawing.Size(950, 119)
        Me.TabPageFattura.TabIndex = 3
        Me.TabPageFattura.Text = Resources2.StringTable.GetString2(918968)
        Me.TabPageFattura.UseVisualStyleBackColor = True
        '
        'TabPageRicerca
        '
        Me.TabPageRicerca.Controls.Add(Me.FrameFiltro)
        Me.TabPageRicerca.Location = New System.Drawing.Point(4, 26)
        Me.TabPageRicerca.Name = Resources2.StringTable.GetString2(85624)
        Me.TabPageRicerca.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRicerca.Size = New System.Drawing.Size(950, 119)
        Me.TabPageRicerca.TabIndex = 0
        Me.TabPageRicerca.Text = Resources2.StringTable.GetString2(919016)
        Me.TabPageRicerca.UseVisualStyleBackColor = True
        '
        'TabPageAzioni
        '
        Me.TabPageAzioni.BackColor = System.Drawing.Color.LightGray
        Me.TabPageAzioni.Controls.Add(Me.cmdStampaRiepilogo)
        Me.TabPageAzioni.Controls.Add(Me.cmdWhatsApp)
        Me.TabPageAzioni.Controls.Add(Me.cmdPDF)
        Me.TabPageAzioni.Controls.Add(Me.cmdPrint)
        Me.TabPageAzioni.Controls.Add(Me.cmdXLS)
        Me.TabPageAzioni.Controls.Add(Me.cmdSend)
        Me.TabPageAzioni.Controls.Add(Me.cmdStampaDoc)
        Me.TabPageAzioni.Location = New System.Drawing.Point(4, 26)
        Me.TabPageAzioni.Name = Resources2.StringTable.GetString2(919100)
        Me.TabPageAzioni.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAzioni.Size = New System.Drawing.Size(950, 119)
        Me.TabPageAzioni.TabIndex = 2
        Me.TabPageAzioni.Text = Resources2.StringTable.GetString2(919130)
        '
        'TabPageTSConad
        '
        Me.TabPageTSConad.BackColor = System.Drawing.Color.LightGray
        Me.TabPageTSConad.Controls.Add(Me.cmdFileCONAD)
        Me.TabPageTSConad.Controls.Add(Me.cmdFileTS)
        Me.TabPageTSConad.Location = New System.Drawing.Point(4, 26)
        Me.TabPageTSConad.Name = Resources2.StringTable.GetString2(919192)
        Me.TabPageTSConad.Size = New System.Drawing.Size(950, 119)
        Me.TabPageTSConad.TabIndex = 4
        Me.TabPageTSConad.Text = Resources2.StringTable.GetString2(919224)
        '
        'TabPageTabella
        '
        Me.TabPageTabella.Controls.Add(Me.FrameSel)
        Me.TabPageTabella.Location = New System.Drawing.Point(4, 26)
        Me.TabPageTabella.Name = Resources2.StringTable.GetString2(919286)
        Me.TabPageTabella.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTabella.Size = New System.Drawing.Size(950, 119)
        Me.TabPageTabella.TabIndex = 1
        Me.TabPageTabella.Text = Resources2.StringTable.GetString2(919318)
        Me.TabPageTabella.UseVisualStyleBackColor = True
        '
        'tabLegenda
        '
        Me.tabLegenda.BackColor = System.Drawing.Color.LightGray
        Me.tabLegenda.Controls.Add(Me.Label15)
        Me.tabLegenda.Location = New System.Drawing.Point(4, 26)
        Me.tabLegenda.Name = Resources2.StringTable.GetString2(919344)
        Me.tabLegenda.Size = New System.Drawing.Size(950, 119)
        Me.tabLegenda.TabIndex = 5
        Me.tabLegenda.Text = Resources2.StringTable.GetString2(243154)
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(919368)), System.Drawing.Image)
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label15.Location = New System.Drawing.Point(8, 8)
        Me.Label15.Name = Resources2.StringTable.GetString2(39364)
        Me.Label15.Size = New System.Drawing.Size(782, 24)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = Resources2.StringTable.GetString2(919398)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStripAzioni
        '
        Me.ContextMenuStripAzioni.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContextMenuStripAzioni.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ContextMenuStripAzioni.Name = Resources2.StringTable.GetString2(919560)
        Me.ContextMenuStripAzioni.Size = New System.Drawing.Size(61, 4)
        '
        'InvoiceExportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1083, 533)
        Me.Controls.Add(Me.TabControlBottoni)
        Me.Controls.Add(Me.cmdCheckCFPI)
        Me.Controls.Add(Me.cmdCheckXML)
        Me.Controls.Add(Me.flexTmp)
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
        Me.Name = Resources2.StringTable.GetString2(919608)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(28486)
        Me.FrameSel.ResumeLayout(False)
        Me.FrameSel.PerformLayout()
        Me.FrameFTE.ResumeLayout(False)
        CType(Me.flexTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.TabControlBottoni.ResumeLayout(False)
        Me.TabPageFattura.ResumeLayout(False)
        Me.TabPageRicerca.ResumeLayout(False)
        Me.TabPageAzioni.ResumeLayout(False)
        Me.TabPageTSConad.ResumeLayout(False)
        Me.TabPageTabella.ResumeLayout(False)
        Me.tabLegenda.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
End Namespace
