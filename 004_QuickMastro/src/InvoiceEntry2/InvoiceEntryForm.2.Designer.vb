Namespace InvoiceEntry2
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAddArticolo = New System.Windows.Forms.Button
        Me.cmdImportOrdini = New System.Windows.Forms.Button
        Me.cmdLoadGruppo = New System.Windows.Forms.Button
        Me.chkPrezzoVendita = New System.Windows.Forms.CheckBox
        Me.cmdAzzera = New System.Windows.Forms.Button
        Me.frameBtn = New System.Windows.Forms.GroupBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdImportaArticoli = New System.Windows.Forms.Button
        Me.cmdAddLotti = New System.Windows.Forms.Button
        Me.cmdMatricola = New System.Windows.Forms.Button
        Me.cmbGruppo = New System.Windows.Forms.ComboBox
        Me.chkVariazNumDoc = New System.Windows.Forms.CheckBox
        Me.frameClifornitore = New System.Windows.Forms.GroupBox
        Me._OptionNReg_3 = New System.Windows.Forms.RadioButton
        Me._OptionNReg_2 = New System.Windows.Forms.RadioButton
        Me._OptionNReg_1 = New System.Windows.Forms.RadioButton
        Me._OptionNReg_0 = New System.Windows.Forms.RadioButton
        Me.txtCodCausale = New mrTextbox.mrTextbox
        Me.lblConto = New System.Windows.Forms.Label
        Me.frameTotFattura = New System.Windows.Forms.GroupBox
        Me.txtTotFattura = New mrTextbox.mrTextbox
        Me.txtTotQuantita = New mrTextbox.mrTextbox
        Me.lblTotale = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.optNota = New System.Windows.Forms.RadioButton
        Me.optFattura = New System.Windows.Forms.RadioButton
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.txtDataDoc = New mrTextbox.mrTextbox
        Me.InvoiceNumberBox = New mrTextbox.mrTextbox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel10 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel11 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel12 = New System.Windows.Forms.ToolStripStatusLabel
        Me.flexFatture = New UC_FLEXGRID.UC_DataGridView
        Me.txtFornitore = New mrTextbox.mrTextbox
        Me.txtDeskFornitore = New mrTextbox.mrTextbox
        Me.txtNOTE = New mrTextbox.mrTextbox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblForniCliente = New System.Windows.Forms.Label
        Me.chkClientiForni = New System.Windows.Forms.CheckBox
        Me.frameBtn.SuspendLayout()
        Me.frameClifornitore.SuspendLayout()
        Me.frameTotFattura.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAddArticolo
        '
        Me.cmdAddArticolo.BackColor = System.Drawing.Color.White
        Me.cmdAddArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddArticolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddArticolo.Image = CType(resources.GetObject("cmdAddArticolo.Image"), System.Drawing.Image)
        Me.cmdAddArticolo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAddArticolo.Location = New System.Drawing.Point(720, 8)
        Me.cmdAddArticolo.Name = "cmdAddArticolo"
        Me.cmdAddArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddArticolo.Size = New System.Drawing.Size(57, 51)
        Me.cmdAddArticolo.TabIndex = 37
        Me.cmdAddArticolo.Text = "Aggiungi Articolo"
        Me.cmdAddArticolo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTip.SetToolTip(Me.cmdAddArticolo, "Aggiungi articolo manualmente")
        Me.cmdAddArticolo.UseVisualStyleBackColor = False
        '
        'cmdImportOrdini
        '
        Me.cmdImportOrdini.BackColor = System.Drawing.Color.White
        Me.cmdImportOrdini.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportOrdini.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportOrdini.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportOrdini.Image = CType(resources.GetObject("cmdImportOrdini.Image"), System.Drawing.Image)
        Me.cmdImportOrdini.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImportOrdini.Location = New System.Drawing.Point(534, 8)
        Me.cmdImportOrdini.Name = "cmdImportOrdini"
        Me.cmdImportOrdini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportOrdini.Size = New System.Drawing.Size(92, 51)
        Me.cmdImportOrdini.TabIndex = 36
        Me.cmdImportOrdini.Text = "Importa Ordini"
        Me.cmdImportOrdini.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTip.SetToolTip(Me.cmdImportOrdini, "Importa Ordini")
        Me.cmdImportOrdini.UseVisualStyleBackColor = False
        '
        'cmdLoadGruppo
        '
        Me.cmdLoadGruppo.BackColor = System.Drawing.Color.White
        Me.cmdLoadGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadGruppo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLoadGruppo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLoadGruppo.Image = CType(resources.GetObject("cmdLoadGruppo.Image"), System.Drawing.Image)
        Me.cmdLoadGruppo.Location = New System.Drawing.Point(952, 13)
        Me.cmdLoadGruppo.Name = "cmdLoadGruppo"
        Me.cmdLoadGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadGruppo.Size = New System.Drawing.Size(33, 25)
        Me.cmdLoadGruppo.TabIndex = 33
        Me.cmdLoadGruppo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTip.SetToolTip(Me.cmdLoadGruppo, "Applico gruppo")
        Me.cmdLoadGruppo.UseVisualStyleBackColor = False
        '
        'chkPrezzoVendita
        '
        Me.chkPrezzoVendita.BackColor = System.Drawing.Color.Transparent
        Me.chkPrezzoVendita.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPrezzoVendita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPrezzoVendita.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkPrezzoVendita.Location = New System.Drawing.Point(784, 48)
        Me.chkPrezzoVendita.Name = "chkPrezzoVendita"
        Me.chkPrezzoVendita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrezzoVendita.Size = New System.Drawing.Size(227, 17)
        Me.chkPrezzoVendita.TabIndex = 28
        Me.chkPrezzoVendita.Text = "Prezzo di Vendita"
        Me.HintTip.SetToolTip(Me.chkPrezzoVendita, "IMPOSTA Prezzo di vendita in tutta la colonna")
        Me.chkPrezzoVendita.UseVisualStyleBackColor = False
        '
        'cmdAzzera
        '
        Me.cmdAzzera.BackColor = System.Drawing.Color.White
        Me.cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAzzera.Image = CType(resources.GetObject("cmdAzzera.Image"), System.Drawing.Image)
        Me.cmdAzzera.Location = New System.Drawing.Point(880, 72)
        Me.cmdAzzera.Name = "cmdAzzera"
        Me.cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAzzera.Size = New System.Drawing.Size(41, 33)
        Me.cmdAzzera.TabIndex = 19
        Me.cmdAzzera.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTip.SetToolTip(Me.cmdAzzera, "Pulisci tabella e Condizioni generali")
        Me.cmdAzzera.UseVisualStyleBackColor = False
        '
        'frameBtn
        '
        Me.frameBtn.BackColor = System.Drawing.Color.Transparent
        Me.frameBtn.Controls.Add(Me.cmdOK)
        Me.frameBtn.Controls.Add(Me.cmdCancel)
        Me.frameBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameBtn.Location = New System.Drawing.Point(2, 1)
        Me.frameBtn.Name = "frameBtn"
        Me.frameBtn.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBtn.Size = New System.Drawing.Size(93, 120)
        Me.frameBtn.TabIndex = 6
        Me.frameBtn.TabStop = False
        Me.HintTip.SetToolTip(Me.frameBtn, "Comandi Maschera")
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(5, 68)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 45)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "Entra"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTip.SetToolTip(Me.cmdOK, "Inserisci Documento")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(5, 13)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 45)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Chiudi[ESC]"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTip.SetToolTip(Me.cmdCancel, "Abbandona Inserimento e chiudi")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdImportaArticoli
        '
        Me.cmdImportaArticoli.BackColor = System.Drawing.Color.White
        Me.cmdImportaArticoli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportaArticoli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportaArticoli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportaArticoli.Image = CType(resources.GetObject("cmdImportaArticoli.Image"), System.Drawing.Image)
        Me.cmdImportaArticoli.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImportaArticoli.Location = New System.Drawing.Point(630, 8)
        Me.cmdImportaArticoli.Name = "cmdImportaArticoli"
        Me.cmdImportaArticoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportaArticoli.Size = New System.Drawing.Size(85, 51)
        Me.cmdImportaArticoli.TabIndex = 40
        Me.cmdImportaArticoli.Text = "Importa Listini"
        Me.cmdImportaArticoli.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImportaArticoli.UseVisualStyleBackColor = False
        '
        'cmdAddLotti
        '
        Me.cmdAddLotti.BackColor = System.Drawing.Color.White
        Me.cmdAddLotti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddLotti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddLotti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddLotti.Image = CType(resources.GetObject("cmdAddLotti.Image"), System.Drawing.Image)
        Me.cmdAddLotti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAddLotti.Location = New System.Drawing.Point(928, 79)
        Me.cmdAddLotti.Name = "cmdAddLotti"
        Me.cmdAddLotti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddLotti.Size = New System.Drawing.Size(69, 58)
        Me.cmdAddLotti.TabIndex = 39
        Me.cmdAddLotti.Text = "Aggiungi Lotti"
        Me.cmdAddLotti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAddLotti.UseVisualStyleBackColor = False
        '
        'cmdMatricola
        '
        Me.cmdMatricola.BackColor = System.Drawing.Color.White
        Me.cmdMatricola.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMatricola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMatricola.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMatricola.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdMatricola.Location = New System.Drawing.Point(832, 112)
        Me.cmdMatricola.Name = "cmdMatricola"
        Me.cmdMatricola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMatricola.Size = New System.Drawing.Size(89, 25)
        Me.cmdMatricola.TabIndex = 38
        Me.cmdMatricola.Text = "Matricola"
        Me.cmdMatricola.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMatricola.UseVisualStyleBackColor = False
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(784, 16)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(161, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 34
        '
        'chkVariazNumDoc
        '
        Me.chkVariazNumDoc.BackColor = System.Drawing.Color.Transparent
        Me.chkVariazNumDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVariazNumDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVariazNumDoc.Location = New System.Drawing.Point(76, 122)
        Me.chkVariazNumDoc.Name = "chkVariazNumDoc"
        Me.chkVariazNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVariazNumDoc.Size = New System.Drawing.Size(246, 17)
        Me.chkVariazNumDoc.TabIndex = 32
        Me.chkVariazNumDoc.Text = "Variazione Num. Documento"
        Me.chkVariazNumDoc.UseVisualStyleBackColor = False
        '
        'frameClifornitore
        '
        Me.frameClifornitore.BackColor = System.Drawing.Color.Transparent
        Me.frameClifornitore.Controls.Add(Me._OptionNReg_3)
        Me.frameClifornitore.Controls.Add(Me._OptionNReg_2)
        Me.frameClifornitore.Controls.Add(Me._OptionNReg_1)
        Me.frameClifornitore.Controls.Add(Me._OptionNReg_0)
        Me.frameClifornitore.Controls.Add(Me.txtCodCausale)
        Me.frameClifornitore.Controls.Add(Me.lblConto)
        Me.frameClifornitore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameClifornitore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.frameClifornitore.Location = New System.Drawing.Point(288, 0)
        Me.frameClifornitore.Name = "frameClifornitore"
        Me.frameClifornitore.Padding = New System.Windows.Forms.Padding(0)
        Me.frameClifornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameClifornitore.Size = New System.Drawing.Size(241, 65)
        Me.frameClifornitore.TabIndex = 21
        Me.frameClifornitore.TabStop = False
        '
        '_OptionNReg_3
        '
        Me._OptionNReg_3.BackColor = System.Drawing.Color.Transparent
        Me._OptionNReg_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionNReg_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionNReg_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionNReg_3.Location = New System.Drawing.Point(88, 40)
        Me._OptionNReg_3.Name = "_OptionNReg_3"
        Me._OptionNReg_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionNReg_3.Size = New System.Drawing.Size(73, 19)
        Me._OptionNReg_3.TabIndex = 27
        Me._OptionNReg_3.TabStop = True
        Me._OptionNReg_3.Text = "Reso"
        Me._OptionNReg_3.UseVisualStyleBackColor = False
        '
        '_OptionNReg_2
        '
        Me._OptionNReg_2.BackColor = System.Drawing.Color.Transparent
        Me._OptionNReg_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionNReg_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionNReg_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionNReg_2.Location = New System.Drawing.Point(88, 16)
        Me._OptionNReg_2.Name = "_OptionNReg_2"
        Me._OptionNReg_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionNReg_2.Size = New System.Drawing.Size(73, 19)
        Me._OptionNReg_2.TabIndex = 26
        Me._OptionNReg_2.TabStop = True
        Me._OptionNReg_2.Text = "Sconto"
        Me._OptionNReg_2.UseVisualStyleBackColor = False
        '
        '_OptionNReg_1
        '
        Me._OptionNReg_1.BackColor = System.Drawing.Color.Transparent
        Me._OptionNReg_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionNReg_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionNReg_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionNReg_1.Location = New System.Drawing.Point(16, 40)
        Me._OptionNReg_1.Name = "_OptionNReg_1"
        Me._OptionNReg_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionNReg_1.Size = New System.Drawing.Size(81, 19)
        Me._OptionNReg_1.TabIndex = 25
        Me._OptionNReg_1.TabStop = True
        Me._OptionNReg_1.Text = "Abbuono"
        Me._OptionNReg_1.UseVisualStyleBackColor = False
        '
        '_OptionNReg_0
        '
        Me._OptionNReg_0.BackColor = System.Drawing.Color.Transparent
        Me._OptionNReg_0.Checked = True
        Me._OptionNReg_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionNReg_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionNReg_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionNReg_0.Location = New System.Drawing.Point(16, 16)
        Me._OptionNReg_0.Name = "_OptionNReg_0"
        Me._OptionNReg_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionNReg_0.Size = New System.Drawing.Size(81, 19)
        Me._OptionNReg_0.TabIndex = 24
        Me._OptionNReg_0.TabStop = True
        Me._OptionNReg_0.Text = "Interesse"
        Me._OptionNReg_0.UseVisualStyleBackColor = False
        '
        'txtCodCausale
        '
        Me.txtCodCausale.AllowEmptyDateTextValue = False
        Me.txtCodCausale.AllowNegative = False
        Me.txtCodCausale.AutoTab = False
        Me.txtCodCausale.BorderColor = System.Drawing.Color.Black
        Me.txtCodCausale.BP = False
        Me.txtCodCausale.CMcopy = "Copia"
        Me.txtCodCausale.CMcut = "Taglia"
        Me.txtCodCausale.CMdel = "Elimina"
        Me.txtCodCausale.CMpaste = "Incolla"
        Me.txtCodCausale.CtlEnabled = True
        Me.txtCodCausale.DecimalPlaces = 0
        Me.txtCodCausale.DecimalSign = ","
        Me.txtCodCausale.ErrorBeep = False
        Me.txtCodCausale.Flash = False
        Me.txtCodCausale.InputType = mrTextbox.mrTextbox._IType.MRText
        Me.txtCodCausale.IsTextToBeSelected = False
        Me.txtCodCausale.Location = New System.Drawing.Point(168, 32)
        Me.txtCodCausale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCausale.MaxLength = 7
        Me.txtCodCausale.MaxNumber = 0
        Me.txtCodCausale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCausale.MinNumber = 0
        Me.txtCodCausale.mrAlignment = 0
        Me.txtCodCausale.mrAppearance = 0
        Me.txtCodCausale.mrBorderStyle = 2
        Me.txtCodCausale.mrTextType = 0
        Me.txtCodCausale.Name = "txtCodCausale"
        Me.txtCodCausale.NegativeAllowed = False
        Me.txtCodCausale.NumericEmptyIsNotZero = False
        Me.txtCodCausale.Range = False
        Me.txtCodCausale.RangeMax = 0
        Me.txtCodCausale.RangeMin = 0
        Me.txtCodCausale.ShortcutsEnabled = False
        Me.txtCodCausale.ShowCalendar = False
        Me.txtCodCausale.Size = New System.Drawing.Size(65, 22)
        Me.txtCodCausale.TabIndex = 22
        Me.txtCodCausale.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodCausale.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtCodCausale.ValidCharaters = ""
        Me.txtCodCausale.Value = New Date(2024, 10, 4, 15, 43, 48, 825)
        Me.txtCodCausale.WhatType = 0
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(168, 16)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(65, 18)
        Me.lblConto.TabIndex = 23
        Me.lblConto.Text = "Causale"
        '
        'frameTotFattura
        '
        Me.frameTotFattura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTotFattura.BackColor = System.Drawing.Color.Transparent
        Me.frameTotFattura.Controls.Add(Me.txtTotFattura)
        Me.frameTotFattura.Controls.Add(Me.txtTotQuantita)
        Me.frameTotFattura.Controls.Add(Me.lblTotale)
        Me.frameTotFattura.Controls.Add(Me.Label12)
        Me.frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTotFattura.Location = New System.Drawing.Point(11, 580)
        Me.frameTotFattura.Name = "frameTotFattura"
        Me.frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTotFattura.Size = New System.Drawing.Size(665, 56)
        Me.frameTotFattura.TabIndex = 13
        Me.frameTotFattura.TabStop = False
        Me.frameTotFattura.Text = "Totale"
        '
        'txtTotFattura
        '
        Me.txtTotFattura.AllowEmptyDateTextValue = False
        Me.txtTotFattura.AllowNegative = False
        Me.txtTotFattura.AutoTab = False
        Me.txtTotFattura.BorderColor = System.Drawing.Color.Black
        Me.txtTotFattura.BP = False
        Me.txtTotFattura.CMcopy = "Copia"
        Me.txtTotFattura.CMcut = "Taglia"
        Me.txtTotFattura.CMdel = "Elimina"
        Me.txtTotFattura.CMpaste = "Incolla"
        Me.txtTotFattura.CtlEnabled = True
        Me.txtTotFattura.DecimalPlaces = 0
        Me.txtTotFattura.DecimalSign = ","
        Me.txtTotFattura.ErrorBeep = False
        Me.txtTotFattura.Flash = False
        Me.txtTotFattura.InputType = mrTextbox.mrTextbox._IType.MRText
        Me.txtTotFattura.IsTextToBeSelected = False
        Me.txtTotFattura.Location = New System.Drawing.Point(544, 24)
        Me.txtTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotFattura.MaxLength = 50
        Me.txtTotFattura.MaxNumber = 0
        Me.txtTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotFattura.MinNumber = 0
        Me.txtTotFattura.mrAlignment = 0
        Me.txtTotFattura.mrAppearance = 0
        Me.txtTotFattura.mrBorderStyle = 2
        Me.txtTotFattura.mrTextType = 0
        Me.txtTotFattura.Name = "txtTotFattura"
        Me.txtTotFattura.NegativeAllowed = False
        Me.txtTotFattura.NumericEmptyIsNotZero = False
        Me.txtTotFattura.Range = False
        Me.txtTotFattura.RangeMax = 0
        Me.txtTotFattura.RangeMin = 0
        Me.txtTotFattura.ShortcutsEnabled = False
        Me.txtTotFattura.ShowCalendar = False
        Me.txtTotFattura.Size = New System.Drawing.Size(113, 20)
        Me.txtTotFattura.TabIndex = 15
        Me.txtTotFattura.TabStop = False
        Me.txtTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtTotFattura.ValidCharaters = ""
        Me.txtTotFattura.Value = New Date(2024, 10, 4, 15, 43, 48, 834)
        Me.txtTotFattura.WhatType = 0
        '
        'txtTotQuantita
        '
        Me.txtTotQuantita.AllowEmptyDateTextValue = False
        Me.txtTotQuantita.AllowNegative = False
        Me.txtTotQuantita.AutoTab = False
        Me.txtTotQuantita.BorderColor = System.Drawing.Color.Black
        Me.txtTotQuantita.BP = False
        Me.txtTotQuantita.CMcopy = "Copia"
        Me.txtTotQuantita.CMcut = "Taglia"
        Me.txtTotQuantita.CMdel = "Elimina"
        Me.txtTotQuantita.CMpaste = "Incolla"
        Me.txtTotQuantita.CtlEnabled = True
        Me.txtTotQuantita.DecimalPlaces = 0
        Me.txtTotQuantita.DecimalSign = ","
        Me.txtTotQuantita.ErrorBeep = False
        Me.txtTotQuantita.Flash = False
        Me.txtTotQuantita.InputType = mrTextbox.mrTextbox._IType.MRText
        Me.txtTotQuantita.IsTextToBeSelected = False
        Me.txtTotQuantita.Location = New System.Drawing.Point(122, 23)
        Me.txtTotQuantita.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotQuantita.MaxLength = 50
        Me.txtTotQuantita.MaxNumber = 0
        Me.txtTotQuantita.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotQuantita.MinNumber = 0
        Me.txtTotQuantita.mrAlignment = 0
        Me.txtTotQuantita.mrAppearance = 0
        Me.txtTotQuantita.mrBorderStyle = 2
        Me.txtTotQuantita.mrTextType = 0
        Me.txtTotQuantita.Name = "txtTotQuantita"
        Me.txtTotQuantita.NegativeAllowed = False
        Me.txtTotQuantita.NumericEmptyIsNotZero = False
        Me.txtTotQuantita.Range = False
        Me.txtTotQuantita.RangeMax = 0
        Me.txtTotQuantita.RangeMin = 0
        Me.txtTotQuantita.ShortcutsEnabled = False
        Me.txtTotQuantita.ShowCalendar = False
        Me.txtTotQuantita.Size = New System.Drawing.Size(97, 20)
        Me.txtTotQuantita.TabIndex = 14
        Me.txtTotQuantita.TabStop = False
        Me.txtTotQuantita.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtTotQuantita.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtTotQuantita.ValidCharaters = ""
        Me.txtTotQuantita.Value = New Date(2024, 10, 4, 15, 43, 48, 838)
        Me.txtTotQuantita.WhatType = 0
        '
        'lblTotale
        '
        Me.lblTotale.BackColor = System.Drawing.Color.Transparent
        Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.Black
        Me.lblTotale.Location = New System.Drawing.Point(390, 26)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(153, 17)
        Me.lblTotale.TabIndex = 18
        Me.lblTotale.Text = "Totale Imponibile   Euro"
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(8, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(113, 17)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Totale Articoli  n."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.optNota)
        Me.Frame2.Controls.Add(Me.optFattura)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(94, 1)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(195, 64)
        Me.Frame2.TabIndex = 9
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Tipo Documento"
        '
        'optNota
        '
        Me.optNota.BackColor = System.Drawing.Color.Transparent
        Me.optNota.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNota.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNota.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optNota.Location = New System.Drawing.Point(8, 40)
        Me.optNota.Name = "optNota"
        Me.optNota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNota.Size = New System.Drawing.Size(185, 19)
        Me.optNota.TabIndex = 11
        Me.optNota.TabStop = True
        Me.optNota.Text = "Nota Credito da ricevere"
        Me.optNota.UseVisualStyleBackColor = False
        '
        'optFattura
        '
        Me.optFattura.BackColor = System.Drawing.Color.Transparent
        Me.optFattura.Checked = True
        Me.optFattura.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFattura.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFattura.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optFattura.Location = New System.Drawing.Point(8, 16)
        Me.optFattura.Name = "optFattura"
        Me.optFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFattura.Size = New System.Drawing.Size(185, 22)
        Me.optFattura.TabIndex = 10
        Me.optFattura.TabStop = True
        Me.optFattura.Text = "Fattura da ricevere"
        Me.optFattura.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.txtDataDoc)
        Me.Frame4.Controls.Add(Me.InvoiceNumberBox)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(94, 64)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(215, 57)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        'txtDataDoc
        '
        Me.txtDataDoc.AllowEmptyDateTextValue = False
        Me.txtDataDoc.AllowNegative = True
        Me.txtDataDoc.AutoTab = False
        Me.txtDataDoc.BorderColor = System.Drawing.Color.Black
        Me.txtDataDoc.BP = True
        Me.txtDataDoc.CMcopy = "Copia"
        Me.txtDataDoc.CMcut = "Taglia"
        Me.txtDataDoc.CMdel = "Elimina"
        Me.txtDataDoc.CMpaste = "Incolla"
        Me.txtDataDoc.CtlEnabled = True
        Me.txtDataDoc.DecimalPlaces = 2
        Me.txtDataDoc.DecimalSign = ","
        Me.txtDataDoc.ErrorBeep = True
        Me.txtDataDoc.Flash = False
        Me.txtDataDoc.InputType = mrTextbox.mrTextbox._IType.MRDate
        Me.txtDataDoc.IsTextToBeSelected = False
        Me.txtDataDoc.Location = New System.Drawing.Point(114, 27)
        Me.txtDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MaxLength = 10
        Me.txtDataDoc.MaxNumber = 0
        Me.txtDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MinNumber = 0
        Me.txtDataDoc.mrAlignment = 0
        Me.txtDataDoc.mrAppearance = 0
        Me.txtDataDoc.mrBorderStyle = 2
        Me.txtDataDoc.mrTextType = 2
        Me.txtDataDoc.Name = "txtDataDoc"
        Me.txtDataDoc.NegativeAllowed = True
        Me.txtDataDoc.NumericEmptyIsNotZero = False
        Me.txtDataDoc.Range = False
        Me.txtDataDoc.RangeMax = 0
        Me.txtDataDoc.RangeMin = 0
        Me.txtDataDoc.ShortcutsEnabled = False
        Me.txtDataDoc.ShowCalendar = True
        Me.txtDataDoc.Size = New System.Drawing.Size(93, 20)
        Me.txtDataDoc.TabIndex = 1
        Me.txtDataDoc.Text = "01/01/1900"
        Me.txtDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtDataDoc.ValidCharaters = ""
        Me.txtDataDoc.Value = New Date(2022, 12, 30, 0, 0, 0, 0)
        Me.txtDataDoc.WhatType = 2
        '
        'InvoiceNumberBox
        '
        Me.InvoiceNumberBox.AllowEmptyDateTextValue = False
        Me.InvoiceNumberBox.AllowNegative = True
        Me.InvoiceNumberBox.AutoTab = False
        Me.InvoiceNumberBox.BorderColor = System.Drawing.Color.Black
        Me.InvoiceNumberBox.BP = False
        Me.InvoiceNumberBox.CausesValidation = False
        Me.InvoiceNumberBox.CMcopy = "Copia"
        Me.InvoiceNumberBox.CMcut = "Taglia"
        Me.InvoiceNumberBox.CMdel = "Elimina"
        Me.InvoiceNumberBox.CMpaste = "Incolla"
        Me.InvoiceNumberBox.CtlEnabled = True
        Me.InvoiceNumberBox.DecimalPlaces = 0
        Me.InvoiceNumberBox.DecimalSign = ","
        Me.InvoiceNumberBox.ErrorBeep = False
        Me.InvoiceNumberBox.Flash = False
        Me.InvoiceNumberBox.InputType = mrTextbox.mrTextbox._IType.DefaultType
        Me.InvoiceNumberBox.IsTextToBeSelected = False
        Me.InvoiceNumberBox.Location = New System.Drawing.Point(16, 27)
        Me.InvoiceNumberBox.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.InvoiceNumberBox.MaxLength = 50
        Me.InvoiceNumberBox.MaxNumber = 0
        Me.InvoiceNumberBox.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.InvoiceNumberBox.MinNumber = 0
        Me.InvoiceNumberBox.mrAlignment = 0
        Me.InvoiceNumberBox.mrAppearance = 0
        Me.InvoiceNumberBox.mrBorderStyle = 2
        Me.InvoiceNumberBox.mrTextType = 1
        Me.InvoiceNumberBox.Name = "txtNumFT"
        Me.InvoiceNumberBox.NegativeAllowed = True
        Me.InvoiceNumberBox.NumericEmptyIsNotZero = False
        Me.InvoiceNumberBox.Range = False
        Me.InvoiceNumberBox.RangeMax = 0
        Me.InvoiceNumberBox.RangeMin = 0
        Me.InvoiceNumberBox.ShortcutsEnabled = False
        Me.InvoiceNumberBox.ShowCalendar = False
        Me.InvoiceNumberBox.Size = New System.Drawing.Size(57, 20)
        Me.InvoiceNumberBox.TabIndex = 0
        Me.InvoiceNumberBox.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.InvoiceNumberBox.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.InvoiceNumberBox.ValidCharaters = ""
        Me.InvoiceNumberBox.Value = New Date(2024, 10, 4, 15, 43, 48, 876)
        Me.InvoiceNumberBox.WhatType = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(11, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(70, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "N° Doc."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(98, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(109, 17)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Data"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 20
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(64, 22)
        Me._StatusBar1_Panel1.Text = "D.O. ID:"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(80, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel3.Text = "Stato Docum."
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel4.Text = "Cambio:"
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(105, 22)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(105, 22)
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
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(105, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.AutoSize = False
        Me._StatusBar1_Panel9.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = "_StatusBar1_Panel9"
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel9.Text = "IDX Desk:"
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel10
        '
        Me._StatusBar1_Panel10.AutoSize = False
        Me._StatusBar1_Panel10.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel10.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel10.Name = "_StatusBar1_Panel10"
        Me._StatusBar1_Panel10.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel11
        '
        Me._StatusBar1_Panel11.AutoSize = False
        Me._StatusBar1_Panel11.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel11.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel11.Name = "_StatusBar1_Panel11"
        Me._StatusBar1_Panel11.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel12
        '
        Me._StatusBar1_Panel12.AutoSize = False
        Me._StatusBar1_Panel12.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel12.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel12.Name = "_StatusBar1_Panel12"
        Me._StatusBar1_Panel12.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flexFatture
        '
        Me.flexFatture.AllowUserToAddRows = False
        Me.flexFatture.AllowUserToDeleteRows = False
        Me.flexFatture.AllowUserToResizeColumns = False
        Me.flexFatture.AllowUserToResizeRows = False
        Me.flexFatture.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexFatture.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexFatture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexFatture.CausesValidation = False
        Me.flexFatture.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexFatture.ClipSeparators = ""
        Me.flexFatture.ColSel = 0
        Me.flexFatture.ColumCount = 0
        Me.flexFatture.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.flexFatture.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexFatture.DecimalSeparator = ","
        Me.flexFatture.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexFatture.EnableHeadersVisualStyles = False
        Me.flexFatture.ExtendLastCol = False
        Me.flexFatture.FixedCols = 0
        Me.flexFatture.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexFatture.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexFatture.IsNewTable = False
        Me.flexFatture.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexFatture.LeftCol = 0
        Me.flexFatture.Location = New System.Drawing.Point(8, 147)
        Me.flexFatture.Name = "flexFatture"
        Me.flexFatture.NextCurrentCol = -1
        Me.flexFatture.NextCurrentRow = -1
        Me.flexFatture.OnEnterGoNextCol = True
        Me.flexFatture.Row = 0
        Me.flexFatture.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexFatture.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexFatture.RowHeadersVisible = False
        Me.flexFatture.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexFatture.RowSel = 0
        Me.flexFatture.ScrollTrack = True
        Me.flexFatture.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexFatture.SetGridStyle = 7
        Me.flexFatture.ShowCellToolTips = False
        Me.flexFatture.Size = New System.Drawing.Size(984, 430)
        Me.flexFatture.StandardTab = True
        Me.flexFatture.StopPaint = False
        Me.flexFatture.TabIndex = 5
        '
        'txtFornitore
        '
        Me.txtFornitore.AllowEmptyDateTextValue = False
        Me.txtFornitore.AllowNegative = False
        Me.txtFornitore.AutoTab = False
        Me.txtFornitore.BorderColor = System.Drawing.Color.Black
        Me.txtFornitore.BP = False
        Me.txtFornitore.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFornitore.CMcopy = "Copia"
        Me.txtFornitore.CMcut = "Taglia"
        Me.txtFornitore.CMdel = "Elimina"
        Me.txtFornitore.CMpaste = "Incolla"
        Me.txtFornitore.CtlEnabled = True
        Me.txtFornitore.DecimalPlaces = 0
        Me.txtFornitore.DecimalSign = ","
        Me.txtFornitore.ErrorBeep = False
        Me.txtFornitore.Flash = False
        Me.txtFornitore.InputType = mrTextbox.mrTextbox._IType.MRText
        Me.txtFornitore.IsTextToBeSelected = False
        Me.txtFornitore.Location = New System.Drawing.Point(388, 84)
        Me.txtFornitore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFornitore.MaxLength = 7
        Me.txtFornitore.MaxNumber = 0
        Me.txtFornitore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFornitore.MinNumber = 0
        Me.txtFornitore.mrAlignment = 0
        Me.txtFornitore.mrAppearance = 0
        Me.txtFornitore.mrBorderStyle = 2
        Me.txtFornitore.mrTextType = 0
        Me.txtFornitore.Name = "txtFornitore"
        Me.txtFornitore.NegativeAllowed = False
        Me.txtFornitore.NumericEmptyIsNotZero = False
        Me.txtFornitore.Range = False
        Me.txtFornitore.RangeMax = 0
        Me.txtFornitore.RangeMin = 0
        Me.txtFornitore.ShortcutsEnabled = False
        Me.txtFornitore.ShowCalendar = False
        Me.txtFornitore.Size = New System.Drawing.Size(65, 20)
        Me.txtFornitore.TabIndex = 2
        Me.txtFornitore.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFornitore.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtFornitore.ValidCharaters = ""
        Me.txtFornitore.Value = New Date(2024, 10, 4, 15, 43, 48, 925)
        Me.txtFornitore.WhatType = 0
        '
        'txtDeskFornitore
        '
        Me.txtDeskFornitore.AllowEmptyDateTextValue = False
        Me.txtDeskFornitore.AllowNegative = False
        Me.txtDeskFornitore.AutoTab = False
        Me.txtDeskFornitore.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFornitore.BP = False
        Me.txtDeskFornitore.CMcopy = "Copia"
        Me.txtDeskFornitore.CMcut = "Taglia"
        Me.txtDeskFornitore.CMdel = "Elimina"
        Me.txtDeskFornitore.CMpaste = "Incolla"
        Me.txtDeskFornitore.CtlEnabled = True
        Me.txtDeskFornitore.DecimalPlaces = 0
        Me.txtDeskFornitore.DecimalSign = ","
        Me.txtDeskFornitore.ErrorBeep = False
        Me.txtDeskFornitore.Flash = False
        Me.txtDeskFornitore.InputType = mrTextbox.mrTextbox._IType.MRText
        Me.txtDeskFornitore.IsTextToBeSelected = False
        Me.txtDeskFornitore.Location = New System.Drawing.Point(457, 84)
        Me.txtDeskFornitore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFornitore.MaxLength = 50
        Me.txtDeskFornitore.MaxNumber = 0
        Me.txtDeskFornitore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFornitore.MinNumber = 0
        Me.txtDeskFornitore.mrAlignment = 0
        Me.txtDeskFornitore.mrAppearance = 0
        Me.txtDeskFornitore.mrBorderStyle = 2
        Me.txtDeskFornitore.mrTextType = 0
        Me.txtDeskFornitore.Name = "txtDeskFornitore"
        Me.txtDeskFornitore.NegativeAllowed = False
        Me.txtDeskFornitore.NumericEmptyIsNotZero = False
        Me.txtDeskFornitore.Range = False
        Me.txtDeskFornitore.RangeMax = 0
        Me.txtDeskFornitore.RangeMin = 0
        Me.txtDeskFornitore.ShortcutsEnabled = False
        Me.txtDeskFornitore.ShowCalendar = False
        Me.txtDeskFornitore.Size = New System.Drawing.Size(361, 20)
        Me.txtDeskFornitore.TabIndex = 29
        Me.txtDeskFornitore.TabStop = False
        Me.txtDeskFornitore.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtDeskFornitore.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtDeskFornitore.ValidCharaters = ""
        Me.txtDeskFornitore.Value = New Date(2024, 10, 4, 15, 43, 48, 938)
        Me.txtDeskFornitore.WhatType = 0
        '
        'txtNOTE
        '
        Me.txtNOTE.AllowEmptyDateTextValue = False
        Me.txtNOTE.AllowNegative = False
        Me.txtNOTE.AutoTab = False
        Me.txtNOTE.BorderColor = System.Drawing.Color.Black
        Me.txtNOTE.BP = False
        Me.txtNOTE.CMcopy = "Copia"
        Me.txtNOTE.CMcut = "Taglia"
        Me.txtNOTE.CMdel = "Elimina"
        Me.txtNOTE.CMpaste = "Incolla"
        Me.txtNOTE.CtlEnabled = True
        Me.txtNOTE.DecimalPlaces = 0
        Me.txtNOTE.DecimalSign = ","
        Me.txtNOTE.ErrorBeep = False
        Me.txtNOTE.Flash = False
        Me.txtNOTE.InputType = mrTextbox.mrTextbox._IType.MRText
        Me.txtNOTE.IsTextToBeSelected = False
        Me.txtNOTE.Location = New System.Drawing.Point(385, 112)
        Me.txtNOTE.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE.MaxLength = 50
        Me.txtNOTE.MaxNumber = 0
        Me.txtNOTE.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE.MinNumber = 0
        Me.txtNOTE.mrAlignment = 0
        Me.txtNOTE.mrAppearance = 0
        Me.txtNOTE.mrBorderStyle = 2
        Me.txtNOTE.mrTextType = 0
        Me.txtNOTE.Name = "txtNOTE"
        Me.txtNOTE.NegativeAllowed = False
        Me.txtNOTE.NumericEmptyIsNotZero = False
        Me.txtNOTE.Range = False
        Me.txtNOTE.RangeMax = 0
        Me.txtNOTE.RangeMin = 0
        Me.txtNOTE.ShortcutsEnabled = False
        Me.txtNOTE.ShowCalendar = False
        Me.txtNOTE.Size = New System.Drawing.Size(433, 20)
        Me.txtNOTE.TabIndex = 3
        Me.txtNOTE.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNOTE.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtNOTE.ValidCharaters = ""
        Me.txtNOTE.Value = New Date(2024, 10, 4, 15, 43, 48, 941)
        Me.txtNOTE.WhatType = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(784, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(145, 17)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Gruppo Articoli:"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(327, 114)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(56, 17)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "NOTE:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblForniCliente
        '
        Me.lblForniCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblForniCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForniCliente.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForniCliente.ForeColor = System.Drawing.Color.Black
        Me.lblForniCliente.Location = New System.Drawing.Point(313, 85)
        Me.lblForniCliente.Name = "lblForniCliente"
        Me.lblForniCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForniCliente.Size = New System.Drawing.Size(73, 17)
        Me.lblForniCliente.TabIndex = 30
        Me.lblForniCliente.Text = "FORNITORE:"
        Me.lblForniCliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkClientiForni
        '
        Me.chkClientiForni.BackColor = System.Drawing.Color.Transparent
        Me.chkClientiForni.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkClientiForni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClientiForni.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkClientiForni.Location = New System.Drawing.Point(388, 64)
        Me.chkClientiForni.Name = "chkClientiForni"
        Me.chkClientiForni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkClientiForni.Size = New System.Drawing.Size(227, 17)
        Me.chkClientiForni.TabIndex = 41
        Me.chkClientiForni.Text = "Sola Intestazione"
        Me.HintTip.SetToolTip(Me.chkClientiForni, "IMPOSTA Prezzo di vendita in tutta la colonna")
        Me.chkClientiForni.UseVisualStyleBackColor = False
        '
        'InvoiceEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.chkClientiForni)
        Me.Controls.Add(Me.frameBtn)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.cmdImportaArticoli)
        Me.Controls.Add(Me.cmdAddLotti)
        Me.Controls.Add(Me.cmdMatricola)
        Me.Controls.Add(Me.cmdAddArticolo)
        Me.Controls.Add(Me.cmdImportOrdini)
        Me.Controls.Add(Me.cmbGruppo)
        Me.Controls.Add(Me.cmdLoadGruppo)
        Me.Controls.Add(Me.chkVariazNumDoc)
        Me.Controls.Add(Me.chkPrezzoVendita)
        Me.Controls.Add(Me.frameClifornitore)
        Me.Controls.Add(Me.cmdAzzera)
        Me.Controls.Add(Me.frameTotFattura)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.flexFatture)
        Me.Controls.Add(Me.txtFornitore)
        Me.Controls.Add(Me.txtDeskFornitore)
        Me.Controls.Add(Me.txtNOTE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.lblForniCliente)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceEntryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ordine Fornitore"
        Me.frameBtn.ResumeLayout(False)
        Me.frameClifornitore.ResumeLayout(False)
        Me.frameClifornitore.PerformLayout()
        Me.frameTotFattura.ResumeLayout(False)
        Me.frameTotFattura.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
