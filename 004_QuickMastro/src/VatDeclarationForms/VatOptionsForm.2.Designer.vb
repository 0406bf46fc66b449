Namespace VatDeclarationForms
Partial Class VatOptionsForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatOptionsForm))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me._components)
        Me.chkPlafondMobile = New System.Windows.Forms.CheckBox
        Me.chkPlafondFisso = New System.Windows.Forms.CheckBox
        Me.CheckAnagraficaComune = New System.Windows.Forms.CheckBox
        Me.chkRegAgenzieViaggio = New System.Windows.Forms.CheckBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.FrameCreditoIVA = New System.Windows.Forms.GroupBox
        Me.txtCreditoIVAPrec = New mrTextbox.mrTextbox
        Me.lblHelpCredIVA = New System.Windows.Forms.Label
        Me.FrameOpzioni = New System.Windows.Forms.GroupBox
        Me.chkRegForfetarioAge = New System.Windows.Forms.CheckBox
        Me.FrameRegMarg = New System.Windows.Forms.GroupBox
        Me.txtAliqRegViaggi = New mrTextbox.mrTextbox
        Me.txtCreditoDiCosto = New mrTextbox.mrTextbox
        Me.Label10 = New System.Windows.Forms.Label
        Me.helpAgViaggi = New System.Windows.Forms.Label
        Me.LabelRegviaggi = New System.Windows.Forms.Label
        Me.chkRegMargGlob = New System.Windows.Forms.CheckBox
        Me.chkRegMargForf = New System.Windows.Forms.CheckBox
        Me.chkRegMargAnalit = New System.Windows.Forms.CheckBox
        Me.chkIVAFORFETTARIA = New System.Windows.Forms.CheckBox
        Me.chkVentilazione = New System.Windows.Forms.CheckBox
        Me.chkRegAgricoltori_1 = New System.Windows.Forms.CheckBox
        Me.chkIVAEsigDiff = New System.Windows.Forms.CheckBox
        Me.txtProrata = New mrTextbox.mrTextbox
        Me.lblHelpProrata = New System.Windows.Forms.Label
        Me._Label8_13 = New System.Windows.Forms.Label
        Me.chkSemplificata = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.chkAnnoSolare = New System.Windows.Forms.CheckBox
        Me.txtInizioAnno = New mrTextbox.mrTextbox
        Me.txtFineAnno = New mrTextbox.mrTextbox
        Me._Label8_65 = New System.Windows.Forms.Label
        Me._Label8_64 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.comboPianoConti = New System.Windows.Forms.ComboBox
        Me.comboPeriodoIVA = New System.Windows.Forms.ComboBox
        Me.comboRegIVA = New System.Windows.Forms.ComboBox
        Me.txtSiglaAZD = New mrTextbox.mrTextbox
        Me.txtDescriAZD = New mrTextbox.mrTextbox
        Me.txtAnno = New mrTextbox.mrTextbox
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.txtAnnoSelezione = New mrTextbox.mrTextbox
        Me.lblAnnoSelezione = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkAvanzate = New System.Windows.Forms.CheckBox
        Me.chkLargeProgNum = New System.Windows.Forms.CheckBox
        Me.chkLargeNumber = New System.Windows.Forms.CheckBox
        Me.FrameCreditoIVA.SuspendLayout()
        Me.FrameOpzioni.SuspendLayout()
        Me.FrameRegMarg.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkPlafondMobile
        '
        Me.chkPlafondMobile.BackColor = System.Drawing.Color.Transparent
        Me.chkPlafondMobile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPlafondMobile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPlafondMobile.ForeColor = System.Drawing.Color.Black
        Me.chkPlafondMobile.Location = New System.Drawing.Point(8, 78)
        Me.chkPlafondMobile.Name = "chkPlafondMobile"
        Me.chkPlafondMobile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPlafondMobile.Size = New System.Drawing.Size(105, 17)
        Me.chkPlafondMobile.TabIndex = 37
        Me.chkPlafondMobile.Text = "Plafond mobile"
        Me.ToolTipHelp.SetToolTip(Me.chkPlafondMobile, "Click to enable")
        Me.chkPlafondMobile.UseVisualStyleBackColor = False
        '
        'chkPlafondFisso
        '
        Me.chkPlafondFisso.BackColor = System.Drawing.Color.Transparent
        Me.chkPlafondFisso.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPlafondFisso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPlafondFisso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkPlafondFisso.Location = New System.Drawing.Point(8, 57)
        Me.chkPlafondFisso.Name = "chkPlafondFisso"
        Me.chkPlafondFisso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPlafondFisso.Size = New System.Drawing.Size(143, 18)
        Me.chkPlafondFisso.TabIndex = 36
        Me.chkPlafondFisso.Text = "Plafond fisso"
        Me.ToolTipHelp.SetToolTip(Me.chkPlafondFisso, "Click to disable")
        Me.chkPlafondFisso.UseVisualStyleBackColor = False
        '
        'CheckAnagraficaComune
        '
        Me.CheckAnagraficaComune.BackColor = System.Drawing.Color.Transparent
        Me.CheckAnagraficaComune.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAnagraficaComune.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAnagraficaComune.ForeColor = System.Drawing.Color.Black
        Me.CheckAnagraficaComune.Location = New System.Drawing.Point(246, 177)
        Me.CheckAnagraficaComune.Name = "CheckAnagraficaComune"
        Me.CheckAnagraficaComune.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAnagraficaComune.Size = New System.Drawing.Size(265, 20)
        Me.CheckAnagraficaComune.TabIndex = 26
        Me.CheckAnagraficaComune.Text = "Banca dati comune"
        Me.ToolTipHelp.SetToolTip(Me.CheckAnagraficaComune, "La banca dati rimane la stessa ogni nuovo esercizio")
        Me.CheckAnagraficaComune.UseVisualStyleBackColor = False
        '
        'chkRegAgenzieViaggio
        '
        Me.chkRegAgenzieViaggio.BackColor = System.Drawing.Color.Transparent
        Me.chkRegAgenzieViaggio.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegAgenzieViaggio.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegAgenzieViaggio.ForeColor = System.Drawing.Color.Black
        Me.chkRegAgenzieViaggio.Location = New System.Drawing.Point(328, 68)
        Me.chkRegAgenzieViaggio.Name = "chkRegAgenzieViaggio"
        Me.chkRegAgenzieViaggio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegAgenzieViaggio.Size = New System.Drawing.Size(225, 17)
        Me.chkRegAgenzieViaggio.TabIndex = 23
        Me.chkRegAgenzieViaggio.Text = "Attiva regime agenzie di viaggio:"
        Me.ToolTipHelp.SetToolTip(Me.chkRegAgenzieViaggio, "Indica se l'Azienda segue il regime speciale delle agenzie di viaggio")
        Me.chkRegAgenzieViaggio.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOK.Location = New System.Drawing.Point(703, 538)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(87, 52)
        Me.cmdOK.TabIndex = 18
        Me.cmdOK.Text = "Salva"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHelp.SetToolTip(Me.cmdOK, "Dati azienda")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'FrameCreditoIVA
        '
        Me.FrameCreditoIVA.BackColor = System.Drawing.Color.Transparent
        Me.FrameCreditoIVA.Controls.Add(Me.txtCreditoIVAPrec)
        Me.FrameCreditoIVA.Controls.Add(Me.lblHelpCredIVA)
        Me.FrameCreditoIVA.ForeColor = System.Drawing.Color.Black
        Me.FrameCreditoIVA.Location = New System.Drawing.Point(568, 64)
        Me.FrameCreditoIVA.Name = "FrameCreditoIVA"
        Me.FrameCreditoIVA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCreditoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCreditoIVA.Size = New System.Drawing.Size(249, 89)
        Me.FrameCreditoIVA.TabIndex = 32
        Me.FrameCreditoIVA.TabStop = False
        Me.FrameCreditoIVA.Text = "Credito IVA dichiarazione precedente"
        '
        'txtCreditoIVAPrec
        '
        Me.txtCreditoIVAPrec.AllowEmptyDateTextValue = False
        Me.txtCreditoIVAPrec.AllowNegative = False
        Me.txtCreditoIVAPrec.AutoTab = False
        Me.txtCreditoIVAPrec.BorderColor = System.Drawing.Color.Black
        Me.txtCreditoIVAPrec.BP = False
        Me.txtCreditoIVAPrec.CMcopy = "Copia"
        Me.txtCreditoIVAPrec.CMcut = "Taglia"
        Me.txtCreditoIVAPrec.CMdel = "Cancella"
        Me.txtCreditoIVAPrec.CMpaste = "Incolla"
        Me.txtCreditoIVAPrec.CtlEnabled = True
        Me.txtCreditoIVAPrec.DecimalPlaces = 0
        Me.txtCreditoIVAPrec.DecimalSign = ","
        Me.txtCreditoIVAPrec.ErrorBeep = False
        Me.txtCreditoIVAPrec.Flash = False
        Me.txtCreditoIVAPrec.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtCreditoIVAPrec.IsTextToBeSelected = False
        Me.txtCreditoIVAPrec.Location = New System.Drawing.Point(72, 24)
        Me.txtCreditoIVAPrec.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCreditoIVAPrec.MaxLength = 12
        Me.txtCreditoIVAPrec.MaxNumber = 0
        Me.txtCreditoIVAPrec.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCreditoIVAPrec.MinNumber = 0
        Me.txtCreditoIVAPrec.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtCreditoIVAPrec.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtCreditoIVAPrec.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtCreditoIVAPrec.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtCreditoIVAPrec.Name = "txtCreditoIVAPrec"
        Me.txtCreditoIVAPrec.NegativeAllowed = False
        Me.txtCreditoIVAPrec.NumericEmptyIsNotZero = False
        Me.txtCreditoIVAPrec.Range = False
        Me.txtCreditoIVAPrec.RangeMax = 0
        Me.txtCreditoIVAPrec.RangeMin = 0
        Me.txtCreditoIVAPrec.ShortcutsEnabled = False
        Me.txtCreditoIVAPrec.ShowCalendar = False
        Me.txtCreditoIVAPrec.Size = New System.Drawing.Size(113, 20)
        Me.txtCreditoIVAPrec.TabIndex = 33
        Me.txtCreditoIVAPrec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCreditoIVAPrec.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCreditoIVAPrec.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtCreditoIVAPrec.ValidCharaters = ""
        Me.txtCreditoIVAPrec.Value = New Date(2024, 10, 16, 14, 23, 43, 454)
        Me.txtCreditoIVAPrec.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'lblHelpCredIVA
        '
        Me.lblHelpCredIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpCredIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpCredIVA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpCredIVA.ForeColor = System.Drawing.Color.Black
        Me.lblHelpCredIVA.Location = New System.Drawing.Point(8, 52)
        Me.lblHelpCredIVA.Name = "lblHelpCredIVA"
        Me.lblHelpCredIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpCredIVA.Size = New System.Drawing.Size(233, 30)
        Me.lblHelpCredIVA.TabIndex = 34
        Me.lblHelpCredIVA.Text = "(utilizzato per calcolare l'acconto IVA )"
        Me.lblHelpCredIVA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameOpzioni
        '
        Me.FrameOpzioni.BackColor = System.Drawing.Color.Transparent
        Me.FrameOpzioni.Controls.Add(Me.chkRegForfetarioAge)
        Me.FrameOpzioni.Controls.Add(Me.FrameRegMarg)
        Me.FrameOpzioni.Controls.Add(Me.chkRegMargGlob)
        Me.FrameOpzioni.Controls.Add(Me.chkRegMargForf)
        Me.FrameOpzioni.Controls.Add(Me.chkRegMargAnalit)
        Me.FrameOpzioni.Controls.Add(Me.chkIVAFORFETTARIA)
        Me.FrameOpzioni.Controls.Add(Me.chkPlafondMobile)
        Me.FrameOpzioni.Controls.Add(Me.chkPlafondFisso)
        Me.FrameOpzioni.Controls.Add(Me.chkVentilazione)
        Me.FrameOpzioni.Controls.Add(Me.chkRegAgenzieViaggio)
        Me.FrameOpzioni.Controls.Add(Me.chkRegAgricoltori_1)
        Me.FrameOpzioni.ForeColor = System.Drawing.Color.Black
        Me.FrameOpzioni.Location = New System.Drawing.Point(240, 225)
        Me.FrameOpzioni.Name = "FrameOpzioni"
        Me.FrameOpzioni.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOpzioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOpzioni.Size = New System.Drawing.Size(593, 209)
        Me.FrameOpzioni.TabIndex = 21
        Me.FrameOpzioni.TabStop = False
        Me.FrameOpzioni.Text = "Opzioni:"
        '
        'chkRegForfetarioAge
        '
        Me.chkRegForfetarioAge.BackColor = System.Drawing.Color.Transparent
        Me.chkRegForfetarioAge.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegForfetarioAge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegForfetarioAge.ForeColor = System.Drawing.Color.Black
        Me.chkRegForfetarioAge.Location = New System.Drawing.Point(8, 127)
        Me.chkRegForfetarioAge.Name = "chkRegForfetarioAge"
        Me.chkRegForfetarioAge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegForfetarioAge.Size = New System.Drawing.Size(305, 17)
        Me.chkRegForfetarioAge.TabIndex = 48
        Me.chkRegForfetarioAge.Text = "Regime forfetario IVA e sotto vantaggioso agenzie di viaggio"
        Me.chkRegForfetarioAge.UseVisualStyleBackColor = False
        '
        'FrameRegMarg
        '
        Me.FrameRegMarg.BackColor = System.Drawing.Color.Transparent
        Me.FrameRegMarg.Controls.Add(Me.txtAliqRegViaggi)
        Me.FrameRegMarg.Controls.Add(Me.txtCreditoDiCosto)
        Me.FrameRegMarg.Controls.Add(Me.Label10)
        Me.FrameRegMarg.Controls.Add(Me.helpAgViaggi)
        Me.FrameRegMarg.Controls.Add(Me.LabelRegviaggi)
        Me.FrameRegMarg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameRegMarg.Location = New System.Drawing.Point(328, 87)
        Me.FrameRegMarg.Name = "FrameRegMarg"
        Me.FrameRegMarg.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRegMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRegMarg.Size = New System.Drawing.Size(257, 117)
        Me.FrameRegMarg.TabIndex = 42
        Me.FrameRegMarg.TabStop = False
        '
        'txtAliqRegViaggi
        '
        Me.txtAliqRegViaggi.AllowEmptyDateTextValue = False
        Me.txtAliqRegViaggi.AllowNegative = False
        Me.txtAliqRegViaggi.AutoTab = False
        Me.txtAliqRegViaggi.BorderColor = System.Drawing.Color.Black
        Me.txtAliqRegViaggi.BP = False
        Me.txtAliqRegViaggi.CMcopy = "Copia"
        Me.txtAliqRegViaggi.CMcut = "Taglia"
        Me.txtAliqRegViaggi.CMdel = "Cancella"
        Me.txtAliqRegViaggi.CMpaste = "Incolla"
        Me.txtAliqRegViaggi.CtlEnabled = True
        Me.txtAliqRegViaggi.DecimalPlaces = 0
        Me.txtAliqRegViaggi.DecimalSign = ","
        Me.txtAliqRegViaggi.ErrorBeep = False
        Me.txtAliqRegViaggi.Flash = False
        Me.txtAliqRegViaggi.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtAliqRegViaggi.IsTextToBeSelected = False
        Me.txtAliqRegViaggi.Location = New System.Drawing.Point(200, 16)
        Me.txtAliqRegViaggi.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliqRegViaggi.MaxLength = 6
        Me.txtAliqRegViaggi.MaxNumber = 0
        Me.txtAliqRegViaggi.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliqRegViaggi.MinNumber = 0
        Me.txtAliqRegViaggi.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtAliqRegViaggi.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtAliqRegViaggi.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtAliqRegViaggi.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtAliqRegViaggi.Name = "txtAliqRegViaggi"
        Me.txtAliqRegViaggi.NegativeAllowed = False
        Me.txtAliqRegViaggi.NumericEmptyIsNotZero = False
        Me.txtAliqRegViaggi.Range = False
        Me.txtAliqRegViaggi.RangeMax = 0
        Me.txtAliqRegViaggi.RangeMin = 0
        Me.txtAliqRegViaggi.ShortcutsEnabled = False
        Me.txtAliqRegViaggi.ShowCalendar = False
        Me.txtAliqRegViaggi.Size = New System.Drawing.Size(50, 20)
        Me.txtAliqRegViaggi.TabIndex = 43
        Me.txtAliqRegViaggi.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtAliqRegViaggi.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtAliqRegViaggi.ValidCharaters = ""
        Me.txtAliqRegViaggi.Value = New Date(2024, 10, 16, 14, 23, 43, 495)
        Me.txtAliqRegViaggi.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'txtCreditoDiCosto
        '
        Me.txtCreditoDiCosto.AllowEmptyDateTextValue = False
        Me.txtCreditoDiCosto.AllowNegative = False
        Me.txtCreditoDiCosto.AutoTab = False
        Me.txtCreditoDiCosto.BorderColor = System.Drawing.Color.Black
        Me.txtCreditoDiCosto.BP = False
        Me.txtCreditoDiCosto.CMcopy = "Copia"
        Me.txtCreditoDiCosto.CMcut = "Taglia"
        Me.txtCreditoDiCosto.CMdel = "Cancella"
        Me.txtCreditoDiCosto.CMpaste = "Incolla"
        Me.txtCreditoDiCosto.CtlEnabled = True
        Me.txtCreditoDiCosto.DecimalPlaces = 0
        Me.txtCreditoDiCosto.DecimalSign = ","
        Me.txtCreditoDiCosto.ErrorBeep = False
        Me.txtCreditoDiCosto.Flash = False
        Me.txtCreditoDiCosto.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtCreditoDiCosto.IsTextToBeSelected = False
        Me.txtCreditoDiCosto.Location = New System.Drawing.Point(168, 48)
        Me.txtCreditoDiCosto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCreditoDiCosto.MaxLength = 12
        Me.txtCreditoDiCosto.MaxNumber = 0
        Me.txtCreditoDiCosto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCreditoDiCosto.MinNumber = 0
        Me.txtCreditoDiCosto.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtCreditoDiCosto.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtCreditoDiCosto.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtCreditoDiCosto.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtCreditoDiCosto.Name = "txtCreditoDiCosto"
        Me.txtCreditoDiCosto.NegativeAllowed = False
        Me.txtCreditoDiCosto.NumericEmptyIsNotZero = False
        Me.txtCreditoDiCosto.Range = False
        Me.txtCreditoDiCosto.RangeMax = 0
        Me.txtCreditoDiCosto.RangeMin = 0
        Me.txtCreditoDiCosto.ShortcutsEnabled = False
        Me.txtCreditoDiCosto.ShowCalendar = False
        Me.txtCreditoDiCosto.Size = New System.Drawing.Size(81, 20)
        Me.txtCreditoDiCosto.TabIndex = 44
        Me.txtCreditoDiCosto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCreditoDiCosto.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCreditoDiCosto.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtCreditoDiCosto.ValidCharaters = ""
        Me.txtCreditoDiCosto.Value = New Date(2024, 10, 16, 14, 23, 43, 499)
        Me.txtCreditoDiCosto.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(12, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(153, 33)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Credito di costo non semplificato al  (*)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'helpAgViaggi
        '
        Me.helpAgViaggi.BackColor = System.Drawing.Color.Transparent
        Me.helpAgViaggi.Cursor = System.Windows.Forms.Cursors.Default
        Me.helpAgViaggi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpAgViaggi.ForeColor = System.Drawing.Color.Black
        Me.helpAgViaggi.Location = New System.Drawing.Point(8, 80)
        Me.helpAgViaggi.Name = "helpAgViaggi"
        Me.helpAgViaggi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.helpAgViaggi.Size = New System.Drawing.Size(241, 33)
        Me.helpAgViaggi.TabIndex = 46
        Me.helpAgViaggi.Text = "(*) Necessario per la stima degli acconti IVA"
        Me.helpAgViaggi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelRegviaggi
        '
        Me.LabelRegviaggi.BackColor = System.Drawing.Color.Transparent
        Me.LabelRegviaggi.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRegviaggi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRegviaggi.ForeColor = System.Drawing.Color.Black
        Me.LabelRegviaggi.Location = New System.Drawing.Point(60, 21)
        Me.LabelRegviaggi.Name = "LabelRegviaggi"
        Me.LabelRegviaggi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRegviaggi.Size = New System.Drawing.Size(137, 17)
        Me.LabelRegviaggi.TabIndex = 45
        Me.LabelRegviaggi.Text = "Aliquota Iva media % (*)"
        Me.LabelRegviaggi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkRegMargGlob
        '
        Me.chkRegMargGlob.BackColor = System.Drawing.Color.Transparent
        Me.chkRegMargGlob.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegMargGlob.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegMargGlob.ForeColor = System.Drawing.Color.Black
        Me.chkRegMargGlob.Location = New System.Drawing.Point(328, 52)
        Me.chkRegMargGlob.Name = "chkRegMargGlob"
        Me.chkRegMargGlob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegMargGlob.Size = New System.Drawing.Size(236, 17)
        Me.chkRegMargGlob.TabIndex = 41
        Me.chkRegMargGlob.Text = "Calcolo globale del margine"
        Me.chkRegMargGlob.UseVisualStyleBackColor = False
        '
        'chkRegMargForf
        '
        Me.chkRegMargForf.BackColor = System.Drawing.Color.Transparent
        Me.chkRegMargForf.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegMargForf.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegMargForf.ForeColor = System.Drawing.Color.Black
        Me.chkRegMargForf.Location = New System.Drawing.Point(328, 36)
        Me.chkRegMargForf.Name = "chkRegMargForf"
        Me.chkRegMargForf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegMargForf.Size = New System.Drawing.Size(236, 17)
        Me.chkRegMargForf.TabIndex = 40
        Me.chkRegMargForf.Text = "Calcolo forfetario del margine"
        Me.chkRegMargForf.UseVisualStyleBackColor = False
        '
        'chkRegMargAnalit
        '
        Me.chkRegMargAnalit.BackColor = System.Drawing.Color.Transparent
        Me.chkRegMargAnalit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegMargAnalit.Enabled = False
        Me.chkRegMargAnalit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegMargAnalit.ForeColor = System.Drawing.Color.Black
        Me.chkRegMargAnalit.Location = New System.Drawing.Point(328, 20)
        Me.chkRegMargAnalit.Name = "chkRegMargAnalit"
        Me.chkRegMargAnalit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegMargAnalit.Size = New System.Drawing.Size(236, 17)
        Me.chkRegMargAnalit.TabIndex = 39
        Me.chkRegMargAnalit.Text = "Calcolo analitico del margine"
        Me.chkRegMargAnalit.UseVisualStyleBackColor = False
        Me.chkRegMargAnalit.Visible = False
        '
        'chkIVAFORFETTARIA
        '
        Me.chkIVAFORFETTARIA.BackColor = System.Drawing.Color.Transparent
        Me.chkIVAFORFETTARIA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIVAFORFETTARIA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIVAFORFETTARIA.ForeColor = System.Drawing.Color.Black
        Me.chkIVAFORFETTARIA.Location = New System.Drawing.Point(8, 99)
        Me.chkIVAFORFETTARIA.Name = "chkIVAFORFETTARIA"
        Me.chkIVAFORFETTARIA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIVAFORFETTARIA.Size = New System.Drawing.Size(305, 17)
        Me.chkIVAFORFETTARIA.TabIndex = 38
        Me.chkIVAFORFETTARIA.Text = "Regime forfetario IVA"
        Me.chkIVAFORFETTARIA.UseVisualStyleBackColor = False
        '
        'chkVentilazione
        '
        Me.chkVentilazione.BackColor = System.Drawing.Color.Transparent
        Me.chkVentilazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVentilazione.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVentilazione.ForeColor = System.Drawing.Color.Black
        Me.chkVentilazione.Location = New System.Drawing.Point(8, 20)
        Me.chkVentilazione.Name = "chkVentilazione"
        Me.chkVentilazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVentilazione.Size = New System.Drawing.Size(185, 17)
        Me.chkVentilazione.TabIndex = 25
        Me.chkVentilazione.Text = "Ventilazione contabile"
        Me.chkVentilazione.UseVisualStyleBackColor = False
        '
        'chkRegAgricoltori_1
        '
        Me.chkRegAgricoltori_1.BackColor = System.Drawing.Color.Transparent
        Me.chkRegAgricoltori_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegAgricoltori_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegAgricoltori_1.ForeColor = System.Drawing.Color.Black
        Me.chkRegAgricoltori_1.Location = New System.Drawing.Point(8, 39)
        Me.chkRegAgricoltori_1.Name = "chkRegAgricoltori_1"
        Me.chkRegAgricoltori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegAgricoltori_1.Size = New System.Drawing.Size(249, 17)
        Me.chkRegAgricoltori_1.TabIndex = 22
        Me.chkRegAgricoltori_1.Text = "Opzione regime agricoltori"
        Me.chkRegAgricoltori_1.UseVisualStyleBackColor = False
        '
        'chkIVAEsigDiff
        '
        Me.chkIVAEsigDiff.BackColor = System.Drawing.Color.Transparent
        Me.chkIVAEsigDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIVAEsigDiff.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIVAEsigDiff.ForeColor = System.Drawing.Color.Black
        Me.chkIVAEsigDiff.Location = New System.Drawing.Point(246, 158)
        Me.chkIVAEsigDiff.Name = "chkIVAEsigDiff"
        Me.chkIVAEsigDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIVAEsigDiff.Size = New System.Drawing.Size(257, 17)
        Me.chkIVAEsigDiff.TabIndex = 24
        Me.chkIVAEsigDiff.Text = "IVA ad esigibilità differita"
        Me.chkIVAEsigDiff.UseVisualStyleBackColor = False
        '
        'txtProrata
        '
        Me.txtProrata.AllowEmptyDateTextValue = False
        Me.txtProrata.AllowNegative = True
        Me.txtProrata.AutoTab = False
        Me.txtProrata.BorderColor = System.Drawing.Color.Black
        Me.txtProrata.BP = False
        Me.txtProrata.CMcopy = "Copia"
        Me.txtProrata.CMcut = "Taglia"
        Me.txtProrata.CMdel = "Cancella"
        Me.txtProrata.CMpaste = "Incolla"
        Me.txtProrata.CtlEnabled = True
        Me.txtProrata.DecimalPlaces = 0
        Me.txtProrata.DecimalSign = ","
        Me.txtProrata.ErrorBeep = False
        Me.txtProrata.Flash = False
        Me.txtProrata.InputType = mrTextbox.mrTextbox._IType.Percentage
        Me.txtProrata.IsTextToBeSelected = False
        Me.txtProrata.Location = New System.Drawing.Point(651, 194)
        Me.txtProrata.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtProrata.MaxLength = 50
        Me.txtProrata.MaxNumber = 0
        Me.txtProrata.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtProrata.MinNumber = 0
        Me.txtProrata.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtProrata.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtProrata.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtProrata.mrTextType = mrTextbox.mrTextbox._mrType.percent
        Me.txtProrata.Name = "txtProrata"
        Me.txtProrata.NegativeAllowed = True
        Me.txtProrata.NumericEmptyIsNotZero = False
        Me.txtProrata.Range = False
        Me.txtProrata.RangeMax = 0
        Me.txtProrata.RangeMin = 0
        Me.txtProrata.ShortcutsEnabled = False
        Me.txtProrata.ShowCalendar = False
        Me.txtProrata.Size = New System.Drawing.Size(49, 20)
        Me.txtProrata.TabIndex = 142
        Me.txtProrata.TabStop = False
        Me.txtProrata.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProrata.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtProrata.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtProrata.ValidCharaters = ""
        Me.txtProrata.Value = New Date(2024, 10, 16, 14, 23, 43, 487)
        Me.txtProrata.WhatType = mrTextbox.mrTextbox._Tipo.PERC
        '
        'lblHelpProrata
        '
        Me.lblHelpProrata.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpProrata.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpProrata.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpProrata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelpProrata.Location = New System.Drawing.Point(705, 191)
        Me.lblHelpProrata.Name = "lblHelpProrata"
        Me.lblHelpProrata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpProrata.Size = New System.Drawing.Size(115, 26)
        Me.lblHelpProrata.TabIndex = 144
        Me.lblHelpProrata.Text = "Rettificabile in Dichiazione IVA"
        Me.lblHelpProrata.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label8_13
        '
        Me._Label8_13.BackColor = System.Drawing.Color.Transparent
        Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_13.Location = New System.Drawing.Point(532, 199)
        Me._Label8_13.Name = "_Label8_13"
        Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_13.Size = New System.Drawing.Size(118, 14)
        Me._Label8_13.TabIndex = 143
        Me._Label8_13.Text = "% di detraibilità"
        Me._Label8_13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkSemplificata
        '
        Me.chkSemplificata.BackColor = System.Drawing.Color.Transparent
        Me.chkSemplificata.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSemplificata.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSemplificata.ForeColor = System.Drawing.Color.Black
        Me.chkSemplificata.Location = New System.Drawing.Point(246, 199)
        Me.chkSemplificata.Name = "chkSemplificata"
        Me.chkSemplificata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSemplificata.Size = New System.Drawing.Size(193, 18)
        Me.chkSemplificata.TabIndex = 35
        Me.chkSemplificata.Text = "Contabilità semplificata"
        Me.chkSemplificata.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.chkAnnoSolare)
        Me.Frame2.Controls.Add(Me.txtInizioAnno)
        Me.Frame2.Controls.Add(Me.txtFineAnno)
        Me.Frame2.Controls.Add(Me._Label8_65)
        Me.Frame2.Controls.Add(Me._Label8_64)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.ForeColor = System.Drawing.Color.Black
        Me.Frame2.Location = New System.Drawing.Point(8, 152)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(225, 165)
        Me.Frame2.TabIndex = 19
        Me.Frame2.TabStop = False
        '
        'chkAnnoSolare
        '
        Me.chkAnnoSolare.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnoSolare.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnoSolare.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnoSolare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnnoSolare.Location = New System.Drawing.Point(8, 16)
        Me.chkAnnoSolare.Name = "chkAnnoSolare"
        Me.chkAnnoSolare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnoSolare.Size = New System.Drawing.Size(169, 17)
        Me.chkAnnoSolare.TabIndex = 27
        Me.chkAnnoSolare.Text = "Anno solare"
        Me.chkAnnoSolare.UseVisualStyleBackColor = False
        '
        'txtInizioAnno
        '
        Me.txtInizioAnno.AllowEmptyDateTextValue = False
        Me.txtInizioAnno.AllowNegative = False
        Me.txtInizioAnno.AutoTab = False
        Me.txtInizioAnno.BorderColor = System.Drawing.Color.Black
        Me.txtInizioAnno.BP = True
        Me.txtInizioAnno.CMcopy = "Copia"
        Me.txtInizioAnno.CMcut = "Taglia"
        Me.txtInizioAnno.CMdel = "Cancella"
        Me.txtInizioAnno.CMpaste = "Incolla"
        Me.txtInizioAnno.CtlEnabled = True
        Me.txtInizioAnno.DecimalPlaces = 0
        Me.txtInizioAnno.DecimalSign = ","
        Me.txtInizioAnno.ErrorBeep = True
        Me.txtInizioAnno.Flash = False
        Me.txtInizioAnno.InputType = mrTextbox.mrTextbox._IType.Data
        Me.txtInizioAnno.IsTextToBeSelected = False
        Me.txtInizioAnno.Location = New System.Drawing.Point(20, 56)
        Me.txtInizioAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtInizioAnno.MaxLength = 10
        Me.txtInizioAnno.MaxNumber = 0
        Me.txtInizioAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtInizioAnno.MinNumber = 0
        Me.txtInizioAnno.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtInizioAnno.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtInizioAnno.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtInizioAnno.mrTextType = mrTextbox.mrTextbox._mrType.dat_I
        Me.txtInizioAnno.Name = "txtInizioAnno"
        Me.txtInizioAnno.NegativeAllowed = False
        Me.txtInizioAnno.NumericEmptyIsNotZero = False
        Me.txtInizioAnno.Range = False
        Me.txtInizioAnno.RangeMax = 0
        Me.txtInizioAnno.RangeMin = 0
        Me.txtInizioAnno.ShortcutsEnabled = False
        Me.txtInizioAnno.ShowCalendar = False
        Me.txtInizioAnno.Size = New System.Drawing.Size(73, 20)
        Me.txtInizioAnno.TabIndex = 28
        Me.txtInizioAnno.Text = "00/00/0000"
        Me.txtInizioAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtInizioAnno.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtInizioAnno.ValidCharaters = ""
        Me.txtInizioAnno.Value = New Date(2024, 4, 8, 0, 0, 0, 0)
        Me.txtInizioAnno.WhatType = mrTextbox.mrTextbox._Tipo.dat_in
        '
        'txtFineAnno
        '
        Me.txtFineAnno.AllowEmptyDateTextValue = False
        Me.txtFineAnno.AllowNegative = False
        Me.txtFineAnno.AutoTab = False
        Me.txtFineAnno.BorderColor = System.Drawing.Color.Black
        Me.txtFineAnno.BP = True
        Me.txtFineAnno.CMcopy = "Copia"
        Me.txtFineAnno.CMcut = "Taglia"
        Me.txtFineAnno.CMdel = "Cancella"
        Me.txtFineAnno.CMpaste = "Incolla"
        Me.txtFineAnno.CtlEnabled = True
        Me.txtFineAnno.DecimalPlaces = 0
        Me.txtFineAnno.DecimalSign = ","
        Me.txtFineAnno.ErrorBeep = True
        Me.txtFineAnno.Flash = False
        Me.txtFineAnno.InputType = mrTextbox.mrTextbox._IType.Data
        Me.txtFineAnno.IsTextToBeSelected = False
        Me.txtFineAnno.Location = New System.Drawing.Point(132, 56)
        Me.txtFineAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFineAnno.MaxLength = 10
        Me.txtFineAnno.MaxNumber = 0
        Me.txtFineAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFineAnno.MinNumber = 0
        Me.txtFineAnno.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtFineAnno.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtFineAnno.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtFineAnno.mrTextType = mrTextbox.mrTextbox._mrType.dat_I
        Me.txtFineAnno.Name = "txtFineAnno"
        Me.txtFineAnno.NegativeAllowed = False
        Me.txtFineAnno.NumericEmptyIsNotZero = False
        Me.txtFineAnno.Range = False
        Me.txtFineAnno.RangeMax = 0
        Me.txtFineAnno.RangeMin = 0
        Me.txtFineAnno.ShortcutsEnabled = False
        Me.txtFineAnno.ShowCalendar = False
        Me.txtFineAnno.Size = New System.Drawing.Size(73, 20)
        Me.txtFineAnno.TabIndex = 29
        Me.txtFineAnno.Text = "00/00/0000"
        Me.txtFineAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtFineAnno.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtFineAnno.ValidCharaters = ""
        Me.txtFineAnno.Value = New Date(2024, 4, 8, 0, 0, 0, 0)
        Me.txtFineAnno.WhatType = mrTextbox.mrTextbox._Tipo.dat_in
        '
        '_Label8_65
        '
        Me._Label8_65.BackColor = System.Drawing.Color.Transparent
        Me._Label8_65.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_65.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_65.ForeColor = System.Drawing.Color.Black
        Me._Label8_65.Location = New System.Drawing.Point(120, 40)
        Me._Label8_65.Name = "_Label8_65"
        Me._Label8_65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_65.Size = New System.Drawing.Size(97, 25)
        Me._Label8_65.TabIndex = 31
        Me._Label8_65.Text = "Fine (gg/mm/aaaa):"
        '
        '_Label8_64
        '
        Me._Label8_64.BackColor = System.Drawing.Color.Transparent
        Me._Label8_64.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_64.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_64.ForeColor = System.Drawing.Color.Black
        Me._Label8_64.Location = New System.Drawing.Point(8, 40)
        Me._Label8_64.Name = "_Label8_64"
        Me._Label8_64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_64.Size = New System.Drawing.Size(105, 25)
        Me._Label8_64.TabIndex = 30
        Me._Label8_64.Text = "Inizio ((gg/mm/aaaa)}:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(8, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(209, 57)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Permette la gestione dell'anno fiscale con i primi mesi e i mesi finali contigui " & _
            "nel corso dello stesso anno solare"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlexGrid
        '
        Me.FlexGrid.AllowUserToAddRows = False
        Me.FlexGrid.AllowUserToDeleteRows = False
        Me.FlexGrid.AllowUserToResizeColumns = False
        Me.FlexGrid.AllowUserToResizeRows = False
        Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGrid.CausesValidation = False
        Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGrid.ClipSeparators = ""
        Me.FlexGrid.ColSel = 0
        Me.FlexGrid.ColumCount = 0
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DateFormat = "dd/MM/yyyy"
        Me.FlexGrid.DecimalSeparator = ","
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(0, 442)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = True
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.ControlStile
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(633, 153)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 17
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.Black
        Me.Frame1.Location = New System.Drawing.Point(0, 594)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(633, 41)
        Me.Frame1.TabIndex = 15
        Me.Frame1.TabStop = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(617, 17)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Le aliquote dei conti IVA devono essere indicate sul Piano dei Conti"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'comboPianoConti
        '
        Me.comboPianoConti.BackColor = System.Drawing.Color.White
        Me.comboPianoConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPianoConti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPianoConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboPianoConti.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboPianoConti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPianoConti.Location = New System.Drawing.Point(152, 120)
        Me.comboPianoConti.Name = "comboPianoConti"
        Me.comboPianoConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPianoConti.Size = New System.Drawing.Size(377, 23)
        Me.comboPianoConti.TabIndex = 5
        '
        'comboPeriodoIVA
        '
        Me.comboPeriodoIVA.BackColor = System.Drawing.Color.White
        Me.comboPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPeriodoIVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPeriodoIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboPeriodoIVA.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboPeriodoIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPeriodoIVA.Location = New System.Drawing.Point(152, 96)
        Me.comboPeriodoIVA.Name = "comboPeriodoIVA"
        Me.comboPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPeriodoIVA.Size = New System.Drawing.Size(377, 23)
        Me.comboPeriodoIVA.TabIndex = 4
        '
        'comboRegIVA
        '
        Me.comboRegIVA.BackColor = System.Drawing.Color.White
        Me.comboRegIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboRegIVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRegIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboRegIVA.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboRegIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboRegIVA.Location = New System.Drawing.Point(152, 72)
        Me.comboRegIVA.Name = "comboRegIVA"
        Me.comboRegIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboRegIVA.Size = New System.Drawing.Size(377, 23)
        Me.comboRegIVA.TabIndex = 3
        '
        'txtSiglaAZD
        '
        Me.txtSiglaAZD.AllowEmptyDateTextValue = False
        Me.txtSiglaAZD.AllowNegative = False
        Me.txtSiglaAZD.AutoTab = False
        Me.txtSiglaAZD.BorderColor = System.Drawing.Color.Black
        Me.txtSiglaAZD.BP = False
        Me.txtSiglaAZD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSiglaAZD.CMcopy = "Copia"
        Me.txtSiglaAZD.CMcut = "Taglia"
        Me.txtSiglaAZD.CMdel = "Cancella"
        Me.txtSiglaAZD.CMpaste = "Incolla"
        Me.txtSiglaAZD.CtlEnabled = True
        Me.txtSiglaAZD.DecimalPlaces = 0
        Me.txtSiglaAZD.DecimalSign = ","
        Me.txtSiglaAZD.ErrorBeep = False
        Me.txtSiglaAZD.Flash = False
        Me.txtSiglaAZD.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtSiglaAZD.IsTextToBeSelected = True
        Me.txtSiglaAZD.Location = New System.Drawing.Point(152, 2)
        Me.txtSiglaAZD.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSiglaAZD.MaxLength = 8
        Me.txtSiglaAZD.MaxNumber = 0
        Me.txtSiglaAZD.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSiglaAZD.MinNumber = 0
        Me.txtSiglaAZD.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtSiglaAZD.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtSiglaAZD.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtSiglaAZD.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtSiglaAZD.Name = "txtSiglaAZD"
        Me.txtSiglaAZD.NegativeAllowed = False
        Me.txtSiglaAZD.NumericEmptyIsNotZero = False
        Me.txtSiglaAZD.Range = False
        Me.txtSiglaAZD.RangeMax = 0
        Me.txtSiglaAZD.RangeMin = 0
        Me.txtSiglaAZD.ShortcutsEnabled = False
        Me.txtSiglaAZD.ShowCalendar = False
        Me.txtSiglaAZD.Size = New System.Drawing.Size(89, 20)
        Me.txtSiglaAZD.TabIndex = 0
        Me.txtSiglaAZD.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtSiglaAZD.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtSiglaAZD.ValidCharaters = ""
        Me.txtSiglaAZD.Value = New Date(2024, 10, 16, 14, 23, 43, 616)
        Me.txtSiglaAZD.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'txtDescriAZD
        '
        Me.txtDescriAZD.AllowEmptyDateTextValue = False
        Me.txtDescriAZD.AllowNegative = False
        Me.txtDescriAZD.AutoTab = False
        Me.txtDescriAZD.BorderColor = System.Drawing.Color.Black
        Me.txtDescriAZD.BP = False
        Me.txtDescriAZD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescriAZD.CMcopy = "Copia"
        Me.txtDescriAZD.CMcut = "Taglia"
        Me.txtDescriAZD.CMdel = "Cancella"
        Me.txtDescriAZD.CMpaste = "Incolla"
        Me.txtDescriAZD.CtlEnabled = True
        Me.txtDescriAZD.DecimalPlaces = 0
        Me.txtDescriAZD.DecimalSign = ","
        Me.txtDescriAZD.ErrorBeep = False
        Me.txtDescriAZD.Flash = False
        Me.txtDescriAZD.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtDescriAZD.IsTextToBeSelected = False
        Me.txtDescriAZD.Location = New System.Drawing.Point(152, 24)
        Me.txtDescriAZD.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescriAZD.MaxLength = 50
        Me.txtDescriAZD.MaxNumber = 0
        Me.txtDescriAZD.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescriAZD.MinNumber = 0
        Me.txtDescriAZD.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtDescriAZD.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtDescriAZD.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtDescriAZD.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtDescriAZD.Name = "txtDescriAZD"
        Me.txtDescriAZD.NegativeAllowed = False
        Me.txtDescriAZD.NumericEmptyIsNotZero = False
        Me.txtDescriAZD.Range = False
        Me.txtDescriAZD.RangeMax = 0
        Me.txtDescriAZD.RangeMin = 0
        Me.txtDescriAZD.ShortcutsEnabled = False
        Me.txtDescriAZD.ShowCalendar = False
        Me.txtDescriAZD.Size = New System.Drawing.Size(425, 20)
        Me.txtDescriAZD.TabIndex = 1
        Me.txtDescriAZD.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescriAZD.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtDescriAZD.ValidCharaters = ""
        Me.txtDescriAZD.Value = New Date(2024, 10, 16, 14, 23, 43, 621)
        Me.txtDescriAZD.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'txtAnno
        '
        Me.txtAnno.AllowEmptyDateTextValue = False
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = "Copia"
        Me.txtAnno.CMcut = "Taglia"
        Me.txtAnno.CMdel = "Cancella"
        Me.txtAnno.CMpaste = "Incolla"
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = ","
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(152, 48)
        Me.txtAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MaxLength = 4
        Me.txtAnno.MaxNumber = 0
        Me.txtAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MinNumber = 0
        Me.txtAnno.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtAnno.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtAnno.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtAnno.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.NumericEmptyIsNotZero = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = 0
        Me.txtAnno.RangeMin = 0
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.ShowCalendar = False
        Me.txtAnno.Size = New System.Drawing.Size(49, 20)
        Me.txtAnno.TabIndex = 2
        Me.txtAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtAnno.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtAnno.ValidCharaters = ""
        Me.txtAnno.Value = New Date(2024, 10, 16, 14, 23, 43, 626)
        Me.txtAnno.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 638)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(836, 23)
        Me.StatusBar1.TabIndex = 12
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 23)
        Me._StatusBar1_Panel1.Text = "ToolStripStatusLabel1"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 23)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 23)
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 23)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 23)
        Me._StatusBar1_Panel5.Text = "ToolStripStatusLabel1"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAnnoSelezione
        '
        Me.txtAnnoSelezione.AllowEmptyDateTextValue = False
        Me.txtAnnoSelezione.AllowNegative = False
        Me.txtAnnoSelezione.AutoTab = False
        Me.txtAnnoSelezione.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoSelezione.BP = False
        Me.txtAnnoSelezione.CMcopy = "Copia"
        Me.txtAnnoSelezione.CMcut = "Taglia"
        Me.txtAnnoSelezione.CMdel = "Cancella"
        Me.txtAnnoSelezione.CMpaste = "Incolla"
        Me.txtAnnoSelezione.CtlEnabled = True
        Me.txtAnnoSelezione.DecimalPlaces = 0
        Me.txtAnnoSelezione.DecimalSign = ","
        Me.txtAnnoSelezione.ErrorBeep = False
        Me.txtAnnoSelezione.Flash = False
        Me.txtAnnoSelezione.InputType = mrTextbox.mrTextbox._IType.Alfanumer
        Me.txtAnnoSelezione.IsTextToBeSelected = False
        Me.txtAnnoSelezione.Location = New System.Drawing.Point(720, 482)
        Me.txtAnnoSelezione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoSelezione.MaxLength = 4
        Me.txtAnnoSelezione.MaxNumber = 0
        Me.txtAnnoSelezione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoSelezione.MinNumber = 0
        Me.txtAnnoSelezione.mrAlignment = mrTextbox.mrTextbox._alig.Center
        Me.txtAnnoSelezione.mrAppearance = mrTextbox.mrTextbox._appe.Normal
        Me.txtAnnoSelezione.mrBorderStyle = mrTextbox.mrTextbox._CtlBorderStyle.FixedSingle
        Me.txtAnnoSelezione.mrTextType = mrTextbox.mrTextbox._mrType.betwe
        Me.txtAnnoSelezione.Name = "txtAnnoSelezione"
        Me.txtAnnoSelezione.NegativeAllowed = False
        Me.txtAnnoSelezione.NumericEmptyIsNotZero = False
        Me.txtAnnoSelezione.Range = False
        Me.txtAnnoSelezione.RangeMax = 0
        Me.txtAnnoSelezione.RangeMin = 0
        Me.txtAnnoSelezione.ShortcutsEnabled = False
        Me.txtAnnoSelezione.ShowCalendar = False
        Me.txtAnnoSelezione.Size = New System.Drawing.Size(49, 20)
        Me.txtAnnoSelezione.TabIndex = 13
        Me.txtAnnoSelezione.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtAnnoSelezione.TriPosition = mrTextbox.mrTextbox._TriPos.Center
        Me.txtAnnoSelezione.ValidCharaters = ""
        Me.txtAnnoSelezione.Value = New Date(2024, 10, 16, 14, 23, 43, 657)
        Me.txtAnnoSelezione.WhatType = mrTextbox.mrTextbox._Tipo.CHAR
        '
        'lblAnnoSelezione
        '
        Me.lblAnnoSelezione.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnoSelezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnnoSelezione.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnnoSelezione.ForeColor = System.Drawing.Color.Black
        Me.lblAnnoSelezione.Location = New System.Drawing.Point(648, 442)
        Me.lblAnnoSelezione.Name = "lblAnnoSelezione"
        Me.lblAnnoSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnnoSelezione.Size = New System.Drawing.Size(185, 33)
        Me.lblAnnoSelezione.TabIndex = 14
        Me.lblAnnoSelezione.Text = "anno da visualizzare nel piano di lettura:"
        Me.lblAnnoSelezione.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(137, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Piano dei Conti"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(48, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(97, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Periodo IVA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(129, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Regime IVA"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(0, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(145, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Anno di esercizio"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Descrizione azienda"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(32, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Sigla dell'azienda"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAvanzate
        '
        Me.chkAvanzate.BackColor = System.Drawing.Color.Silver
        Me.chkAvanzate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAvanzate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAvanzate.ForeColor = System.Drawing.Color.Black
        Me.chkAvanzate.Location = New System.Drawing.Point(233, 224)
        Me.chkAvanzate.Name = "chkAvanzate"
        Me.chkAvanzate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAvanzate.Size = New System.Drawing.Size(307, 17)
        Me.chkAvanzate.TabIndex = 145
        Me.chkAvanzate.Text = "Opzioni avanzate"
        Me.chkAvanzate.UseVisualStyleBackColor = False
        '
        'chkLargeProgNum
        '
        Me.chkLargeProgNum.BackColor = System.Drawing.Color.Transparent
        Me.chkLargeProgNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLargeProgNum.Enabled = False
        Me.chkLargeProgNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLargeProgNum.Location = New System.Drawing.Point(11, 382)
        Me.chkLargeProgNum.Name = "chkLargeProgNum"
        Me.chkLargeProgNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLargeProgNum.Size = New System.Drawing.Size(214, 47)
        Me.chkLargeProgNum.TabIndex = 412
        Me.chkLargeProgNum.Text = "Numerazione progressiva su tutti gli esercizi assegnati al Piano dei Conti"
        Me.chkLargeProgNum.UseVisualStyleBackColor = False
        '
        'chkLargeNumber
        '
        Me.chkLargeNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkLargeNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLargeNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLargeNumber.Location = New System.Drawing.Point(11, 333)
        Me.chkLargeNumber.Name = "chkLargeNumber"
        Me.chkLargeNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLargeNumber.Size = New System.Drawing.Size(222, 34)
        Me.chkLargeNumber.TabIndex = 413
        Me.chkLargeNumber.Text = "Numerazione su piano dei conti annuale (progressiva di piano di conti per Esercizi" & _
            ").)"
        Me.chkLargeNumber.UseVisualStyleBackColor = False
        '
        'VatOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(836, 661)
        Me.Controls.Add(Me.chkLargeProgNum)
        Me.Controls.Add(Me.chkLargeNumber)
        Me.Controls.Add(Me.chkAvanzate)
        Me.Controls.Add(Me.txtProrata)
        Me.Controls.Add(Me.FrameCreditoIVA)
        Me.Controls.Add(Me.lblHelpProrata)
        Me.Controls.Add(Me.FrameOpzioni)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me._Label8_13)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.CheckAnagraficaComune)
        Me.Controls.Add(Me.FlexGrid)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.chkIVAEsigDiff)
        Me.Controls.Add(Me.comboPianoConti)
        Me.Controls.Add(Me.comboPeriodoIVA)
        Me.Controls.Add(Me.comboRegIVA)
        Me.Controls.Add(Me.txtSiglaAZD)
        Me.Controls.Add(Me.txtDescriAZD)
        Me.Controls.Add(Me.chkSemplificata)
        Me.Controls.Add(Me.txtAnno)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.txtAnnoSelezione)
        Me.Controls.Add(Me.lblAnnoSelezione)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VatOptionsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dati fiscali dell'azienda"
        Me.FrameCreditoIVA.ResumeLayout(False)
        Me.FrameCreditoIVA.PerformLayout()
        Me.FrameOpzioni.ResumeLayout(False)
        Me.FrameRegMarg.ResumeLayout(False)
        Me.FrameRegMarg.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
