Namespace QuickMastro
Partial Class frm_FT_Add_OrdiniRicorrenti
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form"
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FT_Add_OrdiniRicorrenti))
        _SSTab_TabPage0 = New System.Windows.Forms.TabPage()
        flexFatture = New UC_FLEXGRID.UC_DataGridView()
        ssTAB_FT_CORPO = New System.Windows.Forms.TabControl()
        FrameNumData = New System.Windows.Forms.GroupBox()
        lblNumReg = New System.Windows.Forms.Label()
        lblRegistro = New System.Windows.Forms.Label()
        txtDataDoc = New mrTextbox.mrTextbox()
        txtNumFT = New mrTextbox.mrTextbox()
        Label1 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        cmdGoogleMapStrada = New System.Windows.Forms.Button()
        txtNOTE1 = New mrTextbox.mrTextbox()
        cmdNewCliente = New System.Windows.Forms.Button()
        txtCliente = New mrTextbox.mrTextbox()
        txtPIVA = New mrTextbox.mrTextbox()
        txtCodFiscale = New mrTextbox.mrTextbox()
        mskDeskConto = New mrTextbox.mrTextbox()
        mskCee = New mrTextbox.mrTextbox()
        lblCee = New System.Windows.Forms.Label()
        lblConto = New System.Windows.Forms.Label()
        Label13 = New System.Windows.Forms.Label()
        Label14 = New System.Windows.Forms.Label()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        Label2 = New System.Windows.Forms.Label()
        frameTotFattura = New System.Windows.Forms.GroupBox()
        txtTotFattura = New mrTextbox.mrTextbox()
        txtIVA = New mrTextbox.mrTextbox()
        txtNonImponibile = New mrTextbox.mrTextbox()
        txtImponibile = New mrTextbox.mrTextbox()
        txtTotQta = New mrTextbox.mrTextbox()
        lblQta = New System.Windows.Forms.Label()
        lblTotale = New System.Windows.Forms.Label()
        lblIVA = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        Label12 = New System.Windows.Forms.Label()
        frameBtn = New System.Windows.Forms.GroupBox()
        cmdOK = New System.Windows.Forms.Button()
        cmdCancel = New System.Windows.Forms.Button()
        cmdAddArticolo = New System.Windows.Forms.Button()
        cmdAzzera = New System.Windows.Forms.Button()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        _SSTab_TabPage0.SuspendLayout()
        CType(flexFatture, System.ComponentModel.ISupportInitialize).BeginInit()
        ssTAB_FT_CORPO.SuspendLayout()
        FrameNumData.SuspendLayout()
        GroupBox1.SuspendLayout()
        frameTotFattura.SuspendLayout()
        frameBtn.SuspendLayout()
        GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_SSTab_TabPage0
        '
        _SSTab_TabPage0.Controls.Add(flexFatture)
        _SSTab_TabPage0.Location = New System.Drawing.Point(4, 26)
        _SSTab_TabPage0.Name = "_SSTab_TabPage0"
        _SSTab_TabPage0.Size = New System.Drawing.Size(995, 442)
        _SSTab_TabPage0.TabIndex = 0
        _SSTab_TabPage0.Text = "Dettaglio Ordine"
        '
        'flexFatture
        '
        flexFatture.AllowUserToAddRows = False
        flexFatture.AllowUserToDeleteRows = False
        flexFatture.AllowUserToResizeColumns = False
        flexFatture.AllowUserToResizeRows = False
        flexFatture.BackColorFixed = System.Drawing.SystemColors.Control
        flexFatture.BackgroundColor = System.Drawing.Color.Gainsboro
        flexFatture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        flexFatture.CausesValidation = False
        flexFatture.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        flexFatture.ClipSeparators = ""
        flexFatture.ColSel = 0
        flexFatture.ColumCount = 0
        flexFatture.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        flexFatture.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        flexFatture.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        flexFatture.DecimalSeparator = ","
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        flexFatture.DefaultCellStyle = DataGridViewCellStyle8
        flexFatture.Dock = System.Windows.Forms.DockStyle.Fill
        flexFatture.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        flexFatture.EnableHeadersVisualStyles = False
        flexFatture.ExtendLastCol = False
        flexFatture.FixedCols = 0
        flexFatture.ForeColorFixed = System.Drawing.SystemColors.Control
        flexFatture.GrigliaColor = System.Drawing.Color.WhiteSmoke
        flexFatture.IsNewTable = False
        flexFatture.IsOnHeaderClick_AvvisoRiordina = False
        flexFatture.LeftCol = 0
        flexFatture.Location = New System.Drawing.Point(0, 0)
        flexFatture.Name = "flexFatture"
        flexFatture.NextCurrentCol = -1
        flexFatture.NextCurrentRow = -1
        flexFatture.OnEnterGoNextCol = True
        flexFatture.Row = 0
        flexFatture.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        flexFatture.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        flexFatture.RowHeadersVisible = False
        flexFatture.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        flexFatture.RowSel = 0
        flexFatture.ScrollTrack = True
        flexFatture.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        flexFatture.SetGridStyle = 7
        flexFatture.ShowCellToolTips = False
        flexFatture.Size = New System.Drawing.Size(995, 442)
        flexFatture.StandardTab = True
        flexFatture.StopPaint = False
        flexFatture.TabIndex = 5
        '
        'ssTAB_FT_CORPO
        '
        ssTAB_FT_CORPO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ssTAB_FT_CORPO.Controls.Add(_SSTab_TabPage0)
        ssTAB_FT_CORPO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ssTAB_FT_CORPO.ItemSize = New System.Drawing.Size(42, 22)
        ssTAB_FT_CORPO.Location = New System.Drawing.Point(1, 109)
        ssTAB_FT_CORPO.Name = "ssTAB_FT_CORPO"
        ssTAB_FT_CORPO.SelectedIndex = 0
        ssTAB_FT_CORPO.Size = New System.Drawing.Size(1003, 472)
        ssTAB_FT_CORPO.TabIndex = 6
        ssTAB_FT_CORPO.TabStop = False
        '
        'FrameNumData
        '
        FrameNumData.BackColor = System.Drawing.Color.Gainsboro
        FrameNumData.Controls.Add(lblNumReg)
        FrameNumData.Controls.Add(lblRegistro)
        FrameNumData.Controls.Add(txtDataDoc)
        FrameNumData.Controls.Add(txtNumFT)
        FrameNumData.Controls.Add(Label1)
        FrameNumData.Controls.Add(Label4)
        FrameNumData.Controls.Add(cmdGoogleMapStrada)
        FrameNumData.ForeColor = System.Drawing.SystemColors.ControlText
        FrameNumData.Location = New System.Drawing.Point(1, 3)
        FrameNumData.Name = "FrameNumData"
        FrameNumData.Padding = New System.Windows.Forms.Padding(0)
        FrameNumData.RightToLeft = System.Windows.Forms.RightToLeft.No
        FrameNumData.Size = New System.Drawing.Size(211, 100)
        FrameNumData.TabIndex = 0
        FrameNumData.TabStop = False
        '
        'lblNumReg
        '
        lblNumReg.BackColor = System.Drawing.Color.Transparent
        lblNumReg.Cursor = System.Windows.Forms.Cursors.Default
        lblNumReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNumReg.ForeColor = System.Drawing.Color.Black
        lblNumReg.Location = New System.Drawing.Point(75, 55)
        lblNumReg.Name = "lblNumReg"
        lblNumReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblNumReg.Size = New System.Drawing.Size(15, 17)
        lblNumReg.TabIndex = 205
        lblNumReg.Text = "/"
        lblNumReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRegistro
        '
        lblRegistro.BackColor = System.Drawing.Color.Transparent
        lblRegistro.Cursor = System.Windows.Forms.Cursors.Default
        lblRegistro.ForeColor = System.Drawing.Color.Black
        lblRegistro.Location = New System.Drawing.Point(5, 56)
        lblRegistro.Name = "lblRegistro"
        lblRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblRegistro.Size = New System.Drawing.Size(68, 17)
        lblRegistro.TabIndex = 204
        lblRegistro.Text = "Registro"
        lblRegistro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataDoc
        '
        txtDataDoc.AllowNegative = False
        txtDataDoc.AutoTab = False
        txtDataDoc.BorderColor = System.Drawing.Color.Black
        txtDataDoc.BP = True
        txtDataDoc.CMcopy = "&Copia"
        txtDataDoc.CMcut = "Ta&glia"
        txtDataDoc.CMdel = "&Delete"
        txtDataDoc.CMpaste = "Incolla"
        txtDataDoc.CtlEnabled = True
        txtDataDoc.DecimalPlaces = 0
        txtDataDoc.DecimalSign = ","
        txtDataDoc.ErrorBeep = True
        txtDataDoc.Flash = False
        txtDataDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtDataDoc.InputType = mrTextbox.mrTextbox._IType.WhatDate
        txtDataDoc.IsTextToBeSelected = False
        txtDataDoc.Location = New System.Drawing.Point(106, 22)
        txtDataDoc.MaxLength = 10
        txtDataDoc.MaxNumber = 0L
        txtDataDoc.MinNumber = 0L
        txtDataDoc.mrAlignment = 0
        txtDataDoc.mrAppearance = 0
        txtDataDoc.mrBorderStyle = 2
        txtDataDoc.mrTextType = 2
        txtDataDoc.Name = "txtDataDoc"
        txtDataDoc.NegativeAllowed = False
        txtDataDoc.Range = False
        txtDataDoc.RangeMax = 0.0R
        txtDataDoc.RangeMin = 0.0R
        txtDataDoc.ShortcutsEnabled = False
        txtDataDoc.Size = New System.Drawing.Size(73, 22)
        txtDataDoc.TabIndex = 2
        txtDataDoc.Text = "00:00:00"
        txtDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtDataDoc.WhatType = 2
        '
        'txtNumFT
        '
        txtNumFT.AllowNegative = False
        txtNumFT.AutoTab = False
        txtNumFT.BackColor = System.Drawing.Color.White
        txtNumFT.BorderColor = System.Drawing.Color.Black
        txtNumFT.BP = False
        txtNumFT.CausesValidation = False
        txtNumFT.CMcopy = "&Copia"
        txtNumFT.CMcut = "Ta&glia"
        txtNumFT.CMdel = "&Delete"
        txtNumFT.CMpaste = "Incolla"
        txtNumFT.CtlEnabled = True
        txtNumFT.DecimalPlaces = 0
        txtNumFT.DecimalSign = ","
        txtNumFT.ErrorBeep = False
        txtNumFT.Flash = False
        txtNumFT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtNumFT.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtNumFT.IsTextToBeSelected = False
        txtNumFT.Location = New System.Drawing.Point(6, 22)
        txtNumFT.MaxLength = 50
        txtNumFT.MaxNumber = 0L
        txtNumFT.MinNumber = 0L
        txtNumFT.mrAlignment = 0
        txtNumFT.mrAppearance = 0
        txtNumFT.mrBorderStyle = 2
        txtNumFT.mrTextType = 0
        txtNumFT.Name = "txtNumFT"
        txtNumFT.NegativeAllowed = False
        txtNumFT.Range = False
        txtNumFT.RangeMax = 0.0R
        txtNumFT.RangeMin = 0.0R
        txtNumFT.ReadOnly = True
        txtNumFT.ShortcutsEnabled = False
        txtNumFT.Size = New System.Drawing.Size(83, 22)
        txtNumFT.TabIndex = 1
        txtNumFT.TabStop = False
        txtNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtNumFT.WhatType = 0
        '
        'Label1
        '
        Label1.BackColor = System.Drawing.Color.Transparent
        Label1.Cursor = System.Windows.Forms.Cursors.Default
        Label1.ForeColor = System.Drawing.Color.Black
        Label1.Location = New System.Drawing.Point(9, 6)
        Label1.Name = "Label1"
        Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label1.Size = New System.Drawing.Size(67, 17)
        Label1.TabIndex = 43
        Label1.Text = "Ordine N°"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Label4.BackColor = System.Drawing.Color.Transparent
        Label4.Cursor = System.Windows.Forms.Cursors.Default
        Label4.ForeColor = System.Drawing.Color.Black
        Label4.Location = New System.Drawing.Point(98, 6)
        Label4.Name = "Label4"
        Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label4.Size = New System.Drawing.Size(97, 17)
        Label4.TabIndex = 53
        Label4.Text = "Data (gg/mm/aa)"
        Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdGoogleMapStrada
        '
        cmdGoogleMapStrada.BackColor = System.Drawing.Color.White
        cmdGoogleMapStrada.Cursor = System.Windows.Forms.Cursors.Default
        cmdGoogleMapStrada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdGoogleMapStrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdGoogleMapStrada.ForeColor = System.Drawing.SystemColors.ControlText
        cmdGoogleMapStrada.Image = CType(resources.GetObject("cmdGoogleMapStrada.Image"), System.Drawing.Image)
        cmdGoogleMapStrada.Location = New System.Drawing.Point(144, 58)
        cmdGoogleMapStrada.Name = "cmdGoogleMapStrada"
        cmdGoogleMapStrada.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdGoogleMapStrada.Size = New System.Drawing.Size(35, 30)
        cmdGoogleMapStrada.TabIndex = 203
        cmdGoogleMapStrada.TabStop = False
        cmdGoogleMapStrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        cmdGoogleMapStrada.UseVisualStyleBackColor = False
        '
        'txtNOTE1
        '
        txtNOTE1.AllowNegative = False
        txtNOTE1.AutoTab = False
        txtNOTE1.BorderColor = System.Drawing.Color.Black
        txtNOTE1.BP = False
        txtNOTE1.CMcopy = "&Copia"
        txtNOTE1.CMcut = "Ta&glia"
        txtNOTE1.CMdel = "&Delete"
        txtNOTE1.CMpaste = "Incolla"
        txtNOTE1.CtlEnabled = True
        txtNOTE1.DecimalPlaces = 0
        txtNOTE1.DecimalSign = ","
        txtNOTE1.ErrorBeep = False
        txtNOTE1.Flash = False
        txtNOTE1.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtNOTE1.IsTextToBeSelected = False
        txtNOTE1.Location = New System.Drawing.Point(176, 73)
        txtNOTE1.MaxLength = 70
        txtNOTE1.MaxNumber = 0L
        txtNOTE1.MinNumber = 0L
        txtNOTE1.mrAlignment = 0
        txtNOTE1.mrAppearance = 0
        txtNOTE1.mrBorderStyle = 2
        txtNOTE1.mrTextType = 0
        txtNOTE1.Name = "txtNOTE1"
        txtNOTE1.NegativeAllowed = False
        txtNOTE1.Range = False
        txtNOTE1.RangeMax = 0.0R
        txtNOTE1.RangeMin = 0.0R
        txtNOTE1.ShortcutsEnabled = False
        txtNOTE1.Size = New System.Drawing.Size(410, 20)
        txtNOTE1.TabIndex = 11
        txtNOTE1.TabStop = False
        txtNOTE1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtNOTE1.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtNOTE1.WhatType = 0
        '
        'cmdNewCliente
        '
        cmdNewCliente.BackColor = System.Drawing.Color.White
        cmdNewCliente.Cursor = System.Windows.Forms.Cursors.Default
        cmdNewCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdNewCliente.ForeColor = System.Drawing.SystemColors.ControlText
        cmdNewCliente.Image = CType(resources.GetObject("cmdNewCliente.Image"), System.Drawing.Image)
        cmdNewCliente.Location = New System.Drawing.Point(10, 7)
        cmdNewCliente.Name = "cmdNewCliente"
        cmdNewCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdNewCliente.Size = New System.Drawing.Size(25, 25)
        cmdNewCliente.TabIndex = 137
        cmdNewCliente.TabStop = False
        cmdNewCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        cmdNewCliente.UseVisualStyleBackColor = False
        '
        'txtCliente
        '
        txtCliente.AllowNegative = False
        txtCliente.AutoTab = False
        txtCliente.BorderColor = System.Drawing.Color.Black
        txtCliente.BP = False
        txtCliente.CMcopy = "&Copia"
        txtCliente.CMcut = "Ta&glia"
        txtCliente.CMdel = "&Delete"
        txtCliente.CMpaste = "Incolla"
        txtCliente.CtlEnabled = True
        txtCliente.DecimalPlaces = 0
        txtCliente.DecimalSign = ","
        txtCliente.ErrorBeep = False
        txtCliente.Flash = False
        txtCliente.HideSelection = False
        txtCliente.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtCliente.IsTextToBeSelected = True
        txtCliente.Location = New System.Drawing.Point(108, 10)
        txtCliente.MaxLength = 7
        txtCliente.MaxNumber = 0L
        txtCliente.MinNumber = 0L
        txtCliente.mrAlignment = 0
        txtCliente.mrAppearance = 0
        txtCliente.mrBorderStyle = 2
        txtCliente.mrTextType = 0
        txtCliente.Name = "txtCliente"
        txtCliente.NegativeAllowed = False
        txtCliente.Range = False
        txtCliente.RangeMax = 0.0R
        txtCliente.RangeMin = 0.0R
        txtCliente.ShortcutsEnabled = False
        txtCliente.Size = New System.Drawing.Size(65, 20)
        txtCliente.TabIndex = 4
        txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtCliente.WhatType = 0
        '
        'txtPIVA
        '
        txtPIVA.AllowNegative = False
        txtPIVA.AutoTab = False
        txtPIVA.BorderColor = System.Drawing.Color.Black
        txtPIVA.BP = False
        txtPIVA.CMcopy = "&Copia"
        txtPIVA.CMcut = "Ta&glia"
        txtPIVA.CMdel = "&Delete"
        txtPIVA.CMpaste = "Incolla"
        txtPIVA.CtlEnabled = True
        txtPIVA.DecimalPlaces = 0
        txtPIVA.DecimalSign = ","
        txtPIVA.ErrorBeep = False
        txtPIVA.Flash = False
        txtPIVA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtPIVA.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtPIVA.IsTextToBeSelected = False
        txtPIVA.Location = New System.Drawing.Point(441, 40)
        txtPIVA.MaxLength = 50
        txtPIVA.MaxNumber = 0L
        txtPIVA.MinNumber = 0L
        txtPIVA.mrAlignment = 0
        txtPIVA.mrAppearance = 0
        txtPIVA.mrBorderStyle = 2
        txtPIVA.mrTextType = 0
        txtPIVA.Name = "txtPIVA"
        txtPIVA.NegativeAllowed = False
        txtPIVA.Range = False
        txtPIVA.RangeMax = 0.0R
        txtPIVA.RangeMin = 0.0R
        txtPIVA.ShortcutsEnabled = False
        txtPIVA.Size = New System.Drawing.Size(145, 21)
        txtPIVA.TabIndex = 10
        txtPIVA.TabStop = False
        txtPIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtPIVA.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtPIVA.WhatType = 0
        '
        'txtCodFiscale
        '
        txtCodFiscale.AllowNegative = False
        txtCodFiscale.AutoTab = False
        txtCodFiscale.BorderColor = System.Drawing.Color.Black
        txtCodFiscale.BP = False
        txtCodFiscale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        txtCodFiscale.CMcopy = "&Copia"
        txtCodFiscale.CMcut = "Ta&glia"
        txtCodFiscale.CMdel = "&Delete"
        txtCodFiscale.CMpaste = "Incolla"
        txtCodFiscale.CtlEnabled = True
        txtCodFiscale.DecimalPlaces = 0
        txtCodFiscale.DecimalSign = ","
        txtCodFiscale.ErrorBeep = False
        txtCodFiscale.Flash = False
        txtCodFiscale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtCodFiscale.IsTextToBeSelected = False
        txtCodFiscale.Location = New System.Drawing.Point(233, 40)
        txtCodFiscale.MaxLength = 50
        txtCodFiscale.MaxNumber = 0L
        txtCodFiscale.MinNumber = 0L
        txtCodFiscale.mrAlignment = 0
        txtCodFiscale.mrAppearance = 0
        txtCodFiscale.mrBorderStyle = 2
        txtCodFiscale.mrTextType = 0
        txtCodFiscale.Name = "txtCodFiscale"
        txtCodFiscale.NegativeAllowed = False
        txtCodFiscale.Range = False
        txtCodFiscale.RangeMax = 0.0R
        txtCodFiscale.RangeMin = 0.0R
        txtCodFiscale.ShortcutsEnabled = False
        txtCodFiscale.Size = New System.Drawing.Size(145, 21)
        txtCodFiscale.TabIndex = 9
        txtCodFiscale.TabStop = False
        txtCodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtCodFiscale.WhatType = 0
        '
        'mskDeskConto
        '
        mskDeskConto.AllowNegative = False
        mskDeskConto.AutoTab = False
        mskDeskConto.BorderColor = System.Drawing.Color.Black
        mskDeskConto.BP = False
        mskDeskConto.CMcopy = "&Copia"
        mskDeskConto.CMcut = "Ta&glia"
        mskDeskConto.CMdel = "&Delete"
        mskDeskConto.CMpaste = "Incolla"
        mskDeskConto.CtlEnabled = True
        mskDeskConto.DecimalPlaces = 0
        mskDeskConto.DecimalSign = ","
        mskDeskConto.Enabled = False
        mskDeskConto.ErrorBeep = False
        mskDeskConto.Flash = False
        mskDeskConto.InputType = mrTextbox.mrTextbox._IType.Varchar
        mskDeskConto.IsTextToBeSelected = False
        mskDeskConto.Location = New System.Drawing.Point(176, 10)
        mskDeskConto.MaxLength = 50
        mskDeskConto.MaxNumber = 0L
        mskDeskConto.MinNumber = 0L
        mskDeskConto.mrAlignment = 0
        mskDeskConto.mrAppearance = 0
        mskDeskConto.mrBorderStyle = 2
        mskDeskConto.mrTextType = 0
        mskDeskConto.Name = "mskDeskConto"
        mskDeskConto.NegativeAllowed = False
        mskDeskConto.Range = False
        mskDeskConto.RangeMax = 0.0R
        mskDeskConto.RangeMin = 0.0R
        mskDeskConto.ShortcutsEnabled = False
        mskDeskConto.Size = New System.Drawing.Size(410, 20)
        mskDeskConto.TabIndex = 6
        mskDeskConto.TabStop = False
        mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        mskDeskConto.WhatType = 0
        '
        'mskCee
        '
        mskCee.AllowNegative = False
        mskCee.AutoTab = False
        mskCee.BorderColor = System.Drawing.Color.Black
        mskCee.BP = False
        mskCee.CMcopy = "&Copia"
        mskCee.CMcut = "Ta&glia"
        mskCee.CMdel = "&Delete"
        mskCee.CMpaste = "Incolla"
        mskCee.CtlEnabled = True
        mskCee.DecimalPlaces = 0
        mskCee.DecimalSign = ","
        mskCee.ErrorBeep = False
        mskCee.Flash = False
        mskCee.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        mskCee.InputType = mrTextbox.mrTextbox._IType.Varchar
        mskCee.IsTextToBeSelected = False
        mskCee.Location = New System.Drawing.Point(156, 40)
        mskCee.MaxLength = 50
        mskCee.MaxNumber = 0L
        mskCee.MinNumber = 0L
        mskCee.mrAlignment = 0
        mskCee.mrAppearance = 0
        mskCee.mrBorderStyle = 2
        mskCee.mrTextType = 0
        mskCee.Name = "mskCee"
        mskCee.NegativeAllowed = False
        mskCee.Range = False
        mskCee.RangeMax = 0.0R
        mskCee.RangeMin = 0.0R
        mskCee.ShortcutsEnabled = False
        mskCee.Size = New System.Drawing.Size(17, 21)
        mskCee.TabIndex = 8
        mskCee.TabStop = False
        mskCee.Text = "N"
        mskCee.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        mskCee.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        mskCee.WhatType = 0
        '
        'lblCee
        '
        lblCee.BackColor = System.Drawing.Color.Transparent
        lblCee.Cursor = System.Windows.Forms.Cursors.Default
        lblCee.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblCee.ForeColor = System.Drawing.Color.Black
        lblCee.Location = New System.Drawing.Point(11, 38)
        lblCee.Name = "lblCee"
        lblCee.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblCee.Size = New System.Drawing.Size(141, 28)
        lblCee.TabIndex = 127
        lblCee.Text = "Il cliente risiede in C.E.E."
        lblCee.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConto
        '
        lblConto.BackColor = System.Drawing.Color.Transparent
        lblConto.Cursor = System.Windows.Forms.Cursors.Default
        lblConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblConto.ForeColor = System.Drawing.Color.Black
        lblConto.Location = New System.Drawing.Point(48, 12)
        lblConto.Name = "lblConto"
        lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblConto.Size = New System.Drawing.Size(61, 15)
        lblConto.TabIndex = 81
        lblConto.Text = "Deesteria:"
        lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Label13.BackColor = System.Drawing.Color.Transparent
        Label13.Cursor = System.Windows.Forms.Cursors.Default
        Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label13.ForeColor = System.Drawing.Color.Black
        Label13.Location = New System.Drawing.Point(401, 43)
        Label13.Name = "Label13"
        Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label13.Size = New System.Drawing.Size(40, 15)
        Label13.TabIndex = 80
        Label13.Text = "Piva:"
        Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Label14.BackColor = System.Drawing.Color.Transparent
        Label14.Cursor = System.Windows.Forms.Cursors.Default
        Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.ForeColor = System.Drawing.Color.Black
        Label14.Location = New System.Drawing.Point(193, 43)
        Label14.Name = "Label14"
        Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label14.Size = New System.Drawing.Size(42, 14)
        Label14.TabIndex = 79
        Label14.Text = "Codice F."
        Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        GroupBox1.BackColor = System.Drawing.Color.Gainsboro
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(txtCliente)
        GroupBox1.Controls.Add(txtNOTE1)
        GroupBox1.Controls.Add(lblConto)
        GroupBox1.Controls.Add(mskDeskConto)
        GroupBox1.Controls.Add(cmdNewCliente)
        GroupBox1.Controls.Add(mskCee)
        GroupBox1.Controls.Add(lblCee)
        GroupBox1.Controls.Add(txtCodFiscale)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Controls.Add(txtPIVA)
        GroupBox1.Controls.Add(Label13)
        GroupBox1.Location = New System.Drawing.Point(226, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(612, 100)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        '
        'Label2
        '
        Label2.BackColor = System.Drawing.Color.Transparent
        Label2.Cursor = System.Windows.Forms.Cursors.Default
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.ForeColor = System.Drawing.Color.Black
        Label2.Location = New System.Drawing.Point(6, 75)
        Label2.Name = "Label2"
        Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label2.Size = New System.Drawing.Size(164, 15)
        Label2.TabIndex = 128
        Label2.Text = "Igiene e Sicurezza Alimentare:"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameTotFattura
        '
        frameTotFattura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        frameTotFattura.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        frameTotFattura.Controls.Add(txtTotFattura)
        frameTotFattura.Controls.Add(txtIVA)
        frameTotFattura.Controls.Add(txtNonImponibile)
        frameTotFattura.Controls.Add(txtImponibile)
        frameTotFattura.Controls.Add(txtTotQta)
        frameTotFattura.Controls.Add(lblQta)
        frameTotFattura.Controls.Add(lblTotale)
        frameTotFattura.Controls.Add(lblIVA)
        frameTotFattura.Controls.Add(Label10)
        frameTotFattura.Controls.Add(Label12)
        frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
        frameTotFattura.Location = New System.Drawing.Point(1, 587)
        frameTotFattura.Name = "frameTotFattura"
        frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
        frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        frameTotFattura.Size = New System.Drawing.Size(766, 68)
        frameTotFattura.TabIndex = 46
        frameTotFattura.TabStop = False
        frameTotFattura.Text = "Totali della fattura"
        '
        'txtTotFattura
        '
        txtTotFattura.AllowNegative = False
        txtTotFattura.AutoTab = False
        txtTotFattura.BorderColor = System.Drawing.Color.Black
        txtTotFattura.BP = False
        txtTotFattura.CMcopy = "&Copia"
        txtTotFattura.CMcut = "Ta&glia"
        txtTotFattura.CMdel = "&Delete"
        txtTotFattura.CMpaste = "Incolla"
        txtTotFattura.CtlEnabled = True
        txtTotFattura.DecimalPlaces = 0
        txtTotFattura.DecimalSign = ","
        txtTotFattura.ErrorBeep = False
        txtTotFattura.Flash = False
        txtTotFattura.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtTotFattura.IsTextToBeSelected = False
        txtTotFattura.Location = New System.Drawing.Point(656, 38)
        txtTotFattura.MaxLength = 50
        txtTotFattura.MaxNumber = 0L
        txtTotFattura.MinNumber = 0L
        txtTotFattura.mrAlignment = 0
        txtTotFattura.mrAppearance = 0
        txtTotFattura.mrBorderStyle = 2
        txtTotFattura.mrTextType = 0
        txtTotFattura.Name = "txtTotFattura"
        txtTotFattura.NegativeAllowed = False
        txtTotFattura.Range = False
        txtTotFattura.RangeMax = 0.0R
        txtTotFattura.RangeMin = 0.0R
        txtTotFattura.ShortcutsEnabled = False
        txtTotFattura.Size = New System.Drawing.Size(97, 20)
        txtTotFattura.TabIndex = 50
        txtTotFattura.TabStop = False
        txtTotFattura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtTotFattura.WhatType = 0
        '
        'txtIVA
        '
        txtIVA.AllowNegative = False
        txtIVA.AutoTab = False
        txtIVA.BorderColor = System.Drawing.Color.Black
        txtIVA.BP = False
        txtIVA.CMcopy = "&Copia"
        txtIVA.CMcut = "Ta&glia"
        txtIVA.CMdel = "&Delete"
        txtIVA.CMpaste = "Incolla"
        txtIVA.CtlEnabled = True
        txtIVA.DecimalPlaces = 0
        txtIVA.DecimalSign = ","
        txtIVA.ErrorBeep = False
        txtIVA.Flash = False
        txtIVA.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtIVA.IsTextToBeSelected = False
        txtIVA.Location = New System.Drawing.Point(307, 12)
        txtIVA.MaxLength = 50
        txtIVA.MaxNumber = 0L
        txtIVA.MinNumber = 0L
        txtIVA.mrAlignment = 0
        txtIVA.mrAppearance = 0
        txtIVA.mrBorderStyle = 2
        txtIVA.mrTextType = 0
        txtIVA.Name = "txtIVA"
        txtIVA.NegativeAllowed = False
        txtIVA.Range = False
        txtIVA.RangeMax = 0.0R
        txtIVA.RangeMin = 0.0R
        txtIVA.ShortcutsEnabled = False
        txtIVA.Size = New System.Drawing.Size(88, 20)
        txtIVA.TabIndex = 47
        txtIVA.TabStop = False
        txtIVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtIVA.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtIVA.WhatType = 0
        '
        'txtNonImponibile
        '
        txtNonImponibile.AllowNegative = False
        txtNonImponibile.AutoTab = False
        txtNonImponibile.BorderColor = System.Drawing.Color.Black
        txtNonImponibile.BP = False
        txtNonImponibile.CMcopy = "&Copia"
        txtNonImponibile.CMcut = "Ta&glia"
        txtNonImponibile.CMdel = "&Delete"
        txtNonImponibile.CMpaste = "Incolla"
        txtNonImponibile.CtlEnabled = True
        txtNonImponibile.DecimalPlaces = 0
        txtNonImponibile.DecimalSign = ","
        txtNonImponibile.ErrorBeep = False
        txtNonImponibile.Flash = False
        txtNonImponibile.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtNonImponibile.IsTextToBeSelected = False
        txtNonImponibile.Location = New System.Drawing.Point(139, 37)
        txtNonImponibile.MaxLength = 50
        txtNonImponibile.MaxNumber = 0L
        txtNonImponibile.MinNumber = 0L
        txtNonImponibile.mrAlignment = 0
        txtNonImponibile.mrAppearance = 0
        txtNonImponibile.mrBorderStyle = 2
        txtNonImponibile.mrTextType = 0
        txtNonImponibile.Name = "txtNonImponibile"
        txtNonImponibile.NegativeAllowed = False
        txtNonImponibile.Range = False
        txtNonImponibile.RangeMax = 0.0R
        txtNonImponibile.RangeMin = 0.0R
        txtNonImponibile.ShortcutsEnabled = False
        txtNonImponibile.Size = New System.Drawing.Size(88, 20)
        txtNonImponibile.TabIndex = 46
        txtNonImponibile.TabStop = False
        txtNonImponibile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtNonImponibile.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtNonImponibile.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtNonImponibile.WhatType = 0
        '
        'txtImponibile
        '
        txtImponibile.AllowNegative = False
        txtImponibile.AutoTab = False
        txtImponibile.BorderColor = System.Drawing.Color.Black
        txtImponibile.BP = False
        txtImponibile.CMcopy = "&Copia"
        txtImponibile.CMcut = "Ta&glia"
        txtImponibile.CMdel = "&Delete"
        txtImponibile.CMpaste = "Incolla"
        txtImponibile.CtlEnabled = True
        txtImponibile.DecimalPlaces = 0
        txtImponibile.DecimalSign = ","
        txtImponibile.ErrorBeep = False
        txtImponibile.Flash = False
        txtImponibile.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtImponibile.IsTextToBeSelected = False
        txtImponibile.Location = New System.Drawing.Point(139, 12)
        txtImponibile.MaxLength = 50
        txtImponibile.MaxNumber = 0L
        txtImponibile.MinNumber = 0L
        txtImponibile.mrAlignment = 0
        txtImponibile.mrAppearance = 0
        txtImponibile.mrBorderStyle = 2
        txtImponibile.mrTextType = 0
        txtImponibile.Name = "txtImponibile"
        txtImponibile.NegativeAllowed = False
        txtImponibile.Range = False
        txtImponibile.RangeMax = 0.0R
        txtImponibile.RangeMin = 0.0R
        txtImponibile.ShortcutsEnabled = False
        txtImponibile.Size = New System.Drawing.Size(88, 20)
        txtImponibile.TabIndex = 45
        txtImponibile.TabStop = False
        txtImponibile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtImponibile.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtImponibile.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtImponibile.WhatType = 0
        '
        'txtTotQta
        '
        txtTotQta.AllowNegative = False
        txtTotQta.AutoTab = False
        txtTotQta.BorderColor = System.Drawing.Color.Black
        txtTotQta.BP = False
        txtTotQta.CMcopy = "&Copia"
        txtTotQta.CMcut = "Ta&glia"
        txtTotQta.CMdel = "&Delete"
        txtTotQta.CMpaste = "Incolla"
        txtTotQta.CtlEnabled = True
        txtTotQta.DecimalPlaces = 0
        txtTotQta.DecimalSign = ","
        txtTotQta.ErrorBeep = False
        txtTotQta.Flash = False
        txtTotQta.InputType = mrTextbox.mrTextbox._IType.Varchar
        txtTotQta.IsTextToBeSelected = False
        txtTotQta.Location = New System.Drawing.Point(704, 12)
        txtTotQta.MaxLength = 50
        txtTotQta.MaxNumber = 0L
        txtTotQta.MinNumber = 0L
        txtTotQta.mrAlignment = 0
        txtTotQta.mrAppearance = 0
        txtTotQta.mrBorderStyle = 2
        txtTotQta.mrTextType = 0
        txtTotQta.Name = "txtTotQta"
        txtTotQta.NegativeAllowed = False
        txtTotQta.Range = False
        txtTotQta.RangeMax = 0.0R
        txtTotQta.RangeMin = 0.0R
        txtTotQta.ShortcutsEnabled = False
        txtTotQta.Size = New System.Drawing.Size(49, 20)
        txtTotQta.TabIndex = 141
        txtTotQta.TabStop = False
        txtTotQta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTotQta.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        txtTotQta.TriPosition = mrTextbox.mrTextbox._TriPos.RightOfText
        txtTotQta.Visible = False
        txtTotQta.WhatType = 0
        '
        'lblQta
        '
        lblQta.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        lblQta.Cursor = System.Windows.Forms.Cursors.Default
        lblQta.ForeColor = System.Drawing.Color.Black
        lblQta.Location = New System.Drawing.Point(604, 14)
        lblQta.Name = "lblQta"
        lblQta.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblQta.Size = New System.Drawing.Size(99, 17)
        lblQta.TabIndex = 142
        lblQta.Text = "Totale Articoli:"
        lblQta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lblQta.Visible = False
        '
        'lblTotale
        '
        lblTotale.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        lblTotale.ForeColor = System.Drawing.Color.Black
        lblTotale.Location = New System.Drawing.Point(559, 40)
        lblTotale.Name = "lblTotale"
        lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblTotale.Size = New System.Drawing.Size(97, 17)
        lblTotale.TabIndex = 59
        lblTotale.Text = "Totale Documento:"
        lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIVA
        '
        lblIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        lblIVA.Cursor = System.Windows.Forms.Cursors.Default
        lblIVA.ForeColor = System.Drawing.Color.Black
        lblIVA.Location = New System.Drawing.Point(213, 13)
        lblIVA.Name = "lblIVA"
        lblIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblIVA.Size = New System.Drawing.Size(94, 17)
        lblIVA.TabIndex = 58
        lblIVA.Text = "Totale IVA:"
        lblIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Label10.Cursor = System.Windows.Forms.Cursors.Default
        Label10.ForeColor = System.Drawing.Color.Black
        Label10.Location = New System.Drawing.Point(8, 14)
        Label10.Name = "Label10"
        Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label10.Size = New System.Drawing.Size(130, 17)
        Label10.TabIndex = 55
        Label10.Text = "Totale Merce Imponibile:"
        Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Label12.Cursor = System.Windows.Forms.Cursors.Default
        Label12.ForeColor = System.Drawing.Color.Black
        Label12.Location = New System.Drawing.Point(8, 38)
        Label12.Name = "Label12"
        Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label12.Size = New System.Drawing.Size(130, 17)
        Label12.TabIndex = 54
        Label12.Text = "Esente IVA:"
        Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameBtn
        '
        frameBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        frameBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        frameBtn.Controls.Add(cmdOK)
        frameBtn.Controls.Add(cmdCancel)
        frameBtn.ForeColor = System.Drawing.SystemColors.ControlText
        frameBtn.Location = New System.Drawing.Point(825, 587)
        frameBtn.Name = "frameBtn"
        frameBtn.Padding = New System.Windows.Forms.Padding(0)
        frameBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        frameBtn.Size = New System.Drawing.Size(178, 68)
        frameBtn.TabIndex = 12
        frameBtn.TabStop = False
        '
        'cmdOK
        '
        cmdOK.BackColor = System.Drawing.Color.White
        cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdOK.Location = New System.Drawing.Point(91, 16)
        cmdOK.Name = "cmdOK"
        cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdOK.Size = New System.Drawing.Size(82, 41)
        cmdOK.TabIndex = 13
        cmdOK.Text = "OK"
        cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        cmdCancel.BackColor = System.Drawing.Color.White
        cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdCancel.Location = New System.Drawing.Point(5, 16)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdCancel.Size = New System.Drawing.Size(82, 41)
        cmdCancel.TabIndex = 14
        cmdCancel.Text = "Esci"
        cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdAddArticolo
        '
        cmdAddArticolo.BackColor = System.Drawing.Color.White
        cmdAddArticolo.Cursor = System.Windows.Forms.Cursors.Default
        cmdAddArticolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdAddArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        cmdAddArticolo.Image = CType(resources.GetObject("cmdAddArticolo.Image"), System.Drawing.Image)
        cmdAddArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdAddArticolo.Location = New System.Drawing.Point(6, 9)
        cmdAddArticolo.Name = "cmdAddArticolo"
        cmdAddArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdAddArticolo.Size = New System.Drawing.Size(73, 37)
        cmdAddArticolo.TabIndex = 161
        cmdAddArticolo.TabStop = False
        cmdAddArticolo.Text = "Aggiungi"
        cmdAddArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdAddArticolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        cmdAddArticolo.UseVisualStyleBackColor = False
        '
        'cmdAzzera
        '
        cmdAzzera.BackColor = System.Drawing.Color.White
        cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
        cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
        cmdAzzera.Image = CType(resources.GetObject("cmdAzzera.Image"), System.Drawing.Image)
        cmdAzzera.Location = New System.Drawing.Point(6, 56)
        cmdAzzera.Name = "cmdAzzera"
        cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdAzzera.Size = New System.Drawing.Size(73, 37)
        cmdAzzera.TabIndex = 160
        cmdAzzera.TabStop = False
        cmdAzzera.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        cmdAzzera.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        GroupBox2.BackColor = System.Drawing.Color.Gainsboro
        GroupBox2.Controls.Add(cmdAddArticolo)
        GroupBox2.Controls.Add(cmdAzzera)
        GroupBox2.Location = New System.Drawing.Point(857, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(85, 100)
        GroupBox2.TabIndex = 162
        GroupBox2.TabStop = False
        '
        'frm_FT_Add_OrdiniRicorrenti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 658)
        Me.Controls.Add(GroupBox2)
        Me.Controls.Add(frameTotFattura)
        Me.Controls.Add(frameBtn)
        Me.Controls.Add(GroupBox1)
        Me.Controls.Add(FrameNumData)
        Me.Controls.Add(ssTAB_FT_CORPO)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_FT_Add_OrdiniRicorrenti"
        Me.Text = "frm_FT_Add_OrdiniRicorrenti"
        _SSTab_TabPage0.ResumeLayout(False)
        CType(flexFatture, System.ComponentModel.ISupportInitialize).EndInit()
        ssTAB_FT_CORPO.ResumeLayout(False)
        FrameNumData.ResumeLayout(False)
        FrameNumData.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        frameTotFattura.ResumeLayout(False)
        frameTotFattura.PerformLayout()
        frameBtn.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
    Friend WithEvents FrameNumData As System.Windows.Forms.GroupBox
    Friend WithEvents lblNumReg As System.Windows.Forms.Label
    Friend WithEvents lblRegistro As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdGoogleMapStrada As System.Windows.Forms.Button
    Friend WithEvents cmdNewCliente As System.Windows.Forms.Button
    Friend WithEvents mskCee As mrTextbox.mrTextbox
    Friend WithEvents lblCee As System.Windows.Forms.Label
    Friend WithEvents lblConto As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Friend WithEvents txtTotQta As mrTextbox.mrTextbox
    Friend WithEvents lblQta As System.Windows.Forms.Label
    Friend WithEvents lblTotale As System.Windows.Forms.Label
    Friend WithEvents lblIVA As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents frameBtn As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Friend WithEvents cmdAzzera As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
End Namespace
