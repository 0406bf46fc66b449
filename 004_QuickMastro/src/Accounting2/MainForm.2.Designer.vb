Namespace Accounting2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuUtilita = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAliqIVA = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrameIVA = New System.Windows.Forms.GroupBox()
        Me.btnXMLMANUALE = New System.Windows.Forms.Button()
        Me.cmdIVAPeriodica = New System.Windows.Forms.Button()
        Me.btnInversioneContab = New System.Windows.Forms.Button()
        Me.btnCentriCostoRicavo = New System.Windows.Forms.Button()
        Me.btnBilancioCEE = New System.Windows.Forms.Button()
        Me.btnBilancio = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdSDI = New System.Windows.Forms.Button()
        Me.cmdImportFEXML = New System.Windows.Forms.Button()
        Me.btnVersamentiIVA = New System.Windows.Forms.Button()
        Me.cmdIVAAnnuale = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.btnETS = New System.Windows.Forms.Button()
        Me.cmdAnagrafica = New System.Windows.Forms.Button()
        Me.cmdSeekCliente = New System.Windows.Forms.Button()
        Me.FrameDatiAzienda = New System.Windows.Forms.GroupBox()
        Me.lblPeriodo = New System.Windows.Forms.Label()
        Me.lblAnnoArchivi = New System.Windows.Forms.Label()
        Me.lblAnno = New System.Windows.Forms.Label()
        Me.labelPERIODO = New System.Windows.Forms.Label()
        Me.lblAzienda = New System.Windows.Forms.Label()
        Me.labelAnnoArchivi = New System.Windows.Forms.Label()
        Me.labelAzienda = New System.Windows.Forms.Label()
        Me.lblANNOCONTABILE = New System.Windows.Forms.Label()
        Me.FrameTitoloModulo = New System.Windows.Forms.GroupBox()
        Me.ImageLogo = New System.Windows.Forms.PictureBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FrameLicenza = New System.Windows.Forms.GroupBox()
        Me.lblPeriodoAttivo = New System.Windows.Forms.Label()
        Me.lblVersioneDBF = New System.Windows.Forms.Label()
        Me.lblVersionePRG = New System.Windows.Forms.Label()
        Me.labelSITO = New System.Windows.Forms.Label()
        Me.lblLicenza = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdRestore = New System.Windows.Forms.Button()
        Me.btnIndici = New System.Windows.Forms.Button()
        Me.cmdConfig = New System.Windows.Forms.Button()
        Me.cmdData = New System.Windows.Forms.Button()
        Me.cmdBackup = New System.Windows.Forms.Button()
        Me.StatusBarMain = New System.Windows.Forms.StatusStrip()
        Me.Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBoxUpdate = New System.Windows.Forms.GroupBox()
        Me.cmdAggiornamenti = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnEsportaDati = New System.Windows.Forms.Button()
        Me.cmdSendEmail = New System.Windows.Forms.Button()
        Me.cmdImportQuickComanda = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdLibroGiornale = New System.Windows.Forms.Button()
        Me.btnPartitario = New System.Windows.Forms.Button()
        Me.btnMargineSuVendite = New System.Windows.Forms.Button()
        Me.btnRegistroMagazzino = New System.Windows.Forms.Button()
        Me.cmdMastrini = New System.Windows.Forms.Button()
        Me.btnRegVenditeFatturazione = New System.Windows.Forms.Button()
        Me.gbOperazioni = New System.Windows.Forms.GroupBox()
        Me.cmdScadeForni = New System.Windows.Forms.Button()
        Me.cmdScadClienti = New System.Windows.Forms.Button()
        Me.cmdInsRegistrazione = New System.Windows.Forms.Button()
        Me.btnModCanReg = New System.Windows.Forms.Button()
        Me.btnMultipla = New System.Windows.Forms.Button()
        Me.MainMenu1.SuspendLayout()
        Me.FrameIVA.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.FrameDatiAzienda.SuspendLayout()
        Me.FrameTitoloModulo.SuspendLayout()
        CType(Me.ImageLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.FrameLicenza.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.StatusBarMain.SuspendLayout()
        Me.GroupBoxUpdate.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbOperazioni.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUtilita})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(948, 24)
        Me.MainMenu1.TabIndex = 40
        '
        'mnuUtilita
        '
        Me.mnuUtilita.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAliqIVA})
        Me.mnuUtilita.Name = "mnuUtilita"
        Me.mnuUtilita.Size = New System.Drawing.Size(50, 20)
        Me.mnuUtilita.Text = "&Utilità"
        '
        'mnuAliqIVA
        '
        Me.mnuAliqIVA.Name = "mnuAliqIVA"
        Me.mnuAliqIVA.Size = New System.Drawing.Size(137, 22)
        Me.mnuAliqIVA.Text = "Aliquote &IVA"
        '
        'FrameIVA
        '
        Me.FrameIVA.BackColor = System.Drawing.Color.Transparent
        Me.FrameIVA.Controls.Add(Me.btnXMLMANUALE)
        Me.FrameIVA.Controls.Add(Me.cmdIVAPeriodica)
        Me.FrameIVA.Controls.Add(Me.btnInversioneContab)
        Me.FrameIVA.Controls.Add(Me.btnCentriCostoRicavo)
        Me.FrameIVA.Controls.Add(Me.btnBilancioCEE)
        Me.FrameIVA.Controls.Add(Me.btnBilancio)
        Me.FrameIVA.Controls.Add(Me.Button2)
        Me.FrameIVA.Controls.Add(Me.cmdSDI)
        Me.FrameIVA.Controls.Add(Me.cmdImportFEXML)
        Me.FrameIVA.Controls.Add(Me.btnVersamentiIVA)
        Me.FrameIVA.Controls.Add(Me.cmdIVAAnnuale)
        Me.FrameIVA.ForeColor = System.Drawing.Color.Gainsboro
        Me.FrameIVA.Location = New System.Drawing.Point(304, 128)
        Me.FrameIVA.Name = "FrameIVA"
        Me.FrameIVA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameIVA.Size = New System.Drawing.Size(239, 316)
        Me.FrameIVA.TabIndex = 35
        Me.FrameIVA.TabStop = False
        '
        'btnXMLMANUALE
        '
        Me.btnXMLMANUALE.BackColor = System.Drawing.Color.White
        Me.btnXMLMANUALE.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnXMLMANUALE.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnXMLMANUALE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnXMLMANUALE.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXMLMANUALE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnXMLMANUALE.Image = CType(resources.GetObject("btnXMLMANUALE.Image"), System.Drawing.Image)
        Me.btnXMLMANUALE.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnXMLMANUALE.Location = New System.Drawing.Point(5, 242)
        Me.btnXMLMANUALE.Name = "btnXMLMANUALE"
        Me.btnXMLMANUALE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnXMLMANUALE.Size = New System.Drawing.Size(102, 40)
        Me.btnXMLMANUALE.TabIndex = 36
        Me.btnXMLMANUALE.Text = "XML e import documenti"
        Me.btnXMLMANUALE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnXMLMANUALE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnXMLMANUALE.UseVisualStyleBackColor = False
        '
        'cmdIVAPeriodica
        '
        Me.cmdIVAPeriodica.BackColor = System.Drawing.Color.White
        Me.cmdIVAPeriodica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIVAPeriodica.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdIVAPeriodica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIVAPeriodica.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIVAPeriodica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIVAPeriodica.Image = CType(resources.GetObject("cmdIVAPeriodica.Image"), System.Drawing.Image)
        Me.cmdIVAPeriodica.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdIVAPeriodica.Location = New System.Drawing.Point(113, 196)
        Me.cmdIVAPeriodica.Name = "cmdIVAPeriodica"
        Me.cmdIVAPeriodica.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdIVAPeriodica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIVAPeriodica.Size = New System.Drawing.Size(117, 40)
        Me.cmdIVAPeriodica.TabIndex = 41
        Me.cmdIVAPeriodica.Text = "IVA PERIODICA"
        Me.cmdIVAPeriodica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdIVAPeriodica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdIVAPeriodica.UseVisualStyleBackColor = False
        '
        'btnInversioneContab
        '
        Me.btnInversioneContab.BackColor = System.Drawing.Color.White
        Me.btnInversioneContab.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnInversioneContab.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnInversioneContab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInversioneContab.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInversioneContab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnInversioneContab.Image = CType(resources.GetObject("btnInversioneContab.Image"), System.Drawing.Image)
        Me.btnInversioneContab.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnInversioneContab.Location = New System.Drawing.Point(5, 196)
        Me.btnInversioneContab.Name = "btnInversioneContab"
        Me.btnInversioneContab.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnInversioneContab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnInversioneContab.Size = New System.Drawing.Size(102, 40)
        Me.btnInversioneContab.TabIndex = 40
        Me.btnInversioneContab.Text = "Inversione contabile"
        Me.btnInversioneContab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInversioneContab.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnInversioneContab.UseVisualStyleBackColor = False
        '
        'btnCentriCostoRicavo
        '
        Me.btnCentriCostoRicavo.BackColor = System.Drawing.Color.White
        Me.btnCentriCostoRicavo.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCentriCostoRicavo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCentriCostoRicavo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCentriCostoRicavo.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentriCostoRicavo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCentriCostoRicavo.Image = CType(resources.GetObject("btnCentriCostoRicavo.Image"), System.Drawing.Image)
        Me.btnCentriCostoRicavo.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCentriCostoRicavo.Location = New System.Drawing.Point(113, 62)
        Me.btnCentriCostoRicavo.Name = "btnCentriCostoRicavo"
        Me.btnCentriCostoRicavo.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnCentriCostoRicavo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCentriCostoRicavo.Size = New System.Drawing.Size(117, 40)
        Me.btnCentriCostoRicavo.TabIndex = 39
        Me.btnCentriCostoRicavo.Text = "Centri di Costo/Ricavo"
        Me.btnCentriCostoRicavo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCentriCostoRicavo.UseVisualStyleBackColor = False
        '
        'btnBilancioCEE
        '
        Me.btnBilancioCEE.BackColor = System.Drawing.Color.White
        Me.btnBilancioCEE.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBilancioCEE.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBilancioCEE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBilancioCEE.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBilancioCEE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBilancioCEE.Image = CType(resources.GetObject("btnBilancioCEE.Image"), System.Drawing.Image)
        Me.btnBilancioCEE.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnBilancioCEE.Location = New System.Drawing.Point(5, 62)
        Me.btnBilancioCEE.Name = "btnBilancioCEE"
        Me.btnBilancioCEE.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnBilancioCEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBilancioCEE.Size = New System.Drawing.Size(102, 40)
        Me.btnBilancioCEE.TabIndex = 38
        Me.btnBilancioCEE.Text = "Analisi FLASH"
        Me.btnBilancioCEE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBilancioCEE.UseVisualStyleBackColor = False
        '
        'btnBilancio
        '
        Me.btnBilancio.BackColor = System.Drawing.Color.White
        Me.btnBilancio.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBilancio.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBilancio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBilancio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBilancio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBilancio.Image = CType(resources.GetObject("btnBilancio.Image"), System.Drawing.Image)
        Me.btnBilancio.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnBilancio.Location = New System.Drawing.Point(5, 104)
        Me.btnBilancio.Name = "btnBilancio"
        Me.btnBilancio.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnBilancio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBilancio.Size = New System.Drawing.Size(102, 40)
        Me.btnBilancio.TabIndex = 37
        Me.btnBilancio.Text = "TRIG"
        Me.btnBilancio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBilancio.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button2.Location = New System.Drawing.Point(113, 104)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(117, 40)
        Me.Button2.TabIndex = 36
        Me.Button2.Text = "Ord. di stampa"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'cmdSDI
        '
        Me.cmdSDI.BackColor = System.Drawing.Color.White
        Me.cmdSDI.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSDI.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSDI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSDI.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSDI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSDI.Image = CType(resources.GetObject("cmdSDI.Image"), System.Drawing.Image)
        Me.cmdSDI.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdSDI.Location = New System.Drawing.Point(113, 16)
        Me.cmdSDI.Name = "cmdSDI"
        Me.cmdSDI.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdSDI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSDI.Size = New System.Drawing.Size(117, 40)
        Me.cmdSDI.TabIndex = 35
        Me.cmdSDI.Text = "Sistema di Interscambio"
        Me.cmdSDI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSDI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSDI.UseVisualStyleBackColor = False
        '
        'cmdImportFEXML
        '
        Me.cmdImportFEXML.BackColor = System.Drawing.Color.White
        Me.cmdImportFEXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportFEXML.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdImportFEXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportFEXML.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportFEXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportFEXML.Image = CType(resources.GetObject("cmdImportFEXML.Image"), System.Drawing.Image)
        Me.cmdImportFEXML.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdImportFEXML.Location = New System.Drawing.Point(5, 16)
        Me.cmdImportFEXML.Name = "cmdImportFEXML"
        Me.cmdImportFEXML.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdImportFEXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportFEXML.Size = New System.Drawing.Size(102, 40)
        Me.cmdImportFEXML.TabIndex = 34
        Me.cmdImportFEXML.Text = "Registrazione di check list"
        Me.cmdImportFEXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdImportFEXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImportFEXML.UseVisualStyleBackColor = False
        '
        'btnVersamentiIVA
        '
        Me.btnVersamentiIVA.BackColor = System.Drawing.Color.White
        Me.btnVersamentiIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVersamentiIVA.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnVersamentiIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVersamentiIVA.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVersamentiIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVersamentiIVA.Image = CType(resources.GetObject("btnVersamentiIVA.Image"), System.Drawing.Image)
        Me.btnVersamentiIVA.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnVersamentiIVA.Location = New System.Drawing.Point(113, 150)
        Me.btnVersamentiIVA.Name = "btnVersamentiIVA"
        Me.btnVersamentiIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVersamentiIVA.Size = New System.Drawing.Size(117, 40)
        Me.btnVersamentiIVA.TabIndex = 33
        Me.btnVersamentiIVA.Text = "G.Liq. Altri Versamenti Periodici"
        Me.btnVersamentiIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVersamentiIVA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVersamentiIVA.UseVisualStyleBackColor = False
        '
        'cmdIVAAnnuale
        '
        Me.cmdIVAAnnuale.BackColor = System.Drawing.Color.White
        Me.cmdIVAAnnuale.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIVAAnnuale.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdIVAAnnuale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIVAAnnuale.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIVAAnnuale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIVAAnnuale.Image = CType(resources.GetObject("cmdIVAAnnuale.Image"), System.Drawing.Image)
        Me.cmdIVAAnnuale.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdIVAAnnuale.Location = New System.Drawing.Point(5, 150)
        Me.cmdIVAAnnuale.Name = "cmdIVAAnnuale"
        Me.cmdIVAAnnuale.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdIVAAnnuale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIVAAnnuale.Size = New System.Drawing.Size(102, 40)
        Me.cmdIVAAnnuale.TabIndex = 32
        Me.cmdIVAAnnuale.Text = "LIQUIDAZIONE IVA"
        Me.cmdIVAAnnuale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdIVAAnnuale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdIVAAnnuale.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.btnETS)
        Me.Frame4.Controls.Add(Me.cmdAnagrafica)
        Me.Frame4.Controls.Add(Me.cmdSeekCliente)
        Me.Frame4.ForeColor = System.Drawing.Color.Gainsboro
        Me.Frame4.Location = New System.Drawing.Point(552, 128)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(122, 217)
        Me.Frame4.TabIndex = 30
        Me.Frame4.TabStop = False
        '
        'btnETS
        '
        Me.btnETS.BackColor = System.Drawing.Color.White
        Me.btnETS.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnETS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnETS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnETS.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnETS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnETS.Image = CType(resources.GetObject("btnETS.Image"), System.Drawing.Image)
        Me.btnETS.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnETS.Location = New System.Drawing.Point(8, 162)
        Me.btnETS.Name = "btnETS"
        Me.btnETS.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnETS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnETS.Size = New System.Drawing.Size(109, 40)
        Me.btnETS.TabIndex = 34
        Me.btnETS.Text = "ETS"
        Me.btnETS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnETS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnETS.UseVisualStyleBackColor = False
        '
        'cmdAnagrafica
        '
        Me.cmdAnagrafica.BackColor = System.Drawing.Color.White
        Me.cmdAnagrafica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnagrafica.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAnagrafica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnagrafica.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnagrafica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnagrafica.Image = CType(resources.GetObject("cmdAnagrafica.Image"), System.Drawing.Image)
        Me.cmdAnagrafica.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAnagrafica.Location = New System.Drawing.Point(8, 16)
        Me.cmdAnagrafica.Name = "cmdAnagrafica"
        Me.cmdAnagrafica.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdAnagrafica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnagrafica.Size = New System.Drawing.Size(109, 40)
        Me.cmdAnagrafica.TabIndex = 32
        Me.cmdAnagrafica.Text = "Anagrafica"
        Me.cmdAnagrafica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnagrafica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAnagrafica.UseVisualStyleBackColor = False
        '
        'cmdSeekCliente
        '
        Me.cmdSeekCliente.BackColor = System.Drawing.Color.White
        Me.cmdSeekCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSeekCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSeekCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSeekCliente.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSeekCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSeekCliente.Image = CType(resources.GetObject("cmdSeekCliente.Image"), System.Drawing.Image)
        Me.cmdSeekCliente.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdSeekCliente.Location = New System.Drawing.Point(8, 62)
        Me.cmdSeekCliente.Name = "cmdSeekCliente"
        Me.cmdSeekCliente.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdSeekCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSeekCliente.Size = New System.Drawing.Size(109, 40)
        Me.cmdSeekCliente.TabIndex = 31
        Me.cmdSeekCliente.Text = "Ricerca cliente"
        Me.cmdSeekCliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSeekCliente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSeekCliente.UseVisualStyleBackColor = False
        '
        'FrameDatiAzienda
        '
        Me.FrameDatiAzienda.BackColor = System.Drawing.Color.Transparent
        Me.FrameDatiAzienda.Controls.Add(Me.lblPeriodo)
        Me.FrameDatiAzienda.Controls.Add(Me.lblAnnoArchivi)
        Me.FrameDatiAzienda.Controls.Add(Me.lblAnno)
        Me.FrameDatiAzienda.Controls.Add(Me.labelPERIODO)
        Me.FrameDatiAzienda.Controls.Add(Me.lblAzienda)
        Me.FrameDatiAzienda.Controls.Add(Me.labelAnnoArchivi)
        Me.FrameDatiAzienda.Controls.Add(Me.labelAzienda)
        Me.FrameDatiAzienda.Controls.Add(Me.lblANNOCONTABILE)
        Me.FrameDatiAzienda.ForeColor = System.Drawing.Color.Gainsboro
        Me.FrameDatiAzienda.Location = New System.Drawing.Point(3, 24)
        Me.FrameDatiAzienda.Name = "FrameDatiAzienda"
        Me.FrameDatiAzienda.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDatiAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDatiAzienda.Size = New System.Drawing.Size(473, 73)
        Me.FrameDatiAzienda.TabIndex = 16
        Me.FrameDatiAzienda.TabStop = False
        '
        'lblPeriodo
        '
        Me.lblPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodo.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblPeriodo.Location = New System.Drawing.Point(248, 49)
        Me.lblPeriodo.Name = "lblPeriodo"
        Me.lblPeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodo.Size = New System.Drawing.Size(209, 18)
        Me.lblPeriodo.TabIndex = 27
        Me.lblPeriodo.Text = "Label1"
        Me.lblPeriodo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAnnoArchivi
        '
        Me.lblAnnoArchivi.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnoArchivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnnoArchivi.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnnoArchivi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAnnoArchivi.Location = New System.Drawing.Point(161, 49)
        Me.lblAnnoArchivi.Name = "lblAnnoArchivi"
        Me.lblAnnoArchivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnnoArchivi.Size = New System.Drawing.Size(65, 18)
        Me.lblAnnoArchivi.TabIndex = 21
        Me.lblAnnoArchivi.Text = "2019"
        Me.lblAnnoArchivi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAnno
        '
        Me.lblAnno.BackColor = System.Drawing.Color.Transparent
        Me.lblAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnno.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAnno.Location = New System.Drawing.Point(24, 49)
        Me.lblAnno.Name = "lblAnno"
        Me.lblAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnno.Size = New System.Drawing.Size(73, 18)
        Me.lblAnno.TabIndex = 17
        Me.lblAnno.Text = "////"
        Me.lblAnno.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelPERIODO
        '
        Me.labelPERIODO.BackColor = System.Drawing.Color.Transparent
        Me.labelPERIODO.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPERIODO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labelPERIODO.Location = New System.Drawing.Point(248, 37)
        Me.labelPERIODO.Name = "labelPERIODO"
        Me.labelPERIODO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPERIODO.Size = New System.Drawing.Size(209, 18)
        Me.labelPERIODO.TabIndex = 28
        Me.labelPERIODO.Text = "data e ora accesso"
        Me.labelPERIODO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAzienda
        '
        Me.lblAzienda.BackColor = System.Drawing.Color.Transparent
        Me.lblAzienda.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAzienda.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAzienda.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAzienda.Location = New System.Drawing.Point(72, 16)
        Me.lblAzienda.Name = "lblAzienda"
        Me.lblAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAzienda.Size = New System.Drawing.Size(398, 18)
        Me.lblAzienda.TabIndex = 22
        Me.lblAzienda.Text = "Intestazione azienda"
        Me.lblAzienda.UseMnemonic = False
        '
        'labelAnnoArchivi
        '
        Me.labelAnnoArchivi.BackColor = System.Drawing.Color.Transparent
        Me.labelAnnoArchivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelAnnoArchivi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labelAnnoArchivi.Location = New System.Drawing.Point(145, 38)
        Me.labelAnnoArchivi.Name = "labelAnnoArchivi"
        Me.labelAnnoArchivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelAnnoArchivi.Size = New System.Drawing.Size(97, 18)
        Me.labelAnnoArchivi.TabIndex = 20
        Me.labelAnnoArchivi.Text = "archivi Anno"
        Me.labelAnnoArchivi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelAzienda
        '
        Me.labelAzienda.BackColor = System.Drawing.Color.Transparent
        Me.labelAzienda.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelAzienda.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labelAzienda.Location = New System.Drawing.Point(8, 16)
        Me.labelAzienda.Name = "labelAzienda"
        Me.labelAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelAzienda.Size = New System.Drawing.Size(65, 18)
        Me.labelAzienda.TabIndex = 19
        Me.labelAzienda.Text = "AZIENDA"
        '
        'lblANNOCONTABILE
        '
        Me.lblANNOCONTABILE.BackColor = System.Drawing.Color.Transparent
        Me.lblANNOCONTABILE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblANNOCONTABILE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblANNOCONTABILE.Location = New System.Drawing.Point(8, 38)
        Me.lblANNOCONTABILE.Name = "lblANNOCONTABILE"
        Me.lblANNOCONTABILE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblANNOCONTABILE.Size = New System.Drawing.Size(113, 17)
        Me.lblANNOCONTABILE.TabIndex = 18
        Me.lblANNOCONTABILE.Text = "ANNO CONTABILE"
        Me.lblANNOCONTABILE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameTitoloModulo
        '
        Me.FrameTitoloModulo.BackColor = System.Drawing.Color.Transparent
        Me.FrameTitoloModulo.Controls.Add(Me.ImageLogo)
        Me.FrameTitoloModulo.ForeColor = System.Drawing.Color.DimGray
        Me.FrameTitoloModulo.Location = New System.Drawing.Point(494, 27)
        Me.FrameTitoloModulo.Name = "FrameTitoloModulo"
        Me.FrameTitoloModulo.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTitoloModulo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTitoloModulo.Size = New System.Drawing.Size(294, 70)
        Me.FrameTitoloModulo.TabIndex = 15
        Me.FrameTitoloModulo.TabStop = False
        '
        'ImageLogo
        '
        Me.ImageLogo.BackColor = System.Drawing.Color.White
        Me.ImageLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageLogo.Image = CType(resources.GetObject("ImageLogo.Image"), System.Drawing.Image)
        Me.ImageLogo.Location = New System.Drawing.Point(5, 8)
        Me.ImageLogo.Name = "ImageLogo"
        Me.ImageLogo.Size = New System.Drawing.Size(286, 60)
        Me.ImageLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImageLogo.TabIndex = 0
        Me.ImageLogo.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.cmdExit)
        Me.Frame3.ForeColor = System.Drawing.Color.Gainsboro
        Me.Frame3.Location = New System.Drawing.Point(800, 24)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(148, 73)
        Me.Frame3.TabIndex = 12
        Me.Frame3.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdExit.Location = New System.Drawing.Point(64, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(73, 35)
        Me.cmdExit.TabIndex = 14
        Me.cmdExit.Text = "Chiudi"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FrameLicenza
        '
        Me.FrameLicenza.BackColor = System.Drawing.Color.Transparent
        Me.FrameLicenza.Controls.Add(Me.lblPeriodoAttivo)
        Me.FrameLicenza.Controls.Add(Me.lblVersioneDBF)
        Me.FrameLicenza.Controls.Add(Me.lblVersionePRG)
        Me.FrameLicenza.Controls.Add(Me.labelSITO)
        Me.FrameLicenza.Controls.Add(Me.lblLicenza)
        Me.FrameLicenza.Controls.Add(Me.lblCopyright)
        Me.FrameLicenza.ForeColor = System.Drawing.Color.Gainsboro
        Me.FrameLicenza.Location = New System.Drawing.Point(16, 456)
        Me.FrameLicenza.Name = "FrameLicenza"
        Me.FrameLicenza.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameLicenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLicenza.Size = New System.Drawing.Size(897, 121)
        Me.FrameLicenza.TabIndex = 5
        Me.FrameLicenza.TabStop = False
        '
        'lblPeriodoAttivo
        '
        Me.lblPeriodoAttivo.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodoAttivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodoAttivo.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodoAttivo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblPeriodoAttivo.Location = New System.Drawing.Point(12, 96)
        Me.lblPeriodoAttivo.Name = "lblPeriodoAttivo"
        Me.lblPeriodoAttivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodoAttivo.Size = New System.Drawing.Size(544, 17)
        Me.lblPeriodoAttivo.TabIndex = 11
        Me.lblPeriodoAttivo.Text = "Versione"
        Me.lblPeriodoAttivo.UseMnemonic = False
        '
        'lblVersioneDBF
        '
        Me.lblVersioneDBF.BackColor = System.Drawing.Color.Transparent
        Me.lblVersioneDBF.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersioneDBF.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersioneDBF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblVersioneDBF.Location = New System.Drawing.Point(12, 72)
        Me.lblVersioneDBF.Name = "lblVersioneDBF"
        Me.lblVersioneDBF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersioneDBF.Size = New System.Drawing.Size(145, 18)
        Me.lblVersioneDBF.TabIndex = 10
        Me.lblVersioneDBF.Text = "Versione"
        Me.lblVersioneDBF.UseMnemonic = False
        '
        'lblVersionePRG
        '
        Me.lblVersionePRG.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionePRG.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersionePRG.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionePRG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblVersionePRG.Location = New System.Drawing.Point(12, 45)
        Me.lblVersionePRG.Name = "lblVersionePRG"
        Me.lblVersionePRG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersionePRG.Size = New System.Drawing.Size(339, 17)
        Me.lblVersionePRG.TabIndex = 9
        Me.lblVersionePRG.Text = "Versione"
        '
        'labelSITO
        '
        Me.labelSITO.BackColor = System.Drawing.Color.Transparent
        Me.labelSITO.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.labelSITO.Font = New System.Drawing.Font("Times New Roman", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSITO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labelSITO.Location = New System.Drawing.Point(725, 88)
        Me.labelSITO.Name = "labelSITO"
        Me.labelSITO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelSITO.Size = New System.Drawing.Size(164, 25)
        Me.labelSITO.TabIndex = 8
        Me.labelSITO.Text = "www.lanlenix.it"
        '
        'lblLicenza
        '
        Me.lblLicenza.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLicenza.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenza.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblLicenza.Location = New System.Drawing.Point(12, 16)
        Me.lblLicenza.Name = "lblLicenza"
        Me.lblLicenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLicenza.Size = New System.Drawing.Size(339, 18)
        Me.lblLicenza.TabIndex = 7
        Me.lblLicenza.Text = "Versione"
        Me.lblLicenza.UseMnemonic = False
        '
        'lblCopyright
        '
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyright.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.Black
        Me.lblCopyright.Location = New System.Drawing.Point(357, 16)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyright.Size = New System.Drawing.Size(516, 63)
        Me.lblCopyright.TabIndex = 6
        Me.lblCopyright.Text = resources.GetString("lblCopyright.Text")
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdRestore)
        Me.Frame2.Controls.Add(Me.btnIndici)
        Me.Frame2.Controls.Add(Me.cmdConfig)
        Me.Frame2.Controls.Add(Me.cmdData)
        Me.Frame2.Controls.Add(Me.cmdBackup)
        Me.Frame2.ForeColor = System.Drawing.Color.Gainsboro
        Me.Frame2.Location = New System.Drawing.Point(816, 128)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(121, 252)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        '
        'cmdRestore
        '
        Me.cmdRestore.BackColor = System.Drawing.Color.White
        Me.cmdRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestore.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRestore.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRestore.Image = CType(resources.GetObject("cmdRestore.Image"), System.Drawing.Image)
        Me.cmdRestore.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdRestore.Location = New System.Drawing.Point(8, 196)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestore.Size = New System.Drawing.Size(105, 40)
        Me.cmdRestore.TabIndex = 39
        Me.cmdRestore.Text = "Ripr. da BackUp"
        Me.cmdRestore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRestore.UseVisualStyleBackColor = False
        '
        'btnIndici
        '
        Me.btnIndici.BackColor = System.Drawing.Color.White
        Me.btnIndici.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnIndici.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnIndici.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIndici.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIndici.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIndici.Image = CType(resources.GetObject("btnIndici.Image"), System.Drawing.Image)
        Me.btnIndici.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnIndici.Location = New System.Drawing.Point(8, 113)
        Me.btnIndici.Name = "btnIndici"
        Me.btnIndici.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnIndici.Size = New System.Drawing.Size(105, 31)
        Me.btnIndici.TabIndex = 38
        Me.btnIndici.Text = "Indici"
        Me.btnIndici.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIndici.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnIndici.UseVisualStyleBackColor = False
        '
        'cmdConfig
        '
        Me.cmdConfig.BackColor = System.Drawing.Color.White
        Me.cmdConfig.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfig.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdConfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfig.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfig.Image = CType(resources.GetObject("cmdConfig.Image"), System.Drawing.Image)
        Me.cmdConfig.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdConfig.Location = New System.Drawing.Point(7, 15)
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdConfig.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConfig.Size = New System.Drawing.Size(106, 41)
        Me.cmdConfig.TabIndex = 37
        Me.cmdConfig.Text = "Configurazione"
        Me.cmdConfig.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfig.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConfig.UseVisualStyleBackColor = False
        '
        'cmdData
        '
        Me.cmdData.BackColor = System.Drawing.Color.White
        Me.cmdData.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdData.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdData.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdData.Image = CType(resources.GetObject("cmdData.Image"), System.Drawing.Image)
        Me.cmdData.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdData.Location = New System.Drawing.Point(7, 62)
        Me.cmdData.Name = "cmdData"
        Me.cmdData.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdData.Size = New System.Drawing.Size(106, 40)
        Me.cmdData.TabIndex = 25
        Me.cmdData.Text = "Vai a data"
        Me.cmdData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdData.UseVisualStyleBackColor = False
        '
        'cmdBackup
        '
        Me.cmdBackup.BackColor = System.Drawing.Color.White
        Me.cmdBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBackup.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBackup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBackup.Image = CType(resources.GetObject("cmdBackup.Image"), System.Drawing.Image)
        Me.cmdBackup.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdBackup.Location = New System.Drawing.Point(8, 150)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBackup.Size = New System.Drawing.Size(105, 40)
        Me.cmdBackup.TabIndex = 23
        Me.cmdBackup.Text = "New BackUp"
        Me.cmdBackup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBackup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdBackup.UseVisualStyleBackColor = False
        '
        'StatusBarMain
        '
        Me.StatusBarMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusBarMain.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBarMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Panel1})
        Me.StatusBarMain.Location = New System.Drawing.Point(0, 579)
        Me.StatusBarMain.Name = "StatusBarMain"
        Me.StatusBarMain.Size = New System.Drawing.Size(948, 22)
        Me.StatusBarMain.SizingGrip = False
        Me.StatusBarMain.Stretch = False
        Me.StatusBarMain.TabIndex = 26
        '
        'Panel1
        '
        Me.Panel1.AutoSize = False
        Me.Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.Panel1.Enabled = False
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(933, 22)
        Me.Panel1.Spring = True
        Me.Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxUpdate
        '
        Me.GroupBoxUpdate.Controls.Add(Me.cmdAggiornamenti)
        Me.GroupBoxUpdate.ForeColor = System.Drawing.Color.Gainsboro
        Me.GroupBoxUpdate.Location = New System.Drawing.Point(7, 395)
        Me.GroupBoxUpdate.Name = "GroupBoxUpdate"
        Me.GroupBoxUpdate.Size = New System.Drawing.Size(137, 63)
        Me.GroupBoxUpdate.TabIndex = 41
        Me.GroupBoxUpdate.TabStop = False
        Me.GroupBoxUpdate.Text = "Aggiornamenti"
        Me.GroupBoxUpdate.Visible = False
        '
        'cmdAggiornamenti
        '
        Me.cmdAggiornamenti.BackColor = System.Drawing.Color.White
        Me.cmdAggiornamenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAggiornamenti.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAggiornamenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAggiornamenti.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAggiornamenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAggiornamenti.Image = CType(resources.GetObject("cmdAggiornamenti.Image"), System.Drawing.Image)
        Me.cmdAggiornamenti.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAggiornamenti.Location = New System.Drawing.Point(8, 24)
        Me.cmdAggiornamenti.Name = "cmdAggiornamenti"
        Me.cmdAggiornamenti.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdAggiornamenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAggiornamenti.Size = New System.Drawing.Size(123, 36)
        Me.cmdAggiornamenti.TabIndex = 35
        Me.cmdAggiornamenti.Text = "Download novità"
        Me.cmdAggiornamenti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAggiornamenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAggiornamenti.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnEsportaDati)
        Me.GroupBox1.Controls.Add(Me.cmdSendEmail)
        Me.GroupBox1.Controls.Add(Me.cmdImportQuickComanda)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Gainsboro
        Me.GroupBox1.Location = New System.Drawing.Point(675, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(137, 217)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        '
        'btnEsportaDati
        '
        Me.btnEsportaDati.BackColor = System.Drawing.Color.White
        Me.btnEsportaDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnEsportaDati.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEsportaDati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEsportaDati.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEsportaDati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEsportaDati.Image = CType(resources.GetObject("btnEsportaDati.Image"), System.Drawing.Image)
        Me.btnEsportaDati.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEsportaDati.Location = New System.Drawing.Point(8, 88)
        Me.btnEsportaDati.Name = "btnEsportaDati"
        Me.btnEsportaDati.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnEsportaDati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEsportaDati.Size = New System.Drawing.Size(121, 40)
        Me.btnEsportaDati.TabIndex = 35
        Me.btnEsportaDati.Text = "Esporta dati"
        Me.btnEsportaDati.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEsportaDati.UseVisualStyleBackColor = False
        '
        'cmdSendEmail
        '
        Me.cmdSendEmail.BackColor = System.Drawing.Color.White
        Me.cmdSendEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSendEmail.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSendEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSendEmail.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSendEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendEmail.Image = CType(resources.GetObject("cmdSendEmail.Image"), System.Drawing.Image)
        Me.cmdSendEmail.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdSendEmail.Location = New System.Drawing.Point(8, 150)
        Me.cmdSendEmail.Name = "cmdSendEmail"
        Me.cmdSendEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSendEmail.Size = New System.Drawing.Size(117, 31)
        Me.cmdSendEmail.TabIndex = 34
        Me.cmdSendEmail.Text = "Invio via Email"
        Me.cmdSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSendEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSendEmail.UseVisualStyleBackColor = False
        '
        'cmdImportQuickComanda
        '
        Me.cmdImportQuickComanda.BackColor = System.Drawing.Color.White
        Me.cmdImportQuickComanda.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportQuickComanda.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdImportQuickComanda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportQuickComanda.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportQuickComanda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportQuickComanda.Image = CType(resources.GetObject("cmdImportQuickComanda.Image"), System.Drawing.Image)
        Me.cmdImportQuickComanda.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdImportQuickComanda.Location = New System.Drawing.Point(8, 16)
        Me.cmdImportQuickComanda.Name = "cmdImportQuickComanda"
        Me.cmdImportQuickComanda.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdImportQuickComanda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportQuickComanda.Size = New System.Drawing.Size(121, 40)
        Me.cmdImportQuickComanda.TabIndex = 32
        Me.cmdImportQuickComanda.Text = "Mailbox fatture elettroniche"
        Me.cmdImportQuickComanda.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.cmdImportQuickComanda.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImportQuickComanda.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdLibroGiornale)
        Me.GroupBox2.Controls.Add(Me.btnPartitario)
        Me.GroupBox2.Controls.Add(Me.btnMargineSuVendite)
        Me.GroupBox2.Controls.Add(Me.btnRegistroMagazzino)
        Me.GroupBox2.Controls.Add(Me.cmdMastrini)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Gainsboro
        Me.GroupBox2.Location = New System.Drawing.Point(7, 128)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(137, 282)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Aggiornamenti"
        '
        'cmdLibroGiornale
        '
        Me.cmdLibroGiornale.BackColor = System.Drawing.Color.White
        Me.cmdLibroGiornale.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLibroGiornale.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdLibroGiornale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLibroGiornale.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLibroGiornale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLibroGiornale.Image = CType(resources.GetObject("cmdLibroGiornale.Image"), System.Drawing.Image)
        Me.cmdLibroGiornale.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdLibroGiornale.Location = New System.Drawing.Point(9, 223)
        Me.cmdLibroGiornale.Name = "cmdLibroGiornale"
        Me.cmdLibroGiornale.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdLibroGiornale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLibroGiornale.Size = New System.Drawing.Size(122, 38)
        Me.cmdLibroGiornale.TabIndex = 46
        Me.cmdLibroGiornale.Text = "Inventario"
        Me.cmdLibroGiornale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLibroGiornale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdLibroGiornale.UseVisualStyleBackColor = False
        '
        'btnPartitario
        '
        Me.btnPartitario.BackColor = System.Drawing.Color.White
        Me.btnPartitario.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPartitario.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPartitario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPartitario.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPartitario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPartitario.Image = CType(resources.GetObject("btnPartitario.Image"), System.Drawing.Image)
        Me.btnPartitario.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPartitario.Location = New System.Drawing.Point(8, 174)
        Me.btnPartitario.Name = "btnPartitario"
        Me.btnPartitario.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnPartitario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPartitario.Size = New System.Drawing.Size(122, 38)
        Me.btnPartitario.TabIndex = 38
        Me.btnPartitario.Text = "Mastrino e Mov. di Mag."
        Me.btnPartitario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPartitario.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPartitario.UseVisualStyleBackColor = False
        '
        'btnMargineSuVendite
        '
        Me.btnMargineSuVendite.BackColor = System.Drawing.Color.White
        Me.btnMargineSuVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMargineSuVendite.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMargineSuVendite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMargineSuVendite.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMargineSuVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMargineSuVendite.Image = CType(resources.GetObject("btnMargineSuVendite.Image"), System.Drawing.Image)
        Me.btnMargineSuVendite.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMargineSuVendite.Location = New System.Drawing.Point(7, 88)
        Me.btnMargineSuVendite.Name = "btnMargineSuVendite"
        Me.btnMargineSuVendite.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnMargineSuVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMargineSuVendite.Size = New System.Drawing.Size(123, 41)
        Me.btnMargineSuVendite.TabIndex = 37
        Me.btnMargineSuVendite.Text = "Margine su vendite"
        Me.btnMargineSuVendite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMargineSuVendite.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMargineSuVendite.UseVisualStyleBackColor = False
        '
        'btnRegistroMagazzino
        '
        Me.btnRegistroMagazzino.BackColor = System.Drawing.Color.White
        Me.btnRegistroMagazzino.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRegistroMagazzino.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRegistroMagazzino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegistroMagazzino.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegistroMagazzino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegistroMagazzino.Image = CType(resources.GetObject("btnRegistroMagazzino.Image"), System.Drawing.Image)
        Me.btnRegistroMagazzino.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnRegistroMagazzino.Location = New System.Drawing.Point(8, 15)
        Me.btnRegistroMagazzino.Name = "btnRegistroMagazzino"
        Me.btnRegistroMagazzino.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnRegistroMagazzino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRegistroMagazzino.Size = New System.Drawing.Size(123, 41)
        Me.btnRegistroMagazzino.TabIndex = 36
        Me.btnRegistroMagazzino.Text = "Lista di Prelievo Articoli"
        Me.btnRegistroMagazzino.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRegistroMagazzino.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRegistroMagazzino.UseVisualStyleBackColor = False
        '
        'cmdMastrini
        '
        Me.cmdMastrini.BackColor = System.Drawing.Color.White
        Me.cmdMastrini.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMastrini.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdMastrini.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMastrini.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMastrini.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMastrini.Image = CType(resources.GetObject("cmdMastrini.Image"), System.Drawing.Image)
        Me.cmdMastrini.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdMastrini.Location = New System.Drawing.Point(9, 135)
        Me.cmdMastrini.Name = "cmdMastrini"
        Me.cmdMastrini.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdMastrini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMastrini.Size = New System.Drawing.Size(122, 36)
        Me.cmdMastrini.TabIndex = 35
        Me.cmdMastrini.Text = "Mastrini e Sottoconto"
        Me.cmdMastrini.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdMastrini.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMastrini.UseVisualStyleBackColor = False
        '
        'btnRegVenditeFatturazione
        '
        Me.btnRegVenditeFatturazione.BackColor = System.Drawing.Color.White
        Me.btnRegVenditeFatturazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRegVenditeFatturazione.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRegVenditeFatturazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegVenditeFatturazione.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegVenditeFatturazione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegVenditeFatturazione.Image = CType(resources.GetObject("btnRegVenditeFatturazione.Image"), System.Drawing.Image)
        Me.btnRegVenditeFatturazione.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnRegVenditeFatturazione.Location = New System.Drawing.Point(560, 384)
        Me.btnRegVenditeFatturazione.Name = "btnRegVenditeFatturazione"
        Me.btnRegVenditeFatturazione.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.btnRegVenditeFatturazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRegVenditeFatturazione.Size = New System.Drawing.Size(109, 40)
        Me.btnRegVenditeFatturazione.TabIndex = 33
        Me.btnRegVenditeFatturazione.Text = "Reg. Vendite e fatt. accomp."
        Me.btnRegVenditeFatturazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRegVenditeFatturazione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRegVenditeFatturazione.UseVisualStyleBackColor = False
        '
        'gbOperazioni
        '
        Me.gbOperazioni.Controls.Add(Me.cmdScadeForni)
        Me.gbOperazioni.Controls.Add(Me.cmdScadClienti)
        Me.gbOperazioni.Controls.Add(Me.cmdInsRegistrazione)
        Me.gbOperazioni.Controls.Add(Me.btnModCanReg)
        Me.gbOperazioni.Controls.Add(Me.btnMultipla)
        Me.gbOperazioni.Location = New System.Drawing.Point(151, 128)
        Me.gbOperazioni.Name = "gbOperazioni"
        Me.gbOperazioni.Size = New System.Drawing.Size(141, 330)
        Me.gbOperazioni.TabIndex = 45
        Me.gbOperazioni.TabStop = False
        '
        'cmdScadeForni
        '
        Me.cmdScadeForni.BackColor = System.Drawing.Color.White
        Me.cmdScadeForni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdScadeForni.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdScadeForni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdScadeForni.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScadeForni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdScadeForni.Image = CType(resources.GetObject("cmdScadeForni.Image"), System.Drawing.Image)
        Me.cmdScadeForni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScadeForni.Location = New System.Drawing.Point(6, 206)
        Me.cmdScadeForni.Name = "cmdScadeForni"
        Me.cmdScadeForni.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdScadeForni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdScadeForni.Size = New System.Drawing.Size(122, 38)
        Me.cmdScadeForni.TabIndex = 48
        Me.cmdScadeForni.Text = "Scadenzario Fornitori"
        Me.cmdScadeForni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScadeForni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdScadeForni.UseVisualStyleBackColor = False
        '
        'cmdScadClienti
        '
        Me.cmdScadClienti.BackColor = System.Drawing.Color.White
        Me.cmdScadClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdScadClienti.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdScadClienti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdScadClienti.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScadClienti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdScadClienti.Image = CType(resources.GetObject("cmdScadClienti.Image"), System.Drawing.Image)
        Me.cmdScadClienti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScadClienti.Location = New System.Drawing.Point(6, 162)
        Me.cmdScadClienti.Name = "cmdScadClienti"
        Me.cmdScadClienti.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.cmdScadClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdScadClienti.Size = New System.Drawing.Size(122, 38)
        Me.cmdScadClienti.TabIndex = 47
        Me.cmdScadClienti.Text = "Scadenzario Clienti"
        Me.cmdScadClienti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScadClienti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdScadClienti.UseVisualStyleBackColor = False
        '
        'cmdInsRegistrazione
        '
        Me.cmdInsRegistrazione.BackColor = System.Drawing.Color.White
        Me.cmdInsRegistrazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInsRegistrazione.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdInsRegistrazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInsRegistrazione.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInsRegistrazione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInsRegistrazione.Image = CType(resources.GetObject("cmdInsRegistrazione.Image"), System.Drawing.Image)
        Me.cmdInsRegistrazione.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdInsRegistrazione.Location = New System.Drawing.Point(6, 109)
        Me.cmdInsRegistrazione.Name = "cmdInsRegistrazione"
        Me.cmdInsRegistrazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInsRegistrazione.Size = New System.Drawing.Size(122, 41)
        Me.cmdInsRegistrazione.TabIndex = 38
        Me.cmdInsRegistrazione.Text = "Reg. Vendite e documenti"
        Me.cmdInsRegistrazione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdInsRegistrazione.UseVisualStyleBackColor = False
        '
        'btnModCanReg
        '
        Me.btnModCanReg.BackColor = System.Drawing.Color.White
        Me.btnModCanReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnModCanReg.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnModCanReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnModCanReg.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModCanReg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnModCanReg.Image = CType(resources.GetObject("btnModCanReg.Image"), System.Drawing.Image)
        Me.btnModCanReg.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnModCanReg.Location = New System.Drawing.Point(6, 62)
        Me.btnModCanReg.Name = "btnModCanReg"
        Me.btnModCanReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnModCanReg.Size = New System.Drawing.Size(122, 41)
        Me.btnModCanReg.TabIndex = 37
        Me.btnModCanReg.Text = "Modifica/Cancella Registrazioni"
        Me.btnModCanReg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnModCanReg.UseVisualStyleBackColor = False
        '
        'btnMultipla
        '
        Me.btnMultipla.BackColor = System.Drawing.Color.White
        Me.btnMultipla.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMultipla.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMultipla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMultipla.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultipla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMultipla.Image = CType(resources.GetObject("btnMultipla.Image"), System.Drawing.Image)
        Me.btnMultipla.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMultipla.Location = New System.Drawing.Point(6, 15)
        Me.btnMultipla.Name = "btnMultipla"
        Me.btnMultipla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMultipla.Size = New System.Drawing.Size(122, 41)
        Me.btnMultipla.TabIndex = 36
        Me.btnMultipla.Text = "Inserimento Articoli/Produzione"
        Me.btnMultipla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMultipla.UseVisualStyleBackColor = False
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(948, 601)
        Me.Controls.Add(Me.gbOperazioni)
        Me.Controls.Add(Me.btnRegVenditeFatturazione)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxUpdate)
        Me.Controls.Add(Me.FrameIVA)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.FrameDatiAzienda)
        Me.Controls.Add(Me.FrameTitoloModulo)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.FrameLicenza)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.StatusBarMain)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 45)
        Me.Name = "MainForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "QuickMastro"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.FrameIVA.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.FrameDatiAzienda.ResumeLayout(False)
        Me.FrameTitoloModulo.ResumeLayout(False)
        CType(Me.ImageLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.FrameLicenza.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.StatusBarMain.ResumeLayout(False)
        Me.StatusBarMain.PerformLayout()
        Me.GroupBoxUpdate.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.gbOperazioni.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
