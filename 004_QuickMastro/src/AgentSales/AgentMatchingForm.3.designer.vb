Namespace AgentSales
Partial Friend Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AgentMatchingForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdDisabbinaAgente = New System.Windows.Forms.Button()
        Me.cmdDeselez = New System.Windows.Forms.Button()
        Me.cmdAbbinaAgente = New System.Windows.Forms.Button()
        Me.cmdFiltroClienti = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.frameAgenti = New System.Windows.Forms.Panel()
        Me.cmdXLS_Agenti = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdStampa = New System.Windows.Forms.Button()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.chkAnalitico = New System.Windows.Forms.CheckBox()
        Me.txtFiltroAgente = New mrTextbox.mrTextbox()
        Me.txtTestoRicerca = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlexAgenti = New UC_FLEXGRID.UC_DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.FrameClienti = New System.Windows.Forms.Panel()
        Me.chkSoloNonAbbinati = New System.Windows.Forms.CheckBox()
        Me.FrameSelez = New System.Windows.Forms.GroupBox()
        Me.txtFiltroConto = New mrTextbox.mrTextbox()
        Me.txtPROV = New mrTextbox.mrTextbox()
        Me.txtCAP = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboAgenti = New System.Windows.Forms.ComboBox()
        Me.flexClienti = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.FrameVendite = New System.Windows.Forms.Panel()
        Me.workGrid = New UC_FLEXGRID.UC_DataGridView()
        Me.cmdXLS_Vendite = New System.Windows.Forms.Button()
        Me.cmdStampaVendite = New System.Windows.Forms.Button()
        Me.cmdAbbinaFT2 = New System.Windows.Forms.Button()
        Me.cmdAbbinaFT1 = New System.Windows.Forms.Button()
        Me.FrameFiltroVendite = New System.Windows.Forms.GroupBox()
        Me.ComboMeseScad = New System.Windows.Forms.ComboBox()
        Me.chkProvSuNonImpon = New System.Windows.Forms.CheckBox()
        Me.chkIncassiManuale = New System.Windows.Forms.CheckBox()
        Me.ComboMese = New System.Windows.Forms.ComboBox()
        Me.comboAgenteVendite = New System.Windows.Forms.ComboBox()
        Me.cmdFiltroVendite = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.FlexVendite = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBarVendite = New System.Windows.Forms.ProgressBar()
        Me.txtData2 = New mrTextbox.mrTextbox()
        Me.txtData1 = New mrTextbox.mrTextbox()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.labelTopVendite = New System.Windows.Forms.Label()
        Me.labelFondoVendite = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.FrameReport = New System.Windows.Forms.Panel()
        Me.FrameFiltroReport = New System.Windows.Forms.GroupBox()
        Me.cmdIncassiManuali = New System.Windows.Forms.Button()
        Me.cmdElabProspIncassato = New System.Windows.Forms.Button()
        Me.cmdXLS_Report = New System.Windows.Forms.Button()
        Me.cmdStampaReport = New System.Windows.Forms.Button()
        Me.cmdElaboraReport = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FlexReport = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBarReport = New System.Windows.Forms.ProgressBar()
        Me.labeltopReport = New System.Windows.Forms.Label()
        Me.labelfondoReport = New System.Windows.Forms.Label()
        Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.frameAgenti.SuspendLayout()
        Me.FrameFiltro.SuspendLayout()
        CType(Me.FlexAgenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.FrameClienti.SuspendLayout()
        Me.FrameSelez.SuspendLayout()
        CType(Me.flexClienti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.FrameVendite.SuspendLayout()
        CType(Me.workGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFiltroVendite.SuspendLayout()
        CType(Me.FlexVendite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.FrameReport.SuspendLayout()
        Me.FrameFiltroReport.SuspendLayout()
        CType(Me.FlexReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.White
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAddAgente.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAdd.Location = New System.Drawing.Point(853, 8)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(62, 47)
        Me.cmdAdd.TabIndex = 10
        Me.cmdAdd.Text = "Nuovo"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdAdd, "Crea un nuovo profilo Agente")
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDelete.Location = New System.Drawing.Point(917, 8)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(62, 47)
        Me.cmdDelete.TabIndex = 8
        Me.cmdDelete.Text = "Cancella"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdDelete, "Cancella il profilo Agente selezionato")
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdDisabbinaAgente
        '
        Me.cmdDisabbinaAgente.BackColor = System.Drawing.Color.White
        Me.cmdDisabbinaAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDisabbinaAgente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDisabbinaAgente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDisabbinaAgente.Image = CType(resources.GetObject("cmdDisabbinaAgente.Image"), System.Drawing.Image)
        Me.cmdDisabbinaAgente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDisabbinaAgente.Location = New System.Drawing.Point(884, 16)
        Me.cmdDisabbinaAgente.Name = "cmdDisabbinaAgente"
        Me.cmdDisabbinaAgente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDisabbinaAgente.Size = New System.Drawing.Size(99, 39)
        Me.cmdDisabbinaAgente.TabIndex = 73
        Me.cmdDisabbinaAgente.Text = "Dissocia agente"
        Me.cmdDisabbinaAgente.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdDisabbinaAgente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdDisabbinaAgente, "Dissocia l'agente selezionato dai clienti marcati")
        Me.cmdDisabbinaAgente.UseVisualStyleBackColor = False
        '
        'cmdDeselez
        '
        Me.cmdDeselez.BackColor = System.Drawing.Color.White
        Me.cmdDeselez.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeselez.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeselez.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeselez.Image = CType(resources.GetObject("cmdDeselez.Image"), System.Drawing.Image)
        Me.cmdDeselez.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDeselez.Location = New System.Drawing.Point(312, 16)
        Me.cmdDeselez.Name = "cmdDeselez"
        Me.cmdDeselez.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeselez.Size = New System.Drawing.Size(72, 39)
        Me.cmdDeselez.TabIndex = 25
        Me.cmdDeselez.Text = "Deseleziona"
        Me.cmdDeselez.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdDeselez, "Deseleziona tutti i clienti marcati")
        Me.cmdDeselez.UseVisualStyleBackColor = False
        '
        'cmdAbbinaAgente
        '
        Me.cmdAbbinaAgente.BackColor = System.Drawing.Color.White
        Me.cmdAbbinaAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbbinaAgente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAbbinaAgente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbbinaAgente.Image = CType(resources.GetObject("cmdAbbinaAgente.Image"), System.Drawing.Image)
        Me.cmdAbbinaAgente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAbbinaAgente.Location = New System.Drawing.Point(779, 16)
        Me.cmdAbbinaAgente.Name = "cmdAbbinaAgente"
        Me.cmdAbbinaAgente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbbinaAgente.Size = New System.Drawing.Size(93, 39)
        Me.cmdAbbinaAgente.TabIndex = 14
        Me.cmdAbbinaAgente.Text = "Assegna agente"
        Me.cmdAbbinaAgente.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAbbinaAgente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdAbbinaAgente, "Abbina l'agente selezionato ai clienti marcati")
        Me.cmdAbbinaAgente.UseVisualStyleBackColor = False
        '
        'cmdFiltroClienti
        '
        Me.cmdFiltroClienti.BackColor = System.Drawing.Color.White
        Me.cmdFiltroClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltroClienti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltroClienti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltroClienti.Image = CType(resources.GetObject("cmdListaClienti.Image"), System.Drawing.Image)
        Me.cmdFiltroClienti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFiltroClienti.Location = New System.Drawing.Point(224, 16)
        Me.cmdFiltroClienti.Name = "cmdFiltroClienti"
        Me.cmdFiltroClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltroClienti.Size = New System.Drawing.Size(55, 39)
        Me.cmdFiltroClienti.TabIndex = 21
        Me.cmdFiltroClienti.Text = "Filtra"
        Me.cmdFiltroClienti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdFiltroClienti, "Filtra i clienti visualizzati")
        Me.cmdFiltroClienti.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 27)
        Me.SSTab1.Location = New System.Drawing.Point(2, 6)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(996, 587)
        Me.SSTab1.TabIndex = 1
        '
        'TabPage1
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.frameAgenti)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage0.Name = "TabPage1"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(988, 552)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "&Agenti"
        '
        'frameAgenti
        '
        Me.frameAgenti.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frameAgenti.Controls.Add(Me.cmdAdd)
        Me.frameAgenti.Controls.Add(Me.cmdDelete)
        Me.frameAgenti.Controls.Add(Me.FrameFiltro)
        Me.frameAgenti.Controls.Add(Me.FlexAgenti)
        Me.frameAgenti.Controls.Add(Me.Label7)
        Me.frameAgenti.Controls.Add(Me.Label6)
        Me.frameAgenti.Controls.Add(Me.cmdXLS_Agenti)
        Me.frameAgenti.Controls.Add(Me.cmdExit)
        Me.frameAgenti.Controls.Add(Me.cmdStampa)
        Me.frameAgenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameAgenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameAgenti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAgenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAgenti.Location = New System.Drawing.Point(0, 0)
        Me.frameAgenti.Name = "frameAgenti"
        Me.frameAgenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAgenti.Size = New System.Drawing.Size(988, 552)
        Me.frameAgenti.TabIndex = 2
        '
        'cmdXLS_Agenti
        '
        Me.cmdXLS_Agenti.BackColor = System.Drawing.Color.White
        Me.cmdXLS_Agenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS_Agenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS_Agenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS_Agenti.Image = CType(resources.GetObject("cmdXLS_Agenti.Image"), System.Drawing.Image)
        Me.cmdXLS_Agenti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdXLS_Agenti.Location = New System.Drawing.Point(134, 8)
        Me.cmdXLS_Agenti.Name = "cmdXLS_Agenti"
        Me.cmdXLS_Agenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS_Agenti.Size = New System.Drawing.Size(54, 47)
        Me.cmdXLS_Agenti.TabIndex = 52
        Me.cmdXLS_Agenti.Text = "Excel"
        Me.cmdXLS_Agenti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS_Agenti.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(8, 8)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 47)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdStampa
        '
        Me.cmdStampa.BackColor = System.Drawing.Color.White
        Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampa.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdStampa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdStampa.Location = New System.Drawing.Point(71, 8)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampa.Size = New System.Drawing.Size(57, 47)
        Me.cmdStampa.TabIndex = 7
        Me.cmdStampa.Text = "Stampa"
        Me.cmdStampa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdStampa.UseVisualStyleBackColor = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
        Me.FrameFiltro.Controls.Add(Me.chkAnalitico)
        Me.FrameFiltro.Controls.Add(Me.txtFiltroAgente)
        Me.FrameFiltro.Controls.Add(Me.txtTestoRicerca)
        Me.FrameFiltro.Controls.Add(Me.Label5)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(275, 0)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(337, 65)
        Me.FrameFiltro.TabIndex = 3
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "Filtro"
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(284, 17)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(50, 38)
        Me.cmdFiltro.TabIndex = 4
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'chkAnalitico
        '
        Me.chkAnalitico.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkAnalitico.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnalitico.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnalitico.Location = New System.Drawing.Point(160, 16)
        Me.chkAnalitico.Name = "chkAnalitico"
        Me.chkAnalitico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnalitico.Size = New System.Drawing.Size(121, 17)
        Me.chkAnalitico.TabIndex = 32
        Me.chkAnalitico.Text = "Visualizza clienti"
        Me.chkAnalitico.UseVisualStyleBackColor = False
        '
        'txtFiltroAgente
        '
        Me.txtFiltroAgente.AllowNegative = False
        Me.txtFiltroAgente.AutoTab = False
        Me.txtFiltroAgente.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroAgente.BP = False
        Me.txtFiltroAgente.CMcopy = "Copia"
        Me.txtFiltroAgente.CMcut = "Taglia"
        Me.txtFiltroAgente.CMdel = "Cancella"
        Me.txtFiltroAgente.CMpaste = "Incolla"
        Me.txtFiltroAgente.CtlEnabled = True
        Me.txtFiltroAgente.DecimalPlaces = 0
        Me.txtFiltroAgente.DecimalSign = ","
        Me.txtFiltroAgente.ErrorBeep = False
        Me.txtFiltroAgente.Flash = False
        Me.txtFiltroAgente.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtFiltroAgente.IsTextToBeSelected = False
        Me.txtFiltroAgente.Location = New System.Drawing.Point(88, 17)
        Me.txtFiltroAgente.MaxLength = 50
        Me.txtFiltroAgente.MaxNumber = CType(0, Long)
        Me.txtFiltroAgente.MinNumber = CType(0, Long)
        Me.txtFiltroAgente.mrAlignment = mrTextbox._Alignment.Left
        Me.txtFiltroAgente.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtFiltroAgente.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtFiltroAgente.mrTextType = mrTextbox._TextType.Plain
        Me.txtFiltroAgente.Name = "txtFiltroAgente"
        Me.txtFiltroAgente.NegativeAllowed = False
        Me.txtFiltroAgente.NumericEmptyIsNotZero = False
        Me.txtFiltroAgente.Range = False
        Me.txtFiltroAgente.RangeMax = 0.0R
        Me.txtFiltroAgente.RangeMin = 0.0R
        Me.txtFiltroAgente.ShortcutsEnabled = False
        Me.txtFiltroAgente.Size = New System.Drawing.Size(57, 20)
        Me.txtFiltroAgente.TabIndex = 5
        Me.txtFiltroAgente.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFiltroAgente.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtFiltroAgente.ValidCharaters = ""
        Me.txtFiltroAgente.WhatType = 0
        '
        'txtTestoRicerca
        '
        Me.txtTestoRicerca.AllowNegative = False
        Me.txtTestoRicerca.AutoTab = False
        Me.txtTestoRicerca.BorderColor = System.Drawing.Color.Black
        Me.txtTestoRicerca.BP = False
        Me.txtTestoRicerca.CMcopy = "Copia"
        Me.txtTestoRicerca.CMcut = "Taglia"
        Me.txtTestoRicerca.CMdel = "Cancella"
        Me.txtTestoRicerca.CMpaste = "Incolla"
        Me.txtTestoRicerca.CtlEnabled = True
        Me.txtTestoRicerca.DecimalPlaces = 0
        Me.txtTestoRicerca.DecimalSign = ","
        Me.txtTestoRicerca.ErrorBeep = False
        Me.txtTestoRicerca.Flash = False
        Me.txtTestoRicerca.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtTestoRicerca.IsTextToBeSelected = False
        Me.txtTestoRicerca.Location = New System.Drawing.Point(88, 40)
        Me.txtTestoRicerca.MaxLength = 50
        Me.txtTestoRicerca.MaxNumber = CType(0, Long)
        Me.txtTestoRicerca.MinNumber = CType(0, Long)
        Me.txtTestoRicerca.mrAlignment = mrTextbox._Alignment.Left
        Me.txtTestoRicerca.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtTestoRicerca.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtTestoRicerca.mrTextType = mrTextbox._TextType.Plain
        Me.txtTestoRicerca.Name = "txtTestoRicerca"
        Me.txtTestoRicerca.NegativeAllowed = False
        Me.txtTestoRicerca.NumericEmptyIsNotZero = False
        Me.txtTestoRicerca.Range = False
        Me.txtTestoRicerca.RangeMax = 0.0R
        Me.txtTestoRicerca.RangeMin = 0.0R
        Me.txtTestoRicerca.ShortcutsEnabled = False
        Me.txtTestoRicerca.Size = New System.Drawing.Size(137, 20)
        Me.txtTestoRicerca.TabIndex = 30
        Me.txtTestoRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtTestoRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtTestoRicerca.ValidCharaters = ""
        Me.txtTestoRicerca.WhatType = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(73, 17)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Testo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Agente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FlexAgenti
        '
        Me.FlexAgenti.AllowUserToAddRows = False
        Me.FlexAgenti.AllowUserToDeleteRows = False
        Me.FlexAgenti.AllowUserToResizeColumns = False
        Me.FlexAgenti.AllowUserToResizeRows = False
        Me.FlexAgenti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlexAgenti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAgenti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexAgenti.CausesValidation = False
        Me.FlexAgenti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexAgenti.ClipSeparators = ""
        Me.FlexAgenti.ColSel = 0
        Me.FlexAgenti.ColumCount = 0
        Me.FlexAgenti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexAgenti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexAgenti.DecimalSeparator = ","
        Me.FlexAgenti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexAgenti.EnableHeadersVisualStyles = False
        Me.FlexAgenti.ExtendLastCol = False
        Me.FlexAgenti.FixedCols = 0
        Me.FlexAgenti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAgenti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexAgenti.IsNewTable = False
        Me.FlexAgenti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexAgenti.LeftCol = 0
        Me.FlexAgenti.Location = New System.Drawing.Point(8, 66)
        Me.FlexAgenti.Name = "FlexAgenti"
        Me.FlexAgenti.NextCurrentCol = -1
        Me.FlexAgenti.NextCurrentRow = -1
        Me.FlexAgenti.OnEnterGoNextCol = True
        Me.FlexAgenti.Row = 0
        Me.FlexAgenti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexAgenti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexAgenti.RowHeadersVisible = False
        Me.FlexAgenti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexAgenti.RowSel = 0
        Me.FlexAgenti.ScrollTrack = True
        Me.FlexAgenti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexAgenti.SetGridStyle = 7
        Me.FlexAgenti.ShowCellToolTips = False
        Me.FlexAgenti.Size = New System.Drawing.Size(974, 480)
        Me.FlexAgenti.StandardTab = True
        Me.FlexAgenti.StopPaint = False
        Me.FlexAgenti.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(611, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(241, 17)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Codice Alternativo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(611, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(241, 17)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Ragione sociale"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage2
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.FrameClienti)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage1.Name = "TabPage2"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(988, 552)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "&Associazione agenti"
        '
        'FrameClienti
        '
        Me.FrameClienti.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameClienti.Controls.Add(Me.cmdDisabbinaAgente)
        Me.FrameClienti.Controls.Add(Me.chkSoloNonAbbinati)
        Me.FrameClienti.Controls.Add(Me.cmdDeselez)
        Me.FrameClienti.Controls.Add(Me.cmdAbbinaAgente)
        Me.FrameClienti.Controls.Add(Me.FrameSelez)
        Me.FrameClienti.Controls.Add(Me.ComboAgenti)
        Me.FrameClienti.Controls.Add(Me.flexClienti)
        Me.FrameClienti.Controls.Add(Me.ProgressBar)
        Me.FrameClienti.Controls.Add(Me.labelfondo)
        Me.FrameClienti.Controls.Add(Me.labeltop)
        Me.FrameClienti.Controls.Add(Me.Label1)
        Me.FrameClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameClienti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameClienti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameClienti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameClienti.Location = New System.Drawing.Point(0, 0)
        Me.FrameClienti.Name = "FrameClienti"
        Me.FrameClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameClienti.Size = New System.Drawing.Size(988, 552)
        Me.FrameClienti.TabIndex = 12
        '
        'chkSoloNonAbbinati
        '
        Me.chkSoloNonAbbinati.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSoloNonAbbinati.Checked = True
        Me.chkSoloNonAbbinati.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoloNonAbbinati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloNonAbbinati.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSoloNonAbbinati.Location = New System.Drawing.Point(397, 22)
        Me.chkSoloNonAbbinati.Name = "chkSoloNonAbbinati"
        Me.chkSoloNonAbbinati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloNonAbbinati.Size = New System.Drawing.Size(155, 32)
        Me.chkSoloNonAbbinati.TabIndex = 29
        Me.chkSoloNonAbbinati.Text = "Visualizza solo clienti senza agente"
        Me.chkSoloNonAbbinati.UseVisualStyleBackColor = False
        '
        'FrameSelez
        '
        Me.FrameSelez.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameSelez.Controls.Add(Me.cmdFiltroClienti)
        Me.FrameSelez.Controls.Add(Me.txtFiltroConto)
        Me.FrameSelez.Controls.Add(Me.txtPROV)
        Me.FrameSelez.Controls.Add(Me.txtCAP)
        Me.FrameSelez.Controls.Add(Me.Label4)
        Me.FrameSelez.Controls.Add(Me.Label2)
        Me.FrameSelez.Controls.Add(Me.Label12)
        Me.FrameSelez.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSelez.Location = New System.Drawing.Point(8, 0)
        Me.FrameSelez.Name = "FrameSelez"
        Me.FrameSelez.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSelez.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSelez.Size = New System.Drawing.Size(289, 57)
        Me.FrameSelez.TabIndex = 17
        Me.FrameSelez.TabStop = False
        Me.FrameSelez.Text = "Filtro"
        '
        'txtFiltroConto
        '
        Me.txtFiltroConto.AllowNegative = False
        Me.txtFiltroConto.AutoTab = False
        Me.txtFiltroConto.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroConto.BP = False
        Me.txtFiltroConto.CMcopy = "Copia"
        Me.txtFiltroConto.CMcut = "Taglia"
        Me.txtFiltroConto.CMdel = "Cancella"
        Me.txtFiltroConto.CMpaste = "Incolla"
        Me.txtFiltroConto.CtlEnabled = True
        Me.txtFiltroConto.DecimalPlaces = 0
        Me.txtFiltroConto.DecimalSign = ","
        Me.txtFiltroConto.ErrorBeep = False
        Me.txtFiltroConto.Flash = False
        Me.txtFiltroConto.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtFiltroConto.IsTextToBeSelected = False
        Me.txtFiltroConto.Location = New System.Drawing.Point(8, 34)
        Me.txtFiltroConto.MaxLength = 50
        Me.txtFiltroConto.MaxNumber = CType(0, Long)
        Me.txtFiltroConto.MinNumber = CType(0, Long)
        Me.txtFiltroConto.mrAlignment = mrTextbox._Alignment.Left
        Me.txtFiltroConto.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtFiltroConto.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtFiltroConto.mrTextType = mrTextbox._TextType.Plain
        Me.txtFiltroConto.Name = "txtFiltroConto"
        Me.txtFiltroConto.NegativeAllowed = False
        Me.txtFiltroConto.NumericEmptyIsNotZero = False
        Me.txtFiltroConto.Range = False
        Me.txtFiltroConto.RangeMax = 0.0R
        Me.txtFiltroConto.RangeMin = 0.0R
        Me.txtFiltroConto.ShortcutsEnabled = False
        Me.txtFiltroConto.Size = New System.Drawing.Size(81, 20)
        Me.txtFiltroConto.TabIndex = 18
        Me.txtFiltroConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFiltroConto.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtFiltroConto.ValidCharaters = ""
        Me.txtFiltroConto.WhatType = 0
        '
        'txtPROV
        '
        Me.txtPROV.AllowNegative = False
        Me.txtPROV.AutoTab = False
        Me.txtPROV.BorderColor = System.Drawing.Color.Black
        Me.txtPROV.BP = False
        Me.txtPROV.CMcopy = "Copia"
        Me.txtPROV.CMcut = "Taglia"
        Me.txtPROV.CMdel = "Cancella"
        Me.txtPROV.CMpaste = "Incolla"
        Me.txtPROV.CtlEnabled = True
        Me.txtPROV.DecimalPlaces = 0
        Me.txtPROV.DecimalSign = ","
        Me.txtPROV.ErrorBeep = False
        Me.txtPROV.Flash = False
        Me.txtPROV.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtPROV.IsTextToBeSelected = False
        Me.txtPROV.Location = New System.Drawing.Point(112, 34)
        Me.txtPROV.MaxLength = 50
        Me.txtPROV.MaxNumber = CType(0, Long)
        Me.txtPROV.MinNumber = CType(0, Long)
        Me.txtPROV.mrAlignment = mrTextbox._Alignment.Left
        Me.txtPROV.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtPROV.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtPROV.mrTextType = mrTextbox._TextType.Plain
        Me.txtPROV.Name = "txtPROV"
        Me.txtPROV.NegativeAllowed = False
        Me.txtPROV.NumericEmptyIsNotZero = False
        Me.txtPROV.Range = False
        Me.txtPROV.RangeMax = 0.0R
        Me.txtPROV.RangeMin = 0.0R
        Me.txtPROV.ShortcutsEnabled = False
        Me.txtPROV.Size = New System.Drawing.Size(25, 20)
        Me.txtPROV.TabIndex = 19
        Me.txtPROV.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtPROV.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtPROV.ValidCharaters = ""
        Me.txtPROV.WhatType = 0
        '
        'txtCAP
        '
        Me.txtCAP.AllowNegative = False
        Me.txtCAP.AutoTab = False
        Me.txtCAP.BorderColor = System.Drawing.Color.Black
        Me.txtCAP.BP = False
        Me.txtCAP.CMcopy = "Copia"
        Me.txtCAP.CMcut = "Taglia"
        Me.txtCAP.CMdel = "Cancella"
        Me.txtCAP.CMpaste = "Incolla"
        Me.txtCAP.CtlEnabled = True
        Me.txtCAP.DecimalPlaces = 0
        Me.txtCAP.DecimalSign = ","
        Me.txtCAP.ErrorBeep = False
        Me.txtCAP.Flash = False
        Me.txtCAP.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtCAP.IsTextToBeSelected = False
        Me.txtCAP.Location = New System.Drawing.Point(160, 34)
        Me.txtCAP.MaxLength = 50
        Me.txtCAP.MaxNumber = CType(0, Long)
        Me.txtCAP.MinNumber = CType(0, Long)
        Me.txtCAP.mrAlignment = mrTextbox._Alignment.Left
        Me.txtCAP.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtCAP.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtCAP.mrTextType = mrTextbox._TextType.Plain
        Me.txtCAP.Name = "txtCAP"
        Me.txtCAP.NegativeAllowed = False
        Me.txtCAP.NumericEmptyIsNotZero = False
        Me.txtCAP.Range = False
        Me.txtCAP.RangeMax = 0.0R
        Me.txtCAP.RangeMin = 0.0R
        Me.txtCAP.ShortcutsEnabled = False
        Me.txtCAP.Size = New System.Drawing.Size(41, 20)
        Me.txtCAP.TabIndex = 20
        Me.txtCAP.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCAP.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtCAP.ValidCharaters = ""
        Me.txtCAP.WhatType = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(160, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "CAP"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(108, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(33, 17)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Prov"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(81, 17)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Tipo ricerca"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboAgenti
        '
        Me.ComboAgenti.BackColor = System.Drawing.SystemColors.Window
        Me.ComboAgenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboAgenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAgenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboAgenti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboAgenti.Location = New System.Drawing.Point(560, 32)
        Me.ComboAgenti.Name = "ComboAgenti"
        Me.ComboAgenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboAgenti.Size = New System.Drawing.Size(209, 22)
        Me.ComboAgenti.TabIndex = 13
        '
        'flexClienti
        '
        Me.flexClienti.AllowUserToAddRows = False
        Me.flexClienti.AllowUserToDeleteRows = False
        Me.flexClienti.AllowUserToResizeColumns = False
        Me.flexClienti.AllowUserToResizeRows = False
        Me.flexClienti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flexClienti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexClienti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexClienti.CausesValidation = False
        Me.flexClienti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexClienti.ClipSeparators = ""
        Me.flexClienti.ColSel = 0
        Me.flexClienti.ColumCount = 0
        Me.flexClienti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexClienti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexClienti.DecimalSeparator = ","
        Me.flexClienti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexClienti.EnableHeadersVisualStyles = False
        Me.flexClienti.ExtendLastCol = False
        Me.flexClienti.FixedCols = 0
        Me.flexClienti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexClienti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexClienti.IsNewTable = False
        Me.flexClienti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexClienti.LeftCol = 0
        Me.flexClienti.Location = New System.Drawing.Point(5, 63)
        Me.flexClienti.Name = "flexClienti"
        Me.flexClienti.NextCurrentCol = -1
        Me.flexClienti.NextCurrentRow = -1
        Me.flexClienti.OnEnterGoNextCol = True
        Me.flexClienti.Row = 0
        Me.flexClienti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexClienti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexClienti.RowHeadersVisible = False
        Me.flexClienti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexClienti.RowSel = 0
        Me.flexClienti.ScrollTrack = True
        Me.flexClienti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexClienti.SetGridStyle = 7
        Me.flexClienti.ShowCellToolTips = False
        Me.flexClienti.Size = New System.Drawing.Size(975, 486)
        Me.flexClienti.StandardTab = True
        Me.flexClienti.StopPaint = False
        Me.flexClienti.TabIndex = 15
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(24, 88)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(825, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 26
        Me.ProgressBar.Value = 100
        Me.ProgressBar.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(24, 120)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 28
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(24, 64)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 27
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(560, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(213, 17)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Agente"
        '
        'TabPage3
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.FrameVendite)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage2.Name = "TabPage3"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(988, 552)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Provvigioni Vendite"
        '
        'FrameVendite
        '
        Me.FrameVendite.BackColor = System.Drawing.Color.Transparent
        Me.FrameVendite.Controls.Add(Me.workGrid)
        Me.FrameVendite.Controls.Add(Me.cmdXLS_Vendite)
        Me.FrameVendite.Controls.Add(Me.cmdStampaVendite)
        Me.FrameVendite.Controls.Add(Me.cmdAbbinaFT2)
        Me.FrameVendite.Controls.Add(Me.cmdAbbinaFT1)
        Me.FrameVendite.Controls.Add(Me.FrameFiltroVendite)
        Me.FrameVendite.Controls.Add(Me.FlexVendite)
        Me.FrameVendite.Controls.Add(Me.ProgressBarVendite)
        Me.FrameVendite.Controls.Add(Me.txtData2)
        Me.FrameVendite.Controls.Add(Me.txtData1)
        Me.FrameVendite.Controls.Add(Me.LabelHelp)
        Me.FrameVendite.Controls.Add(Me.Label11)
        Me.FrameVendite.Controls.Add(Me.Label9)
        Me.FrameVendite.Controls.Add(Me.labelTopVendite)
        Me.FrameVendite.Controls.Add(Me.labelFondoVendite)
        Me.FrameVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameVendite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameVendite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameVendite.Location = New System.Drawing.Point(0, 0)
        Me.FrameVendite.Name = "FrameVendite"
        Me.FrameVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameVendite.Size = New System.Drawing.Size(988, 552)
        Me.FrameVendite.TabIndex = 35
        '
        'workGrid
        '
        Me.workGrid.AllowUserToAddRows = False
        Me.workGrid.AllowUserToDeleteRows = False
        Me.workGrid.AllowUserToResizeColumns = False
        Me.workGrid.AllowUserToResizeRows = False
        Me.workGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.workGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.workGrid.CausesValidation = False
        Me.workGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.workGrid.ClipSeparators = ""
        Me.workGrid.ColSel = 0
        Me.workGrid.ColumCount = 0
        Me.workGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.workGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.workGrid.DecimalSeparator = ","
        Me.workGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.workGrid.EnableHeadersVisualStyles = False
        Me.workGrid.ExtendLastCol = False
        Me.workGrid.FixedCols = 0
        Me.workGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.workGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.workGrid.IsNewTable = False
        Me.workGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.workGrid.LeftCol = 0
        Me.workGrid.Location = New System.Drawing.Point(927, 65)
        Me.workGrid.Name = "workGrid"
        Me.workGrid.NextCurrentCol = -1
        Me.workGrid.NextCurrentRow = -1
        Me.workGrid.OnEnterGoNextCol = True
        Me.workGrid.Row = 0
        Me.workGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.workGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.workGrid.RowHeadersVisible = False
        Me.workGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.workGrid.RowSel = 0
        Me.workGrid.ScrollTrack = True
        Me.workGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.workGrid.SetGridStyle = 7
        Me.workGrid.ShowCellToolTips = False
        Me.workGrid.Size = New System.Drawing.Size(33, 33)
        Me.workGrid.StandardTab = True
        Me.workGrid.StopPaint = False
        Me.workGrid.TabIndex = 64
        Me.workGrid.Visible = False
        '
        'cmdXLS_Vendite
        '
        Me.cmdXLS_Vendite.BackColor = System.Drawing.Color.White
        Me.cmdXLS_Vendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS_Vendite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS_Vendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS_Vendite.Image = CType(resources.GetObject("cmdXLS_Vendite.Image"), System.Drawing.Image)
        Me.cmdXLS_Vendite.Location = New System.Drawing.Point(865, 8)
        Me.cmdXLS_Vendite.Name = "cmdXLS_Vendite"
        Me.cmdXLS_Vendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS_Vendite.Size = New System.Drawing.Size(46, 41)
        Me.cmdXLS_Vendite.TabIndex = 62
        Me.cmdXLS_Vendite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS_Vendite.UseVisualStyleBackColor = False
        '
        'cmdStampaVendite
        '
        Me.cmdStampaVendite.BackColor = System.Drawing.Color.White
        Me.cmdStampaVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaVendite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaVendite.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStampaVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaVendite.Image = CType(resources.GetObject("cmdStampaVendite.Image"), System.Drawing.Image)
        Me.cmdStampaVendite.Location = New System.Drawing.Point(933, 8)
        Me.cmdStampaVendite.Name = "cmdStampaVendite"
        Me.cmdStampaVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaVendite.Size = New System.Drawing.Size(47, 41)
        Me.cmdStampaVendite.TabIndex = 63
        Me.cmdStampaVendite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdStampaVendite.UseVisualStyleBackColor = False
        '
        'cmdAbbinaFT2
        '
        Me.cmdAbbinaFT2.BackColor = System.Drawing.Color.White
        Me.cmdAbbinaFT2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbbinaFT2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAbbinaFT2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbbinaFT2.Image = CType(resources.GetObject("cmdAbbinaFT2.Image"), System.Drawing.Image)
        Me.cmdAbbinaFT2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAbbinaFT2.Location = New System.Drawing.Point(684, 8)
        Me.cmdAbbinaFT2.Name = "cmdAbbinaFT2"
        Me.cmdAbbinaFT2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbbinaFT2.Size = New System.Drawing.Size(154, 42)
        Me.cmdAbbinaFT2.TabIndex = 61
        Me.cmdAbbinaFT2.Text = "Abbina Fatture a Nota &Credito"
        Me.cmdAbbinaFT2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAbbinaFT2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAbbinaFT2.UseVisualStyleBackColor = False
        '
        'cmdAbbinaFT1
        '
        Me.cmdAbbinaFT1.BackColor = System.Drawing.Color.White
        Me.cmdAbbinaFT1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbbinaFT1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAbbinaFT1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbbinaFT1.Image = CType(resources.GetObject("cmdAbbinaFT1.Image"), System.Drawing.Image)
        Me.cmdAbbinaFT1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAbbinaFT1.Location = New System.Drawing.Point(535, 8)
        Me.cmdAbbinaFT1.Name = "cmdAbbinaFT1"
        Me.cmdAbbinaFT1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbbinaFT1.Size = New System.Drawing.Size(128, 42)
        Me.cmdAbbinaFT1.TabIndex = 59
        Me.cmdAbbinaFT1.Text = "Abbina Fatture a Note &Addebito"
        Me.cmdAbbinaFT1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAbbinaFT1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAbbinaFT1.UseVisualStyleBackColor = False
        '
        'FrameFiltroVendite
        '
        Me.FrameFiltroVendite.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltroVendite.Controls.Add(Me.ComboMeseScad)
        Me.FrameFiltroVendite.Controls.Add(Me.chkProvSuNonImpon)
        Me.FrameFiltroVendite.Controls.Add(Me.chkIncassiManuale)
        Me.FrameFiltroVendite.Controls.Add(Me.ComboMese)
        Me.FrameFiltroVendite.Controls.Add(Me.comboAgenteVendite)
        Me.FrameFiltroVendite.Controls.Add(Me.cmdFiltroVendite)
        Me.FrameFiltroVendite.Controls.Add(Me.Label14)
        Me.FrameFiltroVendite.Controls.Add(Me.Label8)
        Me.FrameFiltroVendite.Controls.Add(Me.Label10)
        Me.FrameFiltroVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltroVendite.Location = New System.Drawing.Point(0, 0)
        Me.FrameFiltroVendite.Name = "FrameFiltroVendite"
        Me.FrameFiltroVendite.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltroVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltroVendite.Size = New System.Drawing.Size(361, 121)
        Me.FrameFiltroVendite.TabIndex = 37
        Me.FrameFiltroVendite.TabStop = False
        Me.FrameFiltroVendite.Text = "Filtro"
        '
        'ComboMeseScad
        '
        Me.ComboMeseScad.BackColor = System.Drawing.SystemColors.Window
        Me.ComboMeseScad.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboMeseScad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMeseScad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboMeseScad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboMeseScad.Location = New System.Drawing.Point(128, 57)
        Me.ComboMeseScad.Name = "ComboMeseScad"
        Me.ComboMeseScad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboMeseScad.Size = New System.Drawing.Size(161, 22)
        Me.ComboMeseScad.TabIndex = 71
        '
        'chkProvSuNonImpon
        '
        Me.chkProvSuNonImpon.BackColor = System.Drawing.Color.Transparent
        Me.chkProvSuNonImpon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProvSuNonImpon.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProvSuNonImpon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkProvSuNonImpon.Location = New System.Drawing.Point(8, 100)
        Me.chkProvSuNonImpon.Name = "chkProvSuNonImpon"
        Me.chkProvSuNonImpon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProvSuNonImpon.Size = New System.Drawing.Size(345, 18)
        Me.chkProvSuNonImpon.TabIndex = 70
        Me.chkProvSuNonImpon.Text = "elabora provv. su prosp. anche se prosp. da documento non imponibile"
        Me.chkProvSuNonImpon.UseVisualStyleBackColor = False
        '
        'chkIncassiManuale
        '
        Me.chkIncassiManuale.BackColor = System.Drawing.Color.Transparent
        Me.chkIncassiManuale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncassiManuale.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncassiManuale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIncassiManuale.Location = New System.Drawing.Point(8, 81)
        Me.chkIncassiManuale.Name = "chkIncassiManuale"
        Me.chkIncassiManuale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncassiManuale.Size = New System.Drawing.Size(345, 17)
        Me.chkIncassiManuale.TabIndex = 69
        Me.chkIncassiManuale.Text = "elabora provvigioni su fatture anche con incasso manuale"
        Me.chkIncassiManuale.UseVisualStyleBackColor = False
        '
        'ComboMese
        '
        Me.ComboMese.BackColor = System.Drawing.SystemColors.Window
        Me.ComboMese.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboMese.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMese.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboMese.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboMese.Location = New System.Drawing.Point(128, 33)
        Me.ComboMese.Name = "ComboMese"
        Me.ComboMese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboMese.Size = New System.Drawing.Size(161, 22)
        Me.ComboMese.TabIndex = 44
        '
        'comboAgenteVendite
        '
        Me.comboAgenteVendite.BackColor = System.Drawing.SystemColors.Window
        Me.comboAgenteVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboAgenteVendite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAgenteVendite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboAgenteVendite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboAgenteVendite.Location = New System.Drawing.Point(128, 9)
        Me.comboAgenteVendite.Name = "comboAgenteVendite"
        Me.comboAgenteVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboAgenteVendite.Size = New System.Drawing.Size(161, 22)
        Me.comboAgenteVendite.TabIndex = 41
        '
        'cmdFiltroVendite
        '
        Me.cmdFiltroVendite.BackColor = System.Drawing.Color.White
        Me.cmdFiltroVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltroVendite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltroVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltroVendite.Image = CType(resources.GetObject("cmdFiltroVendite.Image"), System.Drawing.Image)
        Me.cmdFiltroVendite.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFiltroVendite.Location = New System.Drawing.Point(304, 42)
        Me.cmdFiltroVendite.Name = "cmdFiltroVendite"
        Me.cmdFiltroVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltroVendite.Size = New System.Drawing.Size(45, 37)
        Me.cmdFiltroVendite.TabIndex = 38
        Me.cmdFiltroVendite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFiltroVendite.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(8, 59)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(113, 17)
        Me.Label14.TabIndex = 72
        Me.Label14.Text = "Mese scad. selez."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(64, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(57, 17)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Mese"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(64, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(57, 17)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "Agente"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlexVendite
        '
        Me.FlexVendite.AllowUserToAddRows = False
        Me.FlexVendite.AllowUserToDeleteRows = False
        Me.FlexVendite.AllowUserToResizeColumns = False
        Me.FlexVendite.AllowUserToResizeRows = False
        Me.FlexVendite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlexVendite.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexVendite.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexVendite.CausesValidation = False
        Me.FlexVendite.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexVendite.ClipSeparators = ""
        Me.FlexVendite.ColSel = 0
        Me.FlexVendite.ColumCount = 0
        Me.FlexVendite.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexVendite.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexVendite.DecimalSeparator = ","
        Me.FlexVendite.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexVendite.EnableHeadersVisualStyles = False
        Me.FlexVendite.ExtendLastCol = False
        Me.FlexVendite.FixedCols = 0
        Me.FlexVendite.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexVendite.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexVendite.IsNewTable = False
        Me.FlexVendite.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexVendite.LeftCol = 0
        Me.FlexVendite.Location = New System.Drawing.Point(0, 124)
        Me.FlexVendite.Name = "FlexVendite"
        Me.FlexVendite.NextCurrentCol = -1
        Me.FlexVendite.NextCurrentRow = -1
        Me.FlexVendite.OnEnterGoNextCol = True
        Me.FlexVendite.Row = 0
        Me.FlexVendite.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexVendite.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FlexVendite.RowHeadersVisible = False
        Me.FlexVendite.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexVendite.RowSel = 0
        Me.FlexVendite.ScrollTrack = True
        Me.FlexVendite.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexVendite.SetGridStyle = 7
        Me.FlexVendite.ShowCellToolTips = False
        Me.FlexVendite.Size = New System.Drawing.Size(983, 425)
        Me.FlexVendite.StandardTab = True
        Me.FlexVendite.StopPaint = False
        Me.FlexVendite.TabIndex = 36
        '
        'ProgressBarVendite
        '
        Me.ProgressBarVendite.Location = New System.Drawing.Point(8, 176)
        Me.ProgressBarVendite.Name = "ProgressBarVendite"
        Me.ProgressBarVendite.Size = New System.Drawing.Size(897, 25)
        Me.ProgressBarVendite.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarVendite.TabIndex = 53
        Me.ProgressBarVendite.Visible = False
        '
        'txtData2
        '
        Me.txtData2.AllowNegative = False
        Me.txtData2.AutoTab = False
        Me.txtData2.BorderColor = System.Drawing.Color.Black
        Me.txtData2.BP = False
        Me.txtData2.CMcopy = "Copia"
        Me.txtData2.CMcut = "Taglia"
        Me.txtData2.CMdel = "Cancella"
        Me.txtData2.CMpaste = "Incolla"
        Me.txtData2.CtlEnabled = True
        Me.txtData2.DecimalPlaces = 0
        Me.txtData2.DecimalSign = ","
        Me.txtData2.ErrorBeep = False
        Me.txtData2.Flash = False
        Me.txtData2.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtData2.IsTextToBeSelected = False
        Me.txtData2.Location = New System.Drawing.Point(440, 32)
        Me.txtData2.MaxLength = 50
        Me.txtData2.MaxNumber = CType(0, Long)
        Me.txtData2.MinNumber = CType(0, Long)
        Me.txtData2.mrAlignment = mrTextbox._Alignment.Left
        Me.txtData2.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtData2.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtData2.mrTextType = mrTextbox._TextType.Plain
        Me.txtData2.Name = "txtData2"
        Me.txtData2.NegativeAllowed = False
        Me.txtData2.NumericEmptyIsNotZero = False
        Me.txtData2.Range = False
        Me.txtData2.RangeMax = 0.0R
        Me.txtData2.RangeMin = 0.0R
        Me.txtData2.ShortcutsEnabled = False
        Me.txtData2.Size = New System.Drawing.Size(65, 20)
        Me.txtData2.TabIndex = 57
        Me.txtData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtData2.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtData2.ValidCharaters = ""
        Me.txtData2.WhatType = 0
        '
        'txtData1
        '
        Me.txtData1.AllowNegative = False
        Me.txtData1.AutoTab = False
        Me.txtData1.BorderColor = System.Drawing.Color.Black
        Me.txtData1.BP = False
        Me.txtData1.CMcopy = "Copia"
        Me.txtData1.CMcut = "Taglia"
        Me.txtData1.CMdel = "Cancella"
        Me.txtData1.CMpaste = "Incolla"
        Me.txtData1.CtlEnabled = True
        Me.txtData1.DecimalPlaces = 0
        Me.txtData1.DecimalSign = ","
        Me.txtData1.ErrorBeep = False
        Me.txtData1.Flash = False
        Me.txtData1.InputType = mrTextbox.mrTextbox._IType.itCharacters
        Me.txtData1.IsTextToBeSelected = False
        Me.txtData1.Location = New System.Drawing.Point(440, 8)
        Me.txtData1.MaxLength = 50
        Me.txtData1.MaxNumber = CType(0, Long)
        Me.txtData1.MinNumber = CType(0, Long)
        Me.txtData1.mrAlignment = mrTextbox._Alignment.Left
        Me.txtData1.mrAppearance = mrTextbox._Appearance.Flat
        Me.txtData1.mrBorderStyle = mrTextbox._BorderStyle.FixedSingle
        Me.txtData1.mrTextType = mrTextbox._TextType.Plain
        Me.txtData1.Name = "txtData1"
        Me.txtData1.NegativeAllowed = False
        Me.txtData1.NumericEmptyIsNotZero = False
        Me.txtData1.Range = False
        Me.txtData1.RangeMax = 0.0R
        Me.txtData1.RangeMin = 0.0R
        Me.txtData1.ShortcutsEnabled = False
        Me.txtData1.Size = New System.Drawing.Size(65, 20)
        Me.txtData1.TabIndex = 56
        Me.txtData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtData1.TriPosition = mrTextbox.mrTextbox._TriPos.noTriangle
        Me.txtData1.ValidCharaters = ""
        Me.txtData1.WhatType = 0
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHelp.Location = New System.Drawing.Point(365, 101)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(617, 17)
        Me.LabelHelp.TabIndex = 67
        Me.LabelHelp.Text = "i dati non sono stati elaborati"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(400, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(36, 17)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "data2"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(368, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(70, 17)
        Me.Label9.TabIndex = 58
        Me.Label9.Text = "Data elaborazione da: "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelTopVendite
        '
        Me.labelTopVendite.BackColor = System.Drawing.Color.Transparent
        Me.labelTopVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelTopVendite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTopVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelTopVendite.Location = New System.Drawing.Point(8, 158)
        Me.labelTopVendite.Name = "labelTopVendite"
        Me.labelTopVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelTopVendite.Size = New System.Drawing.Size(353, 17)
        Me.labelTopVendite.TabIndex = 55
        Me.labelTopVendite.Text = "labeltop"
        Me.labelTopVendite.Visible = False
        '
        'labelFondoVendite
        '
        Me.labelFondoVendite.BackColor = System.Drawing.Color.Transparent
        Me.labelFondoVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelFondoVendite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFondoVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelFondoVendite.Location = New System.Drawing.Point(8, 203)
        Me.labelFondoVendite.Name = "labelFondoVendite"
        Me.labelFondoVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelFondoVendite.Size = New System.Drawing.Size(353, 17)
        Me.labelFondoVendite.TabIndex = 54
        Me.labelFondoVendite.Text = "labelfondo"
        Me.labelFondoVendite.Visible = False
        '
        'TabPage4
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.FrameReport)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage3.Name = "TabPage4"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(988, 552)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Lavori in Produz"
        '
        'FrameReport
        '
        Me.FrameReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.FrameReport.Controls.Add(Me.FrameFiltroReport)
        Me.FrameReport.Controls.Add(Me.FlexReport)
        Me.FrameReport.Controls.Add(Me.ProgressBarReport)
        Me.FrameReport.Controls.Add(Me.labeltopReport)
        Me.FrameReport.Controls.Add(Me.labelfondoReport)
        Me.FrameReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameReport.Location = New System.Drawing.Point(0, 0)
        Me.FrameReport.Name = "FrameReport"
        Me.FrameReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameReport.Size = New System.Drawing.Size(988, 552)
        Me.FrameReport.TabIndex = 39
        '
        'FrameFiltroReport
        '
        Me.FrameFiltroReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.FrameFiltroReport.Controls.Add(Me.cmdIncassiManuali)
        Me.FrameFiltroReport.Controls.Add(Me.cmdElabProspIncassato)
        Me.FrameFiltroReport.Controls.Add(Me.cmdXLS_Report)
        Me.FrameFiltroReport.Controls.Add(Me.cmdStampaReport)
        Me.FrameFiltroReport.Controls.Add(Me.cmdElaboraReport)
        Me.FrameFiltroReport.Controls.Add(Me.Label13)
        Me.FrameFiltroReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFiltroReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltroReport.Location = New System.Drawing.Point(0, 0)
        Me.FrameFiltroReport.Name = "FrameFiltroReport"
        Me.FrameFiltroReport.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltroReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltroReport.Size = New System.Drawing.Size(980, 73)
        Me.FrameFiltroReport.TabIndex = 48
        Me.FrameFiltroReport.TabStop = False
        '
        'cmdIncassiManuali
        '
        Me.cmdIncassiManuali.BackColor = System.Drawing.Color.White
        Me.cmdIncassiManuali.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIncassiManuali.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIncassiManuali.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIncassiManuali.Image = CType(resources.GetObject("cmdIncassiManuali.Image"), System.Drawing.Image)
        Me.cmdIncassiManuali.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdIncassiManuali.Location = New System.Drawing.Point(117, 14)
        Me.cmdIncassiManuali.Name = "cmdIncassiManuali"
        Me.cmdIncassiManuali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIncassiManuali.Size = New System.Drawing.Size(141, 42)
        Me.cmdIncassiManuali.TabIndex = 68
        Me.cmdIncassiManuali.Text = "Incassi manuali"
        Me.cmdIncassiManuali.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdIncassiManuali.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdIncassiManuali.UseVisualStyleBackColor = False
        '
        'cmdElabProspIncassato
        '
        Me.cmdElabProspIncassato.BackColor = System.Drawing.Color.White
        Me.cmdElabProspIncassato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdElabProspIncassato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdElabProspIncassato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdElabProspIncassato.Image = CType(resources.GetObject("cmdElabProspIncassato.Image"), System.Drawing.Image)
        Me.cmdElabProspIncassato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdElabProspIncassato.Location = New System.Drawing.Point(272, 14)
        Me.cmdElabProspIncassato.Name = "cmdElabProspIncassato"
        Me.cmdElabProspIncassato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdElabProspIncassato.Size = New System.Drawing.Size(145, 42)
        Me.cmdElabProspIncassato.TabIndex = 65
        Me.cmdElabProspIncassato.Text = "Incassi provvigioni da prosp."
        Me.cmdElabProspIncassato.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdElabProspIncassato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdElabProspIncassato.UseVisualStyleBackColor = False
        '
        'cmdXLS_Report
        '
        Me.cmdXLS_Report.BackColor = System.Drawing.Color.White
        Me.cmdXLS_Report.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS_Report.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS_Report.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS_Report.Image = CType(resources.GetObject("cmdXLS_Report.Image"), System.Drawing.Image)
        Me.cmdXLS_Report.Location = New System.Drawing.Point(850, 14)
        Me.cmdXLS_Report.Name = "cmdXLS_Report"
        Me.cmdXLS_Report.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS_Report.Size = New System.Drawing.Size(45, 42)
        Me.cmdXLS_Report.TabIndex = 51
        Me.cmdXLS_Report.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS_Report.UseVisualStyleBackColor = False
        '
        'cmdStampaReport
        '
        Me.cmdStampaReport.BackColor = System.Drawing.Color.White
        Me.cmdStampaReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaReport.Image = CType(resources.GetObject("cmdStampaReport.Image"), System.Drawing.Image)
        Me.cmdStampaReport.Location = New System.Drawing.Point(919, 14)
        Me.cmdStampaReport.Name = "cmdStampaReport"
        Me.cmdStampaReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaReport.Size = New System.Drawing.Size(46, 42)
        Me.cmdStampaReport.TabIndex = 50
        Me.cmdStampaReport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdStampaReport.UseVisualStyleBackColor = False
        '
        'cmdElaboraReport
        '
        Me.cmdElaboraReport.BackColor = System.Drawing.Color.White
        Me.cmdElaboraReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdElaboraReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdElaboraReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdElaboraReport.Image = CType(resources.GetObject("cmdElaboraReport.Image"), System.Drawing.Image)
        Me.cmdElaboraReport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdElaboraReport.Location = New System.Drawing.Point(8, 14)
        Me.cmdElaboraReport.Name = "cmdElaboraReport"
        Me.cmdElaboraReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdElaboraReport.Size = New System.Drawing.Size(98, 42)
        Me.cmdElaboraReport.TabIndex = 49
        Me.cmdElaboraReport.Text = "Elabora"
        Me.cmdElaboraReport.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdElaboraReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdElaboraReport.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(458, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(388, 25)
        Me.Label13.TabIndex = 66
        Me.Label13.Text = "NON Elab. solo quelle con SAL attualiz. o senza SAL e con importo zero"
        '
        'FlexReport
        '
        Me.FlexReport.AllowUserToAddRows = False
        Me.FlexReport.AllowUserToDeleteRows = False
        Me.FlexReport.AllowUserToResizeColumns = False
        Me.FlexReport.AllowUserToResizeRows = False
        Me.FlexReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlexReport.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexReport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexReport.CausesValidation = False
        Me.FlexReport.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexReport.ClipSeparators = ""
        Me.FlexReport.ColSel = 0
        Me.FlexReport.ColumCount = 0
        Me.FlexReport.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexReport.DecimalSeparator = ","
        Me.FlexReport.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexReport.EnableHeadersVisualStyles = False
        Me.FlexReport.ExtendLastCol = False
        Me.FlexReport.FixedCols = 0
        Me.FlexReport.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexReport.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexReport.IsNewTable = False
        Me.FlexReport.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexReport.LeftCol = 0
        Me.FlexReport.Location = New System.Drawing.Point(6, 79)
        Me.FlexReport.Name = "FlexReport"
        Me.FlexReport.NextCurrentCol = -1
        Me.FlexReport.NextCurrentRow = -1
        Me.FlexReport.OnEnterGoNextCol = True
        Me.FlexReport.Row = 0
        Me.FlexReport.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexReport.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FlexReport.RowHeadersVisible = False
        Me.FlexReport.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexReport.RowSel = 0
        Me.FlexReport.ScrollTrack = True
        Me.FlexReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexReport.SetGridStyle = 7
        Me.FlexReport.ShowCellToolTips = False
        Me.FlexReport.Size = New System.Drawing.Size(972, 464)
        Me.FlexReport.StandardTab = True
        Me.FlexReport.StopPaint = False
        Me.FlexReport.TabIndex = 40
        '
        'ProgressBarReport
        '
        Me.ProgressBarReport.Location = New System.Drawing.Point(8, 104)
        Me.ProgressBarReport.Name = "ProgressBarReport"
        Me.ProgressBarReport.Size = New System.Drawing.Size(901, 25)
        Me.ProgressBarReport.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarReport.TabIndex = 45
        Me.ProgressBarReport.Visible = False
        '
        'labeltopReport
        '
        Me.labeltopReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.labeltopReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltopReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltopReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltopReport.Location = New System.Drawing.Point(8, 80)
        Me.labeltopReport.Name = "labeltopReport"
        Me.labeltopReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltopReport.Size = New System.Drawing.Size(353, 17)
        Me.labeltopReport.TabIndex = 47
        Me.labeltopReport.Text = "labeltop"
        Me.labeltopReport.Visible = False
        '
        'labelfondoReport
        '
        Me.labelfondoReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.labelfondoReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondoReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondoReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondoReport.Location = New System.Drawing.Point(8, 136)
        Me.labelfondoReport.Name = "labelfondoReport"
        Me.labelfondoReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondoReport.Size = New System.Drawing.Size(353, 17)
        Me.labelfondoReport.TabIndex = 46
        Me.labelfondoReport.Text = "labelfondo"
        Me.labelfondoReport.Visible = False
        '
        'StatusBar2
        '
        Me.StatusBar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1, Me._StatusBar2_Panel2, Me._StatusBar2_Panel3, Me._StatusBar2_Panel4, Me._StatusBar2_Panel5, Me._StatusBar2_Panel6, Me._StatusBar2_Panel7, Me._StatusBar2_Panel8, Me._StatusBar2_Panel9})
        Me.StatusBar2.Location = New System.Drawing.Point(0, 599)
        Me.StatusBar2.Name = "StatusBar2"
        Me.StatusBar2.Size = New System.Drawing.Size(1008, 22)
        Me.StatusBar2.TabIndex = 0
        '
        '_StatusBar2_Panel1
        '
        Me._StatusBar2_Panel1.AutoSize = False
        Me._StatusBar2_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel1.Name = "_StatusBar2_Panel1"
        Me._StatusBar2_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel1.Text = "Num.reg.:"
        Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel2
        '
        Me._StatusBar2_Panel2.AutoSize = False
        Me._StatusBar2_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel2.Name = "_StatusBar2_Panel2"
        Me._StatusBar2_Panel2.Size = New System.Drawing.Size(102, 22)
        Me._StatusBar2_Panel2.Text = "Num.Selezionati"
        Me._StatusBar2_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel3
        '
        Me._StatusBar2_Panel3.AutoSize = False
        Me._StatusBar2_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel3.Name = "_StatusBar2_Panel3"
        Me._StatusBar2_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel4
        '
        Me._StatusBar2_Panel4.AutoSize = False
        Me._StatusBar2_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel4.Name = "_StatusBar2_Panel4"
        Me._StatusBar2_Panel4.Size = New System.Drawing.Size(138, 22)
        Me._StatusBar2_Panel4.Text = "Data Consegna attuale"
        Me._StatusBar2_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel5
        '
        Me._StatusBar2_Panel5.AutoSize = False
        Me._StatusBar2_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel5.Name = "_StatusBar2_Panel5"
        Me._StatusBar2_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel6
        '
        Me._StatusBar2_Panel6.AutoSize = False
        Me._StatusBar2_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel6.Name = "_StatusBar2_Panel6"
        Me._StatusBar2_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel6.Text = "Accettato"
        Me._StatusBar2_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel7
        '
        Me._StatusBar2_Panel7.AutoSize = False
        Me._StatusBar2_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel7.Name = "_StatusBar2_Panel7"
        Me._StatusBar2_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel8
        '
        Me._StatusBar2_Panel8.AutoSize = False
        Me._StatusBar2_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel8.Name = "_StatusBar2_Panel8"
        Me._StatusBar2_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel9
        '
        Me._StatusBar2_Panel9.AutoSize = False
        Me._StatusBar2_Panel9.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel9.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel9.Name = "_StatusBar2_Panel9"
        Me._StatusBar2_Panel9.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AgentMatchingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1008, 621)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.StatusBar2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("VendAgenti.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AgentMatchingForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Associazione Agente a conti"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.frameAgenti.ResumeLayout(False)
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        CType(Me.FlexAgenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.FrameClienti.ResumeLayout(False)
        Me.FrameSelez.ResumeLayout(False)
        Me.FrameSelez.PerformLayout()
        CType(Me.flexClienti, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.FrameVendite.ResumeLayout(False)
        Me.FrameVendite.PerformLayout()
        CType(Me.workGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFiltroVendite.ResumeLayout(False)
        CType(Me.FlexVendite, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.FrameReport.ResumeLayout(False)
        Me.FrameFiltroReport.ResumeLayout(False)
        CType(Me.FlexReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar2.ResumeLayout(False)
        Me.StatusBar2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
