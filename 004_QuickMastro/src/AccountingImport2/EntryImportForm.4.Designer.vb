Namespace AccountingImport2
Partial Class EntryImportForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form"

    'REQUIRED BY THE Windows FORM DESIGNER
    'Può essere modificata using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EntryImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FrameTab1 = New System.Windows.Forms.GroupBox()
        Me.frameStandardModello = New System.Windows.Forms.GroupBox()
        Me.flexCausali = New UC_FLEXGRID.UC_DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCodPortafoglio = New mrTextbox.mrTextbox()
        Me.txtCodBanca = New mrTextbox.mrTextbox()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.txtDeskPortafoglio = New System.Windows.Forms.TextBox()
        Me.txtDeskBanca = New System.Windows.Forms.TextBox()
        Me.txtDataFiltro1 = New mrTextbox.mrTextbox()
        Me.txtDataFiltro2 = New mrTextbox.mrTextbox()
        Me._Label2_27 = New System.Windows.Forms.Label()
        Me.lblTitolo2 = New System.Windows.Forms.Label()
        Me.lblTitolo1 = New System.Windows.Forms.Label()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.FrameTipoFile = New System.Windows.Forms.GroupBox()
        Me.cmbTipoFile = New System.Windows.Forms.ComboBox()
        Me.btnUniversale = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.FrameFile = New System.Windows.Forms.GroupBox()
        Me.cmdPercorsoConti = New System.Windows.Forms.Button()
        Me.txtPercorsoEC = New mrTextbox.mrTextbox()
        Me.imageContiOK = New System.Windows.Forms.PictureBox()
        Me.imageContiError = New System.Windows.Forms.PictureBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.FrameGrigliaDati = New System.Windows.Forms.GroupBox()
        Me.btnAzzeraFiltri = New System.Windows.Forms.Button()
        Me.cmbNomeFiltro = New System.Windows.Forms.ComboBox()
        Me.BtnSalvaFiltro = New System.Windows.Forms.Button()
        Me.GB_FiltroApplica = New System.Windows.Forms.GroupBox()
        Me.btnFiltroConto = New System.Windows.Forms.Button()
        Me.chkAvere = New System.Windows.Forms.CheckBox()
        Me.chkDare = New System.Windows.Forms.CheckBox()
        Me.txtCodContoFiltro = New mrTextbox.mrTextbox()
        Me.txtDeskContoFiltro = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.chkCausale = New System.Windows.Forms.CheckBox()
        Me.chkDesk = New System.Windows.Forms.CheckBox()
        Me.cmdExit2 = New System.Windows.Forms.Button()
        Me.FlexEC = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameSel = New System.Windows.Forms.GroupBox()
        Me.OptionDiverseDa = New System.Windows.Forms.RadioButton()
        Me.OptionEscludi = New System.Windows.Forms.RadioButton()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.txtEsclude1 = New mrTextbox.mrTextbox()
        Me.chkSelDesel = New System.Windows.Forms.CheckBox()
        Me.cmdApplicaContoPort = New System.Windows.Forms.Button()
        Me.cmdContabilizza = New System.Windows.Forms.Button()
        Me.chkDettaglio = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTOTALE = New System.Windows.Forms.Label()
        Me.lblTotaleCREDITO = New System.Windows.Forms.Label()
        Me.lblTotaleDEBITO = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.FrameTabUtility = New System.Windows.Forms.GroupBox()
        Me.FrameDelete = New System.Windows.Forms.GroupBox()
        Me.CmdDeleteRegistrazioni = New System.Windows.Forms.Button()
        Me.txtDeleteINI = New mrTextbox.mrTextbox()
        Me.txtDeleteEND = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me._SSTab1_MODELLI = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.frameModelloConfig = New System.Windows.Forms.GroupBox()
        Me.LabelInizioRiga = New System.Windows.Forms.Label()
        Me.cmbInizioRiga = New System.Windows.Forms.ComboBox()
        Me.btnFileModXlsTmp = New System.Windows.Forms.Button()
        Me.gridModAbbina = New UC_FLEXGRID.UC_DataGridView()
        Me.gridModelloBase = New UC_FLEXGRID.UC_DataGridView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnDeleteMod = New System.Windows.Forms.Button()
        Me.btnSaveMod = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmbTipoModello = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.FrameTab1.SuspendLayout()
        Me.frameStandardModello.SuspendLayout()
        CType(Me.flexCausali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFiltro.SuspendLayout()
        Me.FrameTipoFile.SuspendLayout()
        Me.FrameFile.SuspendLayout()
        CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.FrameGrigliaDati.SuspendLayout()
        Me.GB_FiltroApplica.SuspendLayout()
        CType(Me.FlexEC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameSel.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.FrameTabUtility.SuspendLayout()
        Me.FrameDelete.SuspendLayout()
        Me._SSTab1_MODELLI.SuspendLayout()
        Me.frameModelloConfig.SuspendLayout()
        CType(Me.gridModAbbina, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridModelloBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(38, 17)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(25, 24)
        Me.cmdDelete.TabIndex = 37
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.White
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(6, 17)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(25, 24)
        Me.cmdAdd.TabIndex = 36
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_MODELLI)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 27)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(1001, 649)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.FrameTab1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(993, 614)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "0"
        '
        'FrameTab1
        '
        Me.FrameTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameTab1.BackColor = System.Drawing.Color.Silver
        Me.FrameTab1.Controls.Add(Me.frameStandardModello)
        Me.FrameTab1.Controls.Add(Me.Label7)
        Me.FrameTab1.Controls.Add(Me.Label2)
        Me.FrameTab1.Controls.Add(Me.cmdExit)
        Me.FrameTab1.Controls.Add(Me.FrameFiltro)
        Me.FrameTab1.Controls.Add(Me.FrameTipoFile)
        Me.FrameTab1.Controls.Add(Me.FrameFile)
        Me.FrameTab1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTab1.Location = New System.Drawing.Point(2, 2)
        Me.FrameTab1.Name = "FrameTab1"
        Me.FrameTab1.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTab1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTab1.Size = New System.Drawing.Size(990, 609)
        Me.FrameTab1.TabIndex = 1
        Me.FrameTab1.TabStop = False
        '
        'frameStandardModello
        '
        Me.frameStandardModello.Controls.Add(Me.flexCausali)
        Me.frameStandardModello.Controls.Add(Me.Label4)
        Me.frameStandardModello.Controls.Add(Me.cmdDelete)
        Me.frameStandardModello.Controls.Add(Me.cmdAdd)
        Me.frameStandardModello.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameStandardModello.Location = New System.Drawing.Point(8, 147)
        Me.frameStandardModello.Name = "frameStandardModello"
        Me.frameStandardModello.Size = New System.Drawing.Size(975, 442)
        Me.frameStandardModello.TabIndex = 19
        Me.frameStandardModello.TabStop = False
        Me.frameStandardModello.Visible = False
        '
        'flexCausali
        '
        Me.flexCausali.AllowUserToAddRows = False
        Me.flexCausali.AllowUserToDeleteRows = False
        Me.flexCausali.AllowUserToResizeColumns = False
        Me.flexCausali.AllowUserToResizeRows = False
        Me.flexCausali.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexCausali.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexCausali.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexCausali.CausesValidation = False
        Me.flexCausali.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexCausali.ClipSeparators = ""
        Me.flexCausali.ColSel = 0
        Me.flexCausali.ColumCount = 0
        Me.flexCausali.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexCausali.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexCausali.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexCausali.DateFormat = "dd/MM/yyyy"
        Me.flexCausali.DecimalSeparator = ","
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flexCausali.DefaultCellStyle = DataGridViewCellStyle2
        Me.flexCausali.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexCausali.EnableHeadersVisualStyles = False
        Me.flexCausali.ExtendLastCol = False
        Me.flexCausali.FixedCols = 0
        Me.flexCausali.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexCausali.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexCausali.IsNewTable = False
        Me.flexCausali.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexCausali.LeftCol = 0
        Me.flexCausali.Location = New System.Drawing.Point(6, 43)
        Me.flexCausali.Name = "flexCausali"
        Me.flexCausali.NextCurrentCol = -1
        Me.flexCausali.NextCurrentRow = -1
        Me.flexCausali.OnEnterGoNextCol = True
        Me.flexCausali.Row = 0
        Me.flexCausali.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexCausali.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.flexCausali.RowHeadersVisible = False
        Me.flexCausali.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexCausali.RowSel = 0
        Me.flexCausali.ScrollTrack = True
        Me.flexCausali.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexCausali.SetGridStyle = 7
        Me.flexCausali.ShowCellToolTips = False
        Me.flexCausali.Size = New System.Drawing.Size(961, 393)
        Me.flexCausali.StandardTab = True
        Me.flexCausali.StopPaint = False
        Me.flexCausali.TabIndex = 27
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(294, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(561, 18)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Definizione dei parametri per la creazione delle registrazioni contabili"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Light", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Brown
        Me.Label7.Location = New System.Drawing.Point(85, -1)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(26, 32)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "-"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Light", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Brown
        Me.Label2.Location = New System.Drawing.Point(554, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(26, 26)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "%"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(5, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(77, 39)
        Me.cmdExit.TabIndex = 16
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.Label11)
        Me.FrameFiltro.Controls.Add(Me.txtCodPortafoglio)
        Me.FrameFiltro.Controls.Add(Me.txtCodBanca)
        Me.FrameFiltro.Controls.Add(Me.cmdImport)
        Me.FrameFiltro.Controls.Add(Me.txtDeskPortafoglio)
        Me.FrameFiltro.Controls.Add(Me.txtDeskBanca)
        Me.FrameFiltro.Controls.Add(Me.txtDataFiltro1)
        Me.FrameFiltro.Controls.Add(Me.txtDataFiltro2)
        Me.FrameFiltro.Controls.Add(Me._Label2_27)
        Me.FrameFiltro.Controls.Add(Me.lblTitolo2)
        Me.FrameFiltro.Controls.Add(Me.lblTitolo1)
        Me.FrameFiltro.Controls.Add(Me.lblDefault)
        Me.FrameFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(8, 67)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(975, 71)
        Me.FrameFiltro.TabIndex = 7
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "dati x creazione file"
        Me.FrameFiltro.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Segoe UI Light", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Brown
        Me.Label11.Location = New System.Drawing.Point(818, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(26, 32)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "m"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodPortafoglio
        '
        Me.txtCodPortafoglio.AllowEmptyDateTextValue = False
        Me.txtCodPortafoglio.AllowNegative = False
        Me.txtCodPortafoglio.AutoTab = False
        Me.txtCodPortafoglio.BorderColor = System.Drawing.Color.Black
        Me.txtCodPortafoglio.BP = False
        Me.txtCodPortafoglio.CMcopy = "Copia"
        Me.txtCodPortafoglio.CMcut = "Taglia"
        Me.txtCodPortafoglio.CMdel = "Elimina"
        Me.txtCodPortafoglio.CMpaste = "Incolla"
        Me.txtCodPortafoglio.CtlEnabled = True
        Me.txtCodPortafoglio.DecimalPlaces = 0
        Me.txtCodPortafoglio.DecimalSign = ","
        Me.txtCodPortafoglio.ErrorBeep = False
        Me.txtCodPortafoglio.Flash = False
        Me.txtCodPortafoglio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodPortafoglio.InputType = mrTextbox.mrTextbox._IType.Numerico
        Me.txtCodPortafoglio.IsTextToBeSelected = True
        Me.txtCodPortafoglio.Location = New System.Drawing.Point(286, 40)
        Me.txtCodPortafoglio.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodPortafoglio.MaxLength = 10
        Me.txtCodPortafoglio.MaxNumber = 0
        Me.txtCodPortafoglio.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodPortafoglio.MinNumber = 0
        Me.txtCodPortafoglio.mrAlignment = 0
        Me.txtCodPortafoglio.mrAppearance = 0
        Me.txtCodPortafoglio.mrBorderStyle = 2
        Me.txtCodPortafoglio.mrTextType = 0
        Me.txtCodPortafoglio.Name = "txtCodPortafoglio"
        Me.txtCodPortafoglio.NegativeAllowed = False
        Me.txtCodPortafoglio.NumericEmptyIsNotZero = False
        Me.txtCodPortafoglio.Range = False
        Me.txtCodPortafoglio.RangeMax = 0R
        Me.txtCodPortafoglio.RangeMin = 0R
        Me.txtCodPortafoglio.ShortcutsEnabled = False
        Me.txtCodPortafoglio.ShowCalendar = False
        Me.txtCodPortafoglio.Size = New System.Drawing.Size(70, 21)
        Me.txtCodPortafoglio.TabIndex = 15
        Me.txtCodPortafoglio.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCodPortafoglio.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtCodPortafoglio.ValidCharaters = ""
        Me.txtCodPortafoglio.Value = New Date(2024, 7, 10, 17, 51, 2, 129)
        Me.txtCodPortafoglio.WhatType = 0
        '
        'txtCodBanca
        '
        Me.txtCodBanca.AllowEmptyDateTextValue = False
        Me.txtCodBanca.AllowNegative = False
        Me.txtCodBanca.AutoTab = False
        Me.txtCodBanca.BorderColor = System.Drawing.Color.Black
        Me.txtCodBanca.BP = False
        Me.txtCodBanca.CMcopy = "Copia"
        Me.txtCodBanca.CMcut = "Taglia"
        Me.txtCodBanca.CMdel = "Elimina"
        Me.txtCodBanca.CMpaste = "Incolla"
        Me.txtCodBanca.CtlEnabled = True
        Me.txtCodBanca.DecimalPlaces = 0
        Me.txtCodBanca.DecimalSign = ","
        Me.txtCodBanca.ErrorBeep = False
        Me.txtCodBanca.Flash = False
        Me.txtCodBanca.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodBanca.InputType = mrTextbox.mrTextbox._IType.Numerico
        Me.txtCodBanca.IsTextToBeSelected = True
        Me.txtCodBanca.Location = New System.Drawing.Point(286, 15)
        Me.txtCodBanca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodBanca.MaxLength = 10
        Me.txtCodBanca.MaxNumber = 0
        Me.txtCodBanca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodBanca.MinNumber = 0
        Me.txtCodBanca.mrAlignment = 0
        Me.txtCodBanca.mrAppearance = 0
        Me.txtCodBanca.mrBorderStyle = 2
        Me.txtCodBanca.mrTextType = 0
        Me.txtCodBanca.Name = "txtCodBanca"
        Me.txtCodBanca.NegativeAllowed = False
        Me.txtCodBanca.NumericEmptyIsNotZero = False
        Me.txtCodBanca.Range = False
        Me.txtCodBanca.RangeMax = 0R
        Me.txtCodBanca.RangeMin = 0R
        Me.txtCodBanca.ShortcutsEnabled = False
        Me.txtCodBanca.ShowCalendar = False
        Me.txtCodBanca.Size = New System.Drawing.Size(70, 21)
        Me.txtCodBanca.TabIndex = 14
        Me.txtCodBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCodBanca.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtCodBanca.ValidCharaters = ""
        Me.txtCodBanca.Value = New Date(2024, 7, 10, 17, 51, 2, 135)
        Me.txtCodBanca.WhatType = 0
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.White
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Image = CType(resources.GetObject("cmdImport.Image"), System.Drawing.Image)
        Me.cmdImport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImport.Location = New System.Drawing.Point(848, 16)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(121, 47)
        Me.cmdImport.TabIndex = 28
        Me.cmdImport.Text = "IMPORTA DATI"
        Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'txtDeskPortafoglio
        '
        Me.txtDeskPortafoglio.AcceptsReturn = True
        Me.txtDeskPortafoglio.BackColor = System.Drawing.Color.White
        Me.txtDeskPortafoglio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskPortafoglio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeskPortafoglio.Enabled = False
        Me.txtDeskPortafoglio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeskPortafoglio.Location = New System.Drawing.Point(362, 41)
        Me.txtDeskPortafoglio.MaxLength = 0
        Me.txtDeskPortafoglio.Name = "txtDeskPortafoglio"
        Me.txtDeskPortafoglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeskPortafoglio.Size = New System.Drawing.Size(305, 20)
        Me.txtDeskPortafoglio.TabIndex = 17
        Me.txtDeskPortafoglio.TabStop = False
        '
        'txtDeskBanca
        '
        Me.txtDeskBanca.AcceptsReturn = True
        Me.txtDeskBanca.BackColor = System.Drawing.Color.White
        Me.txtDeskBanca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskBanca.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeskBanca.Enabled = False
        Me.txtDeskBanca.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeskBanca.Location = New System.Drawing.Point(362, 16)
        Me.txtDeskBanca.MaxLength = 0
        Me.txtDeskBanca.Name = "txtDeskBanca"
        Me.txtDeskBanca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeskBanca.Size = New System.Drawing.Size(305, 20)
        Me.txtDeskBanca.TabIndex = 8
        Me.txtDeskBanca.TabStop = False
        '
        'txtDataFiltro1
        '
        Me.txtDataFiltro1.AllowEmptyDateTextValue = False
        Me.txtDataFiltro1.AllowNegative = True
        Me.txtDataFiltro1.AutoTab = False
        Me.txtDataFiltro1.BorderColor = System.Drawing.Color.Black
        Me.txtDataFiltro1.BP = True
        Me.txtDataFiltro1.CMcopy = "Copia"
        Me.txtDataFiltro1.CMcut = "Taglia"
        Me.txtDataFiltro1.CMdel = "Elimina"
        Me.txtDataFiltro1.CMpaste = "Incolla"
        Me.txtDataFiltro1.CtlEnabled = True
        Me.txtDataFiltro1.DecimalPlaces = 2
        Me.txtDataFiltro1.DecimalSign = ","
        Me.txtDataFiltro1.ErrorBeep = True
        Me.txtDataFiltro1.Flash = False
        Me.txtDataFiltro1.InputType = mrTextbox.mrTextbox._IType.Ore
        Me.txtDataFiltro1.IsTextToBeSelected = False
        Me.txtDataFiltro1.Location = New System.Drawing.Point(40, 16)
        Me.txtDataFiltro1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro1.MaxLength = 10
        Me.txtDataFiltro1.MaxNumber = 0
        Me.txtDataFiltro1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro1.MinNumber = 0
        Me.txtDataFiltro1.mrAlignment = 0
        Me.txtDataFiltro1.mrAppearance = 0
        Me.txtDataFiltro1.mrBorderStyle = 2
        Me.txtDataFiltro1.mrTextType = 2
        Me.txtDataFiltro1.Name = "txtDataFiltro1"
        Me.txtDataFiltro1.NegativeAllowed = True
        Me.txtDataFiltro1.NumericEmptyIsNotZero = False
        Me.txtDataFiltro1.Range = False
        Me.txtDataFiltro1.RangeMax = 0R
        Me.txtDataFiltro1.RangeMin = 0R
        Me.txtDataFiltro1.ShortcutsEnabled = False
        Me.txtDataFiltro1.ShowCalendar = True
        Me.txtDataFiltro1.Size = New System.Drawing.Size(87, 20)
        Me.txtDataFiltro1.TabIndex = 9
        Me.txtDataFiltro1.Text = "01/01/1300"
        Me.txtDataFiltro1.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDataFiltro1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtDataFiltro1.ValidCharaters = ""
        Me.txtDataFiltro1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.txtDataFiltro1.WhatType = 2
        '
        'txtDataFiltro2
        '
        Me.txtDataFiltro2.AllowEmptyDateTextValue = False
        Me.txtDataFiltro2.AllowNegative = True
        Me.txtDataFiltro2.AutoTab = False
        Me.txtDataFiltro2.BorderColor = System.Drawing.Color.Black
        Me.txtDataFiltro2.BP = True
        Me.txtDataFiltro2.CMcopy = "Copia"
        Me.txtDataFiltro2.CMcut = "Taglia"
        Me.txtDataFiltro2.CMdel = "Elimina"
        Me.txtDataFiltro2.CMpaste = "Incolla"
        Me.txtDataFiltro2.CtlEnabled = True
        Me.txtDataFiltro2.DecimalPlaces = 2
        Me.txtDataFiltro2.DecimalSign = ","
        Me.txtDataFiltro2.ErrorBeep = True
        Me.txtDataFiltro2.Flash = False
        Me.txtDataFiltro2.InputType = mrTextbox.mrTextbox._IType.Ore
        Me.txtDataFiltro2.IsTextToBeSelected = False
        Me.txtDataFiltro2.Location = New System.Drawing.Point(40, 40)
        Me.txtDataFiltro2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro2.MaxLength = 10
        Me.txtDataFiltro2.MaxNumber = 0
        Me.txtDataFiltro2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro2.MinNumber = 0
        Me.txtDataFiltro2.mrAlignment = 0
        Me.txtDataFiltro2.mrAppearance = 0
        Me.txtDataFiltro2.mrBorderStyle = 2
        Me.txtDataFiltro2.mrTextType = 2
        Me.txtDataFiltro2.Name = "txtDataFiltro2"
        Me.txtDataFiltro2.NegativeAllowed = True
        Me.txtDataFiltro2.NumericEmptyIsNotZero = False
        Me.txtDataFiltro2.Range = False
        Me.txtDataFiltro2.RangeMax = 0R
        Me.txtDataFiltro2.RangeMin = 0R
        Me.txtDataFiltro2.ShortcutsEnabled = False
        Me.txtDataFiltro2.ShowCalendar = True
        Me.txtDataFiltro2.Size = New System.Drawing.Size(87, 20)
        Me.txtDataFiltro2.TabIndex = 10
        Me.txtDataFiltro2.Text = "01/01/1300"
        Me.txtDataFiltro2.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDataFiltro2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtDataFiltro2.ValidCharaters = ""
        Me.txtDataFiltro2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.txtDataFiltro2.WhatType = 2
        '
        '_Label2_27
        '
        Me._Label2_27.BackColor = System.Drawing.Color.Transparent
        Me._Label2_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_27.Location = New System.Drawing.Point(128, 46)
        Me._Label2_27.Name = "_Label2_27"
        Me._Label2_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_27.Size = New System.Drawing.Size(161, 17)
        Me._Label2_27.TabIndex = 18
        Me._Label2_27.Text = "Portafoglio Titoli:"
        Me._Label2_27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitolo2
        '
        Me.lblTitolo2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo2.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo2.Location = New System.Drawing.Point(16, 44)
        Me.lblTitolo2.Name = "lblTitolo2"
        Me.lblTitolo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo2.Size = New System.Drawing.Size(17, 17)
        Me.lblTitolo2.TabIndex = 13
        Me.lblTitolo2.Text = "al"
        Me.lblTitolo2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitolo1
        '
        Me.lblTitolo1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo1.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo1.Location = New System.Drawing.Point(8, 20)
        Me.lblTitolo1.Name = "lblTitolo1"
        Me.lblTitolo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo1.Size = New System.Drawing.Size(25, 17)
        Me.lblTitolo1.TabIndex = 12
        Me.lblTitolo1.Text = "dal"
        Me.lblTitolo1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDefault
        '
        Me.lblDefault.BackColor = System.Drawing.Color.Transparent
        Me.lblDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefault.Location = New System.Drawing.Point(120, 21)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDefault.Size = New System.Drawing.Size(169, 17)
        Me.lblDefault.TabIndex = 11
        Me.lblDefault.Text = "Banca:"
        Me.lblDefault.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameTipoFile
        '
        Me.FrameTipoFile.BackColor = System.Drawing.Color.Transparent
        Me.FrameTipoFile.Controls.Add(Me.cmbTipoFile)
        Me.FrameTipoFile.Controls.Add(Me.btnUniversale)
        Me.FrameTipoFile.Controls.Add(Me.btnHelp)
        Me.FrameTipoFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameTipoFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTipoFile.Location = New System.Drawing.Point(567, 10)
        Me.FrameTipoFile.Name = "FrameTipoFile"
        Me.FrameTipoFile.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTipoFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTipoFile.Size = New System.Drawing.Size(424, 55)
        Me.FrameTipoFile.TabIndex = 5
        Me.FrameTipoFile.TabStop = False
        Me.FrameTipoFile.Text = "Tipo file da importare:"
        '
        'cmbTipoFile
        '
        Me.cmbTipoFile.BackColor = System.Drawing.Color.White
        Me.cmbTipoFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTipoFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTipoFile.Location = New System.Drawing.Point(11, 20)
        Me.cmbTipoFile.Name = "cmbTipoFile"
        Me.cmbTipoFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTipoFile.Size = New System.Drawing.Size(257, 21)
        Me.cmbTipoFile.TabIndex = 19
        '
        'btnUniversale
        '
        Me.btnUniversale.BackColor = System.Drawing.Color.White
        Me.btnUniversale.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUniversale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUniversale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUniversale.Location = New System.Drawing.Point(272, 7)
        Me.btnUniversale.Name = "btnUniversale"
        Me.btnUniversale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUniversale.Size = New System.Drawing.Size(105, 36)
        Me.btnUniversale.TabIndex = 39
        Me.btnUniversale.Text = "UNIVERSALE"
        Me.btnUniversale.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUniversale.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.White
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(380, 6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(37, 36)
        Me.btnHelp.TabIndex = 37
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'FrameFile
        '
        Me.FrameFile.BackColor = System.Drawing.Color.Transparent
        Me.FrameFile.Controls.Add(Me.cmdPercorsoConti)
        Me.FrameFile.Controls.Add(Me.txtPercorsoEC)
        Me.FrameFile.Controls.Add(Me.imageContiOK)
        Me.FrameFile.Controls.Add(Me.imageContiError)
        Me.FrameFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFile.Location = New System.Drawing.Point(101, 8)
        Me.FrameFile.Name = "FrameFile"
        Me.FrameFile.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFile.Size = New System.Drawing.Size(457, 57)
        Me.FrameFile.TabIndex = 2
        Me.FrameFile.TabStop = False
        Me.FrameFile.Text = "File da convertire:"
        '
        'cmdPercorsoConti
        '
        Me.cmdPercorsoConti.BackColor = System.Drawing.Color.White
        Me.cmdPercorsoConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoConti.Font = New System.Drawing.Font("Segoe UI Light", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoConti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoConti.Location = New System.Drawing.Point(422, 22)
        Me.cmdPercorsoConti.Name = "cmdPercorsoConti"
        Me.cmdPercorsoConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoConti.Size = New System.Drawing.Size(25, 22)
        Me.cmdPercorsoConti.TabIndex = 3
        Me.cmdPercorsoConti.Text = "..."
        Me.cmdPercorsoConti.UseVisualStyleBackColor = False
        '
        'txtPercorsoEC
        '
        Me.txtPercorsoEC.AllowEmptyDateTextValue = False
        Me.txtPercorsoEC.AllowNegative = False
        Me.txtPercorsoEC.AutoTab = False
        Me.txtPercorsoEC.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoEC.BP = False
        Me.txtPercorsoEC.CMcopy = "Copia"
        Me.txtPercorsoEC.CMcut = "Taglia"
        Me.txtPercorsoEC.CMdel = "Elimina"
        Me.txtPercorsoEC.CMpaste = "Incolla"
        Me.txtPercorsoEC.CtlEnabled = True
        Me.txtPercorsoEC.DecimalPlaces = 0
        Me.txtPercorsoEC.DecimalSign = ","
        Me.txtPercorsoEC.ErrorBeep = False
        Me.txtPercorsoEC.Flash = False
        Me.txtPercorsoEC.InputType = mrTextbox.mrTextbox._IType.Numerico
        Me.txtPercorsoEC.IsTextToBeSelected = False
        Me.txtPercorsoEC.Location = New System.Drawing.Point(44, 24)
        Me.txtPercorsoEC.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoEC.MaxLength = 50
        Me.txtPercorsoEC.MaxNumber = 0
        Me.txtPercorsoEC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoEC.MinNumber = 0
        Me.txtPercorsoEC.mrAlignment = 0
        Me.txtPercorsoEC.mrAppearance = 0
        Me.txtPercorsoEC.mrBorderStyle = 2
        Me.txtPercorsoEC.mrTextType = 0
        Me.txtPercorsoEC.Name = "txtPercorsoEC"
        Me.txtPercorsoEC.NegativeAllowed = False
        Me.txtPercorsoEC.NumericEmptyIsNotZero = False
        Me.txtPercorsoEC.Range = False
        Me.txtPercorsoEC.RangeMax = 0R
        Me.txtPercorsoEC.RangeMin = 0R
        Me.txtPercorsoEC.ShortcutsEnabled = False
        Me.txtPercorsoEC.ShowCalendar = False
        Me.txtPercorsoEC.Size = New System.Drawing.Size(369, 20)
        Me.txtPercorsoEC.TabIndex = 4
        Me.txtPercorsoEC.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtPercorsoEC.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtPercorsoEC.ValidCharaters = ""
        Me.txtPercorsoEC.Value = New Date(2024, 7, 10, 17, 51, 2, 213)
        Me.txtPercorsoEC.WhatType = 0
        '
        'imageContiOK
        '
        Me.imageContiOK.BackColor = System.Drawing.Color.Transparent
        Me.imageContiOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageContiOK.Image = CType(resources.GetObject("imageContiOK.Image"), System.Drawing.Image)
        Me.imageContiOK.Location = New System.Drawing.Point(14, 21)
        Me.imageContiOK.Name = "imageContiOK"
        Me.imageContiOK.Size = New System.Drawing.Size(24, 24)
        Me.imageContiOK.TabIndex = 5
        Me.imageContiOK.TabStop = False
        '
        'imageContiError
        '
        Me.imageContiError.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageContiError.Image = CType(resources.GetObject("imageContiError.Image"), System.Drawing.Image)
        Me.imageContiError.Location = New System.Drawing.Point(14, 23)
        Me.imageContiError.Name = "imageContiError"
        Me.imageContiError.Size = New System.Drawing.Size(24, 24)
        Me.imageContiError.TabIndex = 6
        Me.imageContiError.TabStop = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.FrameGrigliaDati)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(993, 614)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "1"
        '
        'FrameGrigliaDati
        '
        Me.FrameGrigliaDati.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameGrigliaDati.BackColor = System.Drawing.Color.Silver
        Me.FrameGrigliaDati.Controls.Add(Me.btnAzzeraFiltri)
        Me.FrameGrigliaDati.Controls.Add(Me.cmbNomeFiltro)
        Me.FrameGrigliaDati.Controls.Add(Me.BtnSalvaFiltro)
        Me.FrameGrigliaDati.Controls.Add(Me.GB_FiltroApplica)
        Me.FrameGrigliaDati.Controls.Add(Me.cmdExit2)
        Me.FrameGrigliaDati.Controls.Add(Me.FlexEC)
        Me.FrameGrigliaDati.Controls.Add(Me.FrameSel)
        Me.FrameGrigliaDati.Controls.Add(Me.chkSelDesel)
        Me.FrameGrigliaDati.Controls.Add(Me.cmdApplicaContoPort)
        Me.FrameGrigliaDati.Controls.Add(Me.cmdContabilizza)
        Me.FrameGrigliaDati.Controls.Add(Me.chkDettaglio)
        Me.FrameGrigliaDati.Controls.Add(Me.Label3)
        Me.FrameGrigliaDati.Controls.Add(Me.Label1)
        Me.FrameGrigliaDati.Controls.Add(Me.lblTOTALE)
        Me.FrameGrigliaDati.Controls.Add(Me.lblTotaleCREDITO)
        Me.FrameGrigliaDati.Controls.Add(Me.lblTotaleDEBITO)
        Me.FrameGrigliaDati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameGrigliaDati.Location = New System.Drawing.Point(1, -5)
        Me.FrameGrigliaDati.Name = "FrameGrigliaDati"
        Me.FrameGrigliaDati.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameGrigliaDati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameGrigliaDati.Size = New System.Drawing.Size(990, 617)
        Me.FrameGrigliaDati.TabIndex = 6
        Me.FrameGrigliaDati.TabStop = False
        '
        'btnAzzeraFiltri
        '
        Me.btnAzzeraFiltri.BackColor = System.Drawing.Color.White
        Me.btnAzzeraFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAzzeraFiltri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAzzeraFiltri.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAzzeraFiltri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAzzeraFiltri.Image = CType(resources.GetObject("btnAzzeraFiltri.Image"), System.Drawing.Image)
        Me.btnAzzeraFiltri.Location = New System.Drawing.Point(939, 21)
        Me.btnAzzeraFiltri.Name = "btnAzzeraFiltri"
        Me.btnAzzeraFiltri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAzzeraFiltri.Size = New System.Drawing.Size(30, 25)
        Me.btnAzzeraFiltri.TabIndex = 52
        Me.btnAzzeraFiltri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAzzeraFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAzzeraFiltri.UseVisualStyleBackColor = False
        '
        'cmbNomeFiltro
        '
        Me.cmbNomeFiltro.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeFiltro.FormattingEnabled = True
        Me.cmbNomeFiltro.Location = New System.Drawing.Point(682, 23)
        Me.cmbNomeFiltro.Name = "cmbNomeFiltro"
        Me.cmbNomeFiltro.Size = New System.Drawing.Size(121, 23)
        Me.cmbNomeFiltro.TabIndex = 49
        '
        'BtnSalvaFiltro
        '
        Me.BtnSalvaFiltro.BackColor = System.Drawing.Color.White
        Me.BtnSalvaFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnSalvaFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSalvaFiltro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSalvaFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnSalvaFiltro.Location = New System.Drawing.Point(810, 22)
        Me.BtnSalvaFiltro.Name = "BtnSalvaFiltro"
        Me.BtnSalvaFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnSalvaFiltro.Size = New System.Drawing.Size(78, 25)
        Me.BtnSalvaFiltro.TabIndex = 51
        Me.BtnSalvaFiltro.Text = "Salva filtro"
        Me.BtnSalvaFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSalvaFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnSalvaFiltro.UseVisualStyleBackColor = False
        '
        'GB_FiltroApplica
        '
        Me.GB_FiltroApplica.Controls.Add(Me.btnFiltroConto)
        Me.GB_FiltroApplica.Controls.Add(Me.chkAvere)
        Me.GB_FiltroApplica.Controls.Add(Me.chkDare)
        Me.GB_FiltroApplica.Controls.Add(Me.txtCodContoFiltro)
        Me.GB_FiltroApplica.Controls.Add(Me.txtDeskContoFiltro)
        Me.GB_FiltroApplica.Controls.Add(Me.Label10)
        Me.GB_FiltroApplica.Controls.Add(Me.Label9)
        Me.GB_FiltroApplica.Controls.Add(Me.txtFiltro)
        Me.GB_FiltroApplica.Controls.Add(Me.chkCausale)
        Me.GB_FiltroApplica.Controls.Add(Me.chkDesk)
        Me.GB_FiltroApplica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_FiltroApplica.ForeColor = System.Drawing.Color.Black
        Me.GB_FiltroApplica.Location = New System.Drawing.Point(493, 29)
        Me.GB_FiltroApplica.Name = "GB_FiltroApplica"
        Me.GB_FiltroApplica.Size = New System.Drawing.Size(493, 112)
        Me.GB_FiltroApplica.TabIndex = 49
        Me.GB_FiltroApplica.TabStop = False
        Me.GB_FiltroApplica.Text = "Filtraggio e ricerca dati"
        '
        'btnFiltroConto
        '
        Me.btnFiltroConto.BackColor = System.Drawing.Color.White
        Me.btnFiltroConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFiltroConto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFiltroConto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFiltroConto.Image = CType(resources.GetObject("btnFiltroConto.Image"), System.Drawing.Image)
        Me.btnFiltroConto.Location = New System.Drawing.Point(406, 75)
        Me.btnFiltroConto.Name = "btnFiltroConto"
        Me.btnFiltroConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFiltroConto.Size = New System.Drawing.Size(78, 31)
        Me.btnFiltroConto.TabIndex = 33
        Me.btnFiltroConto.Text = "Filtra"
        Me.btnFiltroConto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFiltroConto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFiltroConto.UseVisualStyleBackColor = False
        '
        'chkAvere
        '
        Me.chkAvere.BackColor = System.Drawing.Color.Transparent
        Me.chkAvere.Checked = True
        Me.chkAvere.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAvere.Location = New System.Drawing.Point(394, 46)
        Me.chkAvere.Name = "chkAvere"
        Me.chkAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAvere.Size = New System.Drawing.Size(85, 19)
        Me.chkAvere.TabIndex = 48
        Me.chkAvere.Text = "in Avere"
        Me.chkAvere.UseVisualStyleBackColor = False
        '
        'chkDare
        '
        Me.chkDare.BackColor = System.Drawing.Color.Transparent
        Me.chkDare.Checked = True
        Me.chkDare.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDare.Location = New System.Drawing.Point(394, 22)
        Me.chkDare.Name = "chkDare"
        Me.chkDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDare.Size = New System.Drawing.Size(85, 20)
        Me.chkDare.TabIndex = 47
        Me.chkDare.Text = "in Dare"
        Me.chkDare.UseVisualStyleBackColor = False
        '
        'txtCodContoFiltro
        '
        Me.txtCodContoFiltro.AllowEmptyDateTextValue = False
        Me.txtCodContoFiltro.AllowNegative = False
        Me.txtCodContoFiltro.AutoTab = False
        Me.txtCodContoFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtCodContoFiltro.BP = False
        Me.txtCodContoFiltro.CMcopy = "Copia"
        Me.txtCodContoFiltro.CMcut = "Taglia"
        Me.txtCodContoFiltro.CMdel = "Elimina"
        Me.txtCodContoFiltro.CMpaste = "Incolla"
        Me.txtCodContoFiltro.CtlEnabled = True
        Me.txtCodContoFiltro.DecimalPlaces = 0
        Me.txtCodContoFiltro.DecimalSign = ","
        Me.txtCodContoFiltro.ErrorBeep = False
        Me.txtCodContoFiltro.Flash = False
        Me.txtCodContoFiltro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodContoFiltro.InputType = mrTextbox.mrTextbox._IType.Numerico
        Me.txtCodContoFiltro.IsTextToBeSelected = True
        Me.txtCodContoFiltro.Location = New System.Drawing.Point(9, 39)
        Me.txtCodContoFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodContoFiltro.MaxLength = 10
        Me.txtCodContoFiltro.MaxNumber = 0
        Me.txtCodContoFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodContoFiltro.MinNumber = 0
        Me.txtCodContoFiltro.mrAlignment = 0
        Me.txtCodContoFiltro.mrAppearance = 0
        Me.txtCodContoFiltro.mrBorderStyle = 2
        Me.txtCodContoFiltro.mrTextType = 0
        Me.txtCodContoFiltro.Name = "txtCodContoFiltro"
        Me.txtCodContoFiltro.NegativeAllowed = False
        Me.txtCodContoFiltro.NumericEmptyIsNotZero = False
        Me.txtCodContoFiltro.Range = False
        Me.txtCodContoFiltro.RangeMax = 0R
        Me.txtCodContoFiltro.RangeMin = 0R
        Me.txtCodContoFiltro.ShortcutsEnabled = False
        Me.txtCodContoFiltro.ShowCalendar = False
        Me.txtCodContoFiltro.Size = New System.Drawing.Size(70, 21)
        Me.txtCodContoFiltro.TabIndex = 36
        Me.txtCodContoFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtCodContoFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtCodContoFiltro.ValidCharaters = ""
        Me.txtCodContoFiltro.Value = New Date(2024, 7, 10, 17, 51, 2, 135)
        Me.txtCodContoFiltro.WhatType = 0
        '
        'txtDeskContoFiltro
        '
        Me.txtDeskContoFiltro.AcceptsReturn = True
        Me.txtDeskContoFiltro.BackColor = System.Drawing.Color.White
        Me.txtDeskContoFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskContoFiltro.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeskContoFiltro.Enabled = False
        Me.txtDeskContoFiltro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeskContoFiltro.Location = New System.Drawing.Point(85, 39)
        Me.txtDeskContoFiltro.MaxLength = 0
        Me.txtDeskContoFiltro.Name = "txtDeskContoFiltro"
        Me.txtDeskContoFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeskContoFiltro.Size = New System.Drawing.Size(169, 20)
        Me.txtDeskContoFiltro.TabIndex = 34
        Me.txtDeskContoFiltro.TabStop = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(9, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(245, 14)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Conto:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(270, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(111, 17)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Ricerca descrizione"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowEmptyDateTextValue = False
        Me.txtFiltro.AllowNegative = False
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = "Copia"
        Me.txtFiltro.CMcut = "Taglia"
        Me.txtFiltro.CMdel = "Elimina"
        Me.txtFiltro.CMpaste = "Incolla"
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = ","
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.Numerico
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(273, 84)
        Me.txtFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MaxLength = 30
        Me.txtFiltro.MaxNumber = 0
        Me.txtFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MinNumber = 0
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0R
        Me.txtFiltro.RangeMin = 0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.ShowCalendar = False
        Me.txtFiltro.Size = New System.Drawing.Size(108, 22)
        Me.txtFiltro.TabIndex = 31
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.Value = New Date(2024, 7, 10, 17, 51, 2, 273)
        Me.txtFiltro.WhatType = 0
        '
        'chkCausale
        '
        Me.chkCausale.BackColor = System.Drawing.Color.Transparent
        Me.chkCausale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCausale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCausale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCausale.Location = New System.Drawing.Point(273, 44)
        Me.chkCausale.Name = "chkCausale"
        Me.chkCausale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCausale.Size = New System.Drawing.Size(115, 19)
        Me.chkCausale.TabIndex = 23
        Me.chkCausale.Text = "Causale"
        Me.chkCausale.UseVisualStyleBackColor = False
        '
        'chkDesk
        '
        Me.chkDesk.BackColor = System.Drawing.Color.Transparent
        Me.chkDesk.Checked = True
        Me.chkDesk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDesk.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDesk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDesk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDesk.Location = New System.Drawing.Point(273, 24)
        Me.chkDesk.Name = "chkDesk"
        Me.chkDesk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDesk.Size = New System.Drawing.Size(115, 19)
        Me.chkDesk.TabIndex = 22
        Me.chkDesk.Text = "Descrizione"
        Me.chkDesk.UseVisualStyleBackColor = False
        '
        'cmdExit2
        '
        Me.cmdExit2.BackColor = System.Drawing.Color.White
        Me.cmdExit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit2.Image = CType(resources.GetObject("cmdExit2.Image"), System.Drawing.Image)
        Me.cmdExit2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit2.Location = New System.Drawing.Point(7, 13)
        Me.cmdExit2.Name = "cmdExit2"
        Me.cmdExit2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit2.Size = New System.Drawing.Size(77, 39)
        Me.cmdExit2.TabIndex = 48
        Me.cmdExit2.Text = "Exit"
        Me.cmdExit2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit2.UseVisualStyleBackColor = False
        '
        'FlexEC
        '
        Me.FlexEC.AllowUserToAddRows = False
        Me.FlexEC.AllowUserToDeleteRows = False
        Me.FlexEC.AllowUserToResizeColumns = False
        Me.FlexEC.AllowUserToResizeRows = False
        Me.FlexEC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexEC.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexEC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexEC.CausesValidation = False
        Me.FlexEC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexEC.ClipSeparators = ""
        Me.FlexEC.ColSel = 0
        Me.FlexEC.ColumCount = 0
        Me.FlexEC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexEC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexEC.DateFormat = "dd/MM/yyyy"
        Me.FlexEC.DecimalSeparator = ","
        Me.FlexEC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexEC.EnableHeadersVisualStyles = False
        Me.FlexEC.ExtendLastCol = False
        Me.FlexEC.FixedCols = 0
        Me.FlexEC.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexEC.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexEC.IsNewTable = False
        Me.FlexEC.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexEC.LeftCol = 0
        Me.FlexEC.Location = New System.Drawing.Point(3, 148)
        Me.FlexEC.Name = "FlexEC"
        Me.FlexEC.NextCurrentCol = -1
        Me.FlexEC.NextCurrentRow = -1
        Me.FlexEC.OnEnterGoNextCol = True
        Me.FlexEC.Row = 0
        Me.FlexEC.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexEC.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FlexEC.RowHeadersVisible = False
        Me.FlexEC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexEC.RowSel = 0
        Me.FlexEC.ScrollTrack = True
        Me.FlexEC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexEC.SetGridStyle = 7
        Me.FlexEC.ShowCellToolTips = False
        Me.FlexEC.Size = New System.Drawing.Size(984, 467)
        Me.FlexEC.StandardTab = True
        Me.FlexEC.StopPaint = False
        Me.FlexEC.TabIndex = 47
        '
        'FrameSel
        '
        Me.FrameSel.BackColor = System.Drawing.Color.Transparent
        Me.FrameSel.Controls.Add(Me.OptionDiverseDa)
        Me.FrameSel.Controls.Add(Me.OptionEscludi)
        Me.FrameSel.Controls.Add(Me.cmdApplica)
        Me.FrameSel.Controls.Add(Me.txtEsclude1)
        Me.FrameSel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSel.Location = New System.Drawing.Point(225, 61)
        Me.FrameSel.Name = "FrameSel"
        Me.FrameSel.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSel.Size = New System.Drawing.Size(254, 81)
        Me.FrameSel.TabIndex = 29
        Me.FrameSel.TabStop = False
        Me.FrameSel.Text = "Selezione dati"
        '
        'OptionDiverseDa
        '
        Me.OptionDiverseDa.BackColor = System.Drawing.Color.Transparent
        Me.OptionDiverseDa.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDiverseDa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionDiverseDa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionDiverseDa.Location = New System.Drawing.Point(8, 36)
        Me.OptionDiverseDa.Name = "OptionDiverseDa"
        Me.OptionDiverseDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDiverseDa.Size = New System.Drawing.Size(188, 17)
        Me.OptionDiverseDa.TabIndex = 33
        Me.OptionDiverseDa.TabStop = True
        Me.OptionDiverseDa.Text = "Originati nell'esercizio diverso da:"
        Me.OptionDiverseDa.UseVisualStyleBackColor = False
        '
        'OptionEscludi
        '
        Me.OptionEscludi.BackColor = System.Drawing.Color.Transparent
        Me.OptionEscludi.Checked = True
        Me.OptionEscludi.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionEscludi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionEscludi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionEscludi.Location = New System.Drawing.Point(8, 17)
        Me.OptionEscludi.Name = "OptionEscludi"
        Me.OptionEscludi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionEscludi.Size = New System.Drawing.Size(181, 17)
        Me.OptionEscludi.TabIndex = 32
        Me.OptionEscludi.TabStop = True
        Me.OptionEscludi.Text = "Escludi dati originati nell'esercizio:"
        Me.OptionEscludi.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.Location = New System.Drawing.Point(202, 52)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(40, 22)
        Me.cmdApplica.TabIndex = 31
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'txtEsclude1
        '
        Me.txtEsclude1.AllowEmptyDateTextValue = False
        Me.txtEsclude1.AllowNegative = False
        Me.txtEsclude1.AutoTab = False
        Me.txtEsclude1.BorderColor = System.Drawing.Color.Black
        Me.txtEsclude1.BP = False
        Me.txtEsclude1.CMcopy = "Copia"
        Me.txtEsclude1.CMcut = "Taglia"
        Me.txtEsclude1.CMdel = "Elimina"
        Me.txtEsclude1.CMpaste = "Incolla"
        Me.txtEsclude1.CtlEnabled = True
        Me.txtEsclude1.DecimalPlaces = 0
        Me.txtEsclude1.DecimalSign = ","
        Me.txtEsclude1.ErrorBeep = False
        Me.txtEsclude1.Flash = False
        Me.txtEsclude1.InputType = mrTextbox.mrTextbox._IType.Numerico
        Me.txtEsclude1.IsTextToBeSelected = False
        Me.txtEsclude1.Location = New System.Drawing.Point(46, 54)
        Me.txtEsclude1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtEsclude1.MaxLength = 20
        Me.txtEsclude1.MaxNumber = 0
        Me.txtEsclude1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtEsclude1.MinNumber = 0
        Me.txtEsclude1.mrAlignment = 0
        Me.txtEsclude1.mrAppearance = 0
        Me.txtEsclude1.mrBorderStyle = 2
        Me.txtEsclude1.mrTextType = 0
        Me.txtEsclude1.Name = "txtEsclude1"
        Me.txtEsclude1.NegativeAllowed = False
        Me.txtEsclude1.NumericEmptyIsNotZero = False
        Me.txtEsclude1.Range = False
        Me.txtEsclude1.RangeMax = 0R
        Me.txtEsclude1.RangeMin = 0R
        Me.txtEsclude1.ShortcutsEnabled = False
        Me.txtEsclude1.ShowCalendar = False
        Me.txtEsclude1.Size = New System.Drawing.Size(116, 20)
        Me.txtEsclude1.TabIndex = 30
        Me.txtEsclude1.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtEsclude1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtEsclude1.ValidCharaters = ""
        Me.txtEsclude1.Value = New Date(2024, 7, 10, 17, 51, 2, 273)
        Me.txtEsclude1.WhatType = 0
        '
        'chkSelDesel
        '
        Me.chkSelDesel.BackColor = System.Drawing.Color.Transparent
        Me.chkSelDesel.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelDesel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelDesel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSelDesel.Location = New System.Drawing.Point(310, 31)
        Me.chkSelDesel.Name = "chkSelDesel"
        Me.chkSelDesel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelDesel.Size = New System.Drawing.Size(115, 19)
        Me.chkSelDesel.TabIndex = 46
        Me.chkSelDesel.Text = "Sel./Desel. tutto"
        Me.chkSelDesel.UseVisualStyleBackColor = False
        '
        'cmdApplicaContoPort
        '
        Me.cmdApplicaContoPort.BackColor = System.Drawing.Color.White
        Me.cmdApplicaContoPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplicaContoPort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplicaContoPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplicaContoPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplicaContoPort.Location = New System.Drawing.Point(98, 81)
        Me.cmdApplicaContoPort.Name = "cmdApplicaContoPort"
        Me.cmdApplicaContoPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplicaContoPort.Size = New System.Drawing.Size(121, 49)
        Me.cmdApplicaContoPort.TabIndex = 45
        Me.cmdApplicaContoPort.Text = "applica in:  dare portafoglio"
        Me.cmdApplicaContoPort.UseVisualStyleBackColor = False
        '
        'cmdContabilizza
        '
        Me.cmdContabilizza.BackColor = System.Drawing.Color.White
        Me.cmdContabilizza.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContabilizza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContabilizza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContabilizza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContabilizza.Image = CType(resources.GetObject("cmdContabilizza.Image"), System.Drawing.Image)
        Me.cmdContabilizza.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdContabilizza.Location = New System.Drawing.Point(7, 81)
        Me.cmdContabilizza.Name = "cmdContabilizza"
        Me.cmdContabilizza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContabilizza.Size = New System.Drawing.Size(79, 49)
        Me.cmdContabilizza.TabIndex = 34
        Me.cmdContabilizza.TabStop = False
        Me.cmdContabilizza.Text = "Contabilizza"
        Me.cmdContabilizza.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdContabilizza.UseVisualStyleBackColor = False
        '
        'chkDettaglio
        '
        Me.chkDettaglio.BackColor = System.Drawing.Color.Transparent
        Me.chkDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDettaglio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDettaglio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDettaglio.Location = New System.Drawing.Point(310, 11)
        Me.chkDettaglio.Name = "chkDettaglio"
        Me.chkDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDettaglio.Size = New System.Drawing.Size(115, 19)
        Me.chkDettaglio.TabIndex = 21
        Me.chkDettaglio.Text = "Visualizza dettaglio"
        Me.chkDettaglio.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(90, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(105, 17)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Nr. registr.a credito:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(90, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Nr. registr.a debito:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTOTALE
        '
        Me.lblTOTALE.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTALE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTOTALE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTALE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTOTALE.Location = New System.Drawing.Point(202, 45)
        Me.lblTOTALE.Name = "lblTOTALE"
        Me.lblTOTALE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTOTALE.Size = New System.Drawing.Size(89, 17)
        Me.lblTOTALE.TabIndex = 24
        Me.lblTOTALE.Text = "0"
        Me.lblTOTALE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotaleCREDITO
        '
        Me.lblTotaleCREDITO.BackColor = System.Drawing.Color.Transparent
        Me.lblTotaleCREDITO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotaleCREDITO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotaleCREDITO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotaleCREDITO.Location = New System.Drawing.Point(202, 13)
        Me.lblTotaleCREDITO.Name = "lblTotaleCREDITO"
        Me.lblTotaleCREDITO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotaleCREDITO.Size = New System.Drawing.Size(89, 17)
        Me.lblTotaleCREDITO.TabIndex = 23
        Me.lblTotaleCREDITO.Text = "EURO"
        Me.lblTotaleCREDITO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotaleDEBITO
        '
        Me.lblTotaleDEBITO.BackColor = System.Drawing.Color.Transparent
        Me.lblTotaleDEBITO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotaleDEBITO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotaleDEBITO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotaleDEBITO.Location = New System.Drawing.Point(202, 29)
        Me.lblTotaleDEBITO.Name = "lblTotaleDEBITO"
        Me.lblTotaleDEBITO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotaleDEBITO.Size = New System.Drawing.Size(89, 17)
        Me.lblTotaleDEBITO.TabIndex = 22
        Me.lblTotaleDEBITO.Text = "EURO"
        Me.lblTotaleDEBITO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.FrameTabUtility)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(993, 614)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "MODELLI"
        '
        'FrameTabUtility
        '
        Me.FrameTabUtility.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameTabUtility.BackColor = System.Drawing.Color.Silver
        Me.FrameTabUtility.Controls.Add(Me.FrameDelete)
        Me.FrameTabUtility.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTabUtility.Location = New System.Drawing.Point(3, 0)
        Me.FrameTabUtility.Name = "FrameTabUtility"
        Me.FrameTabUtility.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTabUtility.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTabUtility.Size = New System.Drawing.Size(987, 611)
        Me.FrameTabUtility.TabIndex = 38
        Me.FrameTabUtility.TabStop = False
        '
        'FrameDelete
        '
        Me.FrameDelete.BackColor = System.Drawing.Color.Transparent
        Me.FrameDelete.Controls.Add(Me.CmdDeleteRegistrazioni)
        Me.FrameDelete.Controls.Add(Me.txtDeleteINI)
        Me.FrameDelete.Controls.Add(Me.txtDeleteEND)
        Me.FrameDelete.Controls.Add(Me.Label6)
        Me.FrameDelete.Controls.Add(Me.Label5)
        Me.FrameDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDelete.Location = New System.Drawing.Point(16, 24)
        Me.FrameDelete.Name = "FrameDelete"
        Me.FrameDelete.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDelete.Size = New System.Drawing.Size(265, 105)
        Me.FrameDelete.TabIndex = 39
        Me.FrameDelete.TabStop = False
        Me.FrameDelete.Text = "Eliminazione registrazioni"
        '
        'CmdDeleteRegistrazioni
        '
        Me.CmdDeleteRegistrazioni.BackColor = System.Drawing.Color.White
        Me.CmdDeleteRegistrazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdDeleteRegistrazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDeleteRegistrazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDeleteRegistrazioni.Image = CType(resources.GetObject("CmdDeleteRegistrazioni.Image"), System.Drawing.Image)
        Me.CmdDeleteRegistrazioni.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdDeleteRegistrazioni.Location = New System.Drawing.Point(160, 32)
        Me.CmdDeleteRegistrazioni.Name = "CmdDeleteRegistrazioni"
        Me.CmdDeleteRegistrazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDeleteRegistrazioni.Size = New System.Drawing.Size(73, 44)
        Me.CmdDeleteRegistrazioni.TabIndex = 40
        Me.CmdDeleteRegistrazioni.Text = "Delete"
        Me.CmdDeleteRegistrazioni.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdDeleteRegistrazioni.UseVisualStyleBackColor = False
        '
        'txtDeleteINI
        '
        Me.txtDeleteINI.AllowEmptyDateTextValue = False
        Me.txtDeleteINI.AllowNegative = True
        Me.txtDeleteINI.AutoTab = False
        Me.txtDeleteINI.BorderColor = System.Drawing.Color.Black
        Me.txtDeleteINI.BP = True
        Me.txtDeleteINI.CMcopy = "Copia"
        Me.txtDeleteINI.CMcut = "Taglia"
        Me.txtDeleteINI.CMdel = "Elimina"
        Me.txtDeleteINI.CMpaste = "Incolla"
        Me.txtDeleteINI.CtlEnabled = True
        Me.txtDeleteINI.DecimalPlaces = 2
        Me.txtDeleteINI.DecimalSign = ","
        Me.txtDeleteINI.ErrorBeep = True
        Me.txtDeleteINI.Flash = False
        Me.txtDeleteINI.InputType = mrTextbox.mrTextbox._IType.Ore
        Me.txtDeleteINI.IsTextToBeSelected = False
        Me.txtDeleteINI.Location = New System.Drawing.Point(57, 32)
        Me.txtDeleteINI.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeleteINI.MaxLength = 10
        Me.txtDeleteINI.MaxNumber = 0
        Me.txtDeleteINI.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeleteINI.MinNumber = 0
        Me.txtDeleteINI.mrAlignment = 0
        Me.txtDeleteINI.mrAppearance = 0
        Me.txtDeleteINI.mrBorderStyle = 2
        Me.txtDeleteINI.mrTextType = 2
        Me.txtDeleteINI.Name = "txtDeleteINI"
        Me.txtDeleteINI.NegativeAllowed = True
        Me.txtDeleteINI.NumericEmptyIsNotZero = False
        Me.txtDeleteINI.Range = False
        Me.txtDeleteINI.RangeMax = 0R
        Me.txtDeleteINI.RangeMin = 0R
        Me.txtDeleteINI.ShortcutsEnabled = False
        Me.txtDeleteINI.ShowCalendar = True
        Me.txtDeleteINI.Size = New System.Drawing.Size(88, 20)
        Me.txtDeleteINI.TabIndex = 41
        Me.txtDeleteINI.Text = "01/01/1300"
        Me.txtDeleteINI.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDeleteINI.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtDeleteINI.ValidCharaters = ""
        Me.txtDeleteINI.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.txtDeleteINI.WhatType = 2
        '
        'txtDeleteEND
        '
        Me.txtDeleteEND.AllowEmptyDateTextValue = False
        Me.txtDeleteEND.AllowNegative = True
        Me.txtDeleteEND.AutoTab = False
        Me.txtDeleteEND.BorderColor = System.Drawing.Color.Black
        Me.txtDeleteEND.BP = True
        Me.txtDeleteEND.CMcopy = "Copia"
        Me.txtDeleteEND.CMcut = "Taglia"
        Me.txtDeleteEND.CMdel = "Elimina"
        Me.txtDeleteEND.CMpaste = "Incolla"
        Me.txtDeleteEND.CtlEnabled = True
        Me.txtDeleteEND.DecimalPlaces = 2
        Me.txtDeleteEND.DecimalSign = ","
        Me.txtDeleteEND.ErrorBeep = True
        Me.txtDeleteEND.Flash = False
        Me.txtDeleteEND.InputType = mrTextbox.mrTextbox._IType.Ore
        Me.txtDeleteEND.IsTextToBeSelected = False
        Me.txtDeleteEND.Location = New System.Drawing.Point(57, 56)
        Me.txtDeleteEND.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeleteEND.MaxLength = 10
        Me.txtDeleteEND.MaxNumber = 0
        Me.txtDeleteEND.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeleteEND.MinNumber = 0
        Me.txtDeleteEND.mrAlignment = 0
        Me.txtDeleteEND.mrAppearance = 0
        Me.txtDeleteEND.mrBorderStyle = 2
        Me.txtDeleteEND.mrTextType = 2
        Me.txtDeleteEND.Name = "txtDeleteEND"
        Me.txtDeleteEND.NegativeAllowed = True
        Me.txtDeleteEND.NumericEmptyIsNotZero = False
        Me.txtDeleteEND.Range = False
        Me.txtDeleteEND.RangeMax = 0R
        Me.txtDeleteEND.RangeMin = 0R
        Me.txtDeleteEND.ShortcutsEnabled = False
        Me.txtDeleteEND.ShowCalendar = True
        Me.txtDeleteEND.Size = New System.Drawing.Size(88, 20)
        Me.txtDeleteEND.TabIndex = 42
        Me.txtDeleteEND.Text = "01/01/1300"
        Me.txtDeleteEND.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDeleteEND.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
        Me.txtDeleteEND.ValidCharaters = ""
        Me.txtDeleteEND.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.txtDeleteEND.WhatType = 2
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(29, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(25, 15)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "dal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(37, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "al"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_SSTab1_MODELLI
        '
        Me._SSTab1_MODELLI.BackColor = System.Drawing.Color.Silver
        Me._SSTab1_MODELLI.Controls.Add(Me.Label8)
        Me._SSTab1_MODELLI.Controls.Add(Me.frameModelloConfig)
        Me._SSTab1_MODELLI.Controls.Add(Me.cmdOK)
        Me._SSTab1_MODELLI.Controls.Add(Me.cmbTipoModello)
        Me._SSTab1_MODELLI.Controls.Add(Me.Label12)
        Me._SSTab1_MODELLI.Location = New System.Drawing.Point(4, 31)
        Me._SSTab1_MODELLI.Name = "_SSTab1_MODELLI"
        Me._SSTab1_MODELLI.Size = New System.Drawing.Size(993, 614)
        Me._SSTab1_MODELLI.TabIndex = 3
        Me._SSTab1_MODELLI.Text = "CRUSCOTTO CONFIGURAZIONE TIPOLOGIE DI FILE"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(968, 17)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Prima di iniziare le operazioni di import, è necessario definire le caratteristic" & _
    "he e le associazioni dei campi delle tipologie di file contabili."
        '
        'frameModelloConfig
        '
        Me.frameModelloConfig.Controls.Add(Me.LabelInizioRiga)
        Me.frameModelloConfig.Controls.Add(Me.cmbInizioRiga)
        Me.frameModelloConfig.Controls.Add(Me.btnFileModXlsTmp)
        Me.frameModelloConfig.Controls.Add(Me.gridModAbbina)
        Me.frameModelloConfig.Controls.Add(Me.gridModelloBase)
        Me.frameModelloConfig.Controls.Add(Me.Label13)
        Me.frameModelloConfig.Controls.Add(Me.btnDeleteMod)
        Me.frameModelloConfig.Controls.Add(Me.btnSaveMod)
        Me.frameModelloConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameModelloConfig.Location = New System.Drawing.Point(9, 116)
        Me.frameModelloConfig.Name = "frameModelloConfig"
        Me.frameModelloConfig.Size = New System.Drawing.Size(975, 495)
        Me.frameModelloConfig.TabIndex = 39
        Me.frameModelloConfig.TabStop = False
        Me.frameModelloConfig.Visible = False
        '
        'LabelInizioRiga
        '
        Me.LabelInizioRiga.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInizioRiga.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelInizioRiga.Location = New System.Drawing.Point(230, 12)
        Me.LabelInizioRiga.Name = "LabelInizioRiga"
        Me.LabelInizioRiga.Size = New System.Drawing.Size(172, 13)
        Me.LabelInizioRiga.TabIndex = 42
        Me.LabelInizioRiga.Text = "A partire dalla riga:"
        '
        'cmbInizioRiga
        '
        Me.cmbInizioRiga.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbInizioRiga.FormattingEnabled = True
        Me.cmbInizioRiga.Location = New System.Drawing.Point(233, 28)
        Me.cmbInizioRiga.Name = "cmbInizioRiga"
        Me.cmbInizioRiga.Size = New System.Drawing.Size(82, 21)
        Me.cmbInizioRiga.TabIndex = 41
        '
        'btnFileModXlsTmp
        '
        Me.btnFileModXlsTmp.BackColor = System.Drawing.Color.White
        Me.btnFileModXlsTmp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFileModXlsTmp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFileModXlsTmp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFileModXlsTmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFileModXlsTmp.Location = New System.Drawing.Point(6, 182)
        Me.btnFileModXlsTmp.Name = "btnFileModXlsTmp"
        Me.btnFileModXlsTmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFileModXlsTmp.Size = New System.Drawing.Size(168, 41)
        Me.btnFileModXlsTmp.TabIndex = 40
        Me.btnFileModXlsTmp.Text = "Simula import con 'file import*.xls'"
        Me.btnFileModXlsTmp.UseVisualStyleBackColor = False
        '
        'gridModAbbina
        '
        Me.gridModAbbina.AllowUserToAddRows = False
        Me.gridModAbbina.AllowUserToDeleteRows = False
        Me.gridModAbbina.AllowUserToResizeColumns = False
        Me.gridModAbbina.AllowUserToResizeRows = False
        Me.gridModAbbina.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridModAbbina.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridModAbbina.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridModAbbina.CausesValidation = False
        Me.gridModAbbina.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridModAbbina.ClipSeparators = ""
        Me.gridModAbbina.ColSel = 0
        Me.gridModAbbina.ColumCount = 0
        Me.gridModAbbina.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridModAbbina.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.gridModAbbina.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridModAbbina.DateFormat = "dd/MM/yyyy"
        Me.gridModAbbina.DecimalSeparator = ","
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridModAbbina.DefaultCellStyle = DataGridViewCellStyle6
        Me.gridModAbbina.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridModAbbina.EnableHeadersVisualStyles = False
        Me.gridModAbbina.ExtendLastCol = False
        Me.gridModAbbina.FixedCols = 0
        Me.gridModAbbina.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridModAbbina.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridModAbbina.IsNewTable = False
        Me.gridModAbbina.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridModAbbina.LeftCol = 0
        Me.gridModAbbina.Location = New System.Drawing.Point(7, 228)
        Me.gridModAbbina.Name = "gridModAbbina"
        Me.gridModAbbina.NextCurrentCol = -1
        Me.gridModAbbina.NextCurrentRow = -1
        Me.gridModAbbina.OnEnterGoNextCol = True
        Me.gridModAbbina.Row = 0
        Me.gridModAbbina.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridModAbbina.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.gridModAbbina.RowHeadersVisible = False
        Me.gridModAbbina.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridModAbbina.RowSel = 0
        Me.gridModAbbina.ScrollTrack = True
        Me.gridModAbbina.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridModAbbina.SetGridStyle = 7
        Me.gridModAbbina.ShowCellToolTips = False
        Me.gridModAbbina.Size = New System.Drawing.Size(961, 261)
        Me.gridModAbbina.StandardTab = True
        Me.gridModAbbina.StopPaint = False
        Me.gridModAbbina.TabIndex = 38
        Me.gridModAbbina.Visible = False
        '
        'gridModelloBase
        '
        Me.gridModelloBase.AllowUserToAddRows = False
        Me.gridModelloBase.AllowUserToDeleteRows = False
        Me.gridModelloBase.AllowUserToResizeColumns = False
        Me.gridModelloBase.AllowUserToResizeRows = False
        Me.gridModelloBase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridModelloBase.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridModelloBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridModelloBase.CausesValidation = False
        Me.gridModelloBase.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridModelloBase.ClipSeparators = ""
        Me.gridModelloBase.ColSel = 0
        Me.gridModelloBase.ColumCount = 0
        Me.gridModelloBase.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridModelloBase.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.gridModelloBase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridModelloBase.DateFormat = "dd/MM/yyyy"
        Me.gridModelloBase.DecimalSeparator = ","
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridModelloBase.DefaultCellStyle = DataGridViewCellStyle9
        Me.gridModelloBase.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridModelloBase.EnableHeadersVisualStyles = False
        Me.gridModelloBase.ExtendLastCol = False
        Me.gridModelloBase.FixedCols = 0
        Me.gridModelloBase.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridModelloBase.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridModelloBase.IsNewTable = False
        Me.gridModelloBase.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridModelloBase.LeftCol = 0
        Me.gridModelloBase.Location = New System.Drawing.Point(6, 81)
        Me.gridModelloBase.Name = "gridModelloBase"
        Me.gridModelloBase.NextCurrentCol = -1
        Me.gridModelloBase.NextCurrentRow = -1
        Me.gridModelloBase.OnEnterGoNextCol = True
        Me.gridModelloBase.Row = 0
        Me.gridModelloBase.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridModelloBase.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.gridModelloBase.RowHeadersVisible = False
        Me.gridModelloBase.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridModelloBase.RowSel = 0
        Me.gridModelloBase.ScrollTrack = True
        Me.gridModelloBase.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridModelloBase.SetGridStyle = 7
        Me.gridModelloBase.ShowCellToolTips = False
        Me.gridModelloBase.Size = New System.Drawing.Size(961, 88)
        Me.gridModelloBase.StandardTab = True
        Me.gridModelloBase.StopPaint = False
        Me.gridModelloBase.TabIndex = 27
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(7, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(795, 19)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Configurare il modello"
        '
        'btnDeleteMod
        '
        Me.btnDeleteMod.BackColor = System.Drawing.Color.White
        Me.btnDeleteMod.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeleteMod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeleteMod.Image = CType(resources.GetObject("btnDeleteMod.Image"), System.Drawing.Image)
        Me.btnDeleteMod.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteMod.Location = New System.Drawing.Point(119, 11)
        Me.btnDeleteMod.Name = "btnDeleteMod"
        Me.btnDeleteMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDeleteMod.Size = New System.Drawing.Size(83, 38)
        Me.btnDeleteMod.TabIndex = 37
        Me.btnDeleteMod.Text = "Delete"
        Me.btnDeleteMod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteMod.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDeleteMod.UseVisualStyleBackColor = False
        '
        'btnSaveMod
        '
        Me.btnSaveMod.BackColor = System.Drawing.Color.White
        Me.btnSaveMod.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSaveMod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSaveMod.Image = CType(resources.GetObject("btnSaveMod.Image"), System.Drawing.Image)
        Me.btnSaveMod.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveMod.Location = New System.Drawing.Point(10, 11)
        Me.btnSaveMod.Name = "btnSaveMod"
        Me.btnSaveMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSaveMod.Size = New System.Drawing.Size(89, 38)
        Me.btnSaveMod.TabIndex = 36
        Me.btnSaveMod.Text = "Save All"
        Me.btnSaveMod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveMod.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveMod.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(239, 68)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(58, 34)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmbTipoModello
        '
        Me.cmbTipoModello.BackColor = System.Drawing.Color.White
        Me.cmbTipoModello.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoModello.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTipoModello.Font = New System.Drawing.Font("Wingdings 2", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoModello.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTipoModello.IntegralHeight = False
        Me.cmbTipoModello.ItemHeight = 19
        Me.cmbTipoModello.Location = New System.Drawing.Point(8, 75)
        Me.cmbTipoModello.MaxDropDownItems = 15
        Me.cmbTipoModello.Name = "cmbTipoModello"
        Me.cmbTipoModello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTipoModello.Size = New System.Drawing.Size(216, 27)
        Me.cmbTipoModello.Sorted = True
        Me.cmbTipoModello.TabIndex = 36
        Me.cmbTipoModello.Text = "p"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(464, 17)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Seleziona la tipologia di file da configurare"
        '
        'EntryImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Name = "EntryImportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurazione modello"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.FrameTab1.ResumeLayout(False)
        Me.frameStandardModello.ResumeLayout(False)
        CType(Me.flexCausali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.FrameTipoFile.ResumeLayout(False)
        Me.FrameFile.ResumeLayout(False)
        Me.FrameFile.PerformLayout()
        CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.FrameGrigliaDati.ResumeLayout(False)
        Me.GB_FiltroApplica.ResumeLayout(False)
        Me.GB_FiltroApplica.PerformLayout()
        CType(Me.FlexEC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameSel.ResumeLayout(False)
        Me.FrameSel.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.FrameTabUtility.ResumeLayout(False)
        Me.FrameDelete.ResumeLayout(False)
        Me.FrameDelete.PerformLayout()
        Me._SSTab1_MODELLI.ResumeLayout(False)
        Me.frameModelloConfig.ResumeLayout(False)
        CType(Me.gridModAbbina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridModelloBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
