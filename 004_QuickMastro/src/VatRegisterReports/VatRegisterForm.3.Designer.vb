Namespace VatRegisterReports
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.chkMostraDettaglio = New System.Windows.Forms.CheckBox()
        Me.FrameOption = New System.Windows.Forms.GroupBox()
        Me.chkEscludiNoteCredito = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkBolleNO_ADD = New System.Windows.Forms.CheckBox()
        Me.chkBolleNO_DS = New System.Windows.Forms.CheckBox()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.chkRaggruppaArt = New System.Windows.Forms.CheckBox()
        Me.chkLotti = New System.Windows.Forms.CheckBox()
        Me.chkTuttiRegistri = New System.Windows.Forms.CheckBox()
        Me.chkBolleCarico = New System.Windows.Forms.CheckBox()
        Me.ChkFatture = New System.Windows.Forms.CheckBox()
        Me._OptRegNum_3 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_2 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_1 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_0 = New System.Windows.Forms.RadioButton()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtCodArticolo = New mrTextbox.mrTextbox()
        Me.txtDeskArticolo = New mrTextbox.mrTextbox()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.mskDeskConto = New mrTextbox.mrTextbox()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.FrameOption.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnnulla.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(12, 10)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(86, 29)
        Me.cmdAnnulla.TabIndex = 11
        Me.cmdAnnulla.Text = "E&sci"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpTooltip.SetToolTip(Me.cmdAnnulla, "Esci")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrint.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(12, 51)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(86, 29)
        Me.cmdPrint.TabIndex = 12
        Me.cmdPrint.Text = "&Stampa"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'chkMostraDettaglio
        '
        Me.chkMostraDettaglio.BackColor = System.Drawing.Color.Transparent
        Me.chkMostraDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMostraDettaglio.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostraDettaglio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMostraDettaglio.Location = New System.Drawing.Point(344, 100)
        Me.chkMostraDettaglio.Name = "chkMostraDettaglio"
        Me.chkMostraDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMostraDettaglio.Size = New System.Drawing.Size(208, 16)
        Me.chkMostraDettaglio.TabIndex = 35
        Me.chkMostraDettaglio.Text = "Mostra dettaglio per Fattura"
        Me.chkMostraDettaglio.UseVisualStyleBackColor = False
        '
        'FrameOption
        '
        Me.FrameOption.BackColor = System.Drawing.Color.Transparent
        Me.FrameOption.Controls.Add(Me.chkEscludiNoteCredito)
        Me.FrameOption.Controls.Add(Me.Label3)
        Me.FrameOption.Controls.Add(Me.chkBolleNO_ADD)
        Me.FrameOption.Controls.Add(Me.chkBolleNO_DS)
        Me.FrameOption.Controls.Add(Me.chkMostraDettaglio)
        Me.FrameOption.Controls.Add(Me.cmdApplica)
        Me.FrameOption.Controls.Add(Me.chkRaggruppaArt)
        Me.FrameOption.Controls.Add(Me.chkLotti)
        Me.FrameOption.Controls.Add(Me.chkTuttiRegistri)
        Me.FrameOption.Controls.Add(Me.chkBolleCarico)
        Me.FrameOption.Controls.Add(Me.ChkFatture)
        Me.FrameOption.Controls.Add(Me._OptRegNum_3)
        Me.FrameOption.Controls.Add(Me._OptRegNum_2)
        Me.FrameOption.Controls.Add(Me._OptRegNum_1)
        Me.FrameOption.Controls.Add(Me._OptRegNum_0)
        Me.FrameOption.Controls.Add(Me.mskData2)
        Me.FrameOption.Controls.Add(Me.mskData1)
        Me.FrameOption.Controls.Add(Me.txtCodArticolo)
        Me.FrameOption.Controls.Add(Me.txtDeskArticolo)
        Me.FrameOption.Controls.Add(Me.txtCliente)
        Me.FrameOption.Controls.Add(Me.mskDeskConto)
        Me.FrameOption.Controls.Add(Me.lblConto)
        Me.FrameOption.Controls.Add(Me.Label4)
        Me.FrameOption.Controls.Add(Me.Label2)
        Me.FrameOption.Controls.Add(Me.Label1)
        Me.FrameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOption.Location = New System.Drawing.Point(112, 0)
        Me.FrameOption.Name = "FrameOption"
        Me.FrameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOption.Size = New System.Drawing.Size(721, 159)
        Me.FrameOption.TabIndex = 16
        Me.FrameOption.TabStop = False
        Me.FrameOption.Text = "Opzioni"
        '
        'chkEscludiNoteCredito
        '
        Me.chkEscludiNoteCredito.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiNoteCredito.Checked = True
        Me.chkEscludiNoteCredito.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEscludiNoteCredito.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiNoteCredito.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludiNoteCredito.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEscludiNoteCredito.Location = New System.Drawing.Point(344, 119)
        Me.chkEscludiNoteCredito.Name = "chkEscludiNoteCredito"
        Me.chkEscludiNoteCredito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiNoteCredito.Size = New System.Drawing.Size(208, 16)
        Me.chkEscludiNoteCredito.TabIndex = 43
        Me.chkEscludiNoteCredito.Text = "Escludi bolle di NO RIT o REV"
        Me.chkEscludiNoteCredito.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(341, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(285, 16)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "(con NO RIT - REV Ahi Vaccine - Flu Qud escluse in catalogo"
        '
        'chkBolleNO_ADD
        '
        Me.chkBolleNO_ADD.BackColor = System.Drawing.Color.Transparent
        Me.chkBolleNO_ADD.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBolleNO_ADD.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBolleNO_ADD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBolleNO_ADD.Location = New System.Drawing.Point(9, 133)
        Me.chkBolleNO_ADD.Name = "chkBolleNO_ADD"
        Me.chkBolleNO_ADD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBolleNO_ADD.Size = New System.Drawing.Size(87, 15)
        Me.chkBolleNO_ADD.TabIndex = 41
        Me.chkBolleNO_ADD.Text = "Escludi ADD"
        Me.chkBolleNO_ADD.UseVisualStyleBackColor = False
        '
        'chkBolleNO_DS
        '
        Me.chkBolleNO_DS.BackColor = System.Drawing.Color.Transparent
        Me.chkBolleNO_DS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBolleNO_DS.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBolleNO_DS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBolleNO_DS.Location = New System.Drawing.Point(145, 101)
        Me.chkBolleNO_DS.Name = "chkBolleNO_DS"
        Me.chkBolleNO_DS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBolleNO_DS.Size = New System.Drawing.Size(81, 15)
        Me.chkBolleNO_DS.TabIndex = 40
        Me.chkBolleNO_DS.Text = "Escludi DS"
        Me.chkBolleNO_DS.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdApplica.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.Location = New System.Drawing.Point(642, 119)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(73, 33)
        Me.cmdApplica.TabIndex = 6
        Me.cmdApplica.Text = "Ricerca"
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'chkRaggruppaArt
        '
        Me.chkRaggruppaArt.BackColor = System.Drawing.Color.Transparent
        Me.chkRaggruppaArt.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRaggruppaArt.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRaggruppaArt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRaggruppaArt.Location = New System.Drawing.Point(145, 133)
        Me.chkRaggruppaArt.Name = "chkRaggruppaArt"
        Me.chkRaggruppaArt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRaggruppaArt.Size = New System.Drawing.Size(185, 17)
        Me.chkRaggruppaArt.TabIndex = 34
        Me.chkRaggruppaArt.Text = "Totalizza solo per Codice Articolo"
        Me.chkRaggruppaArt.UseVisualStyleBackColor = False
        '
        'chkLotti
        '
        Me.chkLotti.BackColor = System.Drawing.Color.Transparent
        Me.chkLotti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLotti.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLotti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLotti.Location = New System.Drawing.Point(145, 117)
        Me.chkLotti.Name = "chkLotti"
        Me.chkLotti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLotti.Size = New System.Drawing.Size(105, 15)
        Me.chkLotti.TabIndex = 33
        Me.chkLotti.Text = "Solo con i Lotti"
        Me.chkLotti.UseVisualStyleBackColor = False
        Me.chkLotti.Visible = False
        '
        'chkTuttiRegistri
        '
        Me.chkTuttiRegistri.BackColor = System.Drawing.Color.Transparent
        Me.chkTuttiRegistri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTuttiRegistri.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTuttiRegistri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTuttiRegistri.Location = New System.Drawing.Point(616, 10)
        Me.chkTuttiRegistri.Name = "chkTuttiRegistri"
        Me.chkTuttiRegistri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTuttiRegistri.Size = New System.Drawing.Size(97, 17)
        Me.chkTuttiRegistri.TabIndex = 28
        Me.chkTuttiRegistri.Text = "Tutti i Registri"
        Me.chkTuttiRegistri.UseVisualStyleBackColor = False
        '
        'chkBolleCarico
        '
        Me.chkBolleCarico.BackColor = System.Drawing.Color.Transparent
        Me.chkBolleCarico.Checked = True
        Me.chkBolleCarico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBolleCarico.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBolleCarico.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBolleCarico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBolleCarico.Location = New System.Drawing.Point(9, 101)
        Me.chkBolleCarico.Name = "chkBolleCarico"
        Me.chkBolleCarico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBolleCarico.Size = New System.Drawing.Size(97, 15)
        Me.chkBolleCarico.TabIndex = 23
        Me.chkBolleCarico.Text = "Bolle di Carico"
        Me.chkBolleCarico.UseVisualStyleBackColor = False
        Me.chkBolleCarico.Visible = False
        '
        'ChkFatture
        '
        Me.ChkFatture.BackColor = System.Drawing.Color.Transparent
        Me.ChkFatture.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkFatture.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkFatture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkFatture.Location = New System.Drawing.Point(9, 117)
        Me.ChkFatture.Name = "ChkFatture"
        Me.ChkFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkFatture.Size = New System.Drawing.Size(130, 15)
        Me.ChkFatture.TabIndex = 22
        Me.ChkFatture.Text = "Solo fatture automatiche"
        Me.ChkFatture.UseVisualStyleBackColor = False
        Me.ChkFatture.Visible = False
        '
        '_OptRegNum_3
        '
        Me._OptRegNum_3.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_3.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptRegNum_3.Location = New System.Drawing.Point(528, 24)
        Me._OptRegNum_3.Name = "_OptRegNum_3"
        Me._OptRegNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_3.Size = New System.Drawing.Size(79, 17)
        Me._OptRegNum_3.TabIndex = 10
        Me._OptRegNum_3.TabStop = True
        Me._OptRegNum_3.Text = "Anulamento"
        Me._OptRegNum_3.UseVisualStyleBackColor = False
        '
        '_OptRegNum_2
        '
        Me._OptRegNum_2.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_2.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptRegNum_2.Location = New System.Drawing.Point(528, 8)
        Me._OptRegNum_2.Name = "_OptRegNum_2"
        Me._OptRegNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_2.Size = New System.Drawing.Size(78, 17)
        Me._OptRegNum_2.TabIndex = 9
        Me._OptRegNum_2.TabStop = True
        Me._OptRegNum_2.Text = "Ammortare"
        Me._OptRegNum_2.UseVisualStyleBackColor = False
        '
        '_OptRegNum_1
        '
        Me._OptRegNum_1.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptRegNum_1.Location = New System.Drawing.Point(440, 24)
        Me._OptRegNum_1.Name = "_OptRegNum_1"
        Me._OptRegNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_1.Size = New System.Drawing.Size(81, 17)
        Me._OptRegNum_1.TabIndex = 8
        Me._OptRegNum_1.TabStop = True
        Me._OptRegNum_1.Text = "Alimentare"
        Me._OptRegNum_1.UseVisualStyleBackColor = False
        '
        '_OptRegNum_0
        '
        Me._OptRegNum_0.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_0.Checked = True
        Me._OptRegNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_0.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptRegNum_0.Location = New System.Drawing.Point(440, 8)
        Me._OptRegNum_0.Name = "_OptRegNum_0"
        Me._OptRegNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_0.Size = New System.Drawing.Size(77, 17)
        Me._OptRegNum_0.TabIndex = 7
        Me._OptRegNum_0.TabStop = True
        Me._OptRegNum_0.Text = "Scarichi"
        Me._OptRegNum_0.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = False
        Me.mskData2.CMcopy = "Copia"
        Me.mskData2.CMcut = "Taglia"
        Me.mskData2.CMdel = "Cancella"
        Me.mskData2.CMpaste = "Incolla"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = ","
        Me.mskData2.ErrorBeep = False
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.None_Renamed
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(176, 16)
        Me.mskData2.MaxLength = 50
        Me.mskData2.MaxNumber = 0
        Me.mskData2.MinNumber = 0
        Me.mskData2.mrAlignment = CType(System.Windows.Forms.HorizontalAlignment.Left, Integer)
        Me.mskData2.mrAppearance = CType(mrTextbox.Appearance.Normal, Integer)
        Me.mskData2.mrBorderStyle = CType(System.Windows.Forms.BorderStyle.Fixed3D, Integer)
        Me.mskData2.mrTextType = CType(mrTextbox.mrTextbox.mrType.OnlyText, Integer)
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.Size = New System.Drawing.Size(65, 20)
        Me.mskData2.TabIndex = 2
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Up
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.FakeTriangle
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.WhatType = mrTextbox.mrTextbox.WhatKeyPress.OnlyNumber
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = False
        Me.mskData1.CMcopy = "Copia"
        Me.mskData1.CMcut = "Taglia"
        Me.mskData1.CMdel = "Cancella"
        Me.mskData1.CMpaste = "Incolla"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = False
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.None_Renamed
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(88, 16)
        Me.mskData1.MaxLength = 50
        Me.mskData1.MaxNumber = 0
        Me.mskData1.MinNumber = 0
        Me.mskData1.mrAlignment = CType(System.Windows.Forms.HorizontalAlignment.Left, Integer)
        Me.mskData1.mrAppearance = CType(mrTextbox.Appearance.Normal, Integer)
        Me.mskData1.mrBorderStyle = CType(System.Windows.Forms.BorderStyle.Fixed3D, Integer)
        Me.mskData1.mrTextType = CType(mrTextbox.mrTextbox.mrType.OnlyText, Integer)
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.Size = New System.Drawing.Size(65, 20)
        Me.mskData1.TabIndex = 1
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Up
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.FakeTriangle
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.WhatType = mrTextbox.mrTextbox.WhatKeyPress.OnlyNumber
        '
        'txtCodArticolo
        '
        Me.txtCodArticolo.AllowNegative = False
        Me.txtCodArticolo.AutoTab = False
        Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtCodArticolo.BP = False
        Me.txtCodArticolo.CMcopy = "Copia"
        Me.txtCodArticolo.CMcut = "Taglia"
        Me.txtCodArticolo.CMdel = "Cancella"
        Me.txtCodArticolo.CMpaste = "Incolla"
        Me.txtCodArticolo.CtlEnabled = True
        Me.txtCodArticolo.DecimalPlaces = 0
        Me.txtCodArticolo.DecimalSign = ","
        Me.txtCodArticolo.ErrorBeep = False
        Me.txtCodArticolo.Flash = False
        Me.txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.None_Renamed
        Me.txtCodArticolo.IsTextToBeSelected = False
        Me.txtCodArticolo.Location = New System.Drawing.Point(96, 49)
        Me.txtCodArticolo.MaxLength = 50
        Me.txtCodArticolo.MaxNumber = 0
        Me.txtCodArticolo.MinNumber = 0
        Me.txtCodArticolo.mrAlignment = CType(System.Windows.Forms.HorizontalAlignment.Left, Integer)
        Me.txtCodArticolo.mrAppearance = CType(mrTextbox.Appearance.Normal, Integer)
        Me.txtCodArticolo.mrBorderStyle = CType(System.Windows.Forms.BorderStyle.Fixed3D, Integer)
        Me.txtCodArticolo.mrTextType = CType(mrTextbox.mrTextbox.mrType.OnlyText, Integer)
        Me.txtCodArticolo.Name = "txtCodArticolo"
        Me.txtCodArticolo.NegativeAllowed = False
        Me.txtCodArticolo.NumericEmptyIsNotZero = False
        Me.txtCodArticolo.Range = False
        Me.txtCodArticolo.RangeMax = 0R
        Me.txtCodArticolo.RangeMin = 0R
        Me.txtCodArticolo.ShortcutsEnabled = False
        Me.txtCodArticolo.Size = New System.Drawing.Size(114, 20)
        Me.txtCodArticolo.TabIndex = 4
        Me.txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Up
        Me.txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.FakeTriangle
        Me.txtCodArticolo.ValidCharaters = ""
        Me.txtCodArticolo.WhatType = mrTextbox.mrTextbox.WhatKeyPress.OnlyNumber
        '
        'txtDeskArticolo
        '
        Me.txtDeskArticolo.AllowNegative = False
        Me.txtDeskArticolo.AutoTab = False
        Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtDeskArticolo.BP = False
        Me.txtDeskArticolo.CMcopy = "Copia"
        Me.txtDeskArticolo.CMcut = "Taglia"
        Me.txtDeskArticolo.CMdel = "Cancella"
        Me.txtDeskArticolo.CMpaste = "Incolla"
        Me.txtDeskArticolo.CtlEnabled = True
        Me.txtDeskArticolo.DecimalPlaces = 0
        Me.txtDeskArticolo.DecimalSign = ","
        Me.txtDeskArticolo.Enabled = False
        Me.txtDeskArticolo.ErrorBeep = False
        Me.txtDeskArticolo.Flash = False
        Me.txtDeskArticolo.InputType = mrTextbox.mrTextbox._IType.None_Renamed
        Me.txtDeskArticolo.IsTextToBeSelected = False
        Me.txtDeskArticolo.Location = New System.Drawing.Point(208, 49)
        Me.txtDeskArticolo.MaxLength = 50
        Me.txtDeskArticolo.MaxNumber = 0
        Me.txtDeskArticolo.MinNumber = 0
        Me.txtDeskArticolo.mrAlignment = CType(System.Windows.Forms.HorizontalAlignment.Left, Integer)
        Me.txtDeskArticolo.mrAppearance = CType(mrTextbox.Appearance.Normal, Integer)
        Me.txtDeskArticolo.mrBorderStyle = CType(System.Windows.Forms.BorderStyle.Fixed3D, Integer)
        Me.txtDeskArticolo.mrTextType = CType(mrTextbox.mrTextbox.mrType.OnlyText, Integer)
        Me.txtDeskArticolo.Name = "txtDeskArticolo"
        Me.txtDeskArticolo.NegativeAllowed = False
        Me.txtDeskArticolo.NumericEmptyIsNotZero = False
        Me.txtDeskArticolo.Range = False
        Me.txtDeskArticolo.RangeMax = 0R
        Me.txtDeskArticolo.RangeMin = 0R
        Me.txtDeskArticolo.ShortcutsEnabled = False
        Me.txtDeskArticolo.Size = New System.Drawing.Size(265, 20)
        Me.txtDeskArticolo.TabIndex = 5
        Me.txtDeskArticolo.TabStop = False
        Me.txtDeskArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Up
        Me.txtDeskArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.FakeTriangle
        Me.txtDeskArticolo.ValidCharaters = ""
        Me.txtDeskArticolo.WhatType = mrTextbox.mrTextbox.WhatKeyPress.OnlyNumber
        '
        'txtCliente
        '
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = "Copia"
        Me.txtCliente.CMcut = "Taglia"
        Me.txtCliente.CMdel = "Cancella"
        Me.txtCliente.CMpaste = "Incolla"
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = ","
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.None_Renamed
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(96, 73)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = 0
        Me.txtCliente.MinNumber = 0
        Me.txtCliente.mrAlignment = CType(System.Windows.Forms.HorizontalAlignment.Left, Integer)
        Me.txtCliente.mrAppearance = CType(mrTextbox.Appearance.Normal, Integer)
        Me.txtCliente.mrBorderStyle = CType(System.Windows.Forms.BorderStyle.Fixed3D, Integer)
        Me.txtCliente.mrTextType = CType(mrTextbox.mrTextbox.mrType.OnlyText, Integer)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0R
        Me.txtCliente.RangeMin = 0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.Size = New System.Drawing.Size(70, 20)
        Me.txtCliente.TabIndex = 37
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Up
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.FakeTriangle
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.WhatType = mrTextbox.mrTextbox.WhatKeyPress.OnlyNumber
        '
        'mskDeskConto
        '
        Me.mskDeskConto.AllowNegative = False
        Me.mskDeskConto.AutoTab = False
        Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
        Me.mskDeskConto.BP = False
        Me.mskDeskConto.CMcopy = "Copia"
        Me.mskDeskConto.CMcut = "Taglia"
        Me.mskDeskConto.CMdel = "Cancella"
        Me.mskDeskConto.CMpaste = "Incolla"
        Me.mskDeskConto.CtlEnabled = True
        Me.mskDeskConto.DecimalPlaces = 0
        Me.mskDeskConto.DecimalSign = ","
        Me.mskDeskConto.Enabled = False
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.None_Renamed
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(168, 73)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = 0
        Me.mskDeskConto.MinNumber = 0
        Me.mskDeskConto.mrAlignment = CType(System.Windows.Forms.HorizontalAlignment.Left, Integer)
        Me.mskDeskConto.mrAppearance = CType(mrTextbox.Appearance.Normal, Integer)
        Me.mskDeskConto.mrBorderStyle = CType(System.Windows.Forms.BorderStyle.Fixed3D, Integer)
        Me.mskDeskConto.mrTextType = CType(mrTextbox.mrTextbox.mrType.OnlyText, Integer)
        Me.mskDeskConto.Name = "mskDeskConto"
        Me.mskDeskConto.NegativeAllowed = False
        Me.mskDeskConto.NumericEmptyIsNotZero = False
        Me.mskDeskConto.Range = False
        Me.mskDeskConto.RangeMax = 0R
        Me.mskDeskConto.RangeMin = 0R
        Me.mskDeskConto.ShortcutsEnabled = False
        Me.mskDeskConto.Size = New System.Drawing.Size(305, 20)
        Me.mskDeskConto.TabIndex = 38
        Me.mskDeskConto.TabStop = False
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Up
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.FakeTriangle
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.WhatType = mrTextbox.mrTextbox.WhatKeyPress.OnlyNumber
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(24, 77)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(65, 17)
        Me.lblConto.TabIndex = 39
        Me.lblConto.Text = "Cod Conto:"
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(73, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Codice Articolo"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(160, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Al"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Data"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 511)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(911, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 15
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(75, 22)
        Me._StatusBar1_Panel1.Text = "      "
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(81, 22)
        Me._StatusBar1_Panel3.Text = "Prestazioni"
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(54, 22)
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
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXLS.Location = New System.Drawing.Point(12, 93)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(86, 29)
        Me.cmdXLS.TabIndex = 17
        Me.cmdXLS.Text = "Excel TGA"
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'gridRegIVA
        '
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DecimalSeparator = ","
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridRegIVA.DefaultCellStyle = DataGridViewCellStyle5
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(4, 165)
        Me.gridRegIVA.Name = "gridRegIVA"
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(907, 339)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 0
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 250)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(885, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 29
        Me.ProgressBar.Value = 100
        Me.ProgressBar.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("MS Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(12, 282)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(285, 17)
        Me.labelfondo.TabIndex = 31
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("MS Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(12, 233)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(285, 17)
        Me.labeltop.TabIndex = 30
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(911, 533)
        Me.Controls.Add(Me.gridRegIVA)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.FrameOption)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VatRegisterForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "."
        Me.FrameOption.ResumeLayout(False)
        Me.FrameOption.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
