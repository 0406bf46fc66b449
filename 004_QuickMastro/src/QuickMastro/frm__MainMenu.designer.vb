Namespace QuickMastro
Partial Class frm__MainMenu
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue, qui sotto, è richiesta da Progettazione Windows Form
    'E' possibile modificarla in Progettazione Windows Form.  
    'Non modificarla alll'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm__MainMenu))
        Me._BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.miniToolStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me._MenuStripTOP = New System.Windows.Forms.MenuStrip
        Me.CambioDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InizioEsercizioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_NuovoEsercizio = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_CreazioneEsercizioPrecedente = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.AperturaContabileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.INSERIMENTOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InserimentoDeiSaldiDiAperturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FineEsercizioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_SEPARA2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_SEPARA1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI = New System.Windows.Forms.ToolStripMenuItem
        Me.BilanciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OrganizzazioneArchiviindiciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GestioneCodiciIVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ControlloDiCassaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CreazioneAziendaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.SostituzioneCodiciIVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AzzeramentoArchiviContabiliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AzzeramentoContiClientiEFornitoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CancellaAziendaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RipresaCespitiDaVersioniPrecedentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ConversioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PianoDeiContiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListaAziendeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.AttivazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisattivazioneSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AcquistoLicenzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparaSistemaToolStripMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RipristinoArchiviToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.UscitaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._TableLayout_TOP = New System.Windows.Forms.TableLayoutPanel
        Me.btnHomeMENU = New CButtonLib.CButton
        Me._TableLayoutPanel_BottoniSx = New System.Windows.Forms.TableLayoutPanel
        Me.btnHome = New CButtonLib.CButton
        Me.CButtonSepara1 = New CButtonLib.CButton
        Me.btnETS = New CButtonLib.CButton
        Me.btnRegistrazioni = New CButtonLib.CButton
        Me.btnRicercheMovScade = New CButtonLib.CButton
        Me.bnRegistriIVA = New CButtonLib.CButton
        Me.btnBilanci = New CButtonLib.CButton
        Me.btnPdCAnagrafiche = New CButtonLib.CButton
        Me.btnCompensiTerzi = New CButtonLib.CButton
        Me.btnUtiltàConta = New CButtonLib.CButton
        Me.CButtonSepara2 = New CButtonLib.CButton
        Me.btnSistemaInterscambio = New CButtonLib.CButton
        Me.CButtonSepara3 = New CButtonLib.CButton
        Me.btnDocVendita = New CButtonLib.CButton
        Me.btnOrdiniPrev = New CButtonLib.CButton
        Me.btnFornitori = New CButtonLib.CButton
        Me.btnFornitoriMagazzino = New CButtonLib.CButton
        Me.btnUtilitaFT = New CButtonLib.CButton
        Me._TableLayoutPanel_LEFT = New System.Windows.Forms.TableLayoutPanel
        Me._PanelDownLeft = New System.Windows.Forms.Panel
        Me.lblVersioneLeft = New System.Windows.Forms.Label
        Me.btnRinnovo = New System.Windows.Forms.Button
        Me.chkMenuCompleto = New System.Windows.Forms.CheckBox
        Me.LabelTrovaFunzione = New System.Windows.Forms.Label
        Me.cmbColoreSfondo = New System.Windows.Forms.ComboBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.txtRicerca = New mrTextbox.mrTextbox
        Me.btnRicerca = New System.Windows.Forms.Button
        Me.cmdAggiornamenti = New System.Windows.Forms.Button
        Me.chkDim1024x768 = New System.Windows.Forms.CheckBox
        Me.GroupBoxEmail = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelEmail = New System.Windows.Forms.Label
        Me._TableLayoutPanel_TOP_RIGHT = New System.Windows.Forms.TableLayoutPanel
        Me.PanelTopRight = New System.Windows.Forms.Panel
        Me.lblTitleTopLeft = New System.Windows.Forms.Label
        Me.StatusStrip.SuspendLayout()
        Me._MenuStripTOP.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me._TableLayout_TOP.SuspendLayout()
        Me._TableLayoutPanel_BottoniSx.SuspendLayout()
        Me._TableLayoutPanel_LEFT.SuspendLayout()
        Me._PanelDownLeft.SuspendLayout()
        Me.GroupBoxEmail.SuspendLayout()
        Me._TableLayoutPanel_TOP_RIGHT.SuspendLayout()
        Me.PanelTopRight.SuspendLayout()
        Me.SuspendLayout()
        '
        '_BottomToolStripPanel
        '
        Me._BottomToolStripPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._BottomToolStripPanel.Location = New System.Drawing.Point(0, 431)
        Me._BottomToolStripPanel.Name = "_BottomToolStripPanel"
        Me._BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me._BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._BottomToolStripPanel.Size = New System.Drawing.Size(632, 22)
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AccessibleName = "tool & status strips"
        Me.miniToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ButtonDropDown
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.Location = New System.Drawing.Point(634, 23)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Size = New System.Drawing.Size(632, 22)
        Me.miniToolStrip.TabIndex = 6
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(34, 17)
        Me.ToolStripStatusLabel.Text = "Pronto"
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(632, 49)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightToolStripPanel.Location = New System.Drawing.Point(632, 49)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 382)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(607, 382)
        '
        'StatusStrip
        '
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(632, 22)
        Me.StatusStrip.TabIndex = 6
        Me.StatusStrip.Text = "StatusStrip"
        '
        '_MenuStripTOP
        '
        Me._MenuStripTOP.BackColor = System.Drawing.Color.Gainsboro
        Me._MenuStripTOP.Dock = System.Windows.Forms.DockStyle.Fill
        Me._MenuStripTOP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CambioDataToolStripMenuItem, Me.InizioEsercizioToolStripMenuItem, Me.FineEsercizioToolStripMenuItem1, Me.BilanciToolStripMenuItem, Me.PianoDeiContiToolStripMenuItem, Me.UscitaToolStripMenuItem1})
        Me._MenuStripTOP.Location = New System.Drawing.Point(93, 0)
        Me._MenuStripTOP.Name = "_MenuStripTOP"
        Me._MenuStripTOP.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me._MenuStripTOP.Size = New System.Drawing.Size(1246, 33)
        Me._MenuStripTOP.TabIndex = 999
        Me._MenuStripTOP.Text = "MenuStripOrizz"
        '
        'CambioDataToolStripMenuItem
        '
        Me.CambioDataToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.CambioDataToolStripMenuItem.Name = "CambioDataToolStripMenuItem"
        Me.CambioDataToolStripMenuItem.Size = New System.Drawing.Size(88, 29)
        Me.CambioDataToolStripMenuItem.Text = "Cambio Data"
        '
        'InizioEsercizioToolStripMenuItem
        '
        Me.InizioEsercizioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_NuovoEsercizio, Me.Menu_CreazioneEsercizioPrecedente, Me.ToolStripMenuItem2, Me.AperturaContabileToolStripMenuItem, Me.AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem, Me.INSERIMENTOToolStripMenuItem, Me.InserimentoDeiSaldiDiAperturaToolStripMenuItem, Me.InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem})
        Me.InizioEsercizioToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.InizioEsercizioToolStripMenuItem.Name = "InizioEsercizioToolStripMenuItem"
        Me.InizioEsercizioToolStripMenuItem.Size = New System.Drawing.Size(152, 29)
        Me.InizioEsercizioToolStripMenuItem.Text = "Inizio Esercizio"
        '
        'Menu_NuovoEsercizio
        '
        Me.Menu_NuovoEsercizio.Name = "Menu_NuovoEsercizio"
        Me.Menu_NuovoEsercizio.Size = New System.Drawing.Size(490, 22)
        Me.Menu_NuovoEsercizio.Text = "Definizione delle scritture contabili iniziali"
        '
        'Menu_CreazioneEsercizioPrecedente
        '
        Me.Menu_CreazioneEsercizioPrecedente.Name = "Menu_CreazioneEsercizioPrecedente"
        Me.Menu_CreazioneEsercizioPrecedente.Size = New System.Drawing.Size(490, 22)
        Me.Menu_CreazioneEsercizioPrecedente.Text = "Determinazione della Prima Nota di Apertura Automatica "
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(490, 22)
        Me.ToolStripMenuItem2.Text = "-------------------------------------"
        '
        'AperturaContabileToolStripMenuItem
        '
        Me.AperturaContabileToolStripMenuItem.Name = "AperturaContabileToolStripMenuItem"
        Me.AperturaContabileToolStripMenuItem.Size = New System.Drawing.Size(490, 22)
        Me.AperturaContabileToolStripMenuItem.Text = "APERTURA CONTABILE Di scrittura di Apertura Manuale  (prima registrazione)"
        '
        'AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem
        '
        Me.AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem.Name = "AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem"
        Me.AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem.Size = New System.Drawing.Size(490, 22)
        Me.AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem.Text = "Annullare le scritture contabili di Apertura (ripetizione del Punto OTTO)"
        '
        'INSERIMENTOToolStripMenuItem
        '
        Me.INSERIMENTOToolStripMenuItem.Enabled = False
        Me.INSERIMENTOToolStripMenuItem.Name = "INSERIMENTOToolStripMenuItem"
        Me.INSERIMENTOToolStripMenuItem.Size = New System.Drawing.Size(490, 22)
        Me.INSERIMENTOToolStripMenuItem.Text = "    INSERIMENTO  A TUO GIUDIZIO  di Registrazioni PRIMA DELLA NOTA DI APERTURA"
        '
        'InserimentoDeiSaldiDiAperturaToolStripMenuItem
        '
        Me.InserimentoDeiSaldiDiAperturaToolStripMenuItem.Name = "InserimentoDeiSaldiDiAperturaToolStripMenuItem"
        Me.InserimentoDeiSaldiDiAperturaToolStripMenuItem.Size = New System.Drawing.Size(490, 22)
        Me.InserimentoDeiSaldiDiAperturaToolStripMenuItem.Text = "MENU PRINCIPALE - Inserimento dei SALDI Di Apertura ANCHE PER LO START (prima reg" & _
            "istrazione)"
        '
        'InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem
        '
        Me.InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem.Name = "InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuIte" & _
            "m"
        Me.InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem.Size = New System.Drawing.Size(490, 22)
        Me.InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem.Text = "Inser.Gestione PREGRESSA Fatt.Di Vendita nonIncassate/Acq.nonPagate NON Anno prec" & _
            "edente  PROFESSIONISTI"
        '
        'FineEsercizioToolStripMenuItem1
        '
        Me.FineEsercizioToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_SEPARA2, Me.ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1, Me.AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1, Me.TSM_SEPARA1, Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI, Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI})
        Me.FineEsercizioToolStripMenuItem1.Name = "FineEsercizioToolStripMenuItem1"
        Me.FineEsercizioToolStripMenuItem1.Size = New System.Drawing.Size(147, 29)
        Me.FineEsercizioToolStripMenuItem1.Text = "Fine Esercizio"
        '
        'TSM_SEPARA2
        '
        Me.TSM_SEPARA2.Enabled = False
        Me.TSM_SEPARA2.Name = "TSM_SEPARA2"
        Me.TSM_SEPARA2.Size = New System.Drawing.Size(399, 22)
        Me.TSM_SEPARA2.Text = "------------------------------------------------------------------------"
        '
        'ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1
        '
        Me.ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1.Name = "ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1"
        Me.ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1.Size = New System.Drawing.Size(399, 22)
        Me.ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1.Text = "Chiusura contabile dell'esercizio (scrittura di chiusura)"
        '
        'AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1
        '
        Me.AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1.Name = "AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1"
        Me.AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1.Size = New System.Drawing.Size(399, 22)
        Me.AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1.Text = "Annullare le scritture contabili di Chiusura"
        '
        'TSM_SEPARA1
        '
        Me.TSM_SEPARA1.Enabled = False
        Me.TSM_SEPARA1.Name = "TSM_SEPARA1"
        Me.TSM_SEPARA1.Size = New System.Drawing.Size(399, 22)
        Me.TSM_SEPARA1.Text = "------------------------------------------------------------------------"
        '
        'TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI
        '
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI.Name = "TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI"
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI.Text = "Elabor./Rimozione delle Scritture Automat. Dei Ratei Passivi e Attivi"
        '
        'TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI
        '
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI.Name = "TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI"
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI.Text = "Elabor./Rimozione delle Scritture Automat. Dei Risconti Passivi e Attivi"
        '
        'BilanciToolStripMenuItem
        '
        Me.BilanciToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrganizzazioneArchiviindiciToolStripMenuItem, Me.GestioneCodiciIVAToolStripMenuItem, Me.ControlloDiCassaToolStripMenuItem, Me.ToolStripMenuItem4, Me.CreazioneAziendaToolStripMenuItem, Me.ToolStripMenuItem3, Me.SostituzioneCodiciIVAToolStripMenuItem, Me.AzzeramentoArchiviContabiliToolStripMenuItem, Me.AzzeramentoContiClientiEFornitoriToolStripMenuItem, Me.ToolStripMenuItem5, Me.CancellaAziendaToolStripMenuItem, Me.RipresaCespitiDaVersioniPrecedentiToolStripMenuItem, Me.ToolStripMenuItem8, Me.ConversioneToolStripMenuItem})
        Me.BilanciToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.BilanciToolStripMenuItem.Name = "BilanciToolStripMenuItem"
        Me.BilanciToolStripMenuItem.Size = New System.Drawing.Size(50, 29)
        Me.BilanciToolStripMenuItem.Text = "Start"
        '
        'OrganizzazioneArchiviindiciToolStripMenuItem
        '
        Me.OrganizzazioneArchiviindiciToolStripMenuItem.Name = "OrganizzazioneArchiviindiciToolStripMenuItem"
        Me.OrganizzazioneArchiviindiciToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.OrganizzazioneArchiviindiciToolStripMenuItem.Text = "Organizzazione  Archivi e indici"
        '
        'GestioneCodiciIVAToolStripMenuItem
        '
        Me.GestioneCodiciIVAToolStripMenuItem.Name = "GestioneCodiciIVAToolStripMenuItem"
        Me.GestioneCodiciIVAToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.GestioneCodiciIVAToolStripMenuItem.Text = "Gestione Tabelle"
        '
        'ControlloDiCassaToolStripMenuItem
        '
        Me.ControlloDiCassaToolStripMenuItem.Name = "ControlloDiCassaToolStripMenuItem"
        Me.ControlloDiCassaToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.ControlloDiCassaToolStripMenuItem.Text = "Controllo di Cassa"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Enabled = False
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(374, 22)
        Me.ToolStripMenuItem4.Text = "-------------------------------------"
        '
        'CreazioneAziendaToolStripMenuItem
        '
        Me.CreazioneAziendaToolStripMenuItem.Name = "CreazioneAziendaToolStripMenuItem"
        Me.CreazioneAziendaToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.CreazioneAziendaToolStripMenuItem.Text = "CREAZIONE SCHEDA AZIENDA"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(374, 22)
        Me.ToolStripMenuItem3.Text = "-------------------------------------"
        '
        'SostituzioneCodiciIVAToolStripMenuItem
        '
        Me.SostituzioneCodiciIVAToolStripMenuItem.Name = "SostituzioneCodiciIVAToolStripMenuItem"
        Me.SostituzioneCodiciIVAToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.SostituzioneCodiciIVAToolStripMenuItem.Text = "Sostituzione Codici Descrizioni e Causali / Cadenza Scritture Automatiche "
        '
        'AzzeramentoArchiviContabiliToolStripMenuItem
        '
        Me.AzzeramentoArchiviContabiliToolStripMenuItem.Name = "AzzeramentoArchiviContabiliToolStripMenuItem"
        Me.AzzeramentoArchiviContabiliToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.AzzeramentoArchiviContabiliToolStripMenuItem.Text = "Azzeramento Archivi modello Azienda"
        '
        'AzzeramentoContiClientiEFornitoriToolStripMenuItem
        '
        Me.AzzeramentoContiClientiEFornitoriToolStripMenuItem.Name = "AzzeramentoContiClientiEFornitoriToolStripMenuItem"
        Me.AzzeramentoContiClientiEFornitoriToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.AzzeramentoContiClientiEFornitoriToolStripMenuItem.Text = "Azzeramento conti Clienti e Fornitori"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Enabled = False
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(374, 22)
        Me.ToolStripMenuItem5.Text = "-------------------------------------"
        '
        'CancellaAziendaToolStripMenuItem
        '
        Me.CancellaAziendaToolStripMenuItem.Name = "CancellaAziendaToolStripMenuItem"
        Me.CancellaAziendaToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.CancellaAziendaToolStripMenuItem.Text = "Cancellare dischi Adobe con dati aziendali"
        '
        'RipresaCespitiDaVersioniPrecedentiToolStripMenuItem
        '
        Me.RipresaCespitiDaVersioniPrecedentiToolStripMenuItem.Name = "RipresaCespitiDaVersioniPrecedentiToolStripMenuItem"
        Me.RipresaCespitiDaVersioniPrecedentiToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.RipresaCespitiDaVersioniPrecedentiToolStripMenuItem.Text = "Ripresa Cespiti da Versioni Precedenti"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(374, 22)
        Me.ToolStripMenuItem8.Text = "-------------------------------------"
        '
        'ConversioneToolStripMenuItem
        '
        Me.ConversioneToolStripMenuItem.Name = "ConversioneToolStripMenuItem"
        Me.ConversioneToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.ConversioneToolStripMenuItem.Text = "Conversione Archivi da SQL"
        '
        'PianoDeiContiToolStripMenuItem
        '
        Me.PianoDeiContiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListaAziendeToolStripMenuItem, Me.ToolStripMenuItem6, Me.AttivazioneToolStripMenuItem, Me.DisattivazioneSoftwareToolStripMenuItem, Me.AcquistoLicenzaToolStripMenuItem, Me.SeparaSistemaToolStripMenu, Me.BackupToolStripMenuItem, Me.RipristinoArchiviToolStripMenuItem, Me.ToolStripMenuItem7})
        Me.PianoDeiContiToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.PianoDeiContiToolStripMenuItem.Name = "PianoDeiContiToolStripMenuItem"
        Me.PianoDeiContiToolStripMenuItem.Size = New System.Drawing.Size(60, 29)
        Me.PianoDeiContiToolStripMenuItem.Text = "Sistema"
        '
        'ListaAziendeToolStripMenuItem
        '
        Me.ListaAziendeToolStripMenuItem.Name = "ListaAziendeToolStripMenuItem"
        Me.ListaAziendeToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ListaAziendeToolStripMenuItem.Text = "Lista Aziende"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem6.Text = "-------------------------------------"
        '
        'AttivazioneToolStripMenuItem
        '
        Me.AttivazioneToolStripMenuItem.Name = "AttivazioneToolStripMenuItem"
        Me.AttivazioneToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AttivazioneToolStripMenuItem.Text = "Attivazione Software"
        '
        'DisattivazioneSoftwareToolStripMenuItem
        '
        Me.DisattivazioneSoftwareToolStripMenuItem.Name = "DisattivazioneSoftwareToolStripMenuItem"
        Me.DisattivazioneSoftwareToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.DisattivazioneSoftwareToolStripMenuItem.Text = "Disattivazione Software"
        '
        'AcquistoLicenzaToolStripMenuItem
        '
        Me.AcquistoLicenzaToolStripMenuItem.Name = "AcquistoLicenzaToolStripMenuItem"
        Me.AcquistoLicenzaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AcquistoLicenzaToolStripMenuItem.Text = "Acquisto Pacchetto Supporto"
        '
        'SeparaSistemaToolStripMenu
        '
        Me.SeparaSistemaToolStripMenu.Name = "SeparaSistemaToolStripMenu"
        Me.SeparaSistemaToolStripMenu.Size = New System.Drawing.Size(204, 22)
        Me.SeparaSistemaToolStripMenu.Text = "-------------------------------------"
        '
        'BackupToolStripMenuItem
        '
        Me.BackupToolStripMenuItem.Name = "BackupToolStripMenuItem"
        Me.BackupToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.BackupToolStripMenuItem.Text = "Backup dei Dati"
        '
        'RipristinoArchiviToolStripMenuItem
        '
        Me.RipristinoArchiviToolStripMenuItem.Name = "RipristinoArchiviToolStripMenuItem"
        Me.RipristinoArchiviToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RipristinoArchiviToolStripMenuItem.Text = "Ripristino Backup"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem7.Text = "-------------------------------------"
        '
        'UscitaToolStripMenuItem1
        '
        Me.UscitaToolStripMenuItem1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UscitaToolStripMenuItem1.Name = "UscitaToolStripMenuItem1"
        Me.UscitaToolStripMenuItem1.Size = New System.Drawing.Size(64, 29)
        Me.UscitaToolStripMenuItem1.Text = "Uscita"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 841)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1339, 22)
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel1.ForeColor = System.Drawing.Color.DimGray
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        '_TableLayout_TOP
        '
        Me._TableLayout_TOP.AutoSize = True
        Me._TableLayout_TOP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._TableLayout_TOP.BackColor = System.Drawing.Color.Transparent
        Me._TableLayout_TOP.ColumnCount = 2
        Me._TableLayout_TOP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me._TableLayout_TOP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._TableLayout_TOP.Controls.Add(Me.btnHomeMENU, 0, 0)
        Me._TableLayout_TOP.Controls.Add(Me._MenuStripTOP, 1, 0)
        Me._TableLayout_TOP.Dock = System.Windows.Forms.DockStyle.Top
        Me._TableLayout_TOP.Location = New System.Drawing.Point(0, 0)
        Me._TableLayout_TOP.Margin = New System.Windows.Forms.Padding(4)
        Me._TableLayout_TOP.Name = "_TableLayout_TOP"
        Me._TableLayout_TOP.RowCount = 1
        Me._TableLayout_TOP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._TableLayout_TOP.Size = New System.Drawing.Size(1339, 33)
        Me._TableLayout_TOP.TabIndex = 15
        '
        'btnHomeMENU
        '
        Me.btnHomeMENU.BorderColor = System.Drawing.Color.Silver
        Me.btnHomeMENU.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnHomeMENU.Corners.All = CType(3, UShort)
        Me.btnHomeMENU.Corners.LowerLeft = CType(3, UShort)
        Me.btnHomeMENU.Corners.LowerRight = CType(3, UShort)
        Me.btnHomeMENU.Corners.UpperLeft = CType(3, UShort)
        Me.btnHomeMENU.Corners.UpperRight = CType(3, UShort)
        Me.btnHomeMENU.DesignerSelected = False
        Me.btnHomeMENU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnHomeMENU.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnHomeMENU.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHomeMENU.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHomeMENU.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHomeMENU.ImageIndex = 0
        Me.btnHomeMENU.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnHomeMENU.Location = New System.Drawing.Point(4, 4)
        Me.btnHomeMENU.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHomeMENU.Name = "btnHomeMENU"
        Me.btnHomeMENU.SideImageSize = New System.Drawing.Size(28, 20)
        Me.btnHomeMENU.Size = New System.Drawing.Size(85, 25)
        Me.btnHomeMENU.TabIndex = 61
        Me.btnHomeMENU.Text = "Home"
        Me.btnHomeMENU.TextMargin = New System.Windows.Forms.Padding(0)
        Me.btnHomeMENU.TextShadow = System.Drawing.Color.Black
        Me.btnHomeMENU.TextShadowShow = False
        '
        '_TableLayoutPanel_BottoniSx
        '
        Me._TableLayoutPanel_BottoniSx.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me._TableLayoutPanel_BottoniSx.ColumnCount = 1
        Me._TableLayoutPanel_BottoniSx.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnHome, 0, 0)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.CButtonSepara1, 0, 1)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnETS, 0, 2)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnRegistrazioni, 0, 3)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnRicercheMovScade, 0, 4)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.bnRegistriIVA, 0, 5)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnBilanci, 0, 6)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnPdCAnagrafiche, 0, 7)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnCompensiTerzi, 0, 8)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnUtiltàConta, 0, 9)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.CButtonSepara2, 0, 10)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnSistemaInterscambio, 0, 11)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.CButtonSepara3, 0, 12)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnDocVendita, 0, 13)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnOrdiniPrev, 0, 14)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnFornitori, 0, 15)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnFornitoriMagazzino, 0, 16)
        Me._TableLayoutPanel_BottoniSx.Controls.Add(Me.btnUtilitaFT, 0, 17)
        Me._TableLayoutPanel_BottoniSx.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TableLayoutPanel_BottoniSx.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me._TableLayoutPanel_BottoniSx.Location = New System.Drawing.Point(0, 0)
        Me._TableLayoutPanel_BottoniSx.Margin = New System.Windows.Forms.Padding(0)
        Me._TableLayoutPanel_BottoniSx.Name = "_TableLayoutPanel_BottoniSx"
        Me._TableLayoutPanel_BottoniSx.RowCount = 20
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_BottoniSx.Size = New System.Drawing.Size(223, 627)
        Me._TableLayoutPanel_BottoniSx.TabIndex = 9
        '
        'btnHome
        '
        Me.btnHome.BackColor = System.Drawing.Color.Transparent
        Me.btnHome.BorderColor = System.Drawing.Color.Transparent
        Me.btnHome.BorderShow = False
        Me.btnHome.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnHome.DesignerSelected = False
        Me.btnHome.DimFactorClick = 90
        Me.btnHome.DimFactorHover = 90
        Me.btnHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnHome.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnHome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHome.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHome.ImageIndex = 0
        Me.btnHome.Location = New System.Drawing.Point(3, 0)
        Me.btnHome.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnHome.Name = "btnHome"
        Me.btnHome.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnHome.SideImage = CType(resources.GetObject("btnHome.SideImage"), System.Drawing.Image)
        Me.btnHome.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnHome.Size = New System.Drawing.Size(220, 28)
        Me.btnHome.TabIndex = 24
        Me.btnHome.Text = "Home"
        Me.btnHome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHome.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnHome.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnHome.TextShadow = System.Drawing.Color.Black
        Me.btnHome.TextShadowShow = False
        '
        'CButtonSepara1
        '
        Me.CButtonSepara1.BackColor = System.Drawing.Color.Transparent
        Me.CButtonSepara1.BorderColor = System.Drawing.Color.Transparent
        Me.CButtonSepara1.BorderShow = False
        Me.CButtonSepara1.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.CButtonSepara1.DesignerSelected = False
        Me.CButtonSepara1.DimFactorClick = 90
        Me.CButtonSepara1.DimFactorHover = 90
        Me.CButtonSepara1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CButtonSepara1.FillType = CButtonLib.CButton.eFillType.Solid
        Me.CButtonSepara1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonSepara1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CButtonSepara1.Image = CType(resources.GetObject("CButtonSepara1.Image"), System.Drawing.Image)
        Me.CButtonSepara1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonSepara1.ImageIndex = 0
        Me.CButtonSepara1.ImageSize = New System.Drawing.Size(500, 1)
        Me.CButtonSepara1.Location = New System.Drawing.Point(0, 28)
        Me.CButtonSepara1.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonSepara1.Name = "CButtonSepara1"
        Me.CButtonSepara1.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.CButtonSepara1.Size = New System.Drawing.Size(223, 18)
        Me.CButtonSepara1.TabIndex = 40
        Me.CButtonSepara1.TabStop = False
        Me.CButtonSepara1.Text = ""
        Me.CButtonSepara1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonSepara1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonSepara1.TextShadow = System.Drawing.Color.Black
        Me.CButtonSepara1.TextShadowShow = False
        '
        'btnETS
        '
        Me.btnETS.BackColor = System.Drawing.Color.Transparent
        Me.btnETS.BorderColor = System.Drawing.Color.Transparent
        Me.btnETS.BorderShow = False
        Me.btnETS.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnETS.DesignerSelected = False
        Me.btnETS.DimFactorClick = 90
        Me.btnETS.DimFactorHover = 90
        Me.btnETS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnETS.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnETS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnETS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnETS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnETS.ImageIndex = 0
        Me.btnETS.Location = New System.Drawing.Point(3, 46)
        Me.btnETS.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnETS.Name = "btnETS"
        Me.btnETS.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnETS.SideImage = CType(resources.GetObject("btnETS.SideImage"), System.Drawing.Image)
        Me.btnETS.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnETS.Size = New System.Drawing.Size(220, 28)
        Me.btnETS.TabIndex = 37
        Me.btnETS.Text = "ENGINEERING TAX SOLUTION"
        Me.btnETS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnETS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnETS.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnETS.TextShadow = System.Drawing.Color.Black
        Me.btnETS.TextShadowShow = False
        Me.btnETS.Visible = False
        '
        'btnRegistrazioni
        '
        Me.btnRegistrazioni.BackColor = System.Drawing.Color.Transparent
        Me.btnRegistrazioni.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnRegistrazioni.BorderShow = False
        Me.btnRegistrazioni.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnRegistrazioni.DesignerSelected = False
        Me.btnRegistrazioni.DimFactorClick = 80
        Me.btnRegistrazioni.DimFactorHover = 80
        Me.btnRegistrazioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRegistrazioni.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegistrazioni.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegistrazioni.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRegistrazioni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistrazioni.ImageIndex = 0
        Me.btnRegistrazioni.Location = New System.Drawing.Point(3, 74)
        Me.btnRegistrazioni.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnRegistrazioni.Name = "btnRegistrazioni"
        Me.btnRegistrazioni.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnRegistrazioni.SideImage = CType(resources.GetObject("btnRegistrazioni.SideImage"), System.Drawing.Image)
        Me.btnRegistrazioni.SideImageBehindText = False
        Me.btnRegistrazioni.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnRegistrazioni.Size = New System.Drawing.Size(220, 28)
        Me.btnRegistrazioni.TabIndex = 25
        Me.btnRegistrazioni.Text = "Registrazioni contabili"
        Me.btnRegistrazioni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistrazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnRegistrazioni.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnRegistrazioni.TextShadow = System.Drawing.Color.Black
        Me.btnRegistrazioni.TextShadowShow = False
        '
        'btnRicercheMovScade
        '
        Me.btnRicercheMovScade.BackColor = System.Drawing.Color.Transparent
        Me.btnRicercheMovScade.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnRicercheMovScade.BorderShow = False
        Me.btnRicercheMovScade.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnRicercheMovScade.DesignerSelected = False
        Me.btnRicercheMovScade.DimFactorClick = 80
        Me.btnRicercheMovScade.DimFactorHover = 80
        Me.btnRicercheMovScade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRicercheMovScade.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRicercheMovScade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicercheMovScade.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRicercheMovScade.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRicercheMovScade.ImageIndex = 0
        Me.btnRicercheMovScade.Location = New System.Drawing.Point(3, 102)
        Me.btnRicercheMovScade.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnRicercheMovScade.Name = "btnRicercheMovScade"
        Me.btnRicercheMovScade.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnRicercheMovScade.SideImage = CType(resources.GetObject("btnRicercheMovScade.SideImage"), System.Drawing.Image)
        Me.btnRicercheMovScade.SideImageBehindText = False
        Me.btnRicercheMovScade.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnRicercheMovScade.Size = New System.Drawing.Size(220, 28)
        Me.btnRicercheMovScade.TabIndex = 43
        Me.btnRicercheMovScade.Text = "Ricerche Movimenti / Scadenze"
        Me.btnRicercheMovScade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRicercheMovScade.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnRicercheMovScade.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnRicercheMovScade.TextShadow = System.Drawing.Color.Black
        Me.btnRicercheMovScade.TextShadowShow = False
        '
        'bnRegistriIVA
        '
        Me.bnRegistriIVA.BackColor = System.Drawing.Color.Transparent
        Me.bnRegistriIVA.BorderColor = System.Drawing.Color.Gainsboro
        Me.bnRegistriIVA.BorderShow = False
        Me.bnRegistriIVA.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.bnRegistriIVA.DesignerSelected = False
        Me.bnRegistriIVA.DimFactorClick = 80
        Me.bnRegistriIVA.DimFactorHover = 80
        Me.bnRegistriIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bnRegistriIVA.FillType = CButtonLib.CButton.eFillType.Solid
        Me.bnRegistriIVA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnRegistriIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bnRegistriIVA.ImageIndex = 0
        Me.bnRegistriIVA.Location = New System.Drawing.Point(3, 130)
        Me.bnRegistriIVA.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.bnRegistriIVA.Name = "bnRegistriIVA"
        Me.bnRegistriIVA.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.bnRegistriIVA.SideImage = CType(resources.GetObject("bnRegistriIVA.SideImage"), System.Drawing.Image)
        Me.bnRegistriIVA.SideImageSize = New System.Drawing.Size(16, 16)
        Me.bnRegistriIVA.Size = New System.Drawing.Size(220, 28)
        Me.bnRegistriIVA.TabIndex = 26
        Me.bnRegistriIVA.Text = "Registri IVA"
        Me.bnRegistriIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bnRegistriIVA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnRegistriIVA.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.bnRegistriIVA.TextShadow = System.Drawing.Color.Black
        Me.bnRegistriIVA.TextShadowShow = False
        '
        'btnBilanci
        '
        Me.btnBilanci.BackColor = System.Drawing.Color.Transparent
        Me.btnBilanci.BorderColor = System.Drawing.Color.DimGray
        Me.btnBilanci.BorderShow = False
        Me.btnBilanci.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnBilanci.DesignerSelected = True
        Me.btnBilanci.DimFactorClick = 80
        Me.btnBilanci.DimFactorHover = 80
        Me.btnBilanci.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBilanci.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnBilanci.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBilanci.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnBilanci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBilanci.ImageIndex = 0
        Me.btnBilanci.Location = New System.Drawing.Point(3, 158)
        Me.btnBilanci.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnBilanci.Name = "btnBilanci"
        Me.btnBilanci.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnBilanci.SideImage = CType(resources.GetObject("btnBilanci.SideImage"), System.Drawing.Image)
        Me.btnBilanci.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnBilanci.Size = New System.Drawing.Size(220, 28)
        Me.btnBilanci.TabIndex = 27
        Me.btnBilanci.Text = "Bilanci-Schemi esposizione"
        Me.btnBilanci.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBilanci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBilanci.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnBilanci.TextShadow = System.Drawing.Color.Black
        Me.btnBilanci.TextShadowShow = False
        '
        'btnPdCAnagrafiche
        '
        Me.btnPdCAnagrafiche.BackColor = System.Drawing.Color.Transparent
        Me.btnPdCAnagrafiche.BorderColor = System.Drawing.Color.DimGray
        Me.btnPdCAnagrafiche.BorderShow = False
        Me.btnPdCAnagrafiche.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnPdCAnagrafiche.DesignerSelected = False
        Me.btnPdCAnagrafiche.DimFactorClick = 80
        Me.btnPdCAnagrafiche.DimFactorHover = 80
        Me.btnPdCAnagrafiche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPdCAnagrafiche.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnPdCAnagrafiche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPdCAnagrafiche.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnPdCAnagrafiche.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPdCAnagrafiche.ImageIndex = 0
        Me.btnPdCAnagrafiche.Location = New System.Drawing.Point(3, 186)
        Me.btnPdCAnagrafiche.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnPdCAnagrafiche.Name = "btnPdCAnagrafiche"
        Me.btnPdCAnagrafiche.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnPdCAnagrafiche.SideImage = CType(resources.GetObject("btnPdCAnagrafiche.SideImage"), System.Drawing.Image)
        Me.btnPdCAnagrafiche.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnPdCAnagrafiche.Size = New System.Drawing.Size(220, 28)
        Me.btnPdCAnagrafiche.TabIndex = 29
        Me.btnPdCAnagrafiche.Text = "Piano dei conti e Anagrafiche"
        Me.btnPdCAnagrafiche.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPdCAnagrafiche.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPdCAnagrafiche.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnPdCAnagrafiche.TextShadow = System.Drawing.Color.Black
        Me.btnPdCAnagrafiche.TextShadowShow = False
        '
        'btnCompensiTerzi
        '
        Me.btnCompensiTerzi.BackColor = System.Drawing.Color.Transparent
        Me.btnCompensiTerzi.BorderColor = System.Drawing.Color.DimGray
        Me.btnCompensiTerzi.BorderShow = False
        Me.btnCompensiTerzi.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnCompensiTerzi.DesignerSelected = False
        Me.btnCompensiTerzi.DimFactorClick = 80
        Me.btnCompensiTerzi.DimFactorHover = 80
        Me.btnCompensiTerzi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCompensiTerzi.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnCompensiTerzi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompensiTerzi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnCompensiTerzi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCompensiTerzi.ImageIndex = 0
        Me.btnCompensiTerzi.Location = New System.Drawing.Point(3, 214)
        Me.btnCompensiTerzi.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnCompensiTerzi.Name = "btnCompensiTerzi"
        Me.btnCompensiTerzi.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnCompensiTerzi.SideImage = CType(resources.GetObject("btnCompensiTerzi.SideImage"), System.Drawing.Image)
        Me.btnCompensiTerzi.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnCompensiTerzi.Size = New System.Drawing.Size(220, 28)
        Me.btnCompensiTerzi.TabIndex = 39
        Me.btnCompensiTerzi.Text = "Quadratura conti Terzi"
        Me.btnCompensiTerzi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCompensiTerzi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCompensiTerzi.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnCompensiTerzi.TextShadow = System.Drawing.Color.Black
        Me.btnCompensiTerzi.TextShadowShow = False
        '
        'btnUtiltàConta
        '
        Me.btnUtiltàConta.BackColor = System.Drawing.Color.Transparent
        Me.btnUtiltàConta.BorderColor = System.Drawing.Color.DimGray
        Me.btnUtiltàConta.BorderShow = False
        Me.btnUtiltàConta.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnUtiltàConta.DesignerSelected = False
        Me.btnUtiltàConta.DimFactorClick = 80
        Me.btnUtiltàConta.DimFactorHover = 80
        Me.btnUtiltàConta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnUtiltàConta.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnUtiltàConta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUtiltàConta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnUtiltàConta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtiltàConta.ImageIndex = 0
        Me.btnUtiltàConta.Location = New System.Drawing.Point(3, 242)
        Me.btnUtiltàConta.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnUtiltàConta.Name = "btnUtiltàConta"
        Me.btnUtiltàConta.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnUtiltàConta.SideImage = CType(resources.GetObject("btnUtiltàConta.SideImage"), System.Drawing.Image)
        Me.btnUtiltàConta.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnUtiltàConta.Size = New System.Drawing.Size(220, 28)
        Me.btnUtiltàConta.TabIndex = 30
        Me.btnUtiltàConta.Text = "Utilità contabilizzazioni"
        Me.btnUtiltàConta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtiltàConta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnUtiltàConta.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnUtiltàConta.TextShadow = System.Drawing.Color.Black
        Me.btnUtiltàConta.TextShadowShow = False
        '
        'CButtonSepara2
        '
        Me.CButtonSepara2.BackColor = System.Drawing.Color.Transparent
        Me.CButtonSepara2.BorderColor = System.Drawing.Color.Transparent
        Me.CButtonSepara2.BorderShow = False
        Me.CButtonSepara2.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.CButtonSepara2.DesignerSelected = False
        Me.CButtonSepara2.DimFactorClick = 90
        Me.CButtonSepara2.DimFactorHover = 90
        Me.CButtonSepara2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CButtonSepara2.FillType = CButtonLib.CButton.eFillType.Solid
        Me.CButtonSepara2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonSepara2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CButtonSepara2.Image = CType(resources.GetObject("CButtonSepara2.Image"), System.Drawing.Image)
        Me.CButtonSepara2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonSepara2.ImageIndex = 0
        Me.CButtonSepara2.ImageSize = New System.Drawing.Size(500, 1)
        Me.CButtonSepara2.Location = New System.Drawing.Point(0, 270)
        Me.CButtonSepara2.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonSepara2.Name = "CButtonSepara2"
        Me.CButtonSepara2.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.CButtonSepara2.Size = New System.Drawing.Size(223, 18)
        Me.CButtonSepara2.TabIndex = 36
        Me.CButtonSepara2.TabStop = False
        Me.CButtonSepara2.Text = ""
        Me.CButtonSepara2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonSepara2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonSepara2.TextShadow = System.Drawing.Color.Black
        Me.CButtonSepara2.TextShadowShow = False
        '
        'btnSistemaInterscambio
        '
        Me.btnSistemaInterscambio.BackColor = System.Drawing.Color.Transparent
        Me.btnSistemaInterscambio.BorderColor = System.Drawing.Color.DimGray
        Me.btnSistemaInterscambio.BorderShow = False
        Me.btnSistemaInterscambio.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnSistemaInterscambio.Corners.All = CType(3, UShort)
        Me.btnSistemaInterscambio.Corners.LowerLeft = CType(3, UShort)
        Me.btnSistemaInterscambio.Corners.LowerRight = CType(3, UShort)
        Me.btnSistemaInterscambio.Corners.UpperLeft = CType(3, UShort)
        Me.btnSistemaInterscambio.Corners.UpperRight = CType(3, UShort)
        Me.btnSistemaInterscambio.DesignerSelected = False
        Me.btnSistemaInterscambio.DimFactorClick = 80
        Me.btnSistemaInterscambio.DimFactorHover = 80
        Me.btnSistemaInterscambio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSistemaInterscambio.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnSistemaInterscambio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSistemaInterscambio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSistemaInterscambio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSistemaInterscambio.ImageIndex = 0
        Me.btnSistemaInterscambio.Location = New System.Drawing.Point(3, 288)
        Me.btnSistemaInterscambio.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnSistemaInterscambio.Name = "btnSistemaInterscambio"
        Me.btnSistemaInterscambio.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnSistemaInterscambio.SideImage = CType(resources.GetObject("btnSistemaInterscambio.SideImage"), System.Drawing.Image)
        Me.btnSistemaInterscambio.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnSistemaInterscambio.Size = New System.Drawing.Size(220, 28)
        Me.btnSistemaInterscambio.TabIndex = 28
        Me.btnSistemaInterscambio.Text = "I.R.A.P.P-Previdenza complemetare"
        Me.btnSistemaInterscambio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSistemaInterscambio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSistemaInterscambio.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnSistemaInterscambio.TextShadow = System.Drawing.Color.Black
        Me.btnSistemaInterscambio.TextShadowShow = False
        '
        'CButtonSepara3
        '
        Me.CButtonSepara3.BackColor = System.Drawing.Color.Transparent
        Me.CButtonSepara3.BorderColor = System.Drawing.Color.Transparent
        Me.CButtonSepara3.BorderShow = False
        Me.CButtonSepara3.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.CButtonSepara3.DesignerSelected = False
        Me.CButtonSepara3.DimFactorClick = 90
        Me.CButtonSepara3.DimFactorHover = 90
        Me.CButtonSepara3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CButtonSepara3.FillType = CButtonLib.CButton.eFillType.Solid
        Me.CButtonSepara3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonSepara3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CButtonSepara3.Image = CType(resources.GetObject("CButtonSepara3.Image"), System.Drawing.Image)
        Me.CButtonSepara3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonSepara3.ImageIndex = 0
        Me.CButtonSepara3.ImageSize = New System.Drawing.Size(500, 1)
        Me.CButtonSepara3.Location = New System.Drawing.Point(0, 316)
        Me.CButtonSepara3.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonSepara3.Name = "CButtonSepara3"
        Me.CButtonSepara3.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.CButtonSepara3.Size = New System.Drawing.Size(223, 18)
        Me.CButtonSepara3.TabIndex = 41
        Me.CButtonSepara3.TabStop = False
        Me.CButtonSepara3.Text = ""
        Me.CButtonSepara3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonSepara3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonSepara3.TextShadow = System.Drawing.Color.Black
        Me.CButtonSepara3.TextShadowShow = False
        '
        'btnDocVendita
        '
        Me.btnDocVendita.BackColor = System.Drawing.Color.Transparent
        Me.btnDocVendita.BorderColor = System.Drawing.Color.DimGray
        Me.btnDocVendita.BorderShow = False
        Me.btnDocVendita.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnDocVendita.DesignerSelected = False
        Me.btnDocVendita.DimFactorClick = 80
        Me.btnDocVendita.DimFactorHover = 80
        Me.btnDocVendita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDocVendita.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnDocVendita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDocVendita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDocVendita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDocVendita.ImageIndex = 0
        Me.btnDocVendita.Location = New System.Drawing.Point(3, 334)
        Me.btnDocVendita.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnDocVendita.Name = "btnDocVendita"
        Me.btnDocVendita.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnDocVendita.SideImage = CType(resources.GetObject("btnDocVendita.SideImage"), System.Drawing.Image)
        Me.btnDocVendita.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnDocVendita.Size = New System.Drawing.Size(220, 28)
        Me.btnDocVendita.TabIndex = 32
        Me.btnDocVendita.Text = "Documenti di vendita"
        Me.btnDocVendita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDocVendita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDocVendita.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnDocVendita.TextShadow = System.Drawing.Color.Black
        Me.btnDocVendita.TextShadowShow = False
        '
        'btnOrdiniPrev
        '
        Me.btnOrdiniPrev.BackColor = System.Drawing.Color.Transparent
        Me.btnOrdiniPrev.BorderColor = System.Drawing.Color.DimGray
        Me.btnOrdiniPrev.BorderShow = False
        Me.btnOrdiniPrev.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnOrdiniPrev.DesignerSelected = False
        Me.btnOrdiniPrev.DimFactorClick = 80
        Me.btnOrdiniPrev.DimFactorHover = 80
        Me.btnOrdiniPrev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOrdiniPrev.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnOrdiniPrev.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOrdiniPrev.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnOrdiniPrev.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOrdiniPrev.ImageIndex = 0
        Me.btnOrdiniPrev.Location = New System.Drawing.Point(3, 362)
        Me.btnOrdiniPrev.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnOrdiniPrev.Name = "btnOrdiniPrev"
        Me.btnOrdiniPrev.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnOrdiniPrev.SideImage = CType(resources.GetObject("btnOrdiniPrev.SideImage"), System.Drawing.Image)
        Me.btnOrdiniPrev.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnOrdiniPrev.Size = New System.Drawing.Size(220, 28)
        Me.btnOrdiniPrev.TabIndex = 42
        Me.btnOrdiniPrev.Text = "Ordini/Preventivi di vendita"
        Me.btnOrdiniPrev.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOrdiniPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnOrdiniPrev.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnOrdiniPrev.TextShadow = System.Drawing.Color.Black
        Me.btnOrdiniPrev.TextShadowShow = False
        '
        'btnFornitori
        '
        Me.btnFornitori.BackColor = System.Drawing.Color.Transparent
        Me.btnFornitori.BorderColor = System.Drawing.Color.Transparent
        Me.btnFornitori.BorderShow = False
        Me.btnFornitori.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnFornitori.DesignerSelected = False
        Me.btnFornitori.DimFactorClick = 80
        Me.btnFornitori.DimFactorHover = 80
        Me.btnFornitori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFornitori.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnFornitori.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFornitori.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnFornitori.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFornitori.ImageIndex = 0
        Me.btnFornitori.Location = New System.Drawing.Point(3, 390)
        Me.btnFornitori.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnFornitori.Name = "btnFornitori"
        Me.btnFornitori.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnFornitori.SideImage = CType(resources.GetObject("btnFornitori.SideImage"), System.Drawing.Image)
        Me.btnFornitori.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnFornitori.Size = New System.Drawing.Size(220, 28)
        Me.btnFornitori.TabIndex = 35
        Me.btnFornitori.Text = "Archivio fornitori"
        Me.btnFornitori.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFornitori.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnFornitori.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnFornitori.TextShadow = System.Drawing.Color.Black
        Me.btnFornitori.TextShadowShow = False
        '
        'btnFornitoriMagazzino
        '
        Me.btnFornitoriMagazzino.BackColor = System.Drawing.Color.Transparent
        Me.btnFornitoriMagazzino.BorderColor = System.Drawing.Color.DimGray
        Me.btnFornitoriMagazzino.BorderShow = False
        Me.btnFornitoriMagazzino.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnFornitoriMagazzino.DesignerSelected = False
        Me.btnFornitoriMagazzino.DimFactorClick = 80
        Me.btnFornitoriMagazzino.DimFactorHover = 80
        Me.btnFornitoriMagazzino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFornitoriMagazzino.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnFornitoriMagazzino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFornitoriMagazzino.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnFornitoriMagazzino.Image = CType(resources.GetObject("btnFornitoriMagazzino.Image"), System.Drawing.Image)
        Me.btnFornitoriMagazzino.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFornitoriMagazzino.ImageIndex = 0
        Me.btnFornitoriMagazzino.Location = New System.Drawing.Point(3, 418)
        Me.btnFornitoriMagazzino.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnFornitoriMagazzino.Name = "btnFornitoriMagazzino"
        Me.btnFornitoriMagazzino.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnFornitoriMagazzino.Size = New System.Drawing.Size(220, 28)
        Me.btnFornitoriMagazzino.TabIndex = 33
        Me.btnFornitoriMagazzino.Text = "Archivio Fornitori/Magazzino"
        Me.btnFornitoriMagazzino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFornitoriMagazzino.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnFornitoriMagazzino.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnFornitoriMagazzino.TextShadow = System.Drawing.Color.Black
        Me.btnFornitoriMagazzino.TextShadowShow = False
        '
        'btnUtilitaFT
        '
        Me.btnUtilitaFT.BackColor = System.Drawing.Color.Transparent
        Me.btnUtilitaFT.BorderColor = System.Drawing.Color.DimGray
        Me.btnUtilitaFT.BorderShow = False
        Me.btnUtilitaFT.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.btnUtilitaFT.DesignerSelected = False
        Me.btnUtilitaFT.DimFactorClick = 80
        Me.btnUtilitaFT.DimFactorHover = 80
        Me.btnUtilitaFT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnUtilitaFT.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnUtilitaFT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUtilitaFT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnUtilitaFT.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtilitaFT.ImageIndex = 0
        Me.btnUtilitaFT.Location = New System.Drawing.Point(3, 446)
        Me.btnUtilitaFT.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnUtilitaFT.Name = "btnUtilitaFT"
        Me.btnUtilitaFT.ShowFocus = CButtonLib.CButton.eFocus.Dotted
        Me.btnUtilitaFT.SideImage = CType(resources.GetObject("btnUtilitaFT.SideImage"), System.Drawing.Image)
        Me.btnUtilitaFT.SideImageSize = New System.Drawing.Size(16, 16)
        Me.btnUtilitaFT.Size = New System.Drawing.Size(220, 28)
        Me.btnUtilitaFT.TabIndex = 34
        Me.btnUtilitaFT.Text = "Utilità Fattura Elettronica"
        Me.btnUtilitaFT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtilitaFT.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnUtilitaFT.TextMargin = New System.Windows.Forms.Padding(12, 2, 2, 2)
        Me.btnUtilitaFT.TextShadow = System.Drawing.Color.Black
        Me.btnUtilitaFT.TextShadowShow = False
        '
        '_TableLayoutPanel_LEFT
        '
        Me._TableLayoutPanel_LEFT.AutoScroll = True
        Me._TableLayoutPanel_LEFT.BackColor = System.Drawing.Color.Gainsboro
        Me._TableLayoutPanel_LEFT.ColumnCount = 1
        Me._TableLayoutPanel_LEFT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._TableLayoutPanel_LEFT.Controls.Add(Me._TableLayoutPanel_BottoniSx, 0, 0)
        Me._TableLayoutPanel_LEFT.Controls.Add(Me._PanelDownLeft, 0, 1)
        Me._TableLayoutPanel_LEFT.Dock = System.Windows.Forms.DockStyle.Left
        Me._TableLayoutPanel_LEFT.Location = New System.Drawing.Point(0, 33)
        Me._TableLayoutPanel_LEFT.Margin = New System.Windows.Forms.Padding(4)
        Me._TableLayoutPanel_LEFT.Name = "_TableLayoutPanel_LEFT"
        Me._TableLayoutPanel_LEFT.RowCount = 2
        Me._TableLayoutPanel_LEFT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._TableLayoutPanel_LEFT.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._TableLayoutPanel_LEFT.Size = New System.Drawing.Size(223, 808)
        Me._TableLayoutPanel_LEFT.TabIndex = 16
        '
        '_PanelDownLeft
        '
        Me._PanelDownLeft.BackColor = System.Drawing.Color.Transparent
        Me._PanelDownLeft.Controls.Add(Me.lblVersioneLeft)
        Me._PanelDownLeft.Controls.Add(Me.btnRinnovo)
        Me._PanelDownLeft.Controls.Add(Me.chkMenuCompleto)
        Me._PanelDownLeft.Controls.Add(Me.LabelTrovaFunzione)
        Me._PanelDownLeft.Controls.Add(Me.cmbColoreSfondo)
        Me._PanelDownLeft.Controls.Add(Me.btnHelp)
        Me._PanelDownLeft.Controls.Add(Me.txtRicerca)
        Me._PanelDownLeft.Controls.Add(Me.btnRicerca)
        Me._PanelDownLeft.Controls.Add(Me.cmdAggiornamenti)
        Me._PanelDownLeft.Controls.Add(Me.chkDim1024x768)
        Me._PanelDownLeft.Controls.Add(Me.GroupBoxEmail)
        Me._PanelDownLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._PanelDownLeft.Location = New System.Drawing.Point(4, 631)
        Me._PanelDownLeft.Margin = New System.Windows.Forms.Padding(4)
        Me._PanelDownLeft.Name = "_PanelDownLeft"
        Me._PanelDownLeft.Size = New System.Drawing.Size(215, 173)
        Me._PanelDownLeft.TabIndex = 10
        '
        'lblVersioneLeft
        '
        Me.lblVersioneLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblVersioneLeft.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVersioneLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.lblVersioneLeft.Location = New System.Drawing.Point(118, 154)
        Me.lblVersioneLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersioneLeft.Name = "lblVersioneLeft"
        Me.lblVersioneLeft.Size = New System.Drawing.Size(95, 16)
        Me.lblVersioneLeft.TabIndex = 22
        Me.lblVersioneLeft.Text = "Label2"
        Me.lblVersioneLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRinnovo
        '
        Me.btnRinnovo.BackColor = System.Drawing.Color.White
        Me.btnRinnovo.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRinnovo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRinnovo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRinnovo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRinnovo.ForeColor = System.Drawing.Color.Black
        Me.btnRinnovo.Image = CType(resources.GetObject("btnRinnovo.Image"), System.Drawing.Image)
        Me.btnRinnovo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRinnovo.Location = New System.Drawing.Point(111, 78)
        Me.btnRinnovo.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRinnovo.Name = "btnRinnovo"
        Me.btnRinnovo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRinnovo.Size = New System.Drawing.Size(96, 31)
        Me.btnRinnovo.TabIndex = 17
        Me.btnRinnovo.Text = " RINNOVO"
        Me.btnRinnovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRinnovo.UseVisualStyleBackColor = False
        '
        'chkMenuCompleto
        '
        Me.chkMenuCompleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMenuCompleto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkMenuCompleto.Location = New System.Drawing.Point(7, 101)
        Me.chkMenuCompleto.Margin = New System.Windows.Forms.Padding(4)
        Me.chkMenuCompleto.Name = "chkMenuCompleto"
        Me.chkMenuCompleto.Size = New System.Drawing.Size(126, 20)
        Me.chkMenuCompleto.TabIndex = 21
        Me.chkMenuCompleto.TabStop = False
        Me.chkMenuCompleto.Text = "MENU COMPLETO"
        Me.chkMenuCompleto.UseVisualStyleBackColor = True
        '
        'LabelTrovaFunzione
        '
        Me.LabelTrovaFunzione.BackColor = System.Drawing.Color.White
        Me.LabelTrovaFunzione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabelTrovaFunzione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTrovaFunzione.ForeColor = System.Drawing.Color.DarkGray
        Me.LabelTrovaFunzione.Location = New System.Drawing.Point(9, 13)
        Me.LabelTrovaFunzione.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelTrovaFunzione.Name = "LabelTrovaFunzione"
        Me.LabelTrovaFunzione.Size = New System.Drawing.Size(134, 15)
        Me.LabelTrovaFunzione.TabIndex = 17
        Me.LabelTrovaFunzione.Text = "Trova...(funzione)"
        Me.LabelTrovaFunzione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbColoreSfondo
        '
        Me.cmbColoreSfondo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColoreSfondo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbColoreSfondo.FormattingEnabled = True
        Me.cmbColoreSfondo.Location = New System.Drawing.Point(124, 119)
        Me.cmbColoreSfondo.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbColoreSfondo.Name = "cmbColoreSfondo"
        Me.cmbColoreSfondo.Size = New System.Drawing.Size(83, 21)
        Me.cmbColoreSfondo.TabIndex = 1
        Me.cmbColoreSfondo.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.White
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.Color.Black
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(7, 35)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(96, 40)
        Me.btnHelp.TabIndex = 19
        Me.btnHelp.Text = "Manuale Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'txtRicerca
        '
        Me.txtRicerca.AllowEmptyDateTextValue = False
        Me.txtRicerca.AllowNegative = False
        Me.txtRicerca.AutoTab = False
        Me.txtRicerca.BorderColor = System.Drawing.Color.Black
        Me.txtRicerca.BP = False
        Me.txtRicerca.CMcopy = "Copy(&C)"
        Me.txtRicerca.CMcut = "Cut(&x)"
        Me.txtRicerca.CMdel = "Delete(&D)"
        Me.txtRicerca.CMpaste = "Paste(&P)"
        Me.txtRicerca.CtlEnabled = True
        Me.txtRicerca.DecimalPlaces = 0
        Me.txtRicerca.DecimalSign = ","
        Me.txtRicerca.ErrorBeep = False
        Me.txtRicerca.Flash = False
        Me.txtRicerca.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtRicerca.IsTextToBeSelected = False
        Me.txtRicerca.Location = New System.Drawing.Point(7, 10)
        Me.txtRicerca.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRicerca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRicerca.MaxLength = 50
        Me.txtRicerca.MaxNumber = CType(0, Long)
        Me.txtRicerca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRicerca.MinNumber = CType(0, Long)
        Me.txtRicerca.mrAlignment = CType(0, Short)
        Me.txtRicerca.mrAppearance = CType(0, Short)
        Me.txtRicerca.mrBorderStyle = CType(2, Short)
        Me.txtRicerca.mrTextType = mrTextbox.mrTextbox._Type.AlphaNumeric
        Me.txtRicerca.Name = "txtRicerca"
        Me.txtRicerca.NegativeAllowed = False
        Me.txtRicerca.NumericEmptyIsNotZero = False
        Me.txtRicerca.Range = False
        Me.txtRicerca.RangeMax = 0
        Me.txtRicerca.RangeMin = 0
        Me.txtRicerca.ShortcutsEnabled = False
        Me.txtRicerca.ShowCalendar = False
        Me.txtRicerca.Size = New System.Drawing.Size(137, 20)
        Me.txtRicerca.TabIndex = 19
        Me.txtRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.Grey
        Me.txtRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Right
        Me.txtRicerca.ValidCharaters = ""
        Me.txtRicerca.Value = New Date(2024, 7, 10, 16, 58, 27, 505)
        Me.txtRicerca.WhatType = 0
        '
        'btnRicerca
        '
        Me.btnRicerca.BackColor = System.Drawing.Color.White
        Me.btnRicerca.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRicerca.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRicerca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRicerca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicerca.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRicerca.Image = CType(resources.GetObject("btnRicerca.Image"), System.Drawing.Image)
        Me.btnRicerca.Location = New System.Drawing.Point(150, 4)
        Me.btnRicerca.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRicerca.Name = "btnRicerca"
        Me.btnRicerca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRicerca.Size = New System.Drawing.Size(57, 27)
        Me.btnRicerca.TabIndex = 18
        Me.btnRicerca.UseVisualStyleBackColor = False
        '
        'cmdAggiornamenti
        '
        Me.cmdAggiornamenti.BackColor = System.Drawing.Color.White
        Me.cmdAggiornamenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAggiornamenti.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAggiornamenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAggiornamenti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAggiornamenti.ForeColor = System.Drawing.Color.Black
        Me.cmdAggiornamenti.Image = CType(resources.GetObject("cmdAggiornamenti.Image"), System.Drawing.Image)
        Me.cmdAggiornamenti.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAggiornamenti.Location = New System.Drawing.Point(111, 35)
        Me.cmdAggiornamenti.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAggiornamenti.Name = "cmdAggiornamenti"
        Me.cmdAggiornamenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAggiornamenti.Size = New System.Drawing.Size(96, 40)
        Me.cmdAggiornamenti.TabIndex = 16
        Me.cmdAggiornamenti.Text = "Aggiorn."
        Me.cmdAggiornamenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAggiornamenti.UseVisualStyleBackColor = False
        '
        'chkDim1024x768
        '
        Me.chkDim1024x768.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDim1024x768.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkDim1024x768.Location = New System.Drawing.Point(7, 78)
        Me.chkDim1024x768.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDim1024x768.Name = "chkDim1024x768"
        Me.chkDim1024x768.Size = New System.Drawing.Size(126, 20)
        Me.chkDim1024x768.TabIndex = 3
        Me.chkDim1024x768.TabStop = False
        Me.chkDim1024x768.Text = "1024 x 768"
        Me.chkDim1024x768.UseVisualStyleBackColor = True
        '
        'GroupBoxEmail
        '
        Me.GroupBoxEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxEmail.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxEmail.Controls.Add(Me.Label3)
        Me.GroupBoxEmail.Controls.Add(Me.Label2)
        Me.GroupBoxEmail.Controls.Add(Me.LabelEmail)
        Me.GroupBoxEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxEmail.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxEmail.Location = New System.Drawing.Point(3, 122)
        Me.GroupBoxEmail.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxEmail.Name = "GroupBoxEmail"
        Me.GroupBoxEmail.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxEmail.Size = New System.Drawing.Size(141, 47)
        Me.GroupBoxEmail.TabIndex = 2
        Me.GroupBoxEmail.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(-2, 32)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "email:vendite-italia"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(-2, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Info  Vendite-Italia:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEmail
        '
        Me.LabelEmail.BackColor = System.Drawing.Color.Transparent
        Me.LabelEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.LabelEmail.Location = New System.Drawing.Point(-2, 15)
        Me.LabelEmail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(163, 15)
        Me.LabelEmail.TabIndex = 0
        Me.LabelEmail.Text = "supporto@software.example"
        Me.LabelEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_TableLayoutPanel_TOP_RIGHT
        '
        Me._TableLayoutPanel_TOP_RIGHT.AutoSize = True
        Me._TableLayoutPanel_TOP_RIGHT.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._TableLayoutPanel_TOP_RIGHT.BackColor = System.Drawing.Color.Gainsboro
        Me._TableLayoutPanel_TOP_RIGHT.ColumnCount = 1
        Me._TableLayoutPanel_TOP_RIGHT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._TableLayoutPanel_TOP_RIGHT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._TableLayoutPanel_TOP_RIGHT.Controls.Add(Me.PanelTopRight, 0, 0)
        Me._TableLayoutPanel_TOP_RIGHT.Dock = System.Windows.Forms.DockStyle.Top
        Me._TableLayoutPanel_TOP_RIGHT.Location = New System.Drawing.Point(223, 33)
        Me._TableLayoutPanel_TOP_RIGHT.Margin = New System.Windows.Forms.Padding(4)
        Me._TableLayoutPanel_TOP_RIGHT.Name = "_TableLayoutPanel_TOP_RIGHT"
        Me._TableLayoutPanel_TOP_RIGHT.RowCount = 1
        Me._TableLayoutPanel_TOP_RIGHT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._TableLayoutPanel_TOP_RIGHT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._TableLayoutPanel_TOP_RIGHT.Size = New System.Drawing.Size(1116, 28)
        Me._TableLayoutPanel_TOP_RIGHT.TabIndex = 18
        '
        'PanelTopRight
        '
        Me.PanelTopRight.Controls.Add(Me.lblTitleTopLeft)
        Me.PanelTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTopRight.Location = New System.Drawing.Point(4, 4)
        Me.PanelTopRight.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelTopRight.Name = "PanelTopRight"
        Me.PanelTopRight.Size = New System.Drawing.Size(1108, 20)
        Me.PanelTopRight.TabIndex = 0
        '
        'lblTitleTopLeft
        '
        Me.lblTitleTopLeft.AutoSize = True
        Me.lblTitleTopLeft.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleTopLeft.Location = New System.Drawing.Point(5, 0)
        Me.lblTitleTopLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitleTopLeft.Name = "lblTitleTopLeft"
        Me.lblTitleTopLeft.Size = New System.Drawing.Size(31, 15)
        Me.lblTitleTopLeft.TabIndex = 0
        Me.lblTitleTopLeft.Text = "Title"
        '
        'frm__MainMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1339, 863)
        Me.Controls.Add(Me._TableLayoutPanel_TOP_RIGHT)
        Me.Controls.Add(Me._TableLayoutPanel_LEFT)
        Me.Controls.Add(Me._TableLayout_TOP)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me._MenuStripTOP
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm__MainMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QuickMastro  - Controllo di gestione - Rel. JUnior - MAIN MENU"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me._MenuStripTOP.ResumeLayout(False)
        Me._MenuStripTOP.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me._TableLayout_TOP.ResumeLayout(False)
        Me._TableLayout_TOP.PerformLayout()
        Me._TableLayoutPanel_BottoniSx.ResumeLayout(False)
        Me._TableLayoutPanel_LEFT.ResumeLayout(False)
        Me._PanelDownLeft.ResumeLayout(False)
        Me._PanelDownLeft.PerformLayout()
        Me.GroupBoxEmail.ResumeLayout(False)
        Me._TableLayoutPanel_TOP_RIGHT.ResumeLayout(False)
        Me.PanelTopRight.ResumeLayout(False)
        Me.PanelTopRight.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
