Namespace VatRegisters
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.chkLastPrice = New System.Windows.Forms.CheckBox()
        Me.cmdAzzeraGiacenzeNeg = New System.Windows.Forms.Button()
        Me.FrameRielabora = New System.Windows.Forms.GroupBox()
        Me.OptionOF = New System.Windows.Forms.RadioButton()
        Me.OptionDC = New System.Windows.Forms.RadioButton()
        Me.cmdLifo = New System.Windows.Forms.Button()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdGiacenze = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.FrameOption = New System.Windows.Forms.GroupBox()
        Me.chkEscludiGiacenzaZero = New System.Windows.Forms.CheckBox()
        Me.chkShowCodEAN = New System.Windows.Forms.CheckBox()
        Me.chkNoMov = New System.Windows.Forms.CheckBox()
        Me.chkPrezzo = New System.Windows.Forms.CheckBox()
        Me.chkRigaSingola = New System.Windows.Forms.CheckBox()
        Me.chkTuttiRegistri = New System.Windows.Forms.CheckBox()
        Me.chkEsclude = New System.Windows.Forms.CheckBox()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.cmbGruppo = New System.Windows.Forms.ComboBox()
        Me._OptRegNum_3 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_2 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_1 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_0 = New System.Windows.Forms.RadioButton()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtCodArticolo = New mrTextbox.mrTextbox()
        Me.txtCodCliente = New mrTextbox.mrTextbox()
        Me.lblDeskCliente = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.FrameRielabora.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.FrameOption.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.Location = New System.Drawing.Point(8, 11)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(45, 40)
        Me.cmdAnnulla.TabIndex = 23
        Me.cmdAnnulla.Text = "x"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdAnnulla, "Chiudi")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(120, 11)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(49, 40)
        Me.cmdPrint.TabIndex = 12
        Me.cmdPrint.Text = "x"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'chkLastPrice
        '
        Me.chkLastPrice.BackColor = System.Drawing.Color.Transparent
        Me.chkLastPrice.Checked = True
        Me.chkLastPrice.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLastPrice.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLastPrice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLastPrice.Location = New System.Drawing.Point(350, 67)
        Me.chkLastPrice.Name = "chkLastPrice"
        Me.chkLastPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLastPrice.Size = New System.Drawing.Size(207, 16)
        Me.chkLastPrice.TabIndex = 33
        Me.chkLastPrice.Text = "Usa ultimo prezzo per valorizz."
        Me._toolTip.SetToolTip(Me.chkLastPrice, "Solo per giacenza LIFO")
        Me.chkLastPrice.UseVisualStyleBackColor = False
        '
        'cmdAzzeraGiacenzeNeg
        '
        Me.cmdAzzeraGiacenzeNeg.BackColor = System.Drawing.Color.White
        Me.cmdAzzeraGiacenzeNeg.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAzzeraGiacenzeNeg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAzzeraGiacenzeNeg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAzzeraGiacenzeNeg.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAzzeraGiacenzeNeg.Location = New System.Drawing.Point(10, 111)
        Me.cmdAzzeraGiacenzeNeg.Name = "cmdAzzeraGiacenzeNeg"
        Me.cmdAzzeraGiacenzeNeg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAzzeraGiacenzeNeg.Size = New System.Drawing.Size(161, 36)
        Me.cmdAzzeraGiacenzeNeg.TabIndex = 41
        Me.cmdAzzeraGiacenzeNeg.Text = "Azzera qta neg. (Rett. fisc.)"
        Me.cmdAzzeraGiacenzeNeg.UseVisualStyleBackColor = False
        '
        'FrameRielabora
        '
        Me.FrameRielabora.BackColor = System.Drawing.Color.Transparent
        Me.FrameRielabora.Controls.Add(Me.OptionOF)
        Me.FrameRielabora.Controls.Add(Me.OptionDC)
        Me.FrameRielabora.Controls.Add(Me.cmdLifo)
        Me.FrameRielabora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameRielabora.Location = New System.Drawing.Point(179, 21)
        Me.FrameRielabora.Name = "FrameRielabora"
        Me.FrameRielabora.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRielabora.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRielabora.Size = New System.Drawing.Size(150, 127)
        Me.FrameRielabora.TabIndex = 34
        Me.FrameRielabora.TabStop = False
        Me.FrameRielabora.Text = "Elaborazione"
        '
        'OptionOF
        '
        Me.OptionOF.BackColor = System.Drawing.Color.Transparent
        Me.OptionOF.Checked = True
        Me.OptionOF.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionOF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionOF.Location = New System.Drawing.Point(8, 40)
        Me.OptionOF.Name = "OptionOF"
        Me.OptionOF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionOF.Size = New System.Drawing.Size(113, 17)
        Me.OptionOF.TabIndex = 38
        Me.OptionOF.TabStop = True
        Me.OptionOF.Text = "Ordine fatture"
        Me.OptionOF.UseVisualStyleBackColor = False
        '
        'OptionDC
        '
        Me.OptionDC.BackColor = System.Drawing.Color.Transparent
        Me.OptionDC.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionDC.Location = New System.Drawing.Point(8, 13)
        Me.OptionDC.Name = "OptionDC"
        Me.OptionDC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDC.Size = New System.Drawing.Size(121, 25)
        Me.OptionDC.TabIndex = 37
        Me.OptionDC.TabStop = True
        Me.OptionDC.Text = "Data di contabilizzazione"
        Me.OptionDC.UseVisualStyleBackColor = False
        '
        'cmdLifo
        '
        Me.cmdLifo.BackColor = System.Drawing.Color.White
        Me.cmdLifo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLifo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLifo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLifo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLifo.Location = New System.Drawing.Point(6, 76)
        Me.cmdLifo.Name = "cmdLifo"
        Me.cmdLifo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLifo.Size = New System.Drawing.Size(137, 44)
        Me.cmdLifo.TabIndex = 36
        Me.cmdLifo.Text = "Elaborazione LIFO"
        Me.cmdLifo.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdGiacenze)
        Me.Frame2.Controls.Add(Me.cmdAnnulla)
        Me.Frame2.Controls.Add(Me.cmdPrint)
        Me.Frame2.Controls.Add(Me.cmdXLS)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(2, 21)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(177, 89)
        Me.Frame2.TabIndex = 19
        Me.Frame2.TabStop = False
        '
        'cmdGiacenze
        '
        Me.cmdGiacenze.BackColor = System.Drawing.Color.White
        Me.cmdGiacenze.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGiacenze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGiacenze.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGiacenze.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdGiacenze.Location = New System.Drawing.Point(8, 55)
        Me.cmdGiacenze.Name = "cmdGiacenze"
        Me.cmdGiacenze.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGiacenze.Size = New System.Drawing.Size(161, 29)
        Me.cmdGiacenze.TabIndex = 35
        Me.cmdGiacenze.Text = "Giacenze a data"
        Me.cmdGiacenze.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(62, 11)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(49, 40)
        Me.cmdXLS.TabIndex = 13
        Me.cmdXLS.Text = "x"
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'FrameOption
        '
        Me.FrameOption.BackColor = System.Drawing.Color.Transparent
        Me.FrameOption.Controls.Add(Me.chkEscludiGiacenzaZero)
        Me.FrameOption.Controls.Add(Me.chkShowCodEAN)
        Me.FrameOption.Controls.Add(Me.chkLastPrice)
        Me.FrameOption.Controls.Add(Me.chkNoMov)
        Me.FrameOption.Controls.Add(Me.chkPrezzo)
        Me.FrameOption.Controls.Add(Me.chkRigaSingola)
        Me.FrameOption.Controls.Add(Me.chkTuttiRegistri)
        Me.FrameOption.Controls.Add(Me.chkEsclude)
        Me.FrameOption.Controls.Add(Me.cmdApplica)
        Me.FrameOption.Controls.Add(Me.cmbGruppo)
        Me.FrameOption.Controls.Add(Me._OptRegNum_3)
        Me.FrameOption.Controls.Add(Me._OptRegNum_2)
        Me.FrameOption.Controls.Add(Me._OptRegNum_1)
        Me.FrameOption.Controls.Add(Me._OptRegNum_0)
        Me.FrameOption.Controls.Add(Me.mskData2)
        Me.FrameOption.Controls.Add(Me.mskData1)
        Me.FrameOption.Controls.Add(Me.txtCodArticolo)
        Me.FrameOption.Controls.Add(Me.txtCodCliente)
        Me.FrameOption.Controls.Add(Me.lblDeskCliente)
        Me.FrameOption.Controls.Add(Me.Label5)
        Me.FrameOption.Controls.Add(Me.Label3)
        Me.FrameOption.Controls.Add(Me.Label4)
        Me.FrameOption.Controls.Add(Me.Label2)
        Me.FrameOption.Controls.Add(Me.Label1)
        Me.FrameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOption.Location = New System.Drawing.Point(328, 21)
        Me.FrameOption.Name = "FrameOption"
        Me.FrameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOption.Size = New System.Drawing.Size(670, 127)
        Me.FrameOption.TabIndex = 16
        Me.FrameOption.TabStop = False
        '
        'chkEscludiGiacenzaZero
        '
        Me.chkEscludiGiacenzaZero.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiGiacenzaZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiGiacenzaZero.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludiGiacenzaZero.Location = New System.Drawing.Point(350, 85)
        Me.chkEscludiGiacenzaZero.Name = "chkEscludiGiacenzaZero"
        Me.chkEscludiGiacenzaZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiGiacenzaZero.Size = New System.Drawing.Size(207, 17)
        Me.chkEscludiGiacenzaZero.TabIndex = 40
        Me.chkEscludiGiacenzaZero.Text = "Escludi movimenti se giacenza = 0"
        Me.chkEscludiGiacenzaZero.UseVisualStyleBackColor = False
        '
        'chkShowCodEAN
        '
        Me.chkShowCodEAN.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCodEAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowCodEAN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowCodEAN.Location = New System.Drawing.Point(529, 11)
        Me.chkShowCodEAN.Name = "chkShowCodEAN"
        Me.chkShowCodEAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowCodEAN.Size = New System.Drawing.Size(130, 20)
        Me.chkShowCodEAN.TabIndex = 39
        Me.chkShowCodEAN.Text = "Mostra Cod. EAN"
        Me.chkShowCodEAN.UseVisualStyleBackColor = False
        '
        'chkNoMov
        '
        Me.chkNoMov.BackColor = System.Drawing.Color.Transparent
        Me.chkNoMov.Checked = True
        Me.chkNoMov.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoMov.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoMov.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNoMov.Location = New System.Drawing.Point(350, 48)
        Me.chkNoMov.Name = "chkNoMov"
        Me.chkNoMov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoMov.Size = New System.Drawing.Size(226, 16)
        Me.chkNoMov.TabIndex = 32
        Me.chkNoMov.Text = "Non stampare movimenti = giacenza"
        Me.chkNoMov.UseVisualStyleBackColor = False
        '
        'chkPrezzo
        '
        Me.chkPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.chkPrezzo.Checked = True
        Me.chkPrezzo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrezzo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPrezzo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkPrezzo.Location = New System.Drawing.Point(350, 30)
        Me.chkPrezzo.Name = "chkPrezzo"
        Me.chkPrezzo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrezzo.Size = New System.Drawing.Size(226, 17)
        Me.chkPrezzo.TabIndex = 31
        Me.chkPrezzo.Text = "Stampa prezzo e valorizzazione"
        Me.chkPrezzo.UseVisualStyleBackColor = False
        '
        'chkRigaSingola
        '
        Me.chkRigaSingola.BackColor = System.Drawing.Color.Transparent
        Me.chkRigaSingola.Checked = True
        Me.chkRigaSingola.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRigaSingola.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRigaSingola.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRigaSingola.Location = New System.Drawing.Point(350, 11)
        Me.chkRigaSingola.Name = "chkRigaSingola"
        Me.chkRigaSingola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRigaSingola.Size = New System.Drawing.Size(177, 17)
        Me.chkRigaSingola.TabIndex = 24
        Me.chkRigaSingola.Text = "Stampa righe compattate"
        Me.chkRigaSingola.UseVisualStyleBackColor = False
        '
        'chkTuttiRegistri
        '
        Me.chkTuttiRegistri.BackColor = System.Drawing.Color.Transparent
        Me.chkTuttiRegistri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTuttiRegistri.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTuttiRegistri.Location = New System.Drawing.Point(240, 10)
        Me.chkTuttiRegistri.Name = "chkTuttiRegistri"
        Me.chkTuttiRegistri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTuttiRegistri.Size = New System.Drawing.Size(102, 18)
        Me.chkTuttiRegistri.TabIndex = 22
        Me.chkTuttiRegistri.Text = "Tutti i registri IVA"
        Me.chkTuttiRegistri.UseVisualStyleBackColor = False
        '
        'chkEsclude
        '
        Me.chkEsclude.BackColor = System.Drawing.Color.Transparent
        Me.chkEsclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEsclude.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEsclude.Location = New System.Drawing.Point(264, 104)
        Me.chkEsclude.Name = "chkEsclude"
        Me.chkEsclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEsclude.Size = New System.Drawing.Size(269, 17)
        Me.chkEsclude.TabIndex = 7
        Me.chkEsclude.Text = "Escludi movimenti già stampati"
        Me.chkEsclude.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.Location = New System.Drawing.Point(580, 76)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(79, 44)
        Me.cmdApplica.TabIndex = 6
        Me.cmdApplica.Text = "Applica"
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(96, 99)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(161, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 5
        '
        '_OptRegNum_3
        '
        Me._OptRegNum_3.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_3.Location = New System.Drawing.Point(240, 75)
        Me._OptRegNum_3.Name = "_OptRegNum_3"
        Me._OptRegNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_3.Size = New System.Drawing.Size(89, 17)
        Me._OptRegNum_3.TabIndex = 11
        Me._OptRegNum_3.TabStop = True
        Me._OptRegNum_3.Text = "Registro 4"
        Me._OptRegNum_3.UseVisualStyleBackColor = False
        '
        '_OptRegNum_2
        '
        Me._OptRegNum_2.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_2.Location = New System.Drawing.Point(240, 59)
        Me._OptRegNum_2.Name = "_OptRegNum_2"
        Me._OptRegNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_2.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_2.TabIndex = 10
        Me._OptRegNum_2.TabStop = True
        Me._OptRegNum_2.Text = "Registro 3"
        Me._OptRegNum_2.UseVisualStyleBackColor = False
        '
        '_OptRegNum_1
        '
        Me._OptRegNum_1.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_1.Location = New System.Drawing.Point(240, 43)
        Me._OptRegNum_1.Name = "_OptRegNum_1"
        Me._OptRegNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_1.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_1.TabIndex = 9
        Me._OptRegNum_1.TabStop = True
        Me._OptRegNum_1.Text = "Registro 2"
        Me._OptRegNum_1.UseVisualStyleBackColor = False
        '
        '_OptRegNum_0
        '
        Me._OptRegNum_0.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_0.Checked = True
        Me._OptRegNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_0.Location = New System.Drawing.Point(240, 27)
        Me._OptRegNum_0.Name = "_OptRegNum_0"
        Me._OptRegNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_0.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_0.TabIndex = 8
        Me._OptRegNum_0.TabStop = True
        Me._OptRegNum_0.Text = "Registro 1"
        Me._OptRegNum_0.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = False
        Me.mskData2.CMcopy = ""
        Me.mskData2.CMcut = ""
        Me.mskData2.CMdel = ""
        Me.mskData2.CMpaste = ""
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.mskData2.ErrorBeep = False
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.isText
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(160, 16)
        Me.mskData2.MaxLength = 50
        Me.mskData2.MaxNumber = 0
        Me.mskData2.MinNumber = 0
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 0
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0.0R
        Me.mskData2.RangeMin = 0.0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.Size = New System.Drawing.Size(65, 20)
        Me.mskData2.TabIndex = 2
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Down
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.WhatType = mrTextbox.mrTextbox._WhatType.LeaveAsIs
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = False
        Me.mskData1.CMcopy = ""
        Me.mskData1.CMcut = ""
        Me.mskData1.CMdel = ""
        Me.mskData1.CMpaste = ""
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.mskData1.ErrorBeep = False
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.isText
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(72, 16)
        Me.mskData1.MaxLength = 50
        Me.mskData1.MaxNumber = 0
        Me.mskData1.MinNumber = 0
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 0
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0.0R
        Me.mskData1.RangeMin = 0.0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.Size = New System.Drawing.Size(65, 20)
        Me.mskData1.TabIndex = 1
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Down
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.WhatType = mrTextbox.mrTextbox._WhatType.LeaveAsIs
        '
        'txtCodArticolo
        '
        Me.txtCodArticolo.AllowNegative = False
        Me.txtCodArticolo.AutoTab = False
        Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtCodArticolo.BP = False
        Me.txtCodArticolo.CMcopy = ""
        Me.txtCodArticolo.CMcut = ""
        Me.txtCodArticolo.CMdel = ""
        Me.txtCodArticolo.CMpaste = ""
        Me.txtCodArticolo.CtlEnabled = True
        Me.txtCodArticolo.DecimalPlaces = 0
        Me.txtCodArticolo.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCodArticolo.ErrorBeep = False
        Me.txtCodArticolo.Flash = False
        Me.txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.isText
        Me.txtCodArticolo.IsTextToBeSelected = False
        Me.txtCodArticolo.Location = New System.Drawing.Point(80, 64)
        Me.txtCodArticolo.MaxLength = 50
        Me.txtCodArticolo.MaxNumber = 0
        Me.txtCodArticolo.MinNumber = 0
        Me.txtCodArticolo.mrAlignment = 0
        Me.txtCodArticolo.mrAppearance = 0
        Me.txtCodArticolo.mrBorderStyle = 2
        Me.txtCodArticolo.mrTextType = 0
        Me.txtCodArticolo.Name = "txtCodArticolo"
        Me.txtCodArticolo.NegativeAllowed = False
        Me.txtCodArticolo.NumericEmptyIsNotZero = False
        Me.txtCodArticolo.Range = False
        Me.txtCodArticolo.RangeMax = 0.0R
        Me.txtCodArticolo.RangeMin = 0.0R
        Me.txtCodArticolo.ShortcutsEnabled = False
        Me.txtCodArticolo.Size = New System.Drawing.Size(74, 20)
        Me.txtCodArticolo.TabIndex = 4
        Me.txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Down
        Me.txtCodArticolo.ValidCharaters = ""
        Me.txtCodArticolo.WhatType = mrTextbox.mrTextbox._WhatType.LeaveAsIs
        '
        'txtCodCliente
        '
        Me.txtCodCliente.AllowNegative = False
        Me.txtCodCliente.AutoTab = False
        Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliente.BP = False
        Me.txtCodCliente.CMcopy = ""
        Me.txtCodCliente.CMcut = ""
        Me.txtCodCliente.CMdel = ""
        Me.txtCodCliente.CMpaste = ""
        Me.txtCodCliente.CtlEnabled = True
        Me.txtCodCliente.DecimalPlaces = 0
        Me.txtCodCliente.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCodCliente.ErrorBeep = False
        Me.txtCodCliente.Flash = False
        Me.txtCodCliente.InputType = mrTextbox.mrTextbox._IType.isText
        Me.txtCodCliente.IsTextToBeSelected = False
        Me.txtCodCliente.Location = New System.Drawing.Point(72, 40)
        Me.txtCodCliente.MaxLength = 50
        Me.txtCodCliente.MaxNumber = 0
        Me.txtCodCliente.MinNumber = 0
        Me.txtCodCliente.mrAlignment = 0
        Me.txtCodCliente.mrAppearance = 0
        Me.txtCodCliente.mrBorderStyle = 2
        Me.txtCodCliente.mrTextType = 0
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.NegativeAllowed = False
        Me.txtCodCliente.NumericEmptyIsNotZero = False
        Me.txtCodCliente.Range = False
        Me.txtCodCliente.RangeMax = 0.0R
        Me.txtCodCliente.RangeMin = 0.0R
        Me.txtCodCliente.ShortcutsEnabled = False
        Me.txtCodCliente.Size = New System.Drawing.Size(66, 20)
        Me.txtCodCliente.TabIndex = 3
        Me.txtCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Down
        Me.txtCodCliente.ValidCharaters = ""
        Me.txtCodCliente.WhatType = mrTextbox.mrTextbox._WhatType.LeaveAsIs
        '
        'lblDeskCliente
        '
        Me.lblDeskCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblDeskCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeskCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeskCliente.Location = New System.Drawing.Point(152, 40)
        Me.lblDeskCliente.Name = "lblDeskCliente"
        Me.lblDeskCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskCliente.Size = New System.Drawing.Size(249, 17)
        Me.lblDeskCliente.TabIndex = 26
        Me.lblDeskCliente.Text = "Tutti"
        Me.lblDeskCliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(56, 17)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Cliente:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(84, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Solo dalla Sede:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(68, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Articolo:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(144, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(19, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Al:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Dal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(50, 30)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 157)
        Me.ssTabRegIVA.Name = "ssTabRegIVA"
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(1004, 357)
        Me.ssTabRegIVA.TabIndex = 14
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridRegIVA)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 34)
        Me._ssTabRegIVA_TabPage0.Name = "_ssTabRegIVA_TabPage0"
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(996, 319)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = "Registro"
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
        Me.gridRegIVA.DecimalSeparator = Global.Microsoft.VisualBasic.ChrW(46)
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
        Me.gridRegIVA.Name = "gridRegIVA"
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(996, 319)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 518)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 15
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(75, 22)
        Me._StatusBar1_Panel1.Text = "Pgn:"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(81, 22)
        Me._StatusBar1_Panel3.Text = "Lib. Gioanle"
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(763, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(233, 17)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Documenti emessi in valuta estera"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(455, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(305, 17)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Documenti con causale di dismissione cespiti"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(220, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(233, 17)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Documenti con causale esportazione"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(0, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(211, 17)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Note di accredito emesse nel mese"
        '
        'RegistroIVA_Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 540)
        Me.Controls.Add(Me.cmdAzzeraGiacenzeNeg)
        Me.Controls.Add(Me.FrameRielabora)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FrameOption)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label12)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegistroIVA_Main"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Clienti/Fornitori"
        Me.FrameRielabora.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.FrameOption.ResumeLayout(False)
        Me.FrameOption.PerformLayout()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
