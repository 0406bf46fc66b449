Namespace Billing.InvoiceEntry
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAddArticolo = New System.Windows.Forms.Button()
        Me.frameBtn = New System.Windows.Forms.GroupBox()
        Me.cmdMultipla = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.frameArticoli = New System.Windows.Forms.GroupBox()
        Me.flexFatture = New UC_FLEXGRID.UC_DataGridView()
        Me.frameCalendario = New System.Windows.Forms.GroupBox()
        Me.MonthView1 = New System.Windows.Forms.Calendar.MonthView()
        Me.frameClifornitore = New System.Windows.Forms.GroupBox()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.txtPIVA = New mrTextbox.mrTextbox()
        Me.txtCodFiscale = New mrTextbox.mrTextbox()
        Me.mskDeskConto = New mrTextbox.mrTextbox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.frameTotFattura = New System.Windows.Forms.GroupBox()
        Me.txtTotFattura = New mrTextbox.mrTextbox()
        Me.txtTOTNOIVA = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTotale = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.txtDataDoc = New mrTextbox.mrTextbox()
        Me.txtNumMemo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.frameBtn.SuspendLayout()
        Me.frameArticoli.SuspendLayout()
        CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameCalendario.SuspendLayout()
        Me.frameClifornitore.SuspendLayout()
        Me.frameTotFattura.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAddArticolo
        '
        Me.cmdAddArticolo.BackColor = System.Drawing.Color.White
        Me.cmdAddArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddArticolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddArticolo.Image = CType(resources.GetObject("cmdAddArticolo.Image"), System.Drawing.Image)
        Me.cmdAddArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddArticolo.Location = New System.Drawing.Point(6, 66)
        Me.cmdAddArticolo.Name = "cmdAddArticolo"
        Me.cmdAddArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddArticolo.Size = New System.Drawing.Size(79, 44)
        Me.cmdAddArticolo.TabIndex = 28
        Me.cmdAddArticolo.TabStop = False
        Me.cmdAddArticolo.Text = "Aggiungi"
        Me.cmdAddArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddArticolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdAddArticolo, "Inserisci articolo nel documento ")
        Me.cmdAddArticolo.UseVisualStyleBackColor = False
        '
        'frameBtn
        '
        Me.frameBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameBtn.BackColor = System.Drawing.Color.Transparent
        Me.frameBtn.Controls.Add(Me.cmdMultipla)
        Me.frameBtn.Controls.Add(Me.cmdAddArticolo)
        Me.frameBtn.Controls.Add(Me.cmdOK)
        Me.frameBtn.Controls.Add(Me.cmdCancel)
        Me.frameBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameBtn.Location = New System.Drawing.Point(0, 0)
        Me.frameBtn.Name = "frameBtn"
        Me.frameBtn.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBtn.Size = New System.Drawing.Size(191, 164)
        Me.frameBtn.TabIndex = 11
        Me.frameBtn.TabStop = False
        Me._toolTip.SetToolTip(Me.frameBtn, "")
        '
        'cmdMultipla
        '
        Me.cmdMultipla.BackColor = System.Drawing.Color.White
        Me.cmdMultipla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMultipla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultipla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMultipla.Image = CType(resources.GetObject("cmdMultipla.Image"), System.Drawing.Image)
        Me.cmdMultipla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMultipla.Location = New System.Drawing.Point(90, 16)
        Me.cmdMultipla.Name = "cmdMultipla"
        Me.cmdMultipla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMultipla.Size = New System.Drawing.Size(96, 44)
        Me.cmdMultipla.TabIndex = 13
        Me.cmdMultipla.Text = "Multipla"
        Me.cmdMultipla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMultipla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdMultipla, "Inserimento multiplo di articoli")
        Me.cmdMultipla.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(90, 66)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(96, 44)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "Registra"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdOK, "Salva il documento")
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
        Me.cmdCancel.Location = New System.Drawing.Point(6, 16)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(79, 44)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Esci"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCancel, "Esci dalla videata senza salvare")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frameArticoli
        '
        Me.frameArticoli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.frameArticoli.BackColor = System.Drawing.Color.Transparent
        Me.frameArticoli.Controls.Add(Me.flexFatture)
        Me.frameArticoli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameArticoli.Location = New System.Drawing.Point(0, 181)
        Me.frameArticoli.Name = "frameArticoli"
        Me.frameArticoli.Padding = New System.Windows.Forms.Padding(0)
        Me.frameArticoli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameArticoli.Size = New System.Drawing.Size(1001, 415)
        Me.frameArticoli.TabIndex = 7
        Me.frameArticoli.TabStop = False
        '
        'flexFatture
        '
        Me.flexFatture.AllowUserToAddRows = False
        Me.flexFatture.AllowUserToDeleteRows = False
        Me.flexFatture.AllowUserToResizeColumns = False
        Me.flexFatture.AllowUserToResizeRows = False
        Me.flexFatture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flexFatture.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexFatture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexFatture.CausesValidation = False
        Me.flexFatture.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexFatture.ClipSeparators = ""
        Me.flexFatture.ColSel = 0
        Me.flexFatture.ColumCount = 0
        Me.flexFatture.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexFatture.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexFatture.DecimalSeparator = "."
        Me.flexFatture.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexFatture.EnableHeadersVisualStyles = False
        Me.flexFatture.ExtendLastCol = False
        Me.flexFatture.FixedCols = 0
        Me.flexFatture.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexFatture.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexFatture.IsNewTable = False
        Me.flexFatture.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexFatture.LeftCol = 0
        Me.flexFatture.Location = New System.Drawing.Point(8, 13)
        Me.flexFatture.Name = "flexFatture"
        Me.flexFatture.NextCurrentCol = -1
        Me.flexFatture.NextCurrentRow = -1
        Me.flexFatture.OnEnterGoNextCol = False
        Me.flexFatture.Row = 0
        Me.flexFatture.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.flexFatture.Size = New System.Drawing.Size(985, 394)
        Me.flexFatture.StandardTab = True
        Me.flexFatture.StopPaint = False
        Me.flexFatture.TabIndex = 8
        '
        'frameCalendario
        '
        Me.frameCalendario.BackColor = System.Drawing.Color.Transparent
        Me.frameCalendario.Controls.Add(Me.MonthView1)
        Me.frameCalendario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCalendario.Location = New System.Drawing.Point(195, 0)
        Me.frameCalendario.Name = "frameCalendario"
        Me.frameCalendario.Padding = New System.Windows.Forms.Padding(0)
        Me.frameCalendario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCalendario.Size = New System.Drawing.Size(212, 164)
        Me.frameCalendario.TabIndex = 21
        Me.frameCalendario.TabStop = False
        '
        'MonthView1
        '
        Me.MonthView1.ArrowsColor = System.Drawing.Color.White
        Me.MonthView1.ArrowsSelectedColor = System.Drawing.Color.Gold
        Me.MonthView1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MonthView1.DayBackgroundColor = System.Drawing.Color.Empty
        Me.MonthView1.DayGrayedText = System.Drawing.SystemColors.GrayText
        Me.MonthView1.DaySelectedBackgroundColor = System.Drawing.SystemColors.Highlight
        Me.MonthView1.DaySelectedColor = System.Drawing.SystemColors.WindowText
        Me.MonthView1.DaySelectedTextColor = System.Drawing.SystemColors.HighlightText
        Me.MonthView1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthView1.ItemPadding = New System.Windows.Forms.Padding(2)
        Me.MonthView1.Location = New System.Drawing.Point(5, 12)
        Me.MonthView1.MonthTitleColor = System.Drawing.SystemColors.ActiveCaption
        Me.MonthView1.MonthTitleColorInactive = System.Drawing.SystemColors.InactiveCaption
        Me.MonthView1.MonthTitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MonthView1.MonthTitleTextColorInactive = System.Drawing.SystemColors.InactiveCaptionText
        Me.MonthView1.Name = "MonthView1"
        Me.MonthView1.Size = New System.Drawing.Size(203, 147)
        Me.MonthView1.TabIndex = 100
        Me.MonthView1.TabStop = False
        Me.MonthView1.Text = "MonthView1"
        Me.MonthView1.TodayBorderColor = System.Drawing.Color.Maroon
        '
        'frameClifornitore
        '
        Me.frameClifornitore.BackColor = System.Drawing.Color.Transparent
        Me.frameClifornitore.Controls.Add(Me.txtCliente)
        Me.frameClifornitore.Controls.Add(Me.txtPIVA)
        Me.frameClifornitore.Controls.Add(Me.txtCodFiscale)
        Me.frameClifornitore.Controls.Add(Me.mskDeskConto)
        Me.frameClifornitore.Controls.Add(Me.Label14)
        Me.frameClifornitore.Controls.Add(Me.Label13)
        Me.frameClifornitore.Controls.Add(Me.lblConto)
        Me.frameClifornitore.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameClifornitore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.frameClifornitore.Location = New System.Drawing.Point(412, 83)
        Me.frameClifornitore.Name = "frameClifornitore"
        Me.frameClifornitore.Padding = New System.Windows.Forms.Padding(0)
        Me.frameClifornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameClifornitore.Size = New System.Drawing.Size(531, 81)
        Me.frameClifornitore.TabIndex = 2
        Me.frameClifornitore.TabStop = False
        '
        'txtCliente
        '
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = "&Copia"
        Me.txtCliente.CMcut = "Ta&glia"
        Me.txtCliente.CMdel = "&Elimina"
        Me.txtCliente.CMpaste = "&Incolla"
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = "."
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.NumericType
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(54, 14)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = CType(0, Long)
        Me.txtCliente.MinNumber = CType(0, Long)
        Me.txtCliente.mrAlignment = 0
        Me.txtCliente.mrAppearance = 0
        Me.txtCliente.mrBorderStyle = 2
        Me.txtCliente.mrTextType = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0
        Me.txtCliente.RangeMin = 0
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.Size = New System.Drawing.Size(65, 22)
        Me.txtCliente.TabIndex = 3
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.WhatType = 0
        '
        'txtPIVA
        '
        Me.txtPIVA.AllowNegative = False
        Me.txtPIVA.AutoTab = False
        Me.txtPIVA.BorderColor = System.Drawing.Color.Black
        Me.txtPIVA.BP = False
        Me.txtPIVA.CMcopy = "&Copia"
        Me.txtPIVA.CMcut = "Ta&glia"
        Me.txtPIVA.CMdel = "&Elimina"
        Me.txtPIVA.CMpaste = "&Incolla"
        Me.txtPIVA.CtlEnabled = True
        Me.txtPIVA.DecimalPlaces = 0
        Me.txtPIVA.DecimalSign = "."
        Me.txtPIVA.ErrorBeep = False
        Me.txtPIVA.Flash = False
        Me.txtPIVA.InputType = mrTextbox.mrTextbox._IType.NumericType
        Me.txtPIVA.IsTextToBeSelected = False
        Me.txtPIVA.Location = New System.Drawing.Point(247, 41)
        Me.txtPIVA.MaxLength = 50
        Me.txtPIVA.MaxNumber = CType(0, Long)
        Me.txtPIVA.MinNumber = CType(0, Long)
        Me.txtPIVA.mrAlignment = 0
        Me.txtPIVA.mrAppearance = 0
        Me.txtPIVA.mrBorderStyle = 2
        Me.txtPIVA.mrTextType = 0
        Me.txtPIVA.Name = "txtPIVA"
        Me.txtPIVA.NegativeAllowed = False
        Me.txtPIVA.NumericEmptyIsNotZero = False
        Me.txtPIVA.Range = False
        Me.txtPIVA.RangeMax = 0
        Me.txtPIVA.RangeMin = 0
        Me.txtPIVA.ReadOnly = True
        Me.txtPIVA.ShortcutsEnabled = False
        Me.txtPIVA.Size = New System.Drawing.Size(145, 22)
        Me.txtPIVA.TabIndex = 4
        Me.txtPIVA.TabStop = False
        Me.txtPIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.txtPIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.txtPIVA.ValidCharaters = ""
        Me.txtPIVA.WhatType = 0
        '
        'txtCodFiscale
        '
        Me.txtCodFiscale.AllowNegative = False
        Me.txtCodFiscale.AutoTab = False
        Me.txtCodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txtCodFiscale.BP = False
        Me.txtCodFiscale.CMcopy = "&Copia"
        Me.txtCodFiscale.CMcut = "Ta&glia"
        Me.txtCodFiscale.CMdel = "&Elimina"
        Me.txtCodFiscale.CMpaste = "&Incolla"
        Me.txtCodFiscale.CtlEnabled = True
        Me.txtCodFiscale.DecimalPlaces = 0
        Me.txtCodFiscale.DecimalSign = "."
        Me.txtCodFiscale.ErrorBeep = False
        Me.txtCodFiscale.Flash = False
        Me.txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.NumericType
        Me.txtCodFiscale.IsTextToBeSelected = False
        Me.txtCodFiscale.Location = New System.Drawing.Point(48, 43)
        Me.txtCodFiscale.MaxLength = 50
        Me.txtCodFiscale.MaxNumber = CType(0, Long)
        Me.txtCodFiscale.MinNumber = CType(0, Long)
        Me.txtCodFiscale.mrAlignment = 0
        Me.txtCodFiscale.mrAppearance = 0
        Me.txtCodFiscale.mrBorderStyle = 2
        Me.txtCodFiscale.mrTextType = 0
        Me.txtCodFiscale.Name = "txtCodFiscale"
        Me.txtCodFiscale.NegativeAllowed = False
        Me.txtCodFiscale.NumericEmptyIsNotZero = False
        Me.txtCodFiscale.Range = False
        Me.txtCodFiscale.RangeMax = 0
        Me.txtCodFiscale.RangeMin = 0
        Me.txtCodFiscale.ReadOnly = True
        Me.txtCodFiscale.ShortcutsEnabled = False
        Me.txtCodFiscale.Size = New System.Drawing.Size(145, 22)
        Me.txtCodFiscale.TabIndex = 3
        Me.txtCodFiscale.TabStop = False
        Me.txtCodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.txtCodFiscale.ValidCharaters = ""
        Me.txtCodFiscale.WhatType = 0
        '
        'mskDeskConto
        '
        Me.mskDeskConto.AllowNegative = False
        Me.mskDeskConto.AutoTab = False
        Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
        Me.mskDeskConto.BP = False
        Me.mskDeskConto.CMcopy = "&Copia"
        Me.mskDeskConto.CMcut = "Ta&glia"
        Me.mskDeskConto.CMdel = "&Elimina"
        Me.mskDeskConto.CMpaste = "&Incolla"
        Me.mskDeskConto.CtlEnabled = True
        Me.mskDeskConto.DecimalPlaces = 0
        Me.mskDeskConto.DecimalSign = "."
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.NumericType
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(121, 14)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = CType(0, Long)
        Me.mskDeskConto.MinNumber = CType(0, Long)
        Me.mskDeskConto.mrAlignment = 0
        Me.mskDeskConto.mrAppearance = 0
        Me.mskDeskConto.mrBorderStyle = 2
        Me.mskDeskConto.mrTextType = 0
        Me.mskDeskConto.Name = "mskDeskConto"
        Me.mskDeskConto.NegativeAllowed = False
        Me.mskDeskConto.NumericEmptyIsNotZero = False
        Me.mskDeskConto.Range = False
        Me.mskDeskConto.RangeMax = 0
        Me.mskDeskConto.RangeMin = 0
        Me.mskDeskConto.ReadOnly = True
        Me.mskDeskConto.ShortcutsEnabled = False
        Me.mskDeskConto.Size = New System.Drawing.Size(407, 22)
        Me.mskDeskConto.TabIndex = 4
        Me.mskDeskConto.TabStop = False
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.WhatType = 0
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(11, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(35, 17)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "C.F."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(205, 46)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(39, 17)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "P.IVA"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(6, 19)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(46, 17)
        Me.lblConto.TabIndex = 18
        Me.lblConto.Text = "Conto"
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frameTotFattura
        '
        Me.frameTotFattura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTotFattura.BackColor = System.Drawing.Color.Transparent
        Me.frameTotFattura.Controls.Add(Me.txtTotFattura)
        Me.frameTotFattura.Controls.Add(Me.txtTOTNOIVA)
        Me.frameTotFattura.Controls.Add(Me.Label2)
        Me.frameTotFattura.Controls.Add(Me.lblTotale)
        Me.frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTotFattura.Location = New System.Drawing.Point(0, 601)
        Me.frameTotFattura.Name = "frameTotFattura"
        Me.frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTotFattura.Size = New System.Drawing.Size(553, 73)
        Me.frameTotFattura.TabIndex = 55
        Me.frameTotFattura.TabStop = False
        '
        'txtTotFattura
        '
        Me.txtTotFattura.AllowNegative = False
        Me.txtTotFattura.AutoTab = False
        Me.txtTotFattura.BorderColor = System.Drawing.Color.Black
        Me.txtTotFattura.BP = False
        Me.txtTotFattura.CMcopy = "&Copia"
        Me.txtTotFattura.CMcut = "Ta&glia"
        Me.txtTotFattura.CMdel = "&Elimina"
        Me.txtTotFattura.CMpaste = "&Incolla"
        Me.txtTotFattura.CtlEnabled = True
        Me.txtTotFattura.DecimalPlaces = 0
        Me.txtTotFattura.DecimalSign = "."
        Me.txtTotFattura.ErrorBeep = False
        Me.txtTotFattura.Flash = False
        Me.txtTotFattura.InputType = mrTextbox.mrTextbox._IType.NumericType
        Me.txtTotFattura.IsTextToBeSelected = False
        Me.txtTotFattura.Location = New System.Drawing.Point(187, 43)
        Me.txtTotFattura.MaxLength = 50
        Me.txtTotFattura.MaxNumber = CType(0, Long)
        Me.txtTotFattura.MinNumber = CType(0, Long)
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
        Me.txtTotFattura.ReadOnly = True
        Me.txtTotFattura.ShortcutsEnabled = False
        Me.txtTotFattura.Size = New System.Drawing.Size(129, 20)
        Me.txtTotFattura.TabIndex = 9
        Me.txtTotFattura.TabStop = False
        Me.txtTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.txtTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.txtTotFattura.ValidCharaters = ""
        Me.txtTotFattura.WhatType = 0
        '
        'txtTOTNOIVA
        '
        Me.txtTOTNOIVA.AllowNegative = False
        Me.txtTOTNOIVA.AutoTab = False
        Me.txtTOTNOIVA.BorderColor = System.Drawing.Color.Black
        Me.txtTOTNOIVA.BP = False
        Me.txtTOTNOIVA.CMcopy = "&Copia"
        Me.txtTOTNOIVA.CMcut = "Ta&glia"
        Me.txtTOTNOIVA.CMdel = "&Elimina"
        Me.txtTOTNOIVA.CMpaste = "&Incolla"
        Me.txtTOTNOIVA.CtlEnabled = True
        Me.txtTOTNOIVA.DecimalPlaces = 0
        Me.txtTOTNOIVA.DecimalSign = "."
        Me.txtTOTNOIVA.ErrorBeep = False
        Me.txtTOTNOIVA.Flash = False
        Me.txtTOTNOIVA.InputType = mrTextbox.mrTextbox._IType.NumericType
        Me.txtTOTNOIVA.IsTextToBeSelected = False
        Me.txtTOTNOIVA.Location = New System.Drawing.Point(187, 17)
        Me.txtTOTNOIVA.MaxLength = 50
        Me.txtTOTNOIVA.MaxNumber = CType(0, Long)
        Me.txtTOTNOIVA.MinNumber = CType(0, Long)
        Me.txtTOTNOIVA.mrAlignment = 0
        Me.txtTOTNOIVA.mrAppearance = 0
        Me.txtTOTNOIVA.mrBorderStyle = 2
        Me.txtTOTNOIVA.mrTextType = 0
        Me.txtTOTNOIVA.Name = "txtTOTNOIVA"
        Me.txtTOTNOIVA.NegativeAllowed = False
        Me.txtTOTNOIVA.NumericEmptyIsNotZero = False
        Me.txtTOTNOIVA.Range = False
        Me.txtTOTNOIVA.RangeMax = 0
        Me.txtTOTNOIVA.RangeMin = 0
        Me.txtTOTNOIVA.ReadOnly = True
        Me.txtTOTNOIVA.ShortcutsEnabled = False
        Me.txtTOTNOIVA.Size = New System.Drawing.Size(129, 20)
        Me.txtTOTNOIVA.TabIndex = 24
        Me.txtTOTNOIVA.TabStop = False
        Me.txtTOTNOIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.txtTOTNOIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.txtTOTNOIVA.ValidCharaters = ""
        Me.txtTOTNOIVA.WhatType = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(172, 14)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Totale Fattura senza IVA"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotale
        '
        Me.lblTotale.BackColor = System.Drawing.Color.Transparent
        Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.Black
        Me.lblTotale.Location = New System.Drawing.Point(38, 46)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(142, 14)
        Me.lblTotale.TabIndex = 16
        Me.lblTotale.Text = "Totale Fattura"
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.txtDataDoc)
        Me.Frame4.Controls.Add(Me.txtNumMemo)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(412, 0)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(194, 57)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        'txtDataDoc
        '
        Me.txtDataDoc.AllowNegative = False
        Me.txtDataDoc.AutoTab = False
        Me.txtDataDoc.BorderColor = System.Drawing.Color.Black
        Me.txtDataDoc.BP = True
        Me.txtDataDoc.CMcopy = "&Copia"
        Me.txtDataDoc.CMcut = "Ta&glia"
        Me.txtDataDoc.CMdel = "&Elimina"
        Me.txtDataDoc.CMpaste = "&Incolla"
        Me.txtDataDoc.CtlEnabled = True
        Me.txtDataDoc.DecimalPlaces = 0
        Me.txtDataDoc.DecimalSign = "."
        Me.txtDataDoc.ErrorBeep = True
        Me.txtDataDoc.Flash = False
        Me.txtDataDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataDoc.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.txtDataDoc.IsTextToBeSelected = False
        Me.txtDataDoc.Location = New System.Drawing.Point(104, 24)
        Me.txtDataDoc.MaxLength = 10
        Me.txtDataDoc.MaxNumber = CType(0, Long)
        Me.txtDataDoc.MinNumber = CType(0, Long)
        Me.txtDataDoc.mrAlignment = 0
        Me.txtDataDoc.mrAppearance = 0
        Me.txtDataDoc.mrBorderStyle = 2
        Me.txtDataDoc.mrTextType = 2
        Me.txtDataDoc.Name = "txtDataDoc"
        Me.txtDataDoc.NegativeAllowed = False
        Me.txtDataDoc.NumericEmptyIsNotZero = False
        Me.txtDataDoc.Range = False
        Me.txtDataDoc.RangeMax = 0
        Me.txtDataDoc.RangeMin = 0
        Me.txtDataDoc.ShortcutsEnabled = False
        Me.txtDataDoc.Size = New System.Drawing.Size(73, 21)
        Me.txtDataDoc.TabIndex = 1
        Me.txtDataDoc.Text = "22/12/2004"
        Me.txtDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Nessuno
        Me.txtDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Si
        Me.txtDataDoc.ValidCharaters = ""
        Me.txtDataDoc.WhatType = 2
        '
        'txtNumMemo
        '
        Me.txtNumMemo.BackColor = System.Drawing.Color.Transparent
        Me.txtNumMemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtNumMemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumMemo.ForeColor = System.Drawing.Color.Black
        Me.txtNumMemo.Location = New System.Drawing.Point(11, 24)
        Me.txtNumMemo.Name = "txtNumMemo"
        Me.txtNumMemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumMemo.Size = New System.Drawing.Size(52, 17)
        Me.txtNumMemo.TabIndex = 23
        Me.txtNumMemo.Text = "done"
        Me.txtNumMemo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "N° Fattura"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(85, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(105, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Data Fattura"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 679)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 14
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "Panel 1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(61, 22)
        Me._StatusBar1_Panel1.Text = "Panel 1"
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
        Me._StatusBar1_Panel2.Name = "Panel 2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel3.Name = "Panel 3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel4.Name = "Panel 4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel5.Name = "Panel 5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel6.Name = "Panel 6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "Panel 7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel8.Name = "Panel 8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.AutoSize = False
        Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = "Panel 9"
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(73, 22)
        Me._StatusBar1_Panel9.Text = "Panel 9"
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(618, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(378, 45)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Le righe contrassegnate con PARTITO non sono considerate e riportate nel totale f" & _
            "attura"
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHelp.Location = New System.Drawing.Point(617, 11)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(387, 21)
        Me.LabelHelp.TabIndex = 26
        Me.LabelHelp.Text = "Tasti:   F1=Aiuto,  F2=CopiaRiga,  F4=ApriDett,  F6=CreaAbb,  F7=Multi, F8=Ord, " & _
            "ESC=USCITA"
        '
        'InvoiceEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1004, 701)
        Me.Controls.Add(Me.frameBtn)
        Me.Controls.Add(Me.frameArticoli)
        Me.Controls.Add(Me.frameCalendario)
        Me.Controls.Add(Me.frameClifornitore)
        Me.Controls.Add(Me.frameTotFattura)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceEntryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aggiungi Fattura Passiva - Tasto Ins inserisce nuova riga - Tasto [F2] duplica r" & _
            "iga"
        Me.frameBtn.ResumeLayout(False)
        Me.frameArticoli.ResumeLayout(False)
        CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameCalendario.ResumeLayout(False)
        Me.frameClifornitore.ResumeLayout(False)
        Me.frameClifornitore.PerformLayout()
        Me.frameTotFattura.ResumeLayout(False)
        Me.frameTotFattura.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
#End Region
End Class
End Namespace
