Namespace ArticleLookup
Partial Friend Class ArticleSearchForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ArticleSearchForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._helpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.chkRigaSingola = New System.Windows.Forms.CheckBox()
        Me.chkTutto = New System.Windows.Forms.CheckBox()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.frameListino = New System.Windows.Forms.Panel()
        Me.txtCodCliente = New mrTextbox.mrTextbox()
        Me.lblDeskCliente = New System.Windows.Forms.Label()
        Me.chkListino = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkCodEAN = New System.Windows.Forms.CheckBox()
        Me.cmbGruppo = New System.Windows.Forms.ComboBox()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.lblDeskFiltro = New System.Windows.Forms.Label()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrameMulti = New System.Windows.Forms.GroupBox()
        Me.cmdMultiOK = New System.Windows.Forms.Button()
        Me.chkSelMulti = New System.Windows.Forms.CheckBox()
        Me.FrameFiltro.SuspendLayout()
        Me.frameListino.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameMulti.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(711, 14)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(47, 37)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._helpToolTip.SetToolTip(Me.cmdOk, "Aggiorna griglia")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'chkRigaSingola
        '
        Me.chkRigaSingola.BackColor = System.Drawing.Color.Transparent
        Me.chkRigaSingola.Checked = True
        Me.chkRigaSingola.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRigaSingola.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRigaSingola.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRigaSingola.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRigaSingola.Location = New System.Drawing.Point(880, 88)
        Me.chkRigaSingola.Name = "chkRigaSingola"
        Me.chkRigaSingola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRigaSingola.Size = New System.Drawing.Size(185, 17)
        Me.chkRigaSingola.TabIndex = 11
        Me.chkRigaSingola.Text = "Inserimento in riga singola"
        Me.chkRigaSingola.UseVisualStyleBackColor = False
        '
        'chkTutto
        '
        Me.chkTutto.BackColor = System.Drawing.Color.Transparent
        Me.chkTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTutto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTutto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTutto.Location = New System.Drawing.Point(720, 88)
        Me.chkTutto.Name = "chkTutto"
        Me.chkTutto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTutto.Size = New System.Drawing.Size(153, 16)
        Me.chkTutto.TabIndex = 10
        Me.chkTutto.Text = "Inserimento da clipboard"
        Me.chkTutto.UseVisualStyleBackColor = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.frameListino)
        Me.FrameFiltro.Controls.Add(Me.Label1)
        Me.FrameFiltro.Controls.Add(Me.chkCodEAN)
        Me.FrameFiltro.Controls.Add(Me.cmdOk)
        Me.FrameFiltro.Controls.Add(Me.cmbGruppo)
        Me.FrameFiltro.Controls.Add(Me.txtFiltro)
        Me.FrameFiltro.Controls.Add(Me.lblDeskFiltro)
        Me.FrameFiltro.Controls.Add(Me.lblCategoria)
        Me.FrameFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFiltro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrameFiltro.Location = New System.Drawing.Point(280, 0)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(784, 81)
        Me.FrameFiltro.TabIndex = 2
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "Filtro"
        '
        'frameListino
        '
        Me.frameListino.Controls.Add(Me.txtCodCliente)
        Me.frameListino.Controls.Add(Me.lblDeskCliente)
        Me.frameListino.Controls.Add(Me.chkListino)
        Me.frameListino.Controls.Add(Me.Label2)
        Me.frameListino.Location = New System.Drawing.Point(233, 5)
        Me.frameListino.Name = "frameListino"
        Me.frameListino.Size = New System.Drawing.Size(298, 74)
        Me.frameListino.TabIndex = 17
        Me.frameListino.Visible = False
        '
        'txtCodCliente
        '
        Me.txtCodCliente.AllowNegative = True
        Me.txtCodCliente.AutoTab = False
        Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliente.BP = False
        Me.txtCodCliente.CMcopy = "Copia"
        Me.txtCodCliente.CMcut = "Taglia"
        Me.txtCodCliente.CMdel = "Cancella"
        Me.txtCodCliente.CMpaste = "Incolla"
        Me.txtCodCliente.CtlEnabled = True
        Me.txtCodCliente.DecimalPlaces = 0
        Me.txtCodCliente.DecimalSign = "."
        Me.txtCodCliente.ErrorBeep = False
        Me.txtCodCliente.Flash = False
        Me.txtCodCliente.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodCliente.IsTextToBeSelected = False
        Me.txtCodCliente.Location = New System.Drawing.Point(3, 20)
        Me.txtCodCliente.MaxLength = 7
        Me.txtCodCliente.MaxNumber = CType(0, Long)
        Me.txtCodCliente.MinNumber = CType(0, Long)
        Me.txtCodCliente.mrAlignment = 0
        Me.txtCodCliente.mrAppearance = 0
        Me.txtCodCliente.mrBorderStyle = 2
        Me.txtCodCliente.mrTextType = 0
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.NegativeAllowed = True
        Me.txtCodCliente.Range = False
        Me.txtCodCliente.RangeMax = 0.0R
        Me.txtCodCliente.RangeMin = 0.0R
        Me.txtCodCliente.ShortcutsEnabled = False
        Me.txtCodCliente.Size = New System.Drawing.Size(92, 20)
        Me.txtCodCliente.TabIndex = 15
        Me.txtCodCliente.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodCliente.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodCliente.WhatType = 0
        '
        'lblDeskCliente
        '
        Me.lblDeskCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblDeskCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeskCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeskCliente.Location = New System.Drawing.Point(101, 20)
        Me.lblDeskCliente.Name = "lblDeskCliente"
        Me.lblDeskCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskCliente.Size = New System.Drawing.Size(194, 33)
        Me.lblDeskCliente.TabIndex = 16
        Me.lblDeskCliente.Text = "CLIENTE1A"
        '
        'chkListino
        '
        Me.chkListino.BackColor = System.Drawing.Color.Transparent
        Me.chkListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkListino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListino.Location = New System.Drawing.Point(4, 53)
        Me.chkListino.Name = "chkListino"
        Me.chkListino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkListino.Size = New System.Drawing.Size(153, 17)
        Me.chkListino.TabIndex = 13
        Me.chkListino.Text = "LISTINO CLIENTE"
        Me.chkListino.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(92, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "COD.CLIENTE"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(3, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(211, 28)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Modificare il LISTINO delle seguenti righe:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkCodEAN
        '
        Me.chkCodEAN.BackColor = System.Drawing.Color.Transparent
        Me.chkCodEAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodEAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodEAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCodEAN.Location = New System.Drawing.Point(542, 57)
        Me.chkCodEAN.Name = "chkCodEAN"
        Me.chkCodEAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodEAN.Size = New System.Drawing.Size(153, 16)
        Me.chkCodEAN.TabIndex = 11
        Me.chkCodEAN.Text = "Codice a barre"
        Me.chkCodEAN.UseVisualStyleBackColor = False
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGruppo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(80, 24)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(134, 22)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 3
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowNegative = True
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = "Copia"
        Me.txtFiltro.CMcut = "Taglia"
        Me.txtFiltro.CMdel = "Cancella"
        Me.txtFiltro.CMpaste = "Incolla"
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = "."
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(542, 31)
        Me.txtFiltro.MaxLength = 15
        Me.txtFiltro.MaxNumber = CType(0, Long)
        Me.txtFiltro.MinNumber = CType(0, Long)
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = True
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0.0R
        Me.txtFiltro.RangeMin = 0.0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.Size = New System.Drawing.Size(163, 20)
        Me.txtFiltro.TabIndex = 4
        Me.txtFiltro.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtFiltro.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtFiltro.WhatType = 0
        '
        'lblDeskFiltro
        '
        Me.lblDeskFiltro.BackColor = System.Drawing.Color.Transparent
        Me.lblDeskFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeskFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeskFiltro.Location = New System.Drawing.Point(542, 15)
        Me.lblDeskFiltro.Name = "lblDeskFiltro"
        Me.lblDeskFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskFiltro.Size = New System.Drawing.Size(177, 13)
        Me.lblDeskFiltro.TabIndex = 8
        Me.lblDeskFiltro.Text = "DESKART"
        '
        'lblCategoria
        '
        Me.lblCategoria.BackColor = System.Drawing.Color.Transparent
        Me.lblCategoria.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategoria.ForeColor = System.Drawing.Color.Black
        Me.lblCategoria.Location = New System.Drawing.Point(8, 29)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCategoria.Size = New System.Drawing.Size(65, 17)
        Me.lblCategoria.TabIndex = 6
        Me.lblCategoria.Text = "GRUPPO"
        Me.lblCategoria.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1070, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.Stretch = False
        Me.StatusBar1.TabIndex = 1
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "NOME MACCHINA"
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
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(479, 22)
        Me._StatusBar1_Panel2.Spring = True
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
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(479, 22)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelHelp.Location = New System.Drawing.Point(0, 88)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(713, 17)
        Me.LabelHelp.TabIndex = 7
        Me.LabelHelp.Text = "Scegli la categoria merceologica"
        Me.LabelHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexConti.ColumnHeadersVisible = False
        Me.FlexConti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn1})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle1
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.FixedRows = 0
        Me.FlexConti.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold)
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.SystemColors.AppWorkspace
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(8, 108)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.ReadOnly = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.FlexConti.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 0
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(1056, 444)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 14
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'FrameMulti
        '
        Me.FrameMulti.Controls.Add(Me.cmdMultiOK)
        Me.FrameMulti.Controls.Add(Me.chkSelMulti)
        Me.FrameMulti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameMulti.ForeColor = System.Drawing.Color.Maroon
        Me.FrameMulti.Location = New System.Drawing.Point(8, -1)
        Me.FrameMulti.Name = "FrameMulti"
        Me.FrameMulti.Size = New System.Drawing.Size(266, 72)
        Me.FrameMulti.TabIndex = 15
        Me.FrameMulti.TabStop = False
        Me.FrameMulti.Text = "Operazioni multiple"
        '
        'cmdMultiOK
        '
        Me.cmdMultiOK.BackColor = System.Drawing.Color.White
        Me.cmdMultiOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMultiOK.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdMultiOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultiOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMultiOK.Image = CType(resources.GetObject("cmdMultiOK.Image"), System.Drawing.Image)
        Me.cmdMultiOK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdMultiOK.Location = New System.Drawing.Point(155, 15)
        Me.cmdMultiOK.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdMultiOK.Name = "cmdMultiOK"
        Me.cmdMultiOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMultiOK.Size = New System.Drawing.Size(105, 37)
        Me.cmdMultiOK.TabIndex = 12
        Me.cmdMultiOK.Text = "ESEGUI"
        Me.cmdMultiOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdMultiOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMultiOK.UseVisualStyleBackColor = False
        '
        'chkSelMulti
        '
        Me.chkSelMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkSelMulti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelMulti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelMulti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSelMulti.Location = New System.Drawing.Point(6, 26)
        Me.chkSelMulti.Name = "chkSelMulti"
        Me.chkSelMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelMulti.Size = New System.Drawing.Size(153, 16)
        Me.chkSelMulti.TabIndex = 11
        Me.chkSelMulti.Text = "Seleziona tutti"
        Me.chkSelMulti.UseVisualStyleBackColor = False
        '
        'ArticleSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1070, 586)
        Me.Controls.Add(Me.FrameMulti)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.chkRigaSingola)
        Me.Controls.Add(Me.chkTutto)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.LabelHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ArticleSearchForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RICERCA ARTICOLI"
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.frameListino.ResumeLayout(False)
        Me.frameListino.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameMulti.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
