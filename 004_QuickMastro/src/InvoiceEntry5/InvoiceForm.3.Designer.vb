Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HintTips = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdImportOrdini = New System.Windows.Forms.Button
        Me.cmdAddArticolo = New System.Windows.Forms.Button
        Me.cmdGoogleMapStrada = New System.Windows.Forms.Button
        Me.cmdNewCliente = New System.Windows.Forms.Button
        Me.cmdMappaSpedizione = New System.Windows.Forms.Button
        Me.cmdAzzera = New System.Windows.Forms.Button
        Me.frameBtn = New System.Windows.Forms.GroupBox
        Me.cmdStampa = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCancella = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SSTabCorpo = New System.Windows.Forms.TabControl
        Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage
        Me.flexFatture = New UC_FLEXGRID.UC_DataGridView
        Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage
        Me.FrameAnnota = New System.Windows.Forms.Panel
        Me.txtNOTE1 = New mrTextbox.mrTextbox
        Me.txtNOTE2 = New mrTextbox.mrTextbox
        Me.txtNOTE3 = New mrTextbox.mrTextbox
        Me.txtConsegnaRichiesta = New mrTextbox.mrTextbox
        Me.txtConsegnaPrevista = New mrTextbox.mrTextbox
        Me.txtRiferimento = New mrTextbox.mrTextbox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.ssTabIntesta = New System.Windows.Forms.TabControl
        Me._ssTabIntesta_TabPage0 = New System.Windows.Forms.TabPage
        Me.frameClifornitore = New System.Windows.Forms.Panel
        Me.cmbPagamento = New System.Windows.Forms.ComboBox
        Me.txtFornitore = New mrTextbox.mrTextbox
        Me.txtPIVA = New mrTextbox.mrTextbox
        Me.txtCodFiscale = New mrTextbox.mrTextbox
        Me.mskDeskConto = New mrTextbox.mrTextbox
        Me._txtIndirizzo_0 = New mrTextbox.mrTextbox
        Me._txtIndirizzo_1 = New mrTextbox.mrTextbox
        Me._txtIndirizzo_2 = New mrTextbox.mrTextbox
        Me.mskDeskContoExtra = New mrTextbox.mrTextbox
        Me.CeeCode = New mrTextbox.mrTextbox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCee = New System.Windows.Forms.Label
        Me.lblConto = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me._ssTabIntesta_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.Panel
        Me.cmdDatiAzd = New System.Windows.Forms.Button
        Me._txtDestina_0 = New mrTextbox.mrTextbox
        Me._txtIndirizzoDesti_0 = New mrTextbox.mrTextbox
        Me._txtIndirizzoDesti_1 = New mrTextbox.mrTextbox
        Me._txtIndirizzoDesti_2 = New mrTextbox.mrTextbox
        Me._txtDestina_1 = New mrTextbox.mrTextbox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.FramePagamento = New System.Windows.Forms.GroupBox
        Me.cmdMultiValuta = New System.Windows.Forms.Button
        Me.txtDataSped = New mrTextbox.mrTextbox
        Me.txtChange_Val = New mrTextbox.mrTextbox
        Me.txtChange_ISO = New mrTextbox.mrTextbox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.frameTotFattura = New System.Windows.Forms.GroupBox
        Me.txtTotFattura = New mrTextbox.mrTextbox
        Me.txtIVA = New mrTextbox.mrTextbox
        Me.txtNonImponibile = New mrTextbox.mrTextbox
        Me.txtImponibile = New mrTextbox.mrTextbox
        Me.TotalQuantityBox = New mrTextbox.mrTextbox
        Me.txtTotSconto = New mrTextbox.mrTextbox
        Me.Label43 = New System.Windows.Forms.Label
        Me.QuantityLabel = New System.Windows.Forms.Label
        Me.lblTotale = New System.Windows.Forms.Label
        Me.VatCaption = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.FrameTipo = New System.Windows.Forms.GroupBox
        Me.lblNumReg = New System.Windows.Forms.Label
        Me.txtDataDoc = New mrTextbox.mrTextbox
        Me.InvoiceNumberBox = New mrTextbox.mrTextbox
        Me.lblNumRegistro = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.frameBtn.SuspendLayout()
        Me.SSTabCorpo.SuspendLayout()
        Me._SSTab_TabPage0.SuspendLayout()
        CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage1.SuspendLayout()
        Me.FrameAnnota.SuspendLayout()
        Me.ssTabIntesta.SuspendLayout()
        Me._ssTabIntesta_TabPage0.SuspendLayout()
        Me.frameClifornitore.SuspendLayout()
        Me._ssTabIntesta_TabPage1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.FramePagamento.SuspendLayout()
        Me.frameTotFattura.SuspendLayout()
        Me.FrameTipo.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdImportOrdini
        '
        Me.cmdImportOrdini.BackColor = System.Drawing.Color.White
        Me.cmdImportOrdini.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportOrdini.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportOrdini.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportOrdini.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportOrdini.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(56574)), System.Drawing.Image)
        Me.cmdImportOrdini.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImportOrdini.Location = New System.Drawing.Point(867, 12)
        Me.cmdImportOrdini.Name = Resources2.StringTable.GetString2(56620)
        Me.cmdImportOrdini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportOrdini.Size = New System.Drawing.Size(128, 38)
        Me.cmdImportOrdini.TabIndex = 75
        Me.cmdImportOrdini.Text = Resources2.StringTable.GetString2(219594)
        Me.cmdImportOrdini.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdImportOrdini, Resources2.StringTable.GetString2(219624))
        Me.cmdImportOrdini.UseVisualStyleBackColor = False
        '
        'cmdAddArticolo
        '
        Me.cmdAddArticolo.BackColor = System.Drawing.Color.White
        Me.cmdAddArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddArticolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddArticolo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddArticolo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28094)), System.Drawing.Image)
        Me.cmdAddArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddArticolo.Location = New System.Drawing.Point(867, 55)
        Me.cmdAddArticolo.Name = Resources2.StringTable.GetString2(28138)
        Me.cmdAddArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddArticolo.Size = New System.Drawing.Size(128, 39)
        Me.cmdAddArticolo.TabIndex = 55
        Me.cmdAddArticolo.Text = Resources2.StringTable.GetString2(28170)
        Me.cmdAddArticolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdAddArticolo, Resources2.StringTable.GetString2(56460))
        Me.cmdAddArticolo.UseVisualStyleBackColor = False
        '
        'cmdGoogleMapStrada
        '
        Me.cmdGoogleMapStrada.BackColor = System.Drawing.Color.White
        Me.cmdGoogleMapStrada.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGoogleMapStrada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGoogleMapStrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGoogleMapStrada.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26968)), System.Drawing.Image)
        Me.cmdGoogleMapStrada.Location = New System.Drawing.Point(160, 60)
        Me.cmdGoogleMapStrada.Name = Resources2.StringTable.GetString2(27020)
        Me.cmdGoogleMapStrada.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGoogleMapStrada.Size = New System.Drawing.Size(28, 27)
        Me.cmdGoogleMapStrada.TabIndex = 58
        Me.cmdGoogleMapStrada.TabStop = False
        Me.cmdGoogleMapStrada.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdGoogleMapStrada, Resources2.StringTable.GetString2(219718))
        Me.cmdGoogleMapStrada.UseVisualStyleBackColor = False
        '
        'cmdNewCliente
        '
        Me.cmdNewCliente.BackColor = System.Drawing.Color.White
        Me.cmdNewCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewCliente.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(27080)), System.Drawing.Image)
        Me.cmdNewCliente.Location = New System.Drawing.Point(24, 32)
        Me.cmdNewCliente.Name = Resources2.StringTable.GetString2(27122)
        Me.cmdNewCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewCliente.Size = New System.Drawing.Size(25, 25)
        Me.cmdNewCliente.TabIndex = 45
        Me.cmdNewCliente.TabStop = False
        Me.cmdNewCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTips.SetToolTip(Me.cmdNewCliente, Resources2.StringTable.GetString2(219820))
        Me.cmdNewCliente.UseVisualStyleBackColor = False
        '
        'cmdMappaSpedizione
        '
        Me.cmdMappaSpedizione.BackColor = System.Drawing.Color.White
        Me.cmdMappaSpedizione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMappaSpedizione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMappaSpedizione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMappaSpedizione.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79902)), System.Drawing.Image)
        Me.cmdMappaSpedizione.Location = New System.Drawing.Point(32, 78)
        Me.cmdMappaSpedizione.Name = Resources2.StringTable.GetString2(79954)
        Me.cmdMappaSpedizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMappaSpedizione.Size = New System.Drawing.Size(28, 27)
        Me.cmdMappaSpedizione.TabIndex = 59
        Me.cmdMappaSpedizione.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTips.SetToolTip(Me.cmdMappaSpedizione, Resources2.StringTable.GetString2(219718))
        Me.cmdMappaSpedizione.UseVisualStyleBackColor = False
        '
        'cmdAzzera
        '
        Me.cmdAzzera.BackColor = System.Drawing.Color.White
        Me.cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAzzera.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAzzera.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28190)), System.Drawing.Image)
        Me.cmdAzzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAzzera.Location = New System.Drawing.Point(867, 97)
        Me.cmdAzzera.Name = Resources2.StringTable.GetString2(28224)
        Me.cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAzzera.Size = New System.Drawing.Size(128, 39)
        Me.cmdAzzera.TabIndex = 39
        Me.cmdAzzera.Text = Resources2.StringTable.GetString2(219876)
        Me.cmdAzzera.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdAzzera, Resources2.StringTable.GetString2(57160))
        Me.cmdAzzera.UseVisualStyleBackColor = False
        '
        'frameBtn
        '
        Me.frameBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameBtn.Controls.Add(Me.cmdStampa)
        Me.frameBtn.Controls.Add(Me.cmdCancel)
        Me.frameBtn.Controls.Add(Me.cmdCancella)
        Me.frameBtn.Controls.Add(Me.cmdOK)
        Me.frameBtn.ForeColor = System.Drawing.Color.Black
        Me.frameBtn.Location = New System.Drawing.Point(8, 165)
        Me.frameBtn.Name = Resources2.StringTable.GetString2(27998)
        Me.frameBtn.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBtn.Size = New System.Drawing.Size(249, 89)
        Me.frameBtn.TabIndex = 14
        Me.frameBtn.TabStop = False
        Me.HintTips.SetToolTip(Me.frameBtn, Resources2.StringTable.GetString2(57218))
        '
        'cmdStampa
        '
        Me.cmdStampa.BackColor = System.Drawing.Color.White
        Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampa.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampa.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(99110)), System.Drawing.Image)
        Me.cmdStampa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStampa.Location = New System.Drawing.Point(151, 5)
        Me.cmdStampa.Name = Resources2.StringTable.GetString2(99144)
        Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampa.Size = New System.Drawing.Size(89, 37)
        Me.cmdStampa.TabIndex = 76
        Me.cmdStampa.Text = Resources2.StringTable.GetString2(53262)
        Me.cmdStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdStampa, Resources2.StringTable.GetString2(219920))
        Me.cmdStampa.UseVisualStyleBackColor = False
        Me.cmdStampa.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(11, 46)
        Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(90, 37)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.Location = New System.Drawing.Point(151, 46)
        Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(89, 37)
        Me.cmdCancella.TabIndex = 238
        Me.cmdCancella.Text = Resources2.StringTable.GetString2(220020)
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancella.UseVisualStyleBackColor = False
        Me.cmdCancella.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(11, 5)
        Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(90, 37)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(219920))
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'SSTabCorpo
        '
        Me.SSTabCorpo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTabCorpo.Controls.Add(Me._SSTab_TabPage0)
        Me.SSTabCorpo.Controls.Add(Me._SSTab_TabPage1)
        Me.SSTabCorpo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabCorpo.ItemSize = New System.Drawing.Size(42, 24)
        Me.SSTabCorpo.Location = New System.Drawing.Point(7, 259)
        Me.SSTabCorpo.Name = Resources2.StringTable.GetString2(220054)
        Me.SSTabCorpo.SelectedIndex = 0
        Me.SSTabCorpo.Size = New System.Drawing.Size(989, 426)
        Me.SSTabCorpo.TabIndex = 11
        Me.SSTabCorpo.TabStop = False
        '
        '_SSTab_TabPage0
        '
        Me._SSTab_TabPage0.Controls.Add(Me.flexFatture)
        Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._SSTab_TabPage0.Name = Resources2.StringTable.GetString2(26576)
        Me._SSTab_TabPage0.Size = New System.Drawing.Size(981, 394)
        Me._SSTab_TabPage0.TabIndex = 0
        Me._SSTab_TabPage0.Text = Resources2.StringTable.GetString2(26610)
        '
        'flexFatture
        '
        Me.flexFatture.AllowUserToAddRows = False
        Me.flexFatture.AllowUserToDeleteRows = False
        Me.flexFatture.AllowUserToResizeColumns = False
        Me.flexFatture.AllowUserToResizeRows = False
        Me.flexFatture.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexFatture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexFatture.CausesValidation = False
        Me.flexFatture.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexFatture.ClipSeparators = ""
        Me.flexFatture.ColSel = 0
        Me.flexFatture.ColumCount = 0
        Me.flexFatture.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.flexFatture.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexFatture.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexFatture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFatture.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexFatture.EnableHeadersVisualStyles = False
        Me.flexFatture.ExtendLastCol = False
        Me.flexFatture.FixedCols = 0
        Me.flexFatture.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexFatture.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexFatture.IsNewTable = False
        Me.flexFatture.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexFatture.LeftCol = 0
        Me.flexFatture.Location = New System.Drawing.Point(0, 0)
        Me.flexFatture.Name = Resources2.StringTable.GetString2(26644)
        Me.flexFatture.NextCurrentCol = -1
        Me.flexFatture.NextCurrentRow = -1
        Me.flexFatture.OnEnterGoNextCol = False
        Me.flexFatture.Row = 0
        Me.flexFatture.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.flexFatture.Size = New System.Drawing.Size(981, 394)
        Me.flexFatture.StandardTab = True
        Me.flexFatture.StopPaint = False
        Me.flexFatture.TabIndex = 3
        '
        '_SSTab_TabPage1
        '
        Me._SSTab_TabPage1.Controls.Add(Me.FrameAnnota)
        Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._SSTab_TabPage1.Name = Resources2.StringTable.GetString2(80874)
        Me._SSTab_TabPage1.Size = New System.Drawing.Size(981, 394)
        Me._SSTab_TabPage1.TabIndex = 1
        Me._SSTab_TabPage1.Text = Resources2.StringTable.GetString2(220078)
        '
        'FrameAnnota
        '
        Me.FrameAnnota.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameAnnota.Controls.Add(Me.txtNOTE1)
        Me.FrameAnnota.Controls.Add(Me.txtNOTE2)
        Me.FrameAnnota.Controls.Add(Me.txtNOTE3)
        Me.FrameAnnota.Controls.Add(Me.txtConsegnaRichiesta)
        Me.FrameAnnota.Controls.Add(Me.txtConsegnaPrevista)
        Me.FrameAnnota.Controls.Add(Me.txtRiferimento)
        Me.FrameAnnota.Controls.Add(Me.Label46)
        Me.FrameAnnota.Controls.Add(Me.Label45)
        Me.FrameAnnota.Controls.Add(Me.Label40)
        Me.FrameAnnota.Controls.Add(Me.Label24)
        Me.FrameAnnota.Controls.Add(Me.Label23)
        Me.FrameAnnota.Controls.Add(Me.Label22)
        Me.FrameAnnota.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameAnnota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAnnota.Location = New System.Drawing.Point(4, 22)
        Me.FrameAnnota.Name = Resources2.StringTable.GetString2(80964)
        Me.FrameAnnota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAnnota.Size = New System.Drawing.Size(902, 209)
        Me.FrameAnnota.TabIndex = 48
        Me.FrameAnnota.Text = Resources2.StringTable.GetString2(73950)
        '
        'txtNOTE1
        '
        Me.txtNOTE1.AllowEmptyDateTextValue = False
        Me.txtNOTE1.AllowNegative = False
        Me.txtNOTE1.AutoTab = False
        Me.txtNOTE1.BorderColor = System.Drawing.Color.Black
        Me.txtNOTE1.BP = False
        Me.txtNOTE1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtNOTE1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtNOTE1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtNOTE1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtNOTE1.CtlEnabled = True
        Me.txtNOTE1.DecimalPlaces = 0
        Me.txtNOTE1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtNOTE1.ErrorBeep = False
        Me.txtNOTE1.Flash = False
        Me.txtNOTE1.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtNOTE1.IsTextToBeSelected = False
        Me.txtNOTE1.Location = New System.Drawing.Point(56, 20)
        Me.txtNOTE1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE1.MaxLength = 50
        Me.txtNOTE1.MaxNumber = 0
        Me.txtNOTE1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE1.MinNumber = 0
        Me.txtNOTE1.mrAlignment = 0
        Me.txtNOTE1.mrAppearance = 0
        Me.txtNOTE1.mrBorderStyle = 2
        Me.txtNOTE1.mrTextType = 0
        Me.txtNOTE1.Name = Resources2.StringTable.GetString2(27060)
        Me.txtNOTE1.NegativeAllowed = False
        Me.txtNOTE1.NumericEmptyIsNotZero = False
        Me.txtNOTE1.Range = False
        Me.txtNOTE1.RangeMax = 0
        Me.txtNOTE1.RangeMin = 0
        Me.txtNOTE1.ShortcutsEnabled = False
        Me.txtNOTE1.ShowCalendar = False
        Me.txtNOTE1.Size = New System.Drawing.Size(481, 20)
        Me.txtNOTE1.TabIndex = 49
        Me.txtNOTE1.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtNOTE1.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtNOTE1.ValidCharaters = ""
        Me.txtNOTE1.Value = New Date(2024, 12, 3, 7, 50, 29, 279)
        Me.txtNOTE1.WhatType = 0
        '
        'txtNOTE2
        '
        Me.txtNOTE2.AllowEmptyDateTextValue = False
        Me.txtNOTE2.AllowNegative = False
        Me.txtNOTE2.AutoTab = False
        Me.txtNOTE2.BorderColor = System.Drawing.Color.Black
        Me.txtNOTE2.BP = False
        Me.txtNOTE2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtNOTE2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtNOTE2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtNOTE2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtNOTE2.CtlEnabled = True
        Me.txtNOTE2.DecimalPlaces = 0
        Me.txtNOTE2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtNOTE2.ErrorBeep = False
        Me.txtNOTE2.Flash = False
        Me.txtNOTE2.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtNOTE2.IsTextToBeSelected = False
        Me.txtNOTE2.Location = New System.Drawing.Point(56, 44)
        Me.txtNOTE2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE2.MaxLength = 50
        Me.txtNOTE2.MaxNumber = 0
        Me.txtNOTE2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE2.MinNumber = 0
        Me.txtNOTE2.mrAlignment = 0
        Me.txtNOTE2.mrAppearance = 0
        Me.txtNOTE2.mrBorderStyle = 2
        Me.txtNOTE2.mrTextType = 0
        Me.txtNOTE2.Name = Resources2.StringTable.GetString2(81148)
        Me.txtNOTE2.NegativeAllowed = False
        Me.txtNOTE2.NumericEmptyIsNotZero = False
        Me.txtNOTE2.Range = False
        Me.txtNOTE2.RangeMax = 0
        Me.txtNOTE2.RangeMin = 0
        Me.txtNOTE2.ShortcutsEnabled = False
        Me.txtNOTE2.ShowCalendar = False
        Me.txtNOTE2.Size = New System.Drawing.Size(481, 20)
        Me.txtNOTE2.TabIndex = 50
        Me.txtNOTE2.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtNOTE2.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtNOTE2.ValidCharaters = ""
        Me.txtNOTE2.Value = New Date(2024, 12, 3, 7, 50, 29, 283)
        Me.txtNOTE2.WhatType = 0
        '
        'txtNOTE3
        '
        Me.txtNOTE3.AllowEmptyDateTextValue = False
        Me.txtNOTE3.AllowNegative = False
        Me.txtNOTE3.AutoTab = False
        Me.txtNOTE3.BorderColor = System.Drawing.Color.Black
        Me.txtNOTE3.BP = False
        Me.txtNOTE3.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtNOTE3.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtNOTE3.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtNOTE3.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtNOTE3.CtlEnabled = True
        Me.txtNOTE3.DecimalPlaces = 0
        Me.txtNOTE3.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtNOTE3.ErrorBeep = False
        Me.txtNOTE3.Flash = False
        Me.txtNOTE3.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtNOTE3.IsTextToBeSelected = False
        Me.txtNOTE3.Location = New System.Drawing.Point(56, 68)
        Me.txtNOTE3.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE3.MaxLength = 50
        Me.txtNOTE3.MaxNumber = 0
        Me.txtNOTE3.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNOTE3.MinNumber = 0
        Me.txtNOTE3.mrAlignment = 0
        Me.txtNOTE3.mrAppearance = 0
        Me.txtNOTE3.mrBorderStyle = 2
        Me.txtNOTE3.mrTextType = 0
        Me.txtNOTE3.Name = Resources2.StringTable.GetString2(81168)
        Me.txtNOTE3.NegativeAllowed = False
        Me.txtNOTE3.NumericEmptyIsNotZero = False
        Me.txtNOTE3.Range = False
        Me.txtNOTE3.RangeMax = 0
        Me.txtNOTE3.RangeMin = 0
        Me.txtNOTE3.ShortcutsEnabled = False
        Me.txtNOTE3.ShowCalendar = False
        Me.txtNOTE3.Size = New System.Drawing.Size(481, 20)
        Me.txtNOTE3.TabIndex = 51
        Me.txtNOTE3.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtNOTE3.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtNOTE3.ValidCharaters = ""
        Me.txtNOTE3.Value = New Date(2024, 12, 3, 7, 50, 29, 286)
        Me.txtNOTE3.WhatType = 0
        '
        'txtConsegnaRichiesta
        '
        Me.txtConsegnaRichiesta.AllowEmptyDateTextValue = False
        Me.txtConsegnaRichiesta.AllowNegative = False
        Me.txtConsegnaRichiesta.AutoTab = False
        Me.txtConsegnaRichiesta.BorderColor = System.Drawing.Color.Black
        Me.txtConsegnaRichiesta.BP = False
        Me.txtConsegnaRichiesta.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtConsegnaRichiesta.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtConsegnaRichiesta.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtConsegnaRichiesta.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtConsegnaRichiesta.CtlEnabled = True
        Me.txtConsegnaRichiesta.DecimalPlaces = 0
        Me.txtConsegnaRichiesta.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtConsegnaRichiesta.ErrorBeep = False
        Me.txtConsegnaRichiesta.Flash = False
        Me.txtConsegnaRichiesta.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtConsegnaRichiesta.IsTextToBeSelected = False
        Me.txtConsegnaRichiesta.Location = New System.Drawing.Point(608, 20)
        Me.txtConsegnaRichiesta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtConsegnaRichiesta.MaxLength = 50
        Me.txtConsegnaRichiesta.MaxNumber = 0
        Me.txtConsegnaRichiesta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtConsegnaRichiesta.MinNumber = 0
        Me.txtConsegnaRichiesta.mrAlignment = 0
        Me.txtConsegnaRichiesta.mrAppearance = 0
        Me.txtConsegnaRichiesta.mrBorderStyle = 2
        Me.txtConsegnaRichiesta.mrTextType = 0
        Me.txtConsegnaRichiesta.Name = Resources2.StringTable.GetString2(99332)
        Me.txtConsegnaRichiesta.NegativeAllowed = False
        Me.txtConsegnaRichiesta.NumericEmptyIsNotZero = False
        Me.txtConsegnaRichiesta.Range = False
        Me.txtConsegnaRichiesta.RangeMax = 0
        Me.txtConsegnaRichiesta.RangeMin = 0
        Me.txtConsegnaRichiesta.ShortcutsEnabled = False
        Me.txtConsegnaRichiesta.ShowCalendar = False
        Me.txtConsegnaRichiesta.Size = New System.Drawing.Size(70, 20)
        Me.txtConsegnaRichiesta.TabIndex = 60
        Me.txtConsegnaRichiesta.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtConsegnaRichiesta.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtConsegnaRichiesta.ValidCharaters = ""
        Me.txtConsegnaRichiesta.Value = New Date(2024, 12, 3, 7, 50, 29, 289)
        Me.txtConsegnaRichiesta.WhatType = 0
        '
        'txtConsegnaPrevista
        '
        Me.txtConsegnaPrevista.AllowEmptyDateTextValue = False
        Me.txtConsegnaPrevista.AllowNegative = False
        Me.txtConsegnaPrevista.AutoTab = False
        Me.txtConsegnaPrevista.BorderColor = System.Drawing.Color.Black
        Me.txtConsegnaPrevista.BP = False
        Me.txtConsegnaPrevista.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtConsegnaPrevista.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtConsegnaPrevista.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtConsegnaPrevista.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtConsegnaPrevista.CtlEnabled = True
        Me.txtConsegnaPrevista.DecimalPlaces = 0
        Me.txtConsegnaPrevista.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtConsegnaPrevista.ErrorBeep = False
        Me.txtConsegnaPrevista.Flash = False
        Me.txtConsegnaPrevista.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtConsegnaPrevista.IsTextToBeSelected = False
        Me.txtConsegnaPrevista.Location = New System.Drawing.Point(760, 20)
        Me.txtConsegnaPrevista.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtConsegnaPrevista.MaxLength = 50
        Me.txtConsegnaPrevista.MaxNumber = 0
        Me.txtConsegnaPrevista.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtConsegnaPrevista.MinNumber = 0
        Me.txtConsegnaPrevista.mrAlignment = 0
        Me.txtConsegnaPrevista.mrAppearance = 0
        Me.txtConsegnaPrevista.mrBorderStyle = 2
        Me.txtConsegnaPrevista.mrTextType = 0
        Me.txtConsegnaPrevista.Name = Resources2.StringTable.GetString2(99250)
        Me.txtConsegnaPrevista.NegativeAllowed = False
        Me.txtConsegnaPrevista.NumericEmptyIsNotZero = False
        Me.txtConsegnaPrevista.Range = False
        Me.txtConsegnaPrevista.RangeMax = 0
        Me.txtConsegnaPrevista.RangeMin = 0
        Me.txtConsegnaPrevista.ShortcutsEnabled = False
        Me.txtConsegnaPrevista.ShowCalendar = False
        Me.txtConsegnaPrevista.Size = New System.Drawing.Size(70, 20)
        Me.txtConsegnaPrevista.TabIndex = 62
        Me.txtConsegnaPrevista.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtConsegnaPrevista.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtConsegnaPrevista.ValidCharaters = ""
        Me.txtConsegnaPrevista.Value = New Date(2024, 12, 3, 7, 50, 29, 293)
        Me.txtConsegnaPrevista.WhatType = 0
        '
        'txtRiferimento
        '
        Me.txtRiferimento.AllowEmptyDateTextValue = False
        Me.txtRiferimento.AllowNegative = False
        Me.txtRiferimento.AutoTab = False
        Me.txtRiferimento.BorderColor = System.Drawing.Color.Black
        Me.txtRiferimento.BP = False
        Me.txtRiferimento.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtRiferimento.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtRiferimento.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtRiferimento.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtRiferimento.CtlEnabled = True
        Me.txtRiferimento.DecimalPlaces = 0
        Me.txtRiferimento.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtRiferimento.ErrorBeep = False
        Me.txtRiferimento.Flash = False
        Me.txtRiferimento.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtRiferimento.IsTextToBeSelected = False
        Me.txtRiferimento.Location = New System.Drawing.Point(96, 108)
        Me.txtRiferimento.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRiferimento.MaxLength = 50
        Me.txtRiferimento.MaxNumber = 0
        Me.txtRiferimento.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRiferimento.MinNumber = 0
        Me.txtRiferimento.mrAlignment = 0
        Me.txtRiferimento.mrAppearance = 0
        Me.txtRiferimento.mrBorderStyle = 2
        Me.txtRiferimento.mrTextType = 0
        Me.txtRiferimento.Name = Resources2.StringTable.GetString2(99190)
        Me.txtRiferimento.NegativeAllowed = False
        Me.txtRiferimento.NumericEmptyIsNotZero = False
        Me.txtRiferimento.Range = False
        Me.txtRiferimento.RangeMax = 0
        Me.txtRiferimento.RangeMin = 0
        Me.txtRiferimento.ShortcutsEnabled = False
        Me.txtRiferimento.ShowCalendar = False
        Me.txtRiferimento.Size = New System.Drawing.Size(441, 20)
        Me.txtRiferimento.TabIndex = 64
        Me.txtRiferimento.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtRiferimento.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtRiferimento.ValidCharaters = ""
        Me.txtRiferimento.Value = New Date(2024, 12, 3, 7, 50, 29, 296)
        Me.txtRiferimento.WhatType = 0
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(8, 111)
        Me.Label46.Name = Resources2.StringTable.GetString2(81422)
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(81, 17)
        Me.Label46.TabIndex = 65
        Me.Label46.Text = Resources2.StringTable.GetString2(99222)
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(728, 4)
        Me.Label45.Name = Resources2.StringTable.GetString2(81486)
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(129, 17)
        Me.Label45.TabIndex = 63
        Me.Label45.Text = Resources2.StringTable.GetString2(220152)
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(576, 4)
        Me.Label40.Name = Resources2.StringTable.GetString2(220190)
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(129, 17)
        Me.Label40.TabIndex = 61
        Me.Label40.Text = Resources2.StringTable.GetString2(220208)
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(8, 71)
        Me.Label24.Name = Resources2.StringTable.GetString2(41376)
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(49, 17)
        Me.Label24.TabIndex = 54
        Me.Label24.Text = Resources2.StringTable.GetString2(81542)
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(8, 47)
        Me.Label23.Name = Resources2.StringTable.GetString2(41268)
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(49, 17)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = Resources2.StringTable.GetString2(81560)
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(8, 23)
        Me.Label22.Name = Resources2.StringTable.GetString2(41156)
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(49, 17)
        Me.Label22.TabIndex = 52
        Me.Label22.Text = Resources2.StringTable.GetString2(81578)
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssTabIntesta
        '
        Me.ssTabIntesta.Controls.Add(Me._ssTabIntesta_TabPage0)
        Me.ssTabIntesta.Controls.Add(Me._ssTabIntesta_TabPage1)
        Me.ssTabIntesta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabIntesta.ItemSize = New System.Drawing.Size(42, 20)
        Me.ssTabIntesta.Location = New System.Drawing.Point(264, 0)
        Me.ssTabIntesta.Name = Resources2.StringTable.GetString2(220248)
        Me.ssTabIntesta.SelectedIndex = 0
        Me.ssTabIntesta.Size = New System.Drawing.Size(597, 191)
        Me.ssTabIntesta.TabIndex = 1
        Me.ssTabIntesta.TabStop = False
        '
        '_ssTabIntesta_TabPage0
        '
        Me._ssTabIntesta_TabPage0.Controls.Add(Me.frameClifornitore)
        Me._ssTabIntesta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me._ssTabIntesta_TabPage0.Name = Resources2.StringTable.GetString2(82524)
        Me._ssTabIntesta_TabPage0.Size = New System.Drawing.Size(589, 163)
        Me._ssTabIntesta_TabPage0.TabIndex = 0
        Me._ssTabIntesta_TabPage0.Text = Resources2.StringTable.GetString2(82572)
        '
        'frameClifornitore
        '
        Me.frameClifornitore.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameClifornitore.Controls.Add(Me.cmbPagamento)
        Me.frameClifornitore.Controls.Add(Me.cmdGoogleMapStrada)
        Me.frameClifornitore.Controls.Add(Me.cmdNewCliente)
        Me.frameClifornitore.Controls.Add(Me.txtFornitore)
        Me.frameClifornitore.Controls.Add(Me.txtPIVA)
        Me.frameClifornitore.Controls.Add(Me.txtCodFiscale)
        Me.frameClifornitore.Controls.Add(Me.mskDeskConto)
        Me.frameClifornitore.Controls.Add(Me._txtIndirizzo_0)
        Me.frameClifornitore.Controls.Add(Me._txtIndirizzo_1)
        Me.frameClifornitore.Controls.Add(Me._txtIndirizzo_2)
        Me.frameClifornitore.Controls.Add(Me.mskDeskContoExtra)
        Me.frameClifornitore.Controls.Add(Me.CeeCode)
        Me.frameClifornitore.Controls.Add(Me.Label2)
        Me.frameClifornitore.Controls.Add(Me.lblCee)
        Me.frameClifornitore.Controls.Add(Me.lblConto)
        Me.frameClifornitore.Controls.Add(Me.Label13)
        Me.frameClifornitore.Controls.Add(Me.Label14)
        Me.frameClifornitore.Controls.Add(Me.Label11)
        Me.frameClifornitore.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameClifornitore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameClifornitore.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameClifornitore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.frameClifornitore.Location = New System.Drawing.Point(0, 0)
        Me.frameClifornitore.Name = Resources2.StringTable.GetString2(57954)
        Me.frameClifornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameClifornitore.Size = New System.Drawing.Size(589, 163)
        Me.frameClifornitore.TabIndex = 1
        '
        'cmbPagamento
        '
        Me.cmbPagamento.BackColor = System.Drawing.Color.White
        Me.cmbPagamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPagamento.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPagamento.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPagamento.Location = New System.Drawing.Point(104, 136)
        Me.cmbPagamento.Name = Resources2.StringTable.GetString2(71990)
        Me.cmbPagamento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPagamento.Size = New System.Drawing.Size(289, 23)
        Me.cmbPagamento.Sorted = True
        Me.cmbPagamento.TabIndex = 10
        Me.cmbPagamento.Text = Resources2.StringTable.GetString2(72018)
        '
        'txtFornitore
        '
        Me.txtFornitore.AllowEmptyDateTextValue = False
        Me.txtFornitore.AllowNegative = False
        Me.txtFornitore.AutoTab = False
        Me.txtFornitore.BorderColor = System.Drawing.Color.Black
        Me.txtFornitore.BP = False
        Me.txtFornitore.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtFornitore.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtFornitore.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtFornitore.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtFornitore.CtlEnabled = True
        Me.txtFornitore.DecimalPlaces = 0
        Me.txtFornitore.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtFornitore.ErrorBeep = False
        Me.txtFornitore.Flash = False
        Me.txtFornitore.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFornitore.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtFornitore.IsTextToBeSelected = False
        Me.txtFornitore.Location = New System.Drawing.Point(72, 8)
        Me.txtFornitore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFornitore.MaxLength = 50
        Me.txtFornitore.MaxNumber = 0
        Me.txtFornitore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFornitore.MinNumber = 0
        Me.txtFornitore.mrAlignment = 0
        Me.txtFornitore.mrAppearance = 0
        Me.txtFornitore.mrBorderStyle = 2
        Me.txtFornitore.mrTextType = 0
        Me.txtFornitore.Name = Resources2.StringTable.GetString2(58854)
        Me.txtFornitore.NegativeAllowed = False
        Me.txtFornitore.NumericEmptyIsNotZero = False
        Me.txtFornitore.Range = False
        Me.txtFornitore.RangeMax = 0
        Me.txtFornitore.RangeMin = 0
        Me.txtFornitore.ShortcutsEnabled = False
        Me.txtFornitore.ShowCalendar = False
        Me.txtFornitore.Size = New System.Drawing.Size(65, 21)
        Me.txtFornitore.TabIndex = 2
        Me.txtFornitore.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtFornitore.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtFornitore.ValidCharaters = ""
        Me.txtFornitore.Value = New Date(2024, 12, 3, 7, 50, 29, 323)
        Me.txtFornitore.WhatType = 0
        '
        'txtPIVA
        '
        Me.txtPIVA.AllowEmptyDateTextValue = False
        Me.txtPIVA.AllowNegative = False
        Me.txtPIVA.AutoTab = False
        Me.txtPIVA.BorderColor = System.Drawing.Color.Black
        Me.txtPIVA.BP = False
        Me.txtPIVA.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtPIVA.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtPIVA.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtPIVA.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtPIVA.CtlEnabled = True
        Me.txtPIVA.DecimalPlaces = 0
        Me.txtPIVA.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtPIVA.ErrorBeep = False
        Me.txtPIVA.Flash = False
        Me.txtPIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPIVA.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtPIVA.IsTextToBeSelected = False
        Me.txtPIVA.Location = New System.Drawing.Point(104, 112)
        Me.txtPIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPIVA.MaxLength = 50
        Me.txtPIVA.MaxNumber = 0
        Me.txtPIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPIVA.MinNumber = 0
        Me.txtPIVA.mrAlignment = 0
        Me.txtPIVA.mrAppearance = 0
        Me.txtPIVA.mrBorderStyle = 2
        Me.txtPIVA.mrTextType = 0
        Me.txtPIVA.Name = Resources2.StringTable.GetString2(27176)
        Me.txtPIVA.NegativeAllowed = False
        Me.txtPIVA.NumericEmptyIsNotZero = False
        Me.txtPIVA.Range = False
        Me.txtPIVA.RangeMax = 0
        Me.txtPIVA.RangeMin = 0
        Me.txtPIVA.ShortcutsEnabled = False
        Me.txtPIVA.ShowCalendar = False
        Me.txtPIVA.Size = New System.Drawing.Size(145, 21)
        Me.txtPIVA.TabIndex = 11
        Me.txtPIVA.TabStop = False
        Me.txtPIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtPIVA.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtPIVA.ValidCharaters = ""
        Me.txtPIVA.Value = New Date(2024, 12, 3, 7, 50, 29, 329)
        Me.txtPIVA.WhatType = 0
        '
        'txtCodFiscale
        '
        Me.txtCodFiscale.AllowEmptyDateTextValue = False
        Me.txtCodFiscale.AllowNegative = False
        Me.txtCodFiscale.AutoTab = False
        Me.txtCodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txtCodFiscale.BP = False
        Me.txtCodFiscale.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodFiscale.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodFiscale.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodFiscale.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodFiscale.CtlEnabled = True
        Me.txtCodFiscale.DecimalPlaces = 0
        Me.txtCodFiscale.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodFiscale.ErrorBeep = False
        Me.txtCodFiscale.Flash = False
        Me.txtCodFiscale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtCodFiscale.IsTextToBeSelected = False
        Me.txtCodFiscale.Location = New System.Drawing.Point(104, 88)
        Me.txtCodFiscale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodFiscale.MaxLength = 50
        Me.txtCodFiscale.MaxNumber = 0
        Me.txtCodFiscale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodFiscale.MinNumber = 0
        Me.txtCodFiscale.mrAlignment = 0
        Me.txtCodFiscale.mrAppearance = 0
        Me.txtCodFiscale.mrBorderStyle = 2
        Me.txtCodFiscale.mrTextType = 0
        Me.txtCodFiscale.Name = Resources2.StringTable.GetString2(27194)
        Me.txtCodFiscale.NegativeAllowed = False
        Me.txtCodFiscale.NumericEmptyIsNotZero = False
        Me.txtCodFiscale.Range = False
        Me.txtCodFiscale.RangeMax = 0
        Me.txtCodFiscale.RangeMin = 0
        Me.txtCodFiscale.ShortcutsEnabled = False
        Me.txtCodFiscale.ShowCalendar = False
        Me.txtCodFiscale.Size = New System.Drawing.Size(145, 21)
        Me.txtCodFiscale.TabIndex = 10
        Me.txtCodFiscale.TabStop = False
        Me.txtCodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtCodFiscale.ValidCharaters = ""
        Me.txtCodFiscale.Value = New Date(2024, 12, 3, 7, 50, 29, 332)
        Me.txtCodFiscale.WhatType = 0
        '
        'mskDeskConto
        '
        Me.mskDeskConto.AllowEmptyDateTextValue = False
        Me.mskDeskConto.AllowNegative = False
        Me.mskDeskConto.AutoTab = False
        Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
        Me.mskDeskConto.BP = False
        Me.mskDeskConto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskDeskConto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskDeskConto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskDeskConto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskDeskConto.CtlEnabled = True
        Me.mskDeskConto.DecimalPlaces = 0
        Me.mskDeskConto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(144, 8)
        Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = 0
        Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MinNumber = 0
        Me.mskDeskConto.mrAlignment = 0
        Me.mskDeskConto.mrAppearance = 0
        Me.mskDeskConto.mrBorderStyle = 2
        Me.mskDeskConto.mrTextType = 0
        Me.mskDeskConto.Name = Resources2.StringTable.GetString2(27224)
        Me.mskDeskConto.NegativeAllowed = False
        Me.mskDeskConto.NumericEmptyIsNotZero = False
        Me.mskDeskConto.Range = False
        Me.mskDeskConto.RangeMax = 0
        Me.mskDeskConto.RangeMin = 0
        Me.mskDeskConto.ShortcutsEnabled = False
        Me.mskDeskConto.ShowCalendar = False
        Me.mskDeskConto.Size = New System.Drawing.Size(409, 21)
        Me.mskDeskConto.TabIndex = 4
        Me.mskDeskConto.TabStop = False
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.Value = New Date(2024, 12, 3, 7, 50, 29, 336)
        Me.mskDeskConto.WhatType = 0
        '
        '_txtIndirizzo_0
        '
        Me._txtIndirizzo_0.AllowEmptyDateTextValue = False
        Me._txtIndirizzo_0.AllowNegative = False
        Me._txtIndirizzo_0.AutoTab = False
        Me._txtIndirizzo_0.BorderColor = System.Drawing.Color.Black
        Me._txtIndirizzo_0.BP = False
        Me._txtIndirizzo_0.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtIndirizzo_0.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtIndirizzo_0.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtIndirizzo_0.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtIndirizzo_0.CtlEnabled = True
        Me._txtIndirizzo_0.DecimalPlaces = 0
        Me._txtIndirizzo_0.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtIndirizzo_0.ErrorBeep = False
        Me._txtIndirizzo_0.Flash = False
        Me._txtIndirizzo_0.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtIndirizzo_0.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtIndirizzo_0.IsTextToBeSelected = False
        Me._txtIndirizzo_0.Location = New System.Drawing.Point(256, 64)
        Me._txtIndirizzo_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzo_0.MaxLength = 50
        Me._txtIndirizzo_0.MaxNumber = 0
        Me._txtIndirizzo_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzo_0.MinNumber = 0
        Me._txtIndirizzo_0.mrAlignment = 0
        Me._txtIndirizzo_0.mrAppearance = 0
        Me._txtIndirizzo_0.mrBorderStyle = 2
        Me._txtIndirizzo_0.mrTextType = 0
        Me._txtIndirizzo_0.Name = Resources2.StringTable.GetString2(82844)
        Me._txtIndirizzo_0.NegativeAllowed = False
        Me._txtIndirizzo_0.NumericEmptyIsNotZero = False
        Me._txtIndirizzo_0.Range = False
        Me._txtIndirizzo_0.RangeMax = 0
        Me._txtIndirizzo_0.RangeMin = 0
        Me._txtIndirizzo_0.ShortcutsEnabled = False
        Me._txtIndirizzo_0.ShowCalendar = False
        Me._txtIndirizzo_0.Size = New System.Drawing.Size(297, 21)
        Me._txtIndirizzo_0.TabIndex = 7
        Me._txtIndirizzo_0.TabStop = False
        Me._txtIndirizzo_0.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtIndirizzo_0.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtIndirizzo_0.ValidCharaters = ""
        Me._txtIndirizzo_0.Value = New Date(2024, 12, 3, 7, 50, 29, 339)
        Me._txtIndirizzo_0.WhatType = 0
        '
        '_txtIndirizzo_1
        '
        Me._txtIndirizzo_1.AllowEmptyDateTextValue = False
        Me._txtIndirizzo_1.AllowNegative = False
        Me._txtIndirizzo_1.AutoTab = False
        Me._txtIndirizzo_1.BorderColor = System.Drawing.Color.Black
        Me._txtIndirizzo_1.BP = False
        Me._txtIndirizzo_1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtIndirizzo_1.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtIndirizzo_1.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtIndirizzo_1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtIndirizzo_1.CtlEnabled = True
        Me._txtIndirizzo_1.DecimalPlaces = 0
        Me._txtIndirizzo_1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtIndirizzo_1.ErrorBeep = False
        Me._txtIndirizzo_1.Flash = False
        Me._txtIndirizzo_1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtIndirizzo_1.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtIndirizzo_1.IsTextToBeSelected = False
        Me._txtIndirizzo_1.Location = New System.Drawing.Point(256, 88)
        Me._txtIndirizzo_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzo_1.MaxLength = 50
        Me._txtIndirizzo_1.MaxNumber = 0
        Me._txtIndirizzo_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzo_1.MinNumber = 0
        Me._txtIndirizzo_1.mrAlignment = 0
        Me._txtIndirizzo_1.mrAppearance = 0
        Me._txtIndirizzo_1.mrBorderStyle = 2
        Me._txtIndirizzo_1.mrTextType = 0
        Me._txtIndirizzo_1.Name = Resources2.StringTable.GetString2(82878)
        Me._txtIndirizzo_1.NegativeAllowed = False
        Me._txtIndirizzo_1.NumericEmptyIsNotZero = False
        Me._txtIndirizzo_1.Range = False
        Me._txtIndirizzo_1.RangeMax = 0
        Me._txtIndirizzo_1.RangeMin = 0
        Me._txtIndirizzo_1.ShortcutsEnabled = False
        Me._txtIndirizzo_1.ShowCalendar = False
        Me._txtIndirizzo_1.Size = New System.Drawing.Size(297, 21)
        Me._txtIndirizzo_1.TabIndex = 8
        Me._txtIndirizzo_1.TabStop = False
        Me._txtIndirizzo_1.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtIndirizzo_1.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtIndirizzo_1.ValidCharaters = ""
        Me._txtIndirizzo_1.Value = New Date(2024, 12, 3, 7, 50, 29, 344)
        Me._txtIndirizzo_1.WhatType = 0
        '
        '_txtIndirizzo_2
        '
        Me._txtIndirizzo_2.AllowEmptyDateTextValue = False
        Me._txtIndirizzo_2.AllowNegative = False
        Me._txtIndirizzo_2.AutoTab = False
        Me._txtIndirizzo_2.BorderColor = System.Drawing.Color.Black
        Me._txtIndirizzo_2.BP = False
        Me._txtIndirizzo_2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtIndirizzo_2.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtIndirizzo_2.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtIndirizzo_2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtIndirizzo_2.CtlEnabled = True
        Me._txtIndirizzo_2.DecimalPlaces = 0
        Me._txtIndirizzo_2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtIndirizzo_2.ErrorBeep = False
        Me._txtIndirizzo_2.Flash = False
        Me._txtIndirizzo_2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtIndirizzo_2.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtIndirizzo_2.IsTextToBeSelected = False
        Me._txtIndirizzo_2.Location = New System.Drawing.Point(256, 112)
        Me._txtIndirizzo_2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzo_2.MaxLength = 50
        Me._txtIndirizzo_2.MaxNumber = 0
        Me._txtIndirizzo_2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzo_2.MinNumber = 0
        Me._txtIndirizzo_2.mrAlignment = 0
        Me._txtIndirizzo_2.mrAppearance = 0
        Me._txtIndirizzo_2.mrBorderStyle = 2
        Me._txtIndirizzo_2.mrTextType = 0
        Me._txtIndirizzo_2.Name = Resources2.StringTable.GetString2(82912)
        Me._txtIndirizzo_2.NegativeAllowed = False
        Me._txtIndirizzo_2.NumericEmptyIsNotZero = False
        Me._txtIndirizzo_2.Range = False
        Me._txtIndirizzo_2.RangeMax = 0
        Me._txtIndirizzo_2.RangeMin = 0
        Me._txtIndirizzo_2.ShortcutsEnabled = False
        Me._txtIndirizzo_2.ShowCalendar = False
        Me._txtIndirizzo_2.Size = New System.Drawing.Size(297, 21)
        Me._txtIndirizzo_2.TabIndex = 9
        Me._txtIndirizzo_2.TabStop = False
        Me._txtIndirizzo_2.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtIndirizzo_2.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtIndirizzo_2.ValidCharaters = ""
        Me._txtIndirizzo_2.Value = New Date(2024, 12, 3, 7, 50, 29, 349)
        Me._txtIndirizzo_2.WhatType = 0
        '
        'mskDeskContoExtra
        '
        Me.mskDeskContoExtra.AllowEmptyDateTextValue = False
        Me.mskDeskContoExtra.AllowNegative = False
        Me.mskDeskContoExtra.AutoTab = False
        Me.mskDeskContoExtra.BorderColor = System.Drawing.Color.Black
        Me.mskDeskContoExtra.BP = False
        Me.mskDeskContoExtra.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskDeskContoExtra.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskDeskContoExtra.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskDeskContoExtra.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskDeskContoExtra.CtlEnabled = True
        Me.mskDeskContoExtra.DecimalPlaces = 0
        Me.mskDeskContoExtra.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskDeskContoExtra.ErrorBeep = False
        Me.mskDeskContoExtra.Flash = False
        Me.mskDeskContoExtra.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskContoExtra.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.mskDeskContoExtra.IsTextToBeSelected = False
        Me.mskDeskContoExtra.Location = New System.Drawing.Point(144, 32)
        Me.mskDeskContoExtra.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskContoExtra.MaxLength = 50
        Me.mskDeskContoExtra.MaxNumber = 0
        Me.mskDeskContoExtra.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskContoExtra.MinNumber = 0
        Me.mskDeskContoExtra.mrAlignment = 0
        Me.mskDeskContoExtra.mrAppearance = 0
        Me.mskDeskContoExtra.mrBorderStyle = 2
        Me.mskDeskContoExtra.mrTextType = 0
        Me.mskDeskContoExtra.Name = Resources2.StringTable.GetString2(82672)
        Me.mskDeskContoExtra.NegativeAllowed = False
        Me.mskDeskContoExtra.NumericEmptyIsNotZero = False
        Me.mskDeskContoExtra.Range = False
        Me.mskDeskContoExtra.RangeMax = 0
        Me.mskDeskContoExtra.RangeMin = 0
        Me.mskDeskContoExtra.ShortcutsEnabled = False
        Me.mskDeskContoExtra.ShowCalendar = False
        Me.mskDeskContoExtra.Size = New System.Drawing.Size(409, 21)
        Me.mskDeskContoExtra.TabIndex = 5
        Me.mskDeskContoExtra.TabStop = False
        Me.mskDeskContoExtra.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.mskDeskContoExtra.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.mskDeskContoExtra.ValidCharaters = ""
        Me.mskDeskContoExtra.Value = New Date(2024, 12, 3, 7, 50, 29, 353)
        Me.mskDeskContoExtra.WhatType = 0
        '
        'CeeCode
        '
        Me.CeeCode.AllowEmptyDateTextValue = False
        Me.CeeCode.AllowNegative = False
        Me.CeeCode.AutoTab = False
        Me.CeeCode.BorderColor = System.Drawing.Color.Black
        Me.CeeCode.BP = False
        Me.CeeCode.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.CeeCode.CMcut = Resources2.StringTable.GetString2(17832)
        Me.CeeCode.CMdel = Resources2.StringTable.GetString2(17842)
        Me.CeeCode.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.CeeCode.CtlEnabled = True
        Me.CeeCode.DecimalPlaces = 0
        Me.CeeCode.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.CeeCode.ErrorBeep = False
        Me.CeeCode.Flash = False
        Me.CeeCode.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CeeCode.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.CeeCode.IsTextToBeSelected = False
        Me.CeeCode.Location = New System.Drawing.Point(104, 64)
        Me.CeeCode.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.CeeCode.MaxLength = 50
        Me.CeeCode.MaxNumber = 0
        Me.CeeCode.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.CeeCode.MinNumber = 0
        Me.CeeCode.mrAlignment = 0
        Me.CeeCode.mrAppearance = 0
        Me.CeeCode.mrBorderStyle = 2
        Me.CeeCode.mrTextType = 0
        Me.CeeCode.Name = Resources2.StringTable.GetString2(27252)
        Me.CeeCode.NegativeAllowed = False
        Me.CeeCode.NumericEmptyIsNotZero = False
        Me.CeeCode.Range = False
        Me.CeeCode.RangeMax = 0
        Me.CeeCode.RangeMin = 0
        Me.CeeCode.ShortcutsEnabled = False
        Me.CeeCode.ShowCalendar = False
        Me.CeeCode.Size = New System.Drawing.Size(17, 21)
        Me.CeeCode.TabIndex = 6
        Me.CeeCode.TabStop = False
        Me.CeeCode.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.CeeCode.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.CeeCode.ValidCharaters = ""
        Me.CeeCode.Value = New Date(2024, 12, 3, 7, 50, 29, 356)
        Me.CeeCode.WhatType = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 144)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 17)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = Resources2.StringTable.GetString2(220276)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCee
        '
        Me.lblCee.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCee.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCee.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCee.ForeColor = System.Drawing.Color.Black
        Me.lblCee.Location = New System.Drawing.Point(6, 70)
        Me.lblCee.Name = Resources2.StringTable.GetString2(27268)
        Me.lblCee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCee.Size = New System.Drawing.Size(94, 13)
        Me.lblCee.TabIndex = 43
        Me.lblCee.Text = Resources2.StringTable.GetString2(82984)
        Me.lblCee.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(3, 13)
        Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(65, 17)
        Me.lblConto.TabIndex = 32
        Me.lblConto.Text = Resources2.StringTable.GetString2(59020)
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(43, 112)
        Me.Label13.Name = Resources2.StringTable.GetString2(27412)
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(57, 17)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = Resources2.StringTable.GetString2(27430)
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(64, 88)
        Me.Label14.Name = Resources2.StringTable.GetString2(27446)
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(37, 17)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = Resources2.StringTable.GetString2(27464)
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(184, 64)
        Me.Label11.Name = Resources2.StringTable.GetString2(39524)
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(65, 17)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = Resources2.StringTable.GetString2(83014)
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_ssTabIntesta_TabPage1
        '
        Me._ssTabIntesta_TabPage1.Controls.Add(Me.Frame3)
        Me._ssTabIntesta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me._ssTabIntesta_TabPage1.Name = Resources2.StringTable.GetString2(83038)
        Me._ssTabIntesta_TabPage1.Size = New System.Drawing.Size(589, 163)
        Me._ssTabIntesta_TabPage1.TabIndex = 1
        Me._ssTabIntesta_TabPage1.Text = Resources2.StringTable.GetString2(83086)
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame3.Controls.Add(Me.cmdDatiAzd)
        Me.Frame3.Controls.Add(Me.cmdMappaSpedizione)
        Me.Frame3.Controls.Add(Me._txtDestina_0)
        Me.Frame3.Controls.Add(Me._txtIndirizzoDesti_0)
        Me.Frame3.Controls.Add(Me._txtIndirizzoDesti_1)
        Me.Frame3.Controls.Add(Me._txtIndirizzoDesti_2)
        Me.Frame3.Controls.Add(Me._txtDestina_1)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label27)
        Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(0, 0)
        Me.Frame3.Name = Resources2.StringTable.GetString2(52892)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(589, 163)
        Me.Frame3.TabIndex = 33
        '
        'cmdDatiAzd
        '
        Me.cmdDatiAzd.BackColor = System.Drawing.Color.White
        Me.cmdDatiAzd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDatiAzd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDatiAzd.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDatiAzd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDatiAzd.Location = New System.Drawing.Point(16, 4)
        Me.cmdDatiAzd.Name = Resources2.StringTable.GetString2(169988)
        Me.cmdDatiAzd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDatiAzd.Size = New System.Drawing.Size(97, 37)
        Me.cmdDatiAzd.TabIndex = 76
        Me.cmdDatiAzd.Text = Resources2.StringTable.GetString2(220314)
        Me.cmdDatiAzd.UseVisualStyleBackColor = False
        '
        '_txtDestina_0
        '
        Me._txtDestina_0.AllowEmptyDateTextValue = False
        Me._txtDestina_0.AllowNegative = False
        Me._txtDestina_0.AutoTab = False
        Me._txtDestina_0.BorderColor = System.Drawing.Color.Black
        Me._txtDestina_0.BP = False
        Me._txtDestina_0.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtDestina_0.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtDestina_0.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtDestina_0.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtDestina_0.CtlEnabled = True
        Me._txtDestina_0.DecimalPlaces = 0
        Me._txtDestina_0.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtDestina_0.ErrorBeep = False
        Me._txtDestina_0.Flash = False
        Me._txtDestina_0.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtDestina_0.IsTextToBeSelected = False
        Me._txtDestina_0.Location = New System.Drawing.Point(120, 40)
        Me._txtDestina_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtDestina_0.MaxLength = 50
        Me._txtDestina_0.MaxNumber = 0
        Me._txtDestina_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtDestina_0.MinNumber = 0
        Me._txtDestina_0.mrAlignment = 0
        Me._txtDestina_0.mrAppearance = 0
        Me._txtDestina_0.mrBorderStyle = 2
        Me._txtDestina_0.mrTextType = 0
        Me._txtDestina_0.Name = Resources2.StringTable.GetString2(220360)
        Me._txtDestina_0.NegativeAllowed = False
        Me._txtDestina_0.NumericEmptyIsNotZero = False
        Me._txtDestina_0.Range = False
        Me._txtDestina_0.RangeMax = 0
        Me._txtDestina_0.RangeMin = 0
        Me._txtDestina_0.ShortcutsEnabled = False
        Me._txtDestina_0.ShowCalendar = False
        Me._txtDestina_0.Size = New System.Drawing.Size(385, 22)
        Me._txtDestina_0.TabIndex = 34
        Me._txtDestina_0.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtDestina_0.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtDestina_0.ValidCharaters = ""
        Me._txtDestina_0.Value = New Date(2024, 12, 3, 7, 50, 29, 390)
        Me._txtDestina_0.WhatType = 0
        '
        '_txtIndirizzoDesti_0
        '
        Me._txtIndirizzoDesti_0.AllowEmptyDateTextValue = False
        Me._txtIndirizzoDesti_0.AllowNegative = False
        Me._txtIndirizzoDesti_0.AutoTab = False
        Me._txtIndirizzoDesti_0.BorderColor = System.Drawing.Color.Black
        Me._txtIndirizzoDesti_0.BP = False
        Me._txtIndirizzoDesti_0.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtIndirizzoDesti_0.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtIndirizzoDesti_0.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtIndirizzoDesti_0.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtIndirizzoDesti_0.CtlEnabled = True
        Me._txtIndirizzoDesti_0.DecimalPlaces = 0
        Me._txtIndirizzoDesti_0.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtIndirizzoDesti_0.ErrorBeep = False
        Me._txtIndirizzoDesti_0.Flash = False
        Me._txtIndirizzoDesti_0.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtIndirizzoDesti_0.IsTextToBeSelected = False
        Me._txtIndirizzoDesti_0.Location = New System.Drawing.Point(120, 88)
        Me._txtIndirizzoDesti_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzoDesti_0.MaxLength = 50
        Me._txtIndirizzoDesti_0.MaxNumber = 0
        Me._txtIndirizzoDesti_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzoDesti_0.MinNumber = 0
        Me._txtIndirizzoDesti_0.mrAlignment = 0
        Me._txtIndirizzoDesti_0.mrAppearance = 0
        Me._txtIndirizzoDesti_0.mrBorderStyle = 2
        Me._txtIndirizzoDesti_0.mrTextType = 0
        Me._txtIndirizzoDesti_0.Name = Resources2.StringTable.GetString2(220390)
        Me._txtIndirizzoDesti_0.NegativeAllowed = False
        Me._txtIndirizzoDesti_0.NumericEmptyIsNotZero = False
        Me._txtIndirizzoDesti_0.Range = False
        Me._txtIndirizzoDesti_0.RangeMax = 0
        Me._txtIndirizzoDesti_0.RangeMin = 0
        Me._txtIndirizzoDesti_0.ShortcutsEnabled = False
        Me._txtIndirizzoDesti_0.ShowCalendar = False
        Me._txtIndirizzoDesti_0.Size = New System.Drawing.Size(345, 22)
        Me._txtIndirizzoDesti_0.TabIndex = 35
        Me._txtIndirizzoDesti_0.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtIndirizzoDesti_0.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtIndirizzoDesti_0.ValidCharaters = ""
        Me._txtIndirizzoDesti_0.Value = New Date(2024, 12, 3, 7, 50, 29, 393)
        Me._txtIndirizzoDesti_0.WhatType = 0
        '
        '_txtIndirizzoDesti_1
        '
        Me._txtIndirizzoDesti_1.AllowEmptyDateTextValue = False
        Me._txtIndirizzoDesti_1.AllowNegative = False
        Me._txtIndirizzoDesti_1.AutoTab = False
        Me._txtIndirizzoDesti_1.BorderColor = System.Drawing.Color.Black
        Me._txtIndirizzoDesti_1.BP = False
        Me._txtIndirizzoDesti_1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtIndirizzoDesti_1.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtIndirizzoDesti_1.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtIndirizzoDesti_1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtIndirizzoDesti_1.CtlEnabled = True
        Me._txtIndirizzoDesti_1.DecimalPlaces = 0
        Me._txtIndirizzoDesti_1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtIndirizzoDesti_1.ErrorBeep = False
        Me._txtIndirizzoDesti_1.Flash = False
        Me._txtIndirizzoDesti_1.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtIndirizzoDesti_1.IsTextToBeSelected = False
        Me._txtIndirizzoDesti_1.Location = New System.Drawing.Point(120, 112)
        Me._txtIndirizzoDesti_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzoDesti_1.MaxLength = 50
        Me._txtIndirizzoDesti_1.MaxNumber = 0
        Me._txtIndirizzoDesti_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzoDesti_1.MinNumber = 0
        Me._txtIndirizzoDesti_1.mrAlignment = 0
        Me._txtIndirizzoDesti_1.mrAppearance = 0
        Me._txtIndirizzoDesti_1.mrBorderStyle = 2
        Me._txtIndirizzoDesti_1.mrTextType = 0
        Me._txtIndirizzoDesti_1.Name = Resources2.StringTable.GetString2(220434)
        Me._txtIndirizzoDesti_1.NegativeAllowed = False
        Me._txtIndirizzoDesti_1.NumericEmptyIsNotZero = False
        Me._txtIndirizzoDesti_1.Range = False
        Me._txtIndirizzoDesti_1.RangeMax = 0
        Me._txtIndirizzoDesti_1.RangeMin = 0
        Me._txtIndirizzoDesti_1.ShortcutsEnabled = False
        Me._txtIndirizzoDesti_1.ShowCalendar = False
        Me._txtIndirizzoDesti_1.Size = New System.Drawing.Size(345, 22)
        Me._txtIndirizzoDesti_1.TabIndex = 36
        Me._txtIndirizzoDesti_1.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtIndirizzoDesti_1.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtIndirizzoDesti_1.ValidCharaters = ""
        Me._txtIndirizzoDesti_1.Value = New Date(2024, 12, 3, 7, 50, 29, 397)
        Me._txtIndirizzoDesti_1.WhatType = 0
        '
        '_txtIndirizzoDesti_2
        '
        Me._txtIndirizzoDesti_2.AllowEmptyDateTextValue = False
        Me._txtIndirizzoDesti_2.AllowNegative = False
        Me._txtIndirizzoDesti_2.AutoTab = False
        Me._txtIndirizzoDesti_2.BorderColor = System.Drawing.Color.Black
        Me._txtIndirizzoDesti_2.BP = False
        Me._txtIndirizzoDesti_2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtIndirizzoDesti_2.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtIndirizzoDesti_2.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtIndirizzoDesti_2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtIndirizzoDesti_2.CtlEnabled = True
        Me._txtIndirizzoDesti_2.DecimalPlaces = 0
        Me._txtIndirizzoDesti_2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtIndirizzoDesti_2.ErrorBeep = False
        Me._txtIndirizzoDesti_2.Flash = False
        Me._txtIndirizzoDesti_2.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtIndirizzoDesti_2.IsTextToBeSelected = False
        Me._txtIndirizzoDesti_2.Location = New System.Drawing.Point(120, 136)
        Me._txtIndirizzoDesti_2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzoDesti_2.MaxLength = 50
        Me._txtIndirizzoDesti_2.MaxNumber = 0
        Me._txtIndirizzoDesti_2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtIndirizzoDesti_2.MinNumber = 0
        Me._txtIndirizzoDesti_2.mrAlignment = 0
        Me._txtIndirizzoDesti_2.mrAppearance = 0
        Me._txtIndirizzoDesti_2.mrBorderStyle = 2
        Me._txtIndirizzoDesti_2.mrTextType = 0
        Me._txtIndirizzoDesti_2.Name = Resources2.StringTable.GetString2(220478)
        Me._txtIndirizzoDesti_2.NegativeAllowed = False
        Me._txtIndirizzoDesti_2.NumericEmptyIsNotZero = False
        Me._txtIndirizzoDesti_2.Range = False
        Me._txtIndirizzoDesti_2.RangeMax = 0
        Me._txtIndirizzoDesti_2.RangeMin = 0
        Me._txtIndirizzoDesti_2.ShortcutsEnabled = False
        Me._txtIndirizzoDesti_2.ShowCalendar = False
        Me._txtIndirizzoDesti_2.Size = New System.Drawing.Size(345, 22)
        Me._txtIndirizzoDesti_2.TabIndex = 37
        Me._txtIndirizzoDesti_2.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtIndirizzoDesti_2.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtIndirizzoDesti_2.ValidCharaters = ""
        Me._txtIndirizzoDesti_2.Value = New Date(2024, 12, 3, 7, 50, 29, 400)
        Me._txtIndirizzoDesti_2.WhatType = 0
        '
        '_txtDestina_1
        '
        Me._txtDestina_1.AllowEmptyDateTextValue = False
        Me._txtDestina_1.AllowNegative = False
        Me._txtDestina_1.AutoTab = False
        Me._txtDestina_1.BorderColor = System.Drawing.Color.Black
        Me._txtDestina_1.BP = False
        Me._txtDestina_1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me._txtDestina_1.CMcut = Resources2.StringTable.GetString2(17832)
        Me._txtDestina_1.CMdel = Resources2.StringTable.GetString2(17842)
        Me._txtDestina_1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me._txtDestina_1.CtlEnabled = True
        Me._txtDestina_1.DecimalPlaces = 0
        Me._txtDestina_1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me._txtDestina_1.ErrorBeep = False
        Me._txtDestina_1.Flash = False
        Me._txtDestina_1.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me._txtDestina_1.IsTextToBeSelected = False
        Me._txtDestina_1.Location = New System.Drawing.Point(120, 64)
        Me._txtDestina_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtDestina_1.MaxLength = 50
        Me._txtDestina_1.MaxNumber = 0
        Me._txtDestina_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtDestina_1.MinNumber = 0
        Me._txtDestina_1.mrAlignment = 0
        Me._txtDestina_1.mrAppearance = 0
        Me._txtDestina_1.mrBorderStyle = 2
        Me._txtDestina_1.mrTextType = 0
        Me._txtDestina_1.Name = Resources2.StringTable.GetString2(220522)
        Me._txtDestina_1.NegativeAllowed = False
        Me._txtDestina_1.NumericEmptyIsNotZero = False
        Me._txtDestina_1.Range = False
        Me._txtDestina_1.RangeMax = 0
        Me._txtDestina_1.RangeMin = 0
        Me._txtDestina_1.ShortcutsEnabled = False
        Me._txtDestina_1.ShowCalendar = False
        Me._txtDestina_1.Size = New System.Drawing.Size(385, 22)
        Me._txtDestina_1.TabIndex = 38
        Me._txtDestina_1.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me._txtDestina_1.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me._txtDestina_1.ValidCharaters = ""
        Me._txtDestina_1.Value = New Date(2024, 12, 3, 7, 50, 29, 403)
        Me._txtDestina_1.WhatType = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 48)
        Me.Label5.Name = Resources2.StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(105, 17)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = Resources2.StringTable.GetString2(220552)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(48, 88)
        Me.Label27.Name = Resources2.StringTable.GetString2(64492)
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(65, 17)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = Resources2.StringTable.GetString2(83014)
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FramePagamento
        '
        Me.FramePagamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FramePagamento.Controls.Add(Me.cmdMultiValuta)
        Me.FramePagamento.Controls.Add(Me.txtDataSped)
        Me.FramePagamento.Controls.Add(Me.txtChange_Val)
        Me.FramePagamento.Controls.Add(Me.txtChange_ISO)
        Me.FramePagamento.Controls.Add(Me.Label53)
        Me.FramePagamento.Controls.Add(Me.Label52)
        Me.FramePagamento.Controls.Add(Me.Label33)
        Me.FramePagamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePagamento.Location = New System.Drawing.Point(8, 92)
        Me.FramePagamento.Name = Resources2.StringTable.GetString2(85954)
        Me.FramePagamento.Padding = New System.Windows.Forms.Padding(0)
        Me.FramePagamento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePagamento.Size = New System.Drawing.Size(249, 72)
        Me.FramePagamento.TabIndex = 20
        Me.FramePagamento.TabStop = False
        '
        'cmdMultiValuta
        '
        Me.cmdMultiValuta.BackColor = System.Drawing.Color.White
        Me.cmdMultiValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMultiValuta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiValuta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultiValuta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMultiValuta.Location = New System.Drawing.Point(127, 5)
        Me.cmdMultiValuta.Name = Resources2.StringTable.GetString2(99492)
        Me.cmdMultiValuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMultiValuta.Size = New System.Drawing.Size(50, 25)
        Me.cmdMultiValuta.TabIndex = 74
        Me.cmdMultiValuta.TabStop = False
        Me.cmdMultiValuta.Text = Resources2.StringTable.GetString2(56310)
        Me.cmdMultiValuta.UseVisualStyleBackColor = False
        '
        'txtDataSped
        '
        Me.txtDataSped.AllowEmptyDateTextValue = False
        Me.txtDataSped.AllowNegative = False
        Me.txtDataSped.AutoTab = False
        Me.txtDataSped.BorderColor = System.Drawing.Color.Black
        Me.txtDataSped.BP = False
        Me.txtDataSped.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDataSped.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDataSped.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDataSped.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDataSped.CtlEnabled = True
        Me.txtDataSped.DecimalPlaces = 0
        Me.txtDataSped.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDataSped.ErrorBeep = False
        Me.txtDataSped.Flash = False
        Me.txtDataSped.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataSped.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtDataSped.IsTextToBeSelected = False
        Me.txtDataSped.Location = New System.Drawing.Point(20, 16)
        Me.txtDataSped.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataSped.MaxLength = 50
        Me.txtDataSped.MaxNumber = 0
        Me.txtDataSped.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataSped.MinNumber = 0
        Me.txtDataSped.mrAlignment = 0
        Me.txtDataSped.mrAppearance = 0
        Me.txtDataSped.mrBorderStyle = 2
        Me.txtDataSped.mrTextType = 0
        Me.txtDataSped.Name = Resources2.StringTable.GetString2(86128)
        Me.txtDataSped.NegativeAllowed = False
        Me.txtDataSped.NumericEmptyIsNotZero = False
        Me.txtDataSped.Range = False
        Me.txtDataSped.RangeMax = 0
        Me.txtDataSped.RangeMin = 0
        Me.txtDataSped.ShortcutsEnabled = False
        Me.txtDataSped.ShowCalendar = False
        Me.txtDataSped.Size = New System.Drawing.Size(77, 21)
        Me.txtDataSped.TabIndex = 21
        Me.txtDataSped.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtDataSped.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtDataSped.ValidCharaters = ""
        Me.txtDataSped.Value = New Date(2024, 12, 3, 7, 50, 29, 422)
        Me.txtDataSped.WhatType = 0
        '
        'txtChange_Val
        '
        Me.txtChange_Val.AllowEmptyDateTextValue = False
        Me.txtChange_Val.AllowNegative = False
        Me.txtChange_Val.AutoTab = False
        Me.txtChange_Val.BorderColor = System.Drawing.Color.Black
        Me.txtChange_Val.BP = False
        Me.txtChange_Val.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtChange_Val.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtChange_Val.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtChange_Val.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtChange_Val.CtlEnabled = True
        Me.txtChange_Val.DecimalPlaces = 0
        Me.txtChange_Val.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtChange_Val.ErrorBeep = False
        Me.txtChange_Val.Flash = False
        Me.txtChange_Val.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtChange_Val.IsTextToBeSelected = False
        Me.txtChange_Val.Location = New System.Drawing.Point(127, 49)
        Me.txtChange_Val.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtChange_Val.MaxLength = 50
        Me.txtChange_Val.MaxNumber = 0
        Me.txtChange_Val.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtChange_Val.MinNumber = 0
        Me.txtChange_Val.mrAlignment = 0
        Me.txtChange_Val.mrAppearance = 0
        Me.txtChange_Val.mrBorderStyle = 2
        Me.txtChange_Val.mrTextType = 0
        Me.txtChange_Val.Name = Resources2.StringTable.GetString2(56180)
        Me.txtChange_Val.NegativeAllowed = False
        Me.txtChange_Val.NumericEmptyIsNotZero = False
        Me.txtChange_Val.Range = False
        Me.txtChange_Val.RangeMax = 0
        Me.txtChange_Val.RangeMin = 0
        Me.txtChange_Val.ShortcutsEnabled = False
        Me.txtChange_Val.ShowCalendar = False
        Me.txtChange_Val.Size = New System.Drawing.Size(73, 20)
        Me.txtChange_Val.TabIndex = 70
        Me.txtChange_Val.TabStop = False
        Me.txtChange_Val.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtChange_Val.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtChange_Val.ValidCharaters = ""
        Me.txtChange_Val.Value = New Date(2024, 12, 3, 7, 50, 29, 426)
        Me.txtChange_Val.WhatType = 0
        '
        'txtChange_ISO
        '
        Me.txtChange_ISO.AllowEmptyDateTextValue = False
        Me.txtChange_ISO.AllowNegative = False
        Me.txtChange_ISO.AutoTab = False
        Me.txtChange_ISO.BorderColor = System.Drawing.Color.Black
        Me.txtChange_ISO.BP = False
        Me.txtChange_ISO.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtChange_ISO.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtChange_ISO.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtChange_ISO.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtChange_ISO.CtlEnabled = True
        Me.txtChange_ISO.DecimalPlaces = 0
        Me.txtChange_ISO.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtChange_ISO.ErrorBeep = False
        Me.txtChange_ISO.Flash = False
        Me.txtChange_ISO.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtChange_ISO.IsTextToBeSelected = False
        Me.txtChange_ISO.Location = New System.Drawing.Point(207, 49)
        Me.txtChange_ISO.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtChange_ISO.MaxLength = 50
        Me.txtChange_ISO.MaxNumber = 0
        Me.txtChange_ISO.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtChange_ISO.MinNumber = 0
        Me.txtChange_ISO.mrAlignment = 0
        Me.txtChange_ISO.mrAppearance = 0
        Me.txtChange_ISO.mrBorderStyle = 2
        Me.txtChange_ISO.mrTextType = 0
        Me.txtChange_ISO.Name = Resources2.StringTable.GetString2(56210)
        Me.txtChange_ISO.NegativeAllowed = False
        Me.txtChange_ISO.NumericEmptyIsNotZero = False
        Me.txtChange_ISO.Range = False
        Me.txtChange_ISO.RangeMax = 0
        Me.txtChange_ISO.RangeMin = 0
        Me.txtChange_ISO.ShortcutsEnabled = False
        Me.txtChange_ISO.ShowCalendar = False
        Me.txtChange_ISO.Size = New System.Drawing.Size(33, 20)
        Me.txtChange_ISO.TabIndex = 71
        Me.txtChange_ISO.TabStop = False
        Me.txtChange_ISO.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtChange_ISO.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtChange_ISO.ValidCharaters = ""
        Me.txtChange_ISO.Value = New Date(2024, 12, 3, 7, 50, 29, 429)
        Me.txtChange_ISO.WhatType = 0
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(206, 33)
        Me.Label53.Name = Resources2.StringTable.GetString2(56292)
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(39, 17)
        Me.Label53.TabIndex = 73
        Me.Label53.Text = Resources2.StringTable.GetString2(56310)
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(127, 33)
        Me.Label52.Name = Resources2.StringTable.GetString2(56240)
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(73, 17)
        Me.Label52.TabIndex = 72
        Me.Label52.Text = Resources2.StringTable.GetString2(99524)
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(4, 1)
        Me.Label33.Name = Resources2.StringTable.GetString2(63972)
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(110, 17)
        Me.Label33.TabIndex = 42
        Me.Label33.Text = Resources2.StringTable.GetString2(216002)
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameTotFattura
        '
        Me.frameTotFattura.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameTotFattura.Controls.Add(Me.txtTotFattura)
        Me.frameTotFattura.Controls.Add(Me.txtIVA)
        Me.frameTotFattura.Controls.Add(Me.txtNonImponibile)
        Me.frameTotFattura.Controls.Add(Me.txtImponibile)
        Me.frameTotFattura.Controls.Add(Me.TotalQuantityBox)
        Me.frameTotFattura.Controls.Add(Me.txtTotSconto)
        Me.frameTotFattura.Controls.Add(Me.Label43)
        Me.frameTotFattura.Controls.Add(Me.QuantityLabel)
        Me.frameTotFattura.Controls.Add(Me.lblTotale)
        Me.frameTotFattura.Controls.Add(Me.VatCaption)
        Me.frameTotFattura.Controls.Add(Me.Label10)
        Me.frameTotFattura.Controls.Add(Me.Label12)
        Me.frameTotFattura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTotFattura.Location = New System.Drawing.Point(264, 193)
        Me.frameTotFattura.Name = Resources2.StringTable.GetString2(27566)
        Me.frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTotFattura.Size = New System.Drawing.Size(698, 61)
        Me.frameTotFattura.TabIndex = 20
        Me.frameTotFattura.TabStop = False
        Me.frameTotFattura.Text = Resources2.StringTable.GetString2(27600)
        '
        'txtTotFattura
        '
        Me.txtTotFattura.AllowEmptyDateTextValue = False
        Me.txtTotFattura.AllowNegative = False
        Me.txtTotFattura.AutoTab = False
        Me.txtTotFattura.BorderColor = System.Drawing.Color.Black
        Me.txtTotFattura.BP = False
        Me.txtTotFattura.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtTotFattura.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtTotFattura.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtTotFattura.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtTotFattura.CtlEnabled = True
        Me.txtTotFattura.DecimalPlaces = 0
        Me.txtTotFattura.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtTotFattura.ErrorBeep = False
        Me.txtTotFattura.Flash = False
        Me.txtTotFattura.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtTotFattura.IsTextToBeSelected = False
        Me.txtTotFattura.Location = New System.Drawing.Point(552, 35)
        Me.txtTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotFattura.MaxLength = 50
        Me.txtTotFattura.MaxNumber = 0
        Me.txtTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotFattura.MinNumber = 0
        Me.txtTotFattura.mrAlignment = 0
        Me.txtTotFattura.mrAppearance = 0
        Me.txtTotFattura.mrBorderStyle = 2
        Me.txtTotFattura.mrTextType = 0
        Me.txtTotFattura.Name = Resources2.StringTable.GetString2(27616)
        Me.txtTotFattura.NegativeAllowed = False
        Me.txtTotFattura.NumericEmptyIsNotZero = False
        Me.txtTotFattura.Range = False
        Me.txtTotFattura.RangeMax = 0
        Me.txtTotFattura.RangeMin = 0
        Me.txtTotFattura.ShortcutsEnabled = False
        Me.txtTotFattura.ShowCalendar = False
        Me.txtTotFattura.Size = New System.Drawing.Size(137, 20)
        Me.txtTotFattura.TabIndex = 24
        CType(Me.txtTotFattura, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtTotFattura.ValidCharaters = ""
        Me.txtTotFattura.Value = New Date(2024, 12, 3, 7, 50, 29, 439)
        Me.txtTotFattura.WhatType = 0
        '
        'txtIVA
        '
        Me.txtIVA.AllowEmptyDateTextValue = False
        Me.txtIVA.AllowNegative = False
        Me.txtIVA.AutoTab = False
        Me.txtIVA.BorderColor = System.Drawing.Color.Black
        Me.txtIVA.BP = False
        Me.txtIVA.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtIVA.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtIVA.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtIVA.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtIVA.CtlEnabled = True
        Me.txtIVA.DecimalPlaces = 0
        Me.txtIVA.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtIVA.ErrorBeep = False
        Me.txtIVA.Flash = False
        Me.txtIVA.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtIVA.IsTextToBeSelected = False
        Me.txtIVA.Location = New System.Drawing.Point(313, 36)
        Me.txtIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIVA.MaxLength = 50
        Me.txtIVA.MaxNumber = 0
        Me.txtIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIVA.MinNumber = 0
        Me.txtIVA.mrAlignment = 0
        Me.txtIVA.mrAppearance = 0
        Me.txtIVA.mrBorderStyle = 2
        Me.txtIVA.mrTextType = 0
        Me.txtIVA.Name = Resources2.StringTable.GetString2(27646)
        Me.txtIVA.NegativeAllowed = False
        Me.txtIVA.NumericEmptyIsNotZero = False
        Me.txtIVA.Range = False
        Me.txtIVA.RangeMax = 0
        Me.txtIVA.RangeMin = 0
        Me.txtIVA.ShortcutsEnabled = False
        Me.txtIVA.ShowCalendar = False
        Me.txtIVA.Size = New System.Drawing.Size(105, 20)
        Me.txtIVA.TabIndex = 23
        CType(Me.txtIVA, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtIVA.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtIVA.ValidCharaters = ""
        Me.txtIVA.Value = New Date(2024, 12, 3, 7, 50, 29, 443)
        Me.txtIVA.WhatType = 0
        '
        'txtNonImponibile
        '
        Me.txtNonImponibile.AllowEmptyDateTextValue = False
        Me.txtNonImponibile.AllowNegative = False
        Me.txtNonImponibile.AutoTab = False
        Me.txtNonImponibile.BorderColor = System.Drawing.Color.Black
        Me.txtNonImponibile.BP = False
        Me.txtNonImponibile.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtNonImponibile.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtNonImponibile.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtNonImponibile.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtNonImponibile.CtlEnabled = True
        Me.txtNonImponibile.DecimalPlaces = 0
        Me.txtNonImponibile.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtNonImponibile.ErrorBeep = False
        Me.txtNonImponibile.Flash = False
        Me.txtNonImponibile.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtNonImponibile.IsTextToBeSelected = False
        Me.txtNonImponibile.Location = New System.Drawing.Point(122, 36)
        Me.txtNonImponibile.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNonImponibile.MaxLength = 50
        Me.txtNonImponibile.MaxNumber = 0
        Me.txtNonImponibile.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNonImponibile.MinNumber = 0
        Me.txtNonImponibile.mrAlignment = 0
        Me.txtNonImponibile.mrAppearance = 0
        Me.txtNonImponibile.mrBorderStyle = 2
        Me.txtNonImponibile.mrTextType = 0
        Me.txtNonImponibile.Name = Resources2.StringTable.GetString2(27662)
        Me.txtNonImponibile.NegativeAllowed = False
        Me.txtNonImponibile.NumericEmptyIsNotZero = False
        Me.txtNonImponibile.Range = False
        Me.txtNonImponibile.RangeMax = 0
        Me.txtNonImponibile.RangeMin = 0
        Me.txtNonImponibile.ShortcutsEnabled = False
        Me.txtNonImponibile.ShowCalendar = False
        Me.txtNonImponibile.Size = New System.Drawing.Size(105, 20)
        Me.txtNonImponibile.TabIndex = 22
        CType(Me.txtNonImponibile, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonImponibile.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtNonImponibile.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtNonImponibile.ValidCharaters = ""
        Me.txtNonImponibile.Value = New Date(2024, 12, 3, 7, 50, 29, 446)
        Me.txtNonImponibile.WhatType = 0
        '
        'txtImponibile
        '
        Me.txtImponibile.AllowEmptyDateTextValue = False
        Me.txtImponibile.AllowNegative = False
        Me.txtImponibile.AutoTab = False
        Me.txtImponibile.BorderColor = System.Drawing.Color.Black
        Me.txtImponibile.BP = False
        Me.txtImponibile.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtImponibile.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtImponibile.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtImponibile.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtImponibile.CtlEnabled = True
        Me.txtImponibile.DecimalPlaces = 0
        Me.txtImponibile.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtImponibile.ErrorBeep = False
        Me.txtImponibile.Flash = False
        Me.txtImponibile.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtImponibile.IsTextToBeSelected = False
        Me.txtImponibile.Location = New System.Drawing.Point(122, 12)
        Me.txtImponibile.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImponibile.MaxLength = 50
        Me.txtImponibile.MaxNumber = 0
        Me.txtImponibile.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImponibile.MinNumber = 0
        Me.txtImponibile.mrAlignment = 0
        Me.txtImponibile.mrAppearance = 0
        Me.txtImponibile.mrBorderStyle = 2
        Me.txtImponibile.mrTextType = 0
        Me.txtImponibile.Name = Resources2.StringTable.GetString2(27698)
        Me.txtImponibile.NegativeAllowed = False
        Me.txtImponibile.NumericEmptyIsNotZero = False
        Me.txtImponibile.Range = False
        Me.txtImponibile.RangeMax = 0
        Me.txtImponibile.RangeMin = 0
        Me.txtImponibile.ShortcutsEnabled = False
        Me.txtImponibile.ShowCalendar = False
        Me.txtImponibile.Size = New System.Drawing.Size(105, 20)
        Me.txtImponibile.TabIndex = 21
        CType(Me.txtImponibile, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtImponibile.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtImponibile.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtImponibile.ValidCharaters = ""
        Me.txtImponibile.Value = New Date(2024, 12, 3, 7, 50, 29, 449)
        Me.txtImponibile.WhatType = 0
        '
        'TotalQuantityBox
        '
        Me.TotalQuantityBox.AllowEmptyDateTextValue = False
        Me.TotalQuantityBox.AllowNegative = False
        Me.TotalQuantityBox.AutoTab = False
        Me.TotalQuantityBox.BorderColor = System.Drawing.Color.Black
        Me.TotalQuantityBox.BP = False
        Me.TotalQuantityBox.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.TotalQuantityBox.CMcut = Resources2.StringTable.GetString2(17832)
        Me.TotalQuantityBox.CMdel = Resources2.StringTable.GetString2(17842)
        Me.TotalQuantityBox.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.TotalQuantityBox.CtlEnabled = True
        Me.TotalQuantityBox.DecimalPlaces = 0
        Me.TotalQuantityBox.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.TotalQuantityBox.ErrorBeep = False
        Me.TotalQuantityBox.Flash = False
        Me.TotalQuantityBox.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.TotalQuantityBox.IsTextToBeSelected = False
        Me.TotalQuantityBox.Location = New System.Drawing.Point(621, 8)
        Me.TotalQuantityBox.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.TotalQuantityBox.MaxLength = 50
        Me.TotalQuantityBox.MaxNumber = 0
        Me.TotalQuantityBox.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.TotalQuantityBox.MinNumber = 0
        Me.TotalQuantityBox.mrAlignment = 0
        Me.TotalQuantityBox.mrAppearance = 0
        Me.TotalQuantityBox.mrBorderStyle = 2
        Me.TotalQuantityBox.mrTextType = 0
        Me.TotalQuantityBox.Name = Resources2.StringTable.GetString2(27728)
        Me.TotalQuantityBox.NegativeAllowed = False
        Me.TotalQuantityBox.NumericEmptyIsNotZero = False
        Me.TotalQuantityBox.Range = False
        Me.TotalQuantityBox.RangeMax = 0
        Me.TotalQuantityBox.RangeMin = 0
        Me.TotalQuantityBox.ShortcutsEnabled = False
        Me.TotalQuantityBox.ShowCalendar = False
        Me.TotalQuantityBox.Size = New System.Drawing.Size(68, 20)
        Me.TotalQuantityBox.TabIndex = 46
        CType(Me.TotalQuantityBox, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TotalQuantityBox.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.TotalQuantityBox.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.TotalQuantityBox.ValidCharaters = ""
        Me.TotalQuantityBox.Value = New Date(2024, 12, 3, 7, 50, 29, 452)
        Me.TotalQuantityBox.Visible = False
        Me.TotalQuantityBox.WhatType = 0
        '
        'txtTotSconto
        '
        Me.txtTotSconto.AllowEmptyDateTextValue = False
        Me.txtTotSconto.AllowNegative = False
        Me.txtTotSconto.AutoTab = False
        Me.txtTotSconto.BorderColor = System.Drawing.Color.Black
        Me.txtTotSconto.BP = False
        Me.txtTotSconto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtTotSconto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtTotSconto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtTotSconto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtTotSconto.CtlEnabled = True
        Me.txtTotSconto.DecimalPlaces = 0
        Me.txtTotSconto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtTotSconto.ErrorBeep = False
        Me.txtTotSconto.Flash = False
        Me.txtTotSconto.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.txtTotSconto.IsTextToBeSelected = False
        Me.txtTotSconto.Location = New System.Drawing.Point(313, 12)
        Me.txtTotSconto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotSconto.MaxLength = 50
        Me.txtTotSconto.MaxNumber = 0
        Me.txtTotSconto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotSconto.MinNumber = 0
        Me.txtTotSconto.mrAlignment = 0
        Me.txtTotSconto.mrAppearance = 0
        Me.txtTotSconto.mrBorderStyle = 2
        Me.txtTotSconto.mrTextType = 0
        Me.txtTotSconto.Name = Resources2.StringTable.GetString2(87000)
        Me.txtTotSconto.NegativeAllowed = False
        Me.txtTotSconto.NumericEmptyIsNotZero = False
        Me.txtTotSconto.Range = False
        Me.txtTotSconto.RangeMax = 0
        Me.txtTotSconto.RangeMin = 0
        Me.txtTotSconto.ShortcutsEnabled = False
        Me.txtTotSconto.ShowCalendar = False
        Me.txtTotSconto.Size = New System.Drawing.Size(105, 20)
        Me.txtTotSconto.TabIndex = 56
        CType(Me.txtTotSconto, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotSconto.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtTotSconto.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtTotSconto.ValidCharaters = ""
        Me.txtTotSconto.Value = New Date(2024, 12, 3, 7, 50, 29, 456)
        Me.txtTotSconto.WhatType = 0
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(237, 15)
        Me.Label43.Name = Resources2.StringTable.GetString2(87180)
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(73, 17)
        Me.Label43.TabIndex = 57
        Me.Label43.Text = Resources2.StringTable.GetString2(87198)
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'QuantityLabel
        '
        Me.QuantityLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.QuantityLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.QuantityLabel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuantityLabel.ForeColor = System.Drawing.Color.Black
        Me.QuantityLabel.Location = New System.Drawing.Point(522, 11)
        Me.QuantityLabel.Name = Resources2.StringTable.GetString2(27750)
        Me.QuantityLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QuantityLabel.Size = New System.Drawing.Size(97, 17)
        Me.QuantityLabel.TabIndex = 47
        Me.QuantityLabel.Text = Resources2.StringTable.GetString2(220582)
        Me.QuantityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.QuantityLabel.Visible = False
        '
        'lblTotale
        '
        Me.lblTotale.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.Black
        Me.lblTotale.Location = New System.Drawing.Point(437, 37)
        Me.lblTotale.Name = Resources2.StringTable.GetString2(27804)
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(113, 17)
        Me.lblTotale.TabIndex = 28
        Me.lblTotale.Text = Resources2.StringTable.GetString2(220610)
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VatCaption
        '
        Me.VatCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.VatCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.VatCaption.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VatCaption.ForeColor = System.Drawing.Color.Black
        Me.VatCaption.Location = New System.Drawing.Point(229, 38)
        Me.VatCaption.Name = Resources2.StringTable.GetString2(27860)
        Me.VatCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VatCaption.Size = New System.Drawing.Size(81, 17)
        Me.VatCaption.TabIndex = 27
        Me.VatCaption.Text = Resources2.StringTable.GetString2(27876)
        Me.VatCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(10, 15)
        Me.Label10.Name = Resources2.StringTable.GetString2(27888)
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(109, 17)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = Resources2.StringTable.GetString2(27906)
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(2, 38)
        Me.Label12.Name = Resources2.StringTable.GetString2(27932)
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(118, 17)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = Resources2.StringTable.GetString2(87416)
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameTipo
        '
        Me.FrameTipo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameTipo.Controls.Add(Me.lblNumReg)
        Me.FrameTipo.Controls.Add(Me.txtDataDoc)
        Me.FrameTipo.Controls.Add(Me.InvoiceNumberBox)
        Me.FrameTipo.Controls.Add(Me.lblNumRegistro)
        Me.FrameTipo.Controls.Add(Me.Label4)
        Me.FrameTipo.Controls.Add(Me.Label1)
        Me.FrameTipo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameTipo.ForeColor = System.Drawing.Color.Black
        Me.FrameTipo.Location = New System.Drawing.Point(8, 0)
        Me.FrameTipo.Name = Resources2.StringTable.GetString2(220648)
        Me.FrameTipo.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTipo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTipo.Size = New System.Drawing.Size(226, 88)
        Me.FrameTipo.TabIndex = 0
        Me.FrameTipo.TabStop = False
        Me.FrameTipo.Text = Resources2.StringTable.GetString2(220670)
        '
        'lblNumReg
        '
        Me.lblNumReg.BackColor = System.Drawing.Color.Transparent
        Me.lblNumReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumReg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumReg.Location = New System.Drawing.Point(159, 17)
        Me.lblNumReg.Name = Resources2.StringTable.GetString2(26756)
        Me.lblNumReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumReg.Size = New System.Drawing.Size(24, 25)
        Me.lblNumReg.TabIndex = 245
        Me.lblNumReg.Text = Resources2.StringTable.GetString2(16796)
        '
        'txtDataDoc
        '
        Me.txtDataDoc.AllowEmptyDateTextValue = False
        Me.txtDataDoc.AllowNegative = False
        Me.txtDataDoc.AutoTab = False
        Me.txtDataDoc.BorderColor = System.Drawing.Color.Black
        Me.txtDataDoc.BP = True
        Me.txtDataDoc.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDataDoc.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDataDoc.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDataDoc.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDataDoc.CtlEnabled = True
        Me.txtDataDoc.DecimalPlaces = 0
        Me.txtDataDoc.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDataDoc.ErrorBeep = True
        Me.txtDataDoc.Flash = False
        Me.txtDataDoc.InputType = mrTextbox.mrTextbox._IType.IT_Date
        Me.txtDataDoc.IsTextToBeSelected = False
        Me.txtDataDoc.Location = New System.Drawing.Point(120, 61)
        Me.txtDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MaxLength = 10
        Me.txtDataDoc.MaxNumber = 0
        Me.txtDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MinNumber = 0
        Me.txtDataDoc.mrAlignment = 0
        Me.txtDataDoc.mrAppearance = 0
        Me.txtDataDoc.mrBorderStyle = 2
        Me.txtDataDoc.mrTextType = 2
        Me.txtDataDoc.Name = Resources2.StringTable.GetString2(26832)
        Me.txtDataDoc.NegativeAllowed = False
        Me.txtDataDoc.NumericEmptyIsNotZero = False
        Me.txtDataDoc.Range = False
        Me.txtDataDoc.RangeMax = 0
        Me.txtDataDoc.RangeMin = 0
        Me.txtDataDoc.ShortcutsEnabled = False
        Me.txtDataDoc.ShowCalendar = False
        Me.txtDataDoc.Size = New System.Drawing.Size(71, 20)
        Me.txtDataDoc.TabIndex = 0
        CType(Me.txtDataDoc, System.Windows.Forms.TextBox).Text = Resources2.StringTable.GetString2(220706)
        Me.txtDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.txtDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.txtDataDoc.ValidCharaters = ""
        Me.txtDataDoc.Value = New Date(2023, 12, 12, 0, 0, 0, 0)
        Me.txtDataDoc.WhatType = 2
        '
        'InvoiceNumberBox
        '
        Me.InvoiceNumberBox.AllowEmptyDateTextValue = False
        Me.InvoiceNumberBox.AllowNegative = False
        Me.InvoiceNumberBox.AutoTab = False
        Me.InvoiceNumberBox.BorderColor = System.Drawing.Color.Black
        Me.InvoiceNumberBox.BP = False
        Me.InvoiceNumberBox.CausesValidation = False
        Me.InvoiceNumberBox.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.InvoiceNumberBox.CMcut = Resources2.StringTable.GetString2(17832)
        Me.InvoiceNumberBox.CMdel = Resources2.StringTable.GetString2(17842)
        Me.InvoiceNumberBox.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.InvoiceNumberBox.CtlEnabled = True
        Me.InvoiceNumberBox.DecimalPlaces = 0
        Me.InvoiceNumberBox.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.InvoiceNumberBox.ErrorBeep = False
        Me.InvoiceNumberBox.Flash = False
        Me.InvoiceNumberBox.InputType = mrTextbox.mrTextbox._IType.IT_Character
        Me.InvoiceNumberBox.IsTextToBeSelected = False
        Me.InvoiceNumberBox.Location = New System.Drawing.Point(24, 61)
        Me.InvoiceNumberBox.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.InvoiceNumberBox.MaxLength = 50
        Me.InvoiceNumberBox.MaxNumber = 0
        Me.InvoiceNumberBox.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.InvoiceNumberBox.MinNumber = 0
        Me.InvoiceNumberBox.mrAlignment = 0
        Me.InvoiceNumberBox.mrAppearance = 0
        Me.InvoiceNumberBox.mrBorderStyle = 2
        Me.InvoiceNumberBox.mrTextType = 0
        Me.InvoiceNumberBox.Name = Resources2.StringTable.GetString2(26880)
        Me.InvoiceNumberBox.NegativeAllowed = False
        Me.InvoiceNumberBox.NumericEmptyIsNotZero = False
        Me.InvoiceNumberBox.Range = False
        Me.InvoiceNumberBox.RangeMax = 0
        Me.InvoiceNumberBox.RangeMin = 0
        Me.InvoiceNumberBox.ShortcutsEnabled = False
        Me.InvoiceNumberBox.ShowCalendar = False
        Me.InvoiceNumberBox.Size = New System.Drawing.Size(57, 20)
        Me.InvoiceNumberBox.TabIndex = 200
        Me.InvoiceNumberBox.TabStop = False
        Me.InvoiceNumberBox.TriangleColor = mrTextbox.mrTextbox._TriColor.TC_Black
        Me.InvoiceNumberBox.TriPosition = mrTextbox.mrTextbox._TriPos.TP_UpperRight
        Me.InvoiceNumberBox.ValidCharaters = ""
        Me.InvoiceNumberBox.Value = New Date(2024, 12, 3, 7, 50, 29, 478)
        Me.InvoiceNumberBox.WhatType = 0
        '
        'lblNumRegistro
        '
        Me.lblNumRegistro.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNumRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumRegistro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumRegistro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumRegistro.Location = New System.Drawing.Point(3, 17)
        Me.lblNumRegistro.Name = Resources2.StringTable.GetString2(220730)
        Me.lblNumRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumRegistro.Size = New System.Drawing.Size(150, 25)
        Me.lblNumRegistro.TabIndex = 69
        Me.lblNumRegistro.Text = Resources2.StringTable.GetString2(220762)
        Me.lblNumRegistro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(104, 43)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(105, 17)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = Resources2.StringTable.GetString2(26936)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 43)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = Resources2.StringTable.GetString2(26900)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 689)
        Me.StatusBar1.MinimumSize = New System.Drawing.Size(60, 0)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 44
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(61, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(36248)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(81, 22)
        Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(220788)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(101, 22)
        Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(86836)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(101, 22)
        Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(86836)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(101, 22)
        Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(86836)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel2.Name = Resources2.StringTable.GetString2(42960)
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(101, 22)
        Me.ToolStripStatusLabel2.Text = Resources2.StringTable.GetString2(86836)
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel1.Name = Resources2.StringTable.GetString2(42682)
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(65, 22)
        Me.ToolStripStatusLabel1.Text = Resources2.StringTable.GetString2(220818)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(65, 22)
        Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(220818)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(65, 22)
        Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(220818)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(119, 22)
        Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(220858)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel9.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(77, 22)
        Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(58700)
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InvoiceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1004, 711)
        Me.Controls.Add(Me.cmdImportOrdini)
        Me.Controls.Add(Me.cmdAddArticolo)
        Me.Controls.Add(Me.SSTabCorpo)
        Me.Controls.Add(Me.ssTabIntesta)
        Me.Controls.Add(Me.FramePagamento)
        Me.Controls.Add(Me.cmdAzzera)
        Me.Controls.Add(Me.frameTotFattura)
        Me.Controls.Add(Me.frameBtn)
        Me.Controls.Add(Me.FrameTipo)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(220934)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Resources2.StringTable.GetString2(220970)
        Me.frameBtn.ResumeLayout(False)
        Me.SSTabCorpo.ResumeLayout(False)
        Me._SSTab_TabPage0.ResumeLayout(False)
        CType(Me.flexFatture, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage1.ResumeLayout(False)
        Me.FrameAnnota.ResumeLayout(False)
        Me.FrameAnnota.PerformLayout()
        Me.ssTabIntesta.ResumeLayout(False)
        Me._ssTabIntesta_TabPage0.ResumeLayout(False)
        Me.frameClifornitore.ResumeLayout(False)
        Me.frameClifornitore.PerformLayout()
        Me._ssTabIntesta_TabPage1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.FramePagamento.ResumeLayout(False)
        Me.FramePagamento.PerformLayout()
        Me.frameTotFattura.ResumeLayout(False)
        Me.frameTotFattura.PerformLayout()
        Me.FrameTipo.ResumeLayout(False)
        Me.FrameTipo.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
