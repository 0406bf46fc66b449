Namespace QuickMastro
Partial Class frm_FTE_GeneraFornitura
    Inherits System.Windows.Forms.Form

    Friend WithEvents imgList As System.Windows.Forms.ImageList

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FTE_GeneraFornitura))
        Me.panelBigRight = New System.Windows.Forms.Panel()
        Me.panelGriglia = New System.Windows.Forms.Panel()
        Me.PanelProgressBar = New System.Windows.Forms.Panel()
        Me.LabelProgressBottom = New System.Windows.Forms.Label()
        Me.LabelProgressTop = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.dgwLISTA = New UC_FLEXGRID.UC_DataGridView()
        Me.panelTabControl = New System.Windows.Forms.Panel()
        Me.panelBottoni = New System.Windows.Forms.Panel()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNomeFornitura = New System.Windows.Forms.TextBox()
        Me.cmdOpenFolderXML = New System.Windows.Forms.Button()
        Me.cmdFirmaFile = New System.Windows.Forms.Button()
        Me.btnCreaFornitura = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkShowEscluse = New System.Windows.Forms.CheckBox()
        Me.cbSelAll = New System.Windows.Forms.CheckBox()
        Me.chkAnalitico = New System.Windows.Forms.CheckBox()
        Me.chkMostraSenzaFornitura = New System.Windows.Forms.CheckBox()
        Me.btnLoadData = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkFVImportate = New System.Windows.Forms.CheckBox()
        Me.RB_REGISTRO4 = New System.Windows.Forms.RadioButton()
        Me.RB_REGISTRO3 = New System.Windows.Forms.RadioButton()
        Me.RB_REGISTRO2 = New System.Windows.Forms.RadioButton()
        Me.RB_REGISTRO1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DateTimePickerEnd = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerStart = New System.Windows.Forms.DateTimePicker()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnUncheckedAll = New System.Windows.Forms.Button()
        Me.chkSelPerNumero = New System.Windows.Forms.CheckBox()
        Me.GB_SelNumero = New System.Windows.Forms.GroupBox()
        Me.txtSelNumeroEND = New System.Windows.Forms.TextBox()
        Me.txtSelNumeroINI = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnApplicaSelezione = New System.Windows.Forms.Button()
        Me.chkSelPerData = New System.Windows.Forms.CheckBox()
        Me.gbSelezionePerData = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtPickerSel_END = New System.Windows.Forms.DateTimePicker()
        Me.dtPickerSel_INI = New System.Windows.Forms.DateTimePicker()
        Me.chkSelNoGenerati = New System.Windows.Forms.CheckBox()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.LabelTop = New System.Windows.Forms.Label()
        Me.imgList = New System.Windows.Forms.ImageList(Me._components)
        Me.panelBigRight.SuspendLayout()
        Me.panelGriglia.SuspendLayout()
        Me.PanelProgressBar.SuspendLayout()
        CType(Me.dgwLISTA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTabControl.SuspendLayout()
        Me.panelBottoni.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GB_SelNumero.SuspendLayout()
        Me.gbSelezionePerData.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelBigRight
        '
        Me.panelBigRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panelBigRight.Controls.Add(Me.panelGriglia)
        Me.panelBigRight.Controls.Add(Me.panelTabControl)
        Me.panelBigRight.Controls.Add(Me.panelTop)
        Me.panelBigRight.Location = New System.Drawing.Point(2, 3)
        Me.panelBigRight.Name = "panelBigRight"
        Me.panelBigRight.Size = New System.Drawing.Size(957, 578)
        Me.panelBigRight.TabIndex = 8
        '
        'panelGriglia
        '
        Me.panelGriglia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panelGriglia.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelGriglia.Controls.Add(Me.PanelProgressBar)
        Me.panelGriglia.Controls.Add(Me.dgwLISTA)
        Me.panelGriglia.Location = New System.Drawing.Point(3, 39)
        Me.panelGriglia.Name = "panelGriglia"
        Me.panelGriglia.Padding = New System.Windows.Forms.Padding(5)
        Me.panelGriglia.Size = New System.Drawing.Size(951, 319)
        Me.panelGriglia.TabIndex = 12
        '
        'PanelProgressBar
        '
        Me.PanelProgressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PanelProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressBottom)
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressTop)
        Me.PanelProgressBar.Controls.Add(Me.ProgressBar1)
        Me.PanelProgressBar.Location = New System.Drawing.Point(162, 182)
        Me.PanelProgressBar.Name = "PanelProgressBar"
        Me.PanelProgressBar.Size = New System.Drawing.Size(700, 94)
        Me.PanelProgressBar.TabIndex = 18
        Me.PanelProgressBar.Visible = False
        '
        'LabelProgressBottom
        '
        Me.LabelProgressBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelProgressBottom.AutoSize = True
        Me.LabelProgressBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgressBottom.ForeColor = System.Drawing.Color.White
        Me.LabelProgressBottom.Location = New System.Drawing.Point(20, 65)
        Me.LabelProgressBottom.Name = "LabelProgressBottom"
        Me.LabelProgressBottom.Size = New System.Drawing.Size(110, 14)
        Me.LabelProgressBottom.TabIndex = 3
        Me.LabelProgressBottom.Text = "Aggiornamento..."
        '
        'LabelProgressTop
        '
        Me.LabelProgressTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelProgressTop.AutoSize = True
        Me.LabelProgressTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgressTop.ForeColor = System.Drawing.Color.White
        Me.LabelProgressTop.Location = New System.Drawing.Point(17, 12)
        Me.LabelProgressTop.Name = "LabelProgressTop"
        Me.LabelProgressTop.Size = New System.Drawing.Size(152, 14)
        Me.LabelProgressTop.TabIndex = 2
        Me.LabelProgressTop.Text = "(OPERAZIONE IN CORSO)"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.Location = New System.Drawing.Point(21, 34)
        Me.ProgressBar1.MarqueeAnimationSpeed = 60
        Me.ProgressBar1.Minimum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(660, 26)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 1
        Me.ProgressBar1.Value = 30
        '
        'dgwLISTA
        '
        Me.dgwLISTA.AllowUserToAddRows = False
        Me.dgwLISTA.AllowUserToDeleteRows = False
        Me.dgwLISTA.AllowUserToResizeColumns = False
        Me.dgwLISTA.AllowUserToResizeRows = False
        Me.dgwLISTA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.dgwLISTA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgwLISTA.CausesValidation = False
        Me.dgwLISTA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.dgwLISTA.ClipSeparators = ""
        Me.dgwLISTA.ColSel = 0
        Me.dgwLISTA.ColumCount = 0
        Me.dgwLISTA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgwLISTA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgwLISTA.DateFormat = "yyyy/MM/dd"
        Me.dgwLISTA.DecimalSeparator = ","
        Me.dgwLISTA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgwLISTA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgwLISTA.EnableHeadersVisualStyles = False
        Me.dgwLISTA.ExtendLastCol = False
        Me.dgwLISTA.FixedCols = 0
        Me.dgwLISTA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.dgwLISTA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.dgwLISTA.IsNewTable = False
        Me.dgwLISTA.IsOnHeaderClick_AvvisoRiordina = False
        Me.dgwLISTA.LeftCol = 0
        Me.dgwLISTA.Location = New System.Drawing.Point(5, 5)
        Me.dgwLISTA.Name = "dgwLISTA"
        Me.dgwLISTA.NextCurrentCol = -1
        Me.dgwLISTA.NextCurrentRow = -1
        Me.dgwLISTA.OnEnterGoNextCol = True
        Me.dgwLISTA.Row = 0
        Me.dgwLISTA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwLISTA.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgwLISTA.RowHeadersVisible = False
        Me.dgwLISTA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgwLISTA.RowSel = 0
        Me.dgwLISTA.ScrollTrack = True
        Me.dgwLISTA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgwLISTA.SetGridStyle = 7
        Me.dgwLISTA.ShowCellToolTips = False
        Me.dgwLISTA.Size = New System.Drawing.Size(941, 309)
        Me.dgwLISTA.StandardTab = True
        Me.dgwLISTA.StopPaint = False
        Me.dgwLISTA.TabIndex = 19
        '
        'panelTabControl
        '
        Me.panelTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panelTabControl.Controls.Add(Me.panelBottoni)
        Me.panelTabControl.Controls.Add(Me.TabControl1)
        Me.panelTabControl.Location = New System.Drawing.Point(3, 366)
        Me.panelTabControl.Name = "panelTabControl"
        Me.panelTabControl.Size = New System.Drawing.Size(951, 206)
        Me.panelTabControl.TabIndex = 17
        '
        'panelBottoni
        '
        Me.panelBottoni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panelBottoni.Controls.Add(Me.cmdXLS)
        Me.panelBottoni.Controls.Add(Me.Label1)
        Me.panelBottoni.Controls.Add(Me.txtNomeFornitura)
        Me.panelBottoni.Controls.Add(Me.cmdOpenFolderXML)
        Me.panelBottoni.Controls.Add(Me.cmdFirmaFile)
        Me.panelBottoni.Controls.Add(Me.btnCreaFornitura)
        Me.panelBottoni.Controls.Add(Me.cmdExit)
        Me.panelBottoni.Location = New System.Drawing.Point(3, 2)
        Me.panelBottoni.Name = "panelBottoni"
        Me.panelBottoni.Size = New System.Drawing.Size(941, 43)
        Me.panelBottoni.TabIndex = 16
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(806, 6)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(40, 31)
        Me.cmdXLS.TabIndex = 216
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(127, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 11)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Nome fornitura Fatture:"
        '
        'txtNomeFornitura
        '
        Me.txtNomeFornitura.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNomeFornitura.Enabled = False
        Me.txtNomeFornitura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeFornitura.Location = New System.Drawing.Point(128, 14)
        Me.txtNomeFornitura.MaxLength = 50
        Me.txtNomeFornitura.Name = "txtNomeFornitura"
        Me.txtNomeFornitura.ReadOnly = True
        Me.txtNomeFornitura.Size = New System.Drawing.Size(212, 21)
        Me.txtNomeFornitura.TabIndex = 22
        Me.txtNomeFornitura.TabStop = False
        '
        'cmdOpenFolderXML
        '
        Me.cmdOpenFolderXML.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOpenFolderXML.BackColor = System.Drawing.Color.White
        Me.cmdOpenFolderXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenFolderXML.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdOpenFolderXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOpenFolderXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenFolderXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenFolderXML.Image = CType(resources.GetObject("cmdOpenFolderXML.Image"), System.Drawing.Image)
        Me.cmdOpenFolderXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOpenFolderXML.Location = New System.Drawing.Point(582, 6)
        Me.cmdOpenFolderXML.Name = "cmdOpenFolderXML"
        Me.cmdOpenFolderXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenFolderXML.Size = New System.Drawing.Size(193, 31)
        Me.cmdOpenFolderXML.TabIndex = 20
        Me.cmdOpenFolderXML.Text = "Open Folder XML"
        Me.cmdOpenFolderXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOpenFolderXML.UseVisualStyleBackColor = False
        '
        'cmdFirmaFile
        '
        Me.cmdFirmaFile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdFirmaFile.BackColor = System.Drawing.Color.White
        Me.cmdFirmaFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFirmaFile.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdFirmaFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFirmaFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFirmaFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFirmaFile.Image = CType(resources.GetObject("cmdFirmaFile.Image"), System.Drawing.Image)
        Me.cmdFirmaFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFirmaFile.Location = New System.Drawing.Point(483, 6)
        Me.cmdFirmaFile.Name = "cmdFirmaFile"
        Me.cmdFirmaFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFirmaFile.Size = New System.Drawing.Size(77, 31)
        Me.cmdFirmaFile.TabIndex = 19
        Me.cmdFirmaFile.Text = "Firma"
        Me.cmdFirmaFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFirmaFile.UseVisualStyleBackColor = False
        Me.cmdFirmaFile.Visible = False
        '
        'btnCreaFornitura
        '
        Me.btnCreaFornitura.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCreaFornitura.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCreaFornitura.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnCreaFornitura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreaFornitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreaFornitura.ForeColor = System.Drawing.Color.White
        Me.btnCreaFornitura.Image = CType(resources.GetObject("btnCreaFornitura.Image"), System.Drawing.Image)
        Me.btnCreaFornitura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreaFornitura.Location = New System.Drawing.Point(5, 8)
        Me.btnCreaFornitura.Name = "btnCreaFornitura"
        Me.btnCreaFornitura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCreaFornitura.Size = New System.Drawing.Size(112, 27)
        Me.btnCreaFornitura.TabIndex = 18
        Me.btnCreaFornitura.Text = "Crea Xml"
        Me.btnCreaFornitura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCreaFornitura.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(852, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(77, 31)
        Me.cmdExit.TabIndex = 15
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 47)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(945, 159)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.chkShowEscluse)
        Me.TabPage1.Controls.Add(Me.cbSelAll)
        Me.TabPage1.Controls.Add(Me.chkAnalitico)
        Me.TabPage1.Controls.Add(Me.chkMostraSenzaFornitura)
        Me.TabPage1.Controls.Add(Me.btnLoadData)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(937, 133)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Fatture"
        '
        'chkShowEscluse
        '
        Me.chkShowEscluse.AutoSize = True
        Me.chkShowEscluse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowEscluse.Location = New System.Drawing.Point(538, 47)
        Me.chkShowEscluse.Name = "chkShowEscluse"
        Me.chkShowEscluse.Size = New System.Drawing.Size(145, 17)
        Me.chkShowEscluse.TabIndex = 39
        Me.chkShowEscluse.Text = "Mostra anche escluse"
        Me.chkShowEscluse.UseVisualStyleBackColor = True
        '
        'cbSelAll
        '
        Me.cbSelAll.AutoSize = True
        Me.cbSelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSelAll.Location = New System.Drawing.Point(538, 65)
        Me.cbSelAll.Name = "cbSelAll"
        Me.cbSelAll.Size = New System.Drawing.Size(98, 17)
        Me.cbSelAll.TabIndex = 38
        Me.cbSelAll.Text = "Seleziona tutto"
        Me.cbSelAll.UseVisualStyleBackColor = True
        '
        'chkAnalitico
        '
        Me.chkAnalitico.AutoSize = True
        Me.chkAnalitico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnalitico.Location = New System.Drawing.Point(538, 28)
        Me.chkAnalitico.Name = "chkAnalitico"
        Me.chkAnalitico.Size = New System.Drawing.Size(136, 17)
        Me.chkAnalitico.TabIndex = 37
        Me.chkAnalitico.Text = "Mostra in dettaglio"
        Me.chkAnalitico.UseVisualStyleBackColor = True
        '
        'chkMostraSenzaFornitura
        '
        Me.chkMostraSenzaFornitura.AutoSize = True
        Me.chkMostraSenzaFornitura.Checked = True
        Me.chkMostraSenzaFornitura.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMostraSenzaFornitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostraSenzaFornitura.Location = New System.Drawing.Point(538, 10)
        Me.chkMostraSenzaFornitura.Name = "chkMostraSenzaFornitura"
        Me.chkMostraSenzaFornitura.Size = New System.Drawing.Size(253, 17)
        Me.chkMostraSenzaFornitura.TabIndex = 36
        Me.chkMostraSenzaFornitura.Text = "Mostra solo senza fornitura precedente"
        Me.chkMostraSenzaFornitura.UseVisualStyleBackColor = True
        '
        'btnLoadData
        '
        Me.btnLoadData.BackColor = System.Drawing.Color.White
        Me.btnLoadData.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnLoadData.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnLoadData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLoadData.Image = CType(resources.GetObject("btnLoadData.Image"), System.Drawing.Image)
        Me.btnLoadData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadData.Location = New System.Drawing.Point(538, 84)
        Me.btnLoadData.Name = "btnLoadData"
        Me.btnLoadData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnLoadData.Size = New System.Drawing.Size(170, 37)
        Me.btnLoadData.TabIndex = 35
        Me.btnLoadData.Text = "Carica Selezione"
        Me.btnLoadData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLoadData.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkFVImportate)
        Me.Panel1.Controls.Add(Me.RB_REGISTRO4)
        Me.Panel1.Controls.Add(Me.RB_REGISTRO3)
        Me.Panel1.Controls.Add(Me.RB_REGISTRO2)
        Me.Panel1.Controls.Add(Me.RB_REGISTRO1)
        Me.Panel1.Location = New System.Drawing.Point(6, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(274, 126)
        Me.Panel1.TabIndex = 34
        '
        'chkFVImportate
        '
        Me.chkFVImportate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFVImportate.Location = New System.Drawing.Point(10, 101)
        Me.chkFVImportate.Name = "chkFVImportate"
        Me.chkFVImportate.Size = New System.Drawing.Size(253, 21)
        Me.chkFVImportate.TabIndex = 4
        Me.chkFVImportate.Text = "Fatture Importate"
        Me.chkFVImportate.UseVisualStyleBackColor = True
        '
        'RB_REGISTRO4
        '
        Me.RB_REGISTRO4.AutoSize = True
        Me.RB_REGISTRO4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_REGISTRO4.Location = New System.Drawing.Point(10, 77)
        Me.RB_REGISTRO4.Name = "RB_REGISTRO4"
        Me.RB_REGISTRO4.Size = New System.Drawing.Size(86, 20)
        Me.RB_REGISTRO4.TabIndex = 3
        Me.RB_REGISTRO4.Text = "Parcelle"
        Me.RB_REGISTRO4.UseVisualStyleBackColor = True
        '
        'RB_REGISTRO3
        '
        Me.RB_REGISTRO3.AutoSize = True
        Me.RB_REGISTRO3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_REGISTRO3.Location = New System.Drawing.Point(10, 54)
        Me.RB_REGISTRO3.Name = "RB_REGISTRO3"
        Me.RB_REGISTRO3.Size = New System.Drawing.Size(86, 20)
        Me.RB_REGISTRO3.TabIndex = 2
        Me.RB_REGISTRO3.Text = "Sospesi"
        Me.RB_REGISTRO3.UseVisualStyleBackColor = True
        '
        'RB_REGISTRO2
        '
        Me.RB_REGISTRO2.AutoSize = True
        Me.RB_REGISTRO2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_REGISTRO2.Location = New System.Drawing.Point(10, 30)
        Me.RB_REGISTRO2.Name = "RB_REGISTRO2"
        Me.RB_REGISTRO2.Size = New System.Drawing.Size(86, 20)
        Me.RB_REGISTRO2.TabIndex = 1
        Me.RB_REGISTRO2.Text = "Vendite"
        Me.RB_REGISTRO2.UseVisualStyleBackColor = True
        '
        'RB_REGISTRO1
        '
        Me.RB_REGISTRO1.AutoSize = True
        Me.RB_REGISTRO1.Checked = True
        Me.RB_REGISTRO1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_REGISTRO1.Location = New System.Drawing.Point(10, 5)
        Me.RB_REGISTRO1.Name = "RB_REGISTRO1"
        Me.RB_REGISTRO1.Size = New System.Drawing.Size(86, 20)
        Me.RB_REGISTRO1.TabIndex = 0
        Me.RB_REGISTRO1.TabStop = True
        Me.RB_REGISTRO1.Text = "Passive"
        Me.RB_REGISTRO1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DateTimePickerEnd)
        Me.GroupBox1.Controls.Add(Me.DateTimePickerStart)
        Me.GroupBox1.Location = New System.Drawing.Point(296, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(226, 115)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(7, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Fine Range"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(7, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Inizio Range"
        '
        'DateTimePickerEnd
        '
        Me.DateTimePickerEnd.Location = New System.Drawing.Point(6, 78)
        Me.DateTimePickerEnd.Name = "DateTimePickerEnd"
        Me.DateTimePickerEnd.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePickerEnd.TabIndex = 31
        '
        'DateTimePickerStart
        '
        Me.DateTimePickerStart.Location = New System.Drawing.Point(6, 32)
        Me.DateTimePickerStart.Name = "DateTimePickerStart"
        Me.DateTimePickerStart.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePickerStart.TabIndex = 30
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.btnUncheckedAll)
        Me.TabPage2.Controls.Add(Me.chkSelPerNumero)
        Me.TabPage2.Controls.Add(Me.GB_SelNumero)
        Me.TabPage2.Controls.Add(Me.btnApplicaSelezione)
        Me.TabPage2.Controls.Add(Me.chkSelPerData)
        Me.TabPage2.Controls.Add(Me.gbSelezionePerData)
        Me.TabPage2.Controls.Add(Me.chkSelNoGenerati)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(937, 133)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Selezione Dati"
        '
        'btnUncheckedAll
        '
        Me.btnUncheckedAll.BackColor = System.Drawing.Color.White
        Me.btnUncheckedAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUncheckedAll.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnUncheckedAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUncheckedAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUncheckedAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUncheckedAll.Image = CType(resources.GetObject("btnUncheckedAll.Image"), System.Drawing.Image)
        Me.btnUncheckedAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckedAll.Location = New System.Drawing.Point(694, 42)
        Me.btnUncheckedAll.Name = "btnUncheckedAll"
        Me.btnUncheckedAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUncheckedAll.Size = New System.Drawing.Size(122, 37)
        Me.btnUncheckedAll.TabIndex = 39
        Me.btnUncheckedAll.Text = "Deseleziona"
        Me.btnUncheckedAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUncheckedAll.UseVisualStyleBackColor = False
        '
        'chkSelPerNumero
        '
        Me.chkSelPerNumero.AutoSize = True
        Me.chkSelPerNumero.Location = New System.Drawing.Point(247, 10)
        Me.chkSelPerNumero.Name = "chkSelPerNumero"
        Me.chkSelPerNumero.Size = New System.Drawing.Size(184, 17)
        Me.chkSelPerNumero.TabIndex = 38
        Me.chkSelPerNumero.Text = "Selezione per Intervallo Numero"
        Me.chkSelPerNumero.UseVisualStyleBackColor = True
        '
        'GB_SelNumero
        '
        Me.GB_SelNumero.Controls.Add(Me.txtSelNumeroEND)
        Me.GB_SelNumero.Controls.Add(Me.txtSelNumeroINI)
        Me.GB_SelNumero.Controls.Add(Me.Label4)
        Me.GB_SelNumero.Controls.Add(Me.Label5)
        Me.GB_SelNumero.Enabled = False
        Me.GB_SelNumero.Location = New System.Drawing.Point(242, 33)
        Me.GB_SelNumero.Name = "GB_SelNumero"
        Me.GB_SelNumero.Size = New System.Drawing.Size(160, 94)
        Me.GB_SelNumero.TabIndex = 37
        Me.GB_SelNumero.TabStop = False
        '
        'txtSelNumeroEND
        '
        Me.txtSelNumeroEND.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelNumeroEND.Location = New System.Drawing.Point(6, 67)
        Me.txtSelNumeroEND.MaxLength = 10
        Me.txtSelNumeroEND.Name = "txtSelNumeroEND"
        Me.txtSelNumeroEND.Size = New System.Drawing.Size(96, 21)
        Me.txtSelNumeroEND.TabIndex = 35
        '
        'txtSelNumeroINI
        '
        Me.txtSelNumeroINI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelNumeroINI.Location = New System.Drawing.Point(6, 29)
        Me.txtSelNumeroINI.MaxLength = 10
        Me.txtSelNumeroINI.Name = "txtSelNumeroINI"
        Me.txtSelNumeroINI.Size = New System.Drawing.Size(96, 21)
        Me.txtSelNumeroINI.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(7, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "a:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(7, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Intervallo Numeri Protocollo:"
        '
        'btnApplicaSelezione
        '
        Me.btnApplicaSelezione.BackColor = System.Drawing.Color.White
        Me.btnApplicaSelezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnApplicaSelezione.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnApplicaSelezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplicaSelezione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplicaSelezione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnApplicaSelezione.Image = CType(resources.GetObject("btnApplicaSelezione.Image"), System.Drawing.Image)
        Me.btnApplicaSelezione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApplicaSelezione.Location = New System.Drawing.Point(665, 90)
        Me.btnApplicaSelezione.Name = "btnApplicaSelezione"
        Me.btnApplicaSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnApplicaSelezione.Size = New System.Drawing.Size(151, 37)
        Me.btnApplicaSelezione.TabIndex = 36
        Me.btnApplicaSelezione.Text = "Applica Selezione"
        Me.btnApplicaSelezione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnApplicaSelezione.UseVisualStyleBackColor = False
        '
        'chkSelPerData
        '
        Me.chkSelPerData.AutoSize = True
        Me.chkSelPerData.Location = New System.Drawing.Point(12, 10)
        Me.chkSelPerData.Name = "chkSelPerData"
        Me.chkSelPerData.Size = New System.Drawing.Size(128, 17)
        Me.chkSelPerData.TabIndex = 35
        Me.chkSelPerData.Text = "Selezione per Data"
        Me.chkSelPerData.UseVisualStyleBackColor = True
        '
        'gbSelezionePerData
        '
        Me.gbSelezionePerData.Controls.Add(Me.Label2)
        Me.gbSelezionePerData.Controls.Add(Me.Label3)
        Me.gbSelezionePerData.Controls.Add(Me.dtPickerSel_END)
        Me.gbSelezionePerData.Controls.Add(Me.dtPickerSel_INI)
        Me.gbSelezionePerData.Enabled = False
        Me.gbSelezionePerData.Location = New System.Drawing.Point(6, 33)
        Me.gbSelezionePerData.Name = "gbSelezionePerData"
        Me.gbSelezionePerData.Size = New System.Drawing.Size(217, 94)
        Me.gbSelezionePerData.TabIndex = 34
        Me.gbSelezionePerData.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(7, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "a:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(7, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Intervallo Date:"
        '
        'dtPickerSel_END
        '
        Me.dtPickerSel_END.Location = New System.Drawing.Point(6, 69)
        Me.dtPickerSel_END.Name = "dtPickerSel_END"
        Me.dtPickerSel_END.Size = New System.Drawing.Size(200, 20)
        Me.dtPickerSel_END.TabIndex = 31
        '
        'dtPickerSel_INI
        '
        Me.dtPickerSel_INI.Location = New System.Drawing.Point(6, 26)
        Me.dtPickerSel_INI.Name = "dtPickerSel_INI"
        Me.dtPickerSel_INI.Size = New System.Drawing.Size(200, 20)
        Me.dtPickerSel_INI.TabIndex = 30
        '
        'chkSelNoGenerati
        '
        Me.chkSelNoGenerati.AutoSize = True
        Me.chkSelNoGenerati.Location = New System.Drawing.Point(462, 10)
        Me.chkSelNoGenerati.Name = "chkSelNoGenerati"
        Me.chkSelNoGenerati.Size = New System.Drawing.Size(250, 17)
        Me.chkSelNoGenerati.TabIndex = 0
        Me.chkSelNoGenerati.Text = "Seleziona Solo Passive ancora non Generate"
        Me.chkSelNoGenerati.UseVisualStyleBackColor = True
        '
        'panelTop
        '
        Me.panelTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.panelTop.Controls.Add(Me.LabelTop)
        Me.panelTop.ForeColor = System.Drawing.Color.Black
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(954, 37)
        Me.panelTop.TabIndex = 11
        '
        'LabelTop
        '
        Me.LabelTop.AutoSize = True
        Me.LabelTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTop.ForeColor = System.Drawing.Color.Black
        Me.LabelTop.Location = New System.Drawing.Point(5, 4)
        Me.LabelTop.Name = "LabelTop"
        Me.LabelTop.Size = New System.Drawing.Size(80, 19)
        Me.LabelTop.TabIndex = 0
        Me.LabelTop.Text = "Label1"
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "")
        Me.imgList.Images.SetKeyName(1, "")
        '
        'frm_FTE_GeneraFornitura
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(960, 584)
        Me.Controls.Add(Me.panelBigRight)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_FTE_GeneraFornitura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_FTE_GeneraFornitura"
        Me.panelBigRight.ResumeLayout(False)
        Me.panelGriglia.ResumeLayout(False)
        Me.PanelProgressBar.ResumeLayout(False)
        Me.PanelProgressBar.PerformLayout()
        CType(Me.dgwLISTA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTabControl.ResumeLayout(False)
        Me.panelBottoni.ResumeLayout(False)
        Me.panelBottoni.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GB_SelNumero.ResumeLayout(False)
        Me.GB_SelNumero.PerformLayout()
        Me.gbSelezionePerData.ResumeLayout(False)
        Me.gbSelezionePerData.PerformLayout()
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents _components As System.ComponentModel.Container
End Class
End Namespace
