Namespace AccountCodes
Partial Friend Class AccountCodeForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		_components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountCodeForm))
        Me.HintToolTips = New System.Windows.Forms.ToolTip(Me._components)
        Me.chkSoloScritture = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkEscludi600 = New System.Windows.Forms.CheckBox()
        Me.chkEscludi700 = New System.Windows.Forms.CheckBox()
        Me.frameSemplice = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtAnno = New mrTextbox.mrTextbox()
        Me.txtCartella = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtDataReg = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtCodice = New mrTextbox.mrTextbox()
        Me.txtDeskContoMain = New mrTextbox.mrTextbox()
        Me.txtDescrizione0 = New mrTextbox.mrTextbox()
        Me.txtDescrizione1 = New mrTextbox.mrTextbox()
        Me.txtCodPerdite = New mrTextbox.mrTextbox()
        Me.txtDeskPerdite = New mrTextbox.mrTextbox()
        Me.txtCodUtili = New mrTextbox.mrTextbox()
        Me.txtDeskUtili = New mrTextbox.mrTextbox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.txtDescrizione = New mrTextbox.mrTextbox()
        Me.frameSemplice.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSoloScritture
        '
        Me.chkSoloScritture.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloScritture.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloScritture.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkSoloScritture.Location = New System.Drawing.Point(11, 227)
        Me.chkSoloScritture.Name = "chkSoloScritture"
        Me.chkSoloScritture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloScritture.Size = New System.Drawing.Size(446, 19)
        Me.chkSoloScritture.TabIndex = 40
        Me.chkSoloScritture.Text = "Scritture a Credito e Debito dei Conti selezionati sul Partitario"
        Me.HintToolTips.SetToolTip(Me.chkSoloScritture, "Pagamento dell'imposta sostitutiva")
        Me.chkSoloScritture.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(679, 304)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(89, 43)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTips.SetToolTip(Me.cmdOK, "Conferma")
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
        Me.cmdCancel.Location = New System.Drawing.Point(584, 304)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 43)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "ESC"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTips.SetToolTip(Me.cmdCancel, "ESC")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'chkEscludi600
        '
        Me.chkEscludi600.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludi600.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludi600.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkEscludi600.Location = New System.Drawing.Point(11, 172)
        Me.chkEscludi600.Name = "chkEscludi600"
        Me.chkEscludi600.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludi600.Size = New System.Drawing.Size(282, 22)
        Me.chkEscludi600.TabIndex = 42
        Me.chkEscludi600.Text = "Escludi Perdite d'Esercizio"
        Me.HintToolTips.SetToolTip(Me.chkEscludi600, "Pagamento dell'imposta sostitutiva")
        Me.chkEscludi600.UseVisualStyleBackColor = False
        '
        'chkEscludi700
        '
        Me.chkEscludi700.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludi700.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludi700.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkEscludi700.Location = New System.Drawing.Point(11, 199)
        Me.chkEscludi700.Name = "chkEscludi700"
        Me.chkEscludi700.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludi700.Size = New System.Drawing.Size(282, 22)
        Me.chkEscludi700.TabIndex = 43
        Me.chkEscludi700.Text = "Escludi Utili d'Esercizio"
        Me.HintToolTips.SetToolTip(Me.chkEscludi700, "Pagamento dell'imposta sostitutiva")
        Me.chkEscludi700.UseVisualStyleBackColor = False
        '
        'frameSemplice
        '
        Me.frameSemplice.BackColor = System.Drawing.Color.Transparent
        Me.frameSemplice.Controls.Add(Me.Label22)
        Me.frameSemplice.Controls.Add(Me.chkSoloScritture)
        Me.frameSemplice.Controls.Add(Me.Label19)
        Me.frameSemplice.Controls.Add(Me.Label18)
        Me.frameSemplice.Controls.Add(Me.Label17)
        Me.frameSemplice.Controls.Add(Me.Label16)
        Me.frameSemplice.Controls.Add(Me.Label15)
        Me.frameSemplice.Controls.Add(Me.Label14)
        Me.frameSemplice.Controls.Add(Me.Label13)
        Me.frameSemplice.Controls.Add(Me.Label12)
        Me.frameSemplice.Controls.Add(Me.Label11)
        Me.frameSemplice.Controls.Add(Me.Label10)
        Me.frameSemplice.Controls.Add(Me.Label9)
        Me.frameSemplice.Controls.Add(Me.Label8)
        Me.frameSemplice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.frameSemplice.Location = New System.Drawing.Point(8, 362)
        Me.frameSemplice.Name = "frameSemplice"
        Me.frameSemplice.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSemplice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSemplice.Size = New System.Drawing.Size(737, 252)
        Me.frameSemplice.TabIndex = 19
        Me.frameSemplice.TabStop = False
        Me.frameSemplice.Text = "Nota"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(8, 208)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(209, 17)
        Me.Label22.TabIndex = 41
        Me.Label22.Text = "Scritture rettificate solo se su Utile o Perdita"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(8, 192)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(537, 17)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "- Durante la prima chiusura, vengono rettificati anche gli Utili Portati a Nuovo."
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(8, 160)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(537, 17)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "- Il processo è reversibile: Annullando le scritture contabili è possibile recuper" & _
    "are le scritture originali dei movimenti reversibili."
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(8, 176)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(537, 17)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "- Il saldo dei Conti d'Esercizio è annullato solo se i Conti non vengono movimenta" & _
    "ti."
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(15, 144)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(537, 17)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "- L'Utile d'Esercizio viene anche destinato alla Riserva Legale."
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(15, 128)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(537, 17)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "- Se l'Esercizio precedente ha conseguito Utili accantonate di Riserva Legale, vie" & _
    "ne prima rettificata la Riserva."
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(15, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(537, 17)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "- L'Esercizio deve essere stato precedentemente chiuso, da una prima Chiusura."
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(15, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(537, 17)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "- L'importo dell'imposta sostitutiva va calcolato nella Nota Integrativa e regolar" & _
    "izzato sul conto indicato."
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(15, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(537, 17)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "- Utilizza la data corrente come Data di Sistemazione."
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(15, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(537, 17)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "- In automatico vengono eliminati i cespiti che sono stati completamente ammortiz" & _
    "zati."
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(15, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(537, 17)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "- Il processo è automatizzato solo per i cespiti presenti in elenco con aliquota n" & _
    "on sospesa."
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(15, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(625, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "- Il processo provvede ad automatizzare il calcolo delle quote e delle rettifiche " & _
    "da effettuare sull'Imposta di Bollo e le Spese Generali, a movimentare nuovamente"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(15, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(537, 17)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "- La data di sistemazione contabile non può essere inferiore alla data di blocco." & _
    ""
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.txtAnno)
        Me.Frame3.Controls.Add(Me.txtCartella)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 285)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(561, 73)
        Me.Frame3.TabIndex = 12
        Me.Frame3.TabStop = False
        '
        'txtAnno
        '
        Me.txtAnno.AllowEmptyDateTextValue = False
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = "&Copy"
        Me.txtAnno.CMcut = "Cut"
        Me.txtAnno.CMdel = "&Delete"
        Me.txtAnno.CMpaste = "&Paste"
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = ","
        Me.txtAnno.Enabled = False
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(144, 16)
        Me.txtAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MaxLength = 50
        Me.txtAnno.MaxNumber = 0L
        Me.txtAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MinNumber = 0L
        Me.txtAnno.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtAnno.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtAnno.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtAnno.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.NumericEmptyIsNotZero = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = 0.0R
        Me.txtAnno.RangeMin = 0.0R
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.ShowCalendar = False
        Me.txtAnno.Size = New System.Drawing.Size(33, 24)
        Me.txtAnno.TabIndex = 13
        Me.txtAnno.TabStop = False
        Me.txtAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtAnno.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtAnno.ValidCharaters = ""
        Me.txtAnno.Value = New Date(2024, 7, 10, 17, 9, 6, 180)
        Me.txtAnno.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtCartella
        '
        Me.txtCartella.AllowEmptyDateTextValue = False
        Me.txtCartella.AllowNegative = False
        Me.txtCartella.AutoTab = False
        Me.txtCartella.BorderColor = System.Drawing.Color.Black
        Me.txtCartella.BP = False
        Me.txtCartella.CMcopy = "&Copy"
        Me.txtCartella.CMcut = "Cut"
        Me.txtCartella.CMdel = "&Delete"
        Me.txtCartella.CMpaste = "&Paste"
        Me.txtCartella.CtlEnabled = True
        Me.txtCartella.DecimalPlaces = 0
        Me.txtCartella.DecimalSign = ","
        Me.txtCartella.Enabled = False
        Me.txtCartella.ErrorBeep = False
        Me.txtCartella.Flash = False
        Me.txtCartella.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtCartella.IsTextToBeSelected = False
        Me.txtCartella.Location = New System.Drawing.Point(144, 40)
        Me.txtCartella.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCartella.MaxLength = 50
        Me.txtCartella.MaxNumber = 0L
        Me.txtCartella.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCartella.MinNumber = 0L
        Me.txtCartella.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtCartella.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtCartella.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtCartella.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtCartella.Name = "txtCartella"
        Me.txtCartella.NegativeAllowed = False
        Me.txtCartella.NumericEmptyIsNotZero = False
        Me.txtCartella.Range = False
        Me.txtCartella.RangeMax = 0.0R
        Me.txtCartella.RangeMin = 0.0R
        Me.txtCartella.ShortcutsEnabled = False
        Me.txtCartella.ShowCalendar = False
        Me.txtCartella.Size = New System.Drawing.Size(402, 24)
        Me.txtCartella.TabIndex = 16
        Me.txtCartella.TabStop = False
        Me.txtCartella.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCartella.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCartella.ValidCharaters = ""
        Me.txtCartella.Value = New Date(2024, 7, 10, 17, 9, 6, 184)
        Me.txtCartella.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(15, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(129, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Cartella Documentale"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(137, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Annualità"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 619)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(784, 22)
        Me.StatusBar1.TabIndex = 10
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(144, 22)
        Me._StatusBar1_Panel1.Spring = True
        Me._StatusBar1_Panel1.Text = "UTENTE"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(144, 22)
        Me._StatusBar1_Panel3.Spring = True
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(144, 22)
        Me._StatusBar1_Panel4.Spring = True
        Me._StatusBar1_Panel4.Text = "CONN"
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(144, 22)
        Me._StatusBar1_Panel6.Spring = True
        Me._StatusBar1_Panel6.Text = "WORK STATUS"
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.txtDataReg)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(225, 49)
        Me.Frame2.TabIndex = 8
        Me.Frame2.TabStop = False
        '
        'txtDataReg
        '
        Me.txtDataReg.AllowEmptyDateTextValue = False
        Me.txtDataReg.AllowNegative = False
        Me.txtDataReg.AutoTab = False
        Me.txtDataReg.BorderColor = System.Drawing.Color.Black
        Me.txtDataReg.BP = True
        Me.txtDataReg.CMcopy = "&Copy"
        Me.txtDataReg.CMcut = "Cut"
        Me.txtDataReg.CMdel = "&Delete"
        Me.txtDataReg.CMpaste = "&Paste"
        Me.txtDataReg.CtlEnabled = True
        Me.txtDataReg.DecimalPlaces = 0
        Me.txtDataReg.DecimalSign = ","
        Me.txtDataReg.ErrorBeep = True
        Me.txtDataReg.Flash = False
        Me.txtDataReg.InputType = mrTextbox.mrTextbox._IType.Alphanumeric_And_additional_characters_Input
        Me.txtDataReg.IsTextToBeSelected = False
        Me.txtDataReg.Location = New System.Drawing.Point(116, 16)
        Me.txtDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataReg.MaxLength = 10
        Me.txtDataReg.MaxNumber = 0L
        Me.txtDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataReg.MinNumber = 0L
        Me.txtDataReg.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDataReg.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDataReg.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDataReg.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDate
        Me.txtDataReg.Name = "txtDataReg"
        Me.txtDataReg.NegativeAllowed = False
        Me.txtDataReg.NumericEmptyIsNotZero = False
        Me.txtDataReg.Range = False
        Me.txtDataReg.RangeMax = 0.0R
        Me.txtDataReg.RangeMin = 0.0R
        Me.txtDataReg.ShortcutsEnabled = False
        Me.txtDataReg.ShowCalendar = True
        Me.txtDataReg.Size = New System.Drawing.Size(103, 24)
        Me.txtDataReg.TabIndex = 4
        Me.txtDataReg.Text = "19/01/2024"
        Me.txtDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDataReg.ValidCharaters = ""
        Me.txtDataReg.Value = New Date(2024, 1, 19, 0, 0, 0, 0)
        Me.txtDataReg.WhatType = mrTextbox.mrTextbox.String_Constants.DATA
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(107, 19)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Data Registrazione"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkEscludi700)
        Me.Frame1.Controls.Add(Me.chkEscludi600)
        Me.Frame1.Controls.Add(Me.txtCodice)
        Me.Frame1.Controls.Add(Me.txtDeskContoMain)
        Me.Frame1.Controls.Add(Me.txtDescrizione0)
        Me.Frame1.Controls.Add(Me.txtDescrizione1)
        Me.Frame1.Controls.Add(Me.txtCodPerdite)
        Me.Frame1.Controls.Add(Me.txtDeskPerdite)
        Me.Frame1.Controls.Add(Me.txtCodUtili)
        Me.Frame1.Controls.Add(Me.txtDeskUtili)
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Frame1.Controls.Add(Me.Label20)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 54)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(755, 229)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Parametri"
        '
        'txtCodice
        '
        Me.txtCodice.AllowEmptyDateTextValue = False
        Me.txtCodice.AllowNegative = False
        Me.txtCodice.AutoTab = False
        Me.txtCodice.BorderColor = System.Drawing.Color.Black
        Me.txtCodice.BP = False
        Me.txtCodice.CMcopy = "&Copy"
        Me.txtCodice.CMcut = "Cut"
        Me.txtCodice.CMdel = "&Delete"
        Me.txtCodice.CMpaste = "&Paste"
        Me.txtCodice.CtlEnabled = True
        Me.txtCodice.DecimalPlaces = 0
        Me.txtCodice.DecimalSign = ","
        Me.txtCodice.ErrorBeep = False
        Me.txtCodice.Flash = False
        Me.txtCodice.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtCodice.IsTextToBeSelected = False
        Me.txtCodice.Location = New System.Drawing.Point(204, 24)
        Me.txtCodice.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodice.MaxLength = 7
        Me.txtCodice.MaxNumber = 0L
        Me.txtCodice.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodice.MinNumber = 0L
        Me.txtCodice.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtCodice.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtCodice.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtCodice.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.NegativeAllowed = False
        Me.txtCodice.NumericEmptyIsNotZero = False
        Me.txtCodice.Range = False
        Me.txtCodice.RangeMax = 0.0R
        Me.txtCodice.RangeMin = 0.0R
        Me.txtCodice.ShortcutsEnabled = False
        Me.txtCodice.ShowCalendar = False
        Me.txtCodice.Size = New System.Drawing.Size(64, 20)
        Me.txtCodice.TabIndex = 5
        Me.txtCodice.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCodice.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodice.ValidCharaters = ""
        Me.txtCodice.Value = New Date(2024, 7, 10, 17, 9, 6, 211)
        Me.txtCodice.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtDeskContoMain
        '
        Me.txtDeskContoMain.AllowEmptyDateTextValue = False
        Me.txtDeskContoMain.AllowNegative = False
        Me.txtDeskContoMain.AutoTab = False
        Me.txtDeskContoMain.BorderColor = System.Drawing.Color.Black
        Me.txtDeskContoMain.BP = False
        Me.txtDeskContoMain.CMcopy = "&Copy"
        Me.txtDeskContoMain.CMcut = "Cut"
        Me.txtDeskContoMain.CMdel = "&Delete"
        Me.txtDeskContoMain.CMpaste = "&Paste"
        Me.txtDeskContoMain.CtlEnabled = True
        Me.txtDeskContoMain.DecimalPlaces = 0
        Me.txtDeskContoMain.DecimalSign = ","
        Me.txtDeskContoMain.Enabled = False
        Me.txtDeskContoMain.ErrorBeep = False
        Me.txtDeskContoMain.Flash = False
        Me.txtDeskContoMain.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtDeskContoMain.IsTextToBeSelected = False
        Me.txtDeskContoMain.Location = New System.Drawing.Point(272, 24)
        Me.txtDeskContoMain.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskContoMain.MaxLength = 50
        Me.txtDeskContoMain.MaxNumber = 0L
        Me.txtDeskContoMain.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskContoMain.MinNumber = 0L
        Me.txtDeskContoMain.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDeskContoMain.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDeskContoMain.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDeskContoMain.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtDeskContoMain.Name = "txtDeskContoMain"
        Me.txtDeskContoMain.NegativeAllowed = False
        Me.txtDeskContoMain.NumericEmptyIsNotZero = False
        Me.txtDeskContoMain.Range = False
        Me.txtDeskContoMain.RangeMax = 0.0R
        Me.txtDeskContoMain.RangeMin = 0.0R
        Me.txtDeskContoMain.ReadOnly = True
        Me.txtDeskContoMain.ShortcutsEnabled = False
        Me.txtDeskContoMain.ShowCalendar = False
        Me.txtDeskContoMain.Size = New System.Drawing.Size(369, 20)
        Me.txtDeskContoMain.TabIndex = 11
        Me.txtDeskContoMain.TabStop = False
        Me.txtDeskContoMain.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDeskContoMain.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskContoMain.ValidCharaters = ""
        Me.txtDeskContoMain.Value = New Date(2024, 7, 10, 17, 9, 6, 216)
        Me.txtDeskContoMain.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtDescrizione0
        '
        Me.txtDescrizione0.AllowEmptyDateTextValue = False
        Me.txtDescrizione0.AllowNegative = False
        Me.txtDescrizione0.AutoTab = False
        Me.txtDescrizione0.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizione0.BP = False
        Me.txtDescrizione0.CMcopy = "&Copy"
        Me.txtDescrizione0.CMcut = "Cut"
        Me.txtDescrizione0.CMdel = "&Delete"
        Me.txtDescrizione0.CMpaste = "&Paste"
        Me.txtDescrizione0.CtlEnabled = True
        Me.txtDescrizione0.DecimalPlaces = 0
        Me.txtDescrizione0.DecimalSign = ","
        Me.txtDescrizione0.Enabled = False
        Me.txtDescrizione0.ErrorBeep = False
        Me.txtDescrizione0.Flash = False
        Me.txtDescrizione0.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtDescrizione0.IsTextToBeSelected = False
        Me.txtDescrizione0.Location = New System.Drawing.Point(272, 56)
        Me.txtDescrizione0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione0.MaxLength = 50
        Me.txtDescrizione0.MaxNumber = 0L
        Me.txtDescrizione0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione0.MinNumber = 0L
        Me.txtDescrizione0.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDescrizione0.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDescrizione0.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDescrizione0.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtDescrizione0.Name = "txtDescrizione0"
        Me.txtDescrizione0.NegativeAllowed = False
        Me.txtDescrizione0.NumericEmptyIsNotZero = False
        Me.txtDescrizione0.Range = False
        Me.txtDescrizione0.RangeMax = 0.0R
        Me.txtDescrizione0.RangeMin = 0.0R
        Me.txtDescrizione0.ReadOnly = True
        Me.txtDescrizione0.ShortcutsEnabled = False
        Me.txtDescrizione0.ShowCalendar = False
        Me.txtDescrizione0.Size = New System.Drawing.Size(409, 20)
        Me.txtDescrizione0.TabIndex = 0
        Me.txtDescrizione0.TabStop = False
        Me.txtDescrizione0.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDescrizione0.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDescrizione0.ValidCharaters = ""
        Me.txtDescrizione0.Value = New Date(2024, 7, 10, 17, 9, 6, 220)
        Me.txtDescrizione0.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtDescrizione1
        '
        Me.txtDescrizione1.AllowEmptyDateTextValue = False
        Me.txtDescrizione1.AllowNegative = False
        Me.txtDescrizione1.AutoTab = False
        Me.txtDescrizione1.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizione1.BP = False
        Me.txtDescrizione1.CMcopy = "&Copy"
        Me.txtDescrizione1.CMcut = "Cut"
        Me.txtDescrizione1.CMdel = "&Delete"
        Me.txtDescrizione1.CMpaste = "&Paste"
        Me.txtDescrizione1.CtlEnabled = True
        Me.txtDescrizione1.DecimalPlaces = 0
        Me.txtDescrizione1.DecimalSign = ","
        Me.txtDescrizione1.Enabled = False
        Me.txtDescrizione1.ErrorBeep = False
        Me.txtDescrizione1.Flash = False
        Me.txtDescrizione1.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtDescrizione1.IsTextToBeSelected = False
        Me.txtDescrizione1.Location = New System.Drawing.Point(272, 80)
        Me.txtDescrizione1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione1.MaxLength = 50
        Me.txtDescrizione1.MaxNumber = 0L
        Me.txtDescrizione1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione1.MinNumber = 0L
        Me.txtDescrizione1.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDescrizione1.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDescrizione1.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDescrizione1.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtDescrizione1.Name = "txtDescrizione1"
        Me.txtDescrizione1.NegativeAllowed = False
        Me.txtDescrizione1.NumericEmptyIsNotZero = False
        Me.txtDescrizione1.Range = False
        Me.txtDescrizione1.RangeMax = 0.0R
        Me.txtDescrizione1.RangeMin = 0.0R
        Me.txtDescrizione1.ReadOnly = True
        Me.txtDescrizione1.ShortcutsEnabled = False
        Me.txtDescrizione1.ShowCalendar = False
        Me.txtDescrizione1.Size = New System.Drawing.Size(409, 20)
        Me.txtDescrizione1.TabIndex = 1
        Me.txtDescrizione1.TabStop = False
        Me.txtDescrizione1.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDescrizione1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDescrizione1.ValidCharaters = ""
        Me.txtDescrizione1.Value = New Date(2024, 7, 10, 17, 9, 6, 223)
        Me.txtDescrizione1.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtCodPerdite
        '
        Me.txtCodPerdite.AllowEmptyDateTextValue = False
        Me.txtCodPerdite.AllowNegative = False
        Me.txtCodPerdite.AutoTab = False
        Me.txtCodPerdite.BorderColor = System.Drawing.Color.Black
        Me.txtCodPerdite.BP = False
        Me.txtCodPerdite.CMcopy = "&Copy"
        Me.txtCodPerdite.CMcut = "Cut"
        Me.txtCodPerdite.CMdel = "&Delete"
        Me.txtCodPerdite.CMpaste = "&Paste"
        Me.txtCodPerdite.CtlEnabled = True
        Me.txtCodPerdite.DecimalPlaces = 0
        Me.txtCodPerdite.DecimalSign = ","
        Me.txtCodPerdite.ErrorBeep = False
        Me.txtCodPerdite.Flash = False
        Me.txtCodPerdite.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtCodPerdite.IsTextToBeSelected = False
        Me.txtCodPerdite.Location = New System.Drawing.Point(204, 112)
        Me.txtCodPerdite.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodPerdite.MaxLength = 7
        Me.txtCodPerdite.MaxNumber = 0L
        Me.txtCodPerdite.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodPerdite.MinNumber = 0L
        Me.txtCodPerdite.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtCodPerdite.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtCodPerdite.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtCodPerdite.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtCodPerdite.Name = "txtCodPerdite"
        Me.txtCodPerdite.NegativeAllowed = False
        Me.txtCodPerdite.NumericEmptyIsNotZero = False
        Me.txtCodPerdite.Range = False
        Me.txtCodPerdite.RangeMax = 0.0R
        Me.txtCodPerdite.RangeMin = 0.0R
        Me.txtCodPerdite.ShortcutsEnabled = False
        Me.txtCodPerdite.ShowCalendar = False
        Me.txtCodPerdite.Size = New System.Drawing.Size(64, 20)
        Me.txtCodPerdite.TabIndex = 33
        Me.txtCodPerdite.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCodPerdite.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodPerdite.ValidCharaters = ""
        Me.txtCodPerdite.Value = New Date(2024, 7, 10, 17, 9, 6, 226)
        Me.txtCodPerdite.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtDeskPerdite
        '
        Me.txtDeskPerdite.AllowEmptyDateTextValue = False
        Me.txtDeskPerdite.AllowNegative = False
        Me.txtDeskPerdite.AutoTab = False
        Me.txtDeskPerdite.BorderColor = System.Drawing.Color.Black
        Me.txtDeskPerdite.BP = False
        Me.txtDeskPerdite.CMcopy = "&Copy"
        Me.txtDeskPerdite.CMcut = "Cut"
        Me.txtDeskPerdite.CMdel = "&Delete"
        Me.txtDeskPerdite.CMpaste = "&Paste"
        Me.txtDeskPerdite.CtlEnabled = True
        Me.txtDeskPerdite.DecimalPlaces = 0
        Me.txtDeskPerdite.DecimalSign = ","
        Me.txtDeskPerdite.Enabled = False
        Me.txtDeskPerdite.ErrorBeep = False
        Me.txtDeskPerdite.Flash = False
        Me.txtDeskPerdite.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtDeskPerdite.IsTextToBeSelected = False
        Me.txtDeskPerdite.Location = New System.Drawing.Point(272, 112)
        Me.txtDeskPerdite.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskPerdite.MaxLength = 50
        Me.txtDeskPerdite.MaxNumber = 0L
        Me.txtDeskPerdite.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskPerdite.MinNumber = 0L
        Me.txtDeskPerdite.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDeskPerdite.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDeskPerdite.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDeskPerdite.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtDeskPerdite.Name = "txtDeskPerdite"
        Me.txtDeskPerdite.NegativeAllowed = False
        Me.txtDeskPerdite.NumericEmptyIsNotZero = False
        Me.txtDeskPerdite.Range = False
        Me.txtDeskPerdite.RangeMax = 0.0R
        Me.txtDeskPerdite.RangeMin = 0.0R
        Me.txtDeskPerdite.ReadOnly = True
        Me.txtDeskPerdite.ShortcutsEnabled = False
        Me.txtDeskPerdite.ShowCalendar = False
        Me.txtDeskPerdite.Size = New System.Drawing.Size(369, 20)
        Me.txtDeskPerdite.TabIndex = 34
        Me.txtDeskPerdite.TabStop = False
        Me.txtDeskPerdite.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDeskPerdite.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskPerdite.ValidCharaters = ""
        Me.txtDeskPerdite.Value = New Date(2024, 7, 10, 17, 9, 6, 231)
        Me.txtDeskPerdite.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtCodUtili
        '
        Me.txtCodUtili.AllowEmptyDateTextValue = False
        Me.txtCodUtili.AllowNegative = False
        Me.txtCodUtili.AutoTab = False
        Me.txtCodUtili.BorderColor = System.Drawing.Color.Black
        Me.txtCodUtili.BP = False
        Me.txtCodUtili.CMcopy = "&Copy"
        Me.txtCodUtili.CMcut = "Cut"
        Me.txtCodUtili.CMdel = "&Delete"
        Me.txtCodUtili.CMpaste = "&Paste"
        Me.txtCodUtili.CtlEnabled = True
        Me.txtCodUtili.DecimalPlaces = 0
        Me.txtCodUtili.DecimalSign = ","
        Me.txtCodUtili.ErrorBeep = False
        Me.txtCodUtili.Flash = False
        Me.txtCodUtili.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtCodUtili.IsTextToBeSelected = False
        Me.txtCodUtili.Location = New System.Drawing.Point(204, 136)
        Me.txtCodUtili.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodUtili.MaxLength = 7
        Me.txtCodUtili.MaxNumber = 0L
        Me.txtCodUtili.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodUtili.MinNumber = 0L
        Me.txtCodUtili.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtCodUtili.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtCodUtili.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtCodUtili.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtCodUtili.Name = "txtCodUtili"
        Me.txtCodUtili.NegativeAllowed = False
        Me.txtCodUtili.NumericEmptyIsNotZero = False
        Me.txtCodUtili.Range = False
        Me.txtCodUtili.RangeMax = 0.0R
        Me.txtCodUtili.RangeMin = 0.0R
        Me.txtCodUtili.ShortcutsEnabled = False
        Me.txtCodUtili.ShowCalendar = False
        Me.txtCodUtili.Size = New System.Drawing.Size(64, 20)
        Me.txtCodUtili.TabIndex = 35
        Me.txtCodUtili.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCodUtili.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodUtili.ValidCharaters = ""
        Me.txtCodUtili.Value = New Date(2024, 7, 10, 17, 9, 6, 234)
        Me.txtCodUtili.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'txtDeskUtili
        '
        Me.txtDeskUtili.AllowEmptyDateTextValue = False
        Me.txtDeskUtili.AllowNegative = False
        Me.txtDeskUtili.AutoTab = False
        Me.txtDeskUtili.BorderColor = System.Drawing.Color.Black
        Me.txtDeskUtili.BP = False
        Me.txtDeskUtili.CMcopy = "&Copy"
        Me.txtDeskUtili.CMcut = "Cut"
        Me.txtDeskUtili.CMdel = "&Delete"
        Me.txtDeskUtili.CMpaste = "&Paste"
        Me.txtDeskUtili.CtlEnabled = True
        Me.txtDeskUtili.DecimalPlaces = 0
        Me.txtDeskUtili.DecimalSign = ","
        Me.txtDeskUtili.Enabled = False
        Me.txtDeskUtili.ErrorBeep = False
        Me.txtDeskUtili.Flash = False
        Me.txtDeskUtili.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtDeskUtili.IsTextToBeSelected = False
        Me.txtDeskUtili.Location = New System.Drawing.Point(272, 136)
        Me.txtDeskUtili.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskUtili.MaxLength = 50
        Me.txtDeskUtili.MaxNumber = 0L
        Me.txtDeskUtili.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskUtili.MinNumber = 0L
        Me.txtDeskUtili.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDeskUtili.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDeskUtili.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDeskUtili.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtDeskUtili.Name = "txtDeskUtili"
        Me.txtDeskUtili.NegativeAllowed = False
        Me.txtDeskUtili.NumericEmptyIsNotZero = False
        Me.txtDeskUtili.Range = False
        Me.txtDeskUtili.RangeMax = 0.0R
        Me.txtDeskUtili.RangeMin = 0.0R
        Me.txtDeskUtili.ReadOnly = True
        Me.txtDeskUtili.ShortcutsEnabled = False
        Me.txtDeskUtili.ShowCalendar = False
        Me.txtDeskUtili.Size = New System.Drawing.Size(369, 20)
        Me.txtDeskUtili.TabIndex = 36
        Me.txtDeskUtili.TabStop = False
        Me.txtDeskUtili.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDeskUtili.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskUtili.ValidCharaters = ""
        Me.txtDeskUtili.Value = New Date(2024, 7, 10, 17, 9, 6, 241)
        Me.txtDeskUtili.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(22, 139)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(183, 17)
        Me.Label21.TabIndex = 38
        Me.Label21.Text = "Cod. Utili d'Esercizio"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(22, 115)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(183, 17)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "Cod. Perdite d'Esercizio"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(264, 17)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Descrizione Contropartita Capitale"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(264, 17)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Contropartita Capitale"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(116, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(89, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Contropartita"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTitolo.Location = New System.Drawing.Point(238, 15)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo.Size = New System.Drawing.Size(497, 36)
        Me.lblTitolo.TabIndex = 28
        Me.lblTitolo.Text = "Creazione Movimenti su: Conto I.S. e Conti Effettivi"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDescrizione
        '
        Me.txtDescrizione.AllowEmptyDateTextValue = False
        Me.txtDescrizione.AllowNegative = False
        Me.txtDescrizione.AutoTab = False
        Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizione.BP = False
        Me.txtDescrizione.CMcopy = "&Copy"
        Me.txtDescrizione.CMcut = "Cut"
        Me.txtDescrizione.CMdel = "&Delete"
        Me.txtDescrizione.CMpaste = "&Paste"
        Me.txtDescrizione.CtlEnabled = True
        Me.txtDescrizione.DecimalPlaces = 0
        Me.txtDescrizione.DecimalSign = ","
        Me.txtDescrizione.ErrorBeep = False
        Me.txtDescrizione.Flash = False
        Me.txtDescrizione.InputType = mrTextbox.mrTextbox._IType.String_Input
        Me.txtDescrizione.IsTextToBeSelected = False
        Me.txtDescrizione.Location = New System.Drawing.Point(0, 0)
        Me.txtDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione.MaxLength = 50
        Me.txtDescrizione.MaxNumber = 0L
        Me.txtDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione.MinNumber = 0L
        Me.txtDescrizione.mrAlignment = mrTextbox.mrTextbox._AlignmentConstants.mrLeft
        Me.txtDescrizione.mrAppearance = mrTextbox.mrTextbox._AppearanceConstants.mrIsDefault
        Me.txtDescrizione.mrBorderStyle = mrTextbox.mrTextbox._BorderConstants.mrBorder3D
        Me.txtDescrizione.mrTextType = mrTextbox.mrTextbox._TextConstants.mrDefault
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.NegativeAllowed = False
        Me.txtDescrizione.NumericEmptyIsNotZero = False
        Me.txtDescrizione.Range = False
        Me.txtDescrizione.RangeMax = 0.0R
        Me.txtDescrizione.RangeMin = 0.0R
        Me.txtDescrizione.ShortcutsEnabled = False
        Me.txtDescrizione.ShowCalendar = False
        Me.txtDescrizione.Size = New System.Drawing.Size(100, 20)
        Me.txtDescrizione.TabIndex = 0
        Me.txtDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDescrizione.ValidCharaters = ""
        Me.txtDescrizione.Value = New Date(2024, 7, 10, 17, 9, 6, 256)
        Me.txtDescrizione.WhatType = mrTextbox.mrTextbox.String_Constants.DEFAULT
        '
        'AccountCodeForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(784, 641)
        Me.Controls.Add(Me.frameSemplice)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.lblTitolo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(2, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountCodeForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Creazione Movimenti sui CEm"
        Me.frameSemplice.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
