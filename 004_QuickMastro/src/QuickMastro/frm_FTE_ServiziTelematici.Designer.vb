Namespace QuickMastro
Partial Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FTE_ServiziTelematici))
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panelMain = New System.Windows.Forms.Panel()
        Me.panelBigLeft = New System.Windows.Forms.Panel()
        Me.TreeViewForniture = New System.Windows.Forms.TreeView()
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
        Me.lblTotBolli = New System.Windows.Forms.Label()
        Me.PanelGeneraInvio = New System.Windows.Forms.Panel()
        Me.btnAggiorna = New System.Windows.Forms.Button()
        Me.btnGeneraFornitura = New System.Windows.Forms.Button()
        Me.btnInviaFornitura = New System.Windows.Forms.Button()
        Me.Label_3 = New System.Windows.Forms.Label()
        Me.Label_2 = New System.Windows.Forms.Label()
        Me.Label_1 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblTotaleFatture = New System.Windows.Forms.Label()
        Me.btnPDF = New System.Windows.Forms.Button()
        Me.cmdStampa = New System.Windows.Forms.Button()
        Me.cmdExportXML = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageMain = New System.Windows.Forms.TabPage()
        Me.pictureClip = New System.Windows.Forms.PictureBox()
        Me.PanelCodiceDestinatario = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelCodDest = New System.Windows.Forms.Label()
        Me.chkTestMode = New System.Windows.Forms.CheckBox()
        Me.PanelBanda = New System.Windows.Forms.Panel()
        Me.lblBarraFREE = New System.Windows.Forms.Label()
        Me.lblLastAccess = New System.Windows.Forms.Label()
        Me.lblMBRimasti = New System.Windows.Forms.Label()
        Me.lblMBDisponibili = New System.Windows.Forms.Label()
        Me.lblMBUsed = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblBarraWARNING = New System.Windows.Forms.Label()
        Me.lblBarraUSED = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBarraBianca = New System.Windows.Forms.Label()
        Me.TabPageFiltro = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkNOTD01 = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFiltroImporto2 = New mrTextbox.mrTextbox()
        Me.txtFiltroImporto1 = New mrTextbox.mrTextbox()
        Me.lblIntervallo = New System.Windows.Forms.Label()
        Me.lblFiltroCedCessionario = New System.Windows.Forms.Label()
        Me.txtFiltroCessionario = New System.Windows.Forms.TextBox()
        Me.chkHideEsitoZIP = New System.Windows.Forms.CheckBox()
        Me.chkReg4 = New System.Windows.Forms.CheckBox()
        Me.chkReg3 = New System.Windows.Forms.CheckBox()
        Me.chkReg2 = New System.Windows.Forms.CheckBox()
        Me.chkReg1 = New System.Windows.Forms.CheckBox()
        Me.chkHideEsitoNS = New System.Windows.Forms.CheckBox()
        Me.chkHideEsitoNMC = New System.Windows.Forms.CheckBox()
        Me.chkHideEsitoRC = New System.Windows.Forms.CheckBox()
        Me.DTPFiltroEND = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DTPFiltroINI = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkHideEsitate = New System.Windows.Forms.CheckBox()
        Me.chkHideSent = New System.Windows.Forms.CheckBox()
        Me.cmdApplicaFiltro = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFiltroIdSDI = New System.Windows.Forms.TextBox()
        Me.TabPageEsito = New System.Windows.Forms.TabPage()
        Me.WebView1 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.dgwListaFilesEsiti = New UC_FLEXGRID.UC_DataGridView()
        Me.TabFunzioniSpeciali = New System.Windows.Forms.TabPage()
        Me.btnImportaEsiti = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkShowPassword = New System.Windows.Forms.CheckBox()
        Me.btnCambioPassword = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNewPassword2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNewPassword1 = New System.Windows.Forms.TextBox()
        Me.btnResetSpeedFiles = New System.Windows.Forms.Button()
        Me.PanelLogin = New System.Windows.Forms.Panel()
        Me.btnResetPassword = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.cmdRicreaEsitiZIP = New System.Windows.Forms.Button()
        Me.btnScaricaEsitiNextYear = New System.Windows.Forms.Button()
        Me.btnRipristinoArchivi = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodiceSblocco = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DateTimePickerEnd = New mrTextbox.mrTextbox()
        Me.DateTimePickerStart = New mrTextbox.mrTextbox()
        Me.chkScaricaTutto = New System.Windows.Forms.CheckBox()
        Me.btnExtraCheck = New System.Windows.Forms.Button()
        Me.btnDeleteSel = New System.Windows.Forms.Button()
        Me.TabPageLegenda = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.LabelTop = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.Components)
        Me.panelMain.SuspendLayout()
        Me.panelBigLeft.SuspendLayout()
        Me.panelBigRight.SuspendLayout()
        Me.panelGriglia.SuspendLayout()
        Me.PanelProgressBar.SuspendLayout()
        CType(Me.dgwLISTA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTabControl.SuspendLayout()
        Me.panelBottoni.SuspendLayout()
        Me.PanelGeneraInvio.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageMain.SuspendLayout()
        CType(Me.pictureClip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCodiceDestinatario.SuspendLayout()
        Me.PanelBanda.SuspendLayout()
        Me.TabPageFiltro.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPageEsito.SuspendLayout()
        CType(Me.WebView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgwListaFilesEsiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabFunzioniSpeciali.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelLogin.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPageLegenda.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelMain
        '
        Me.panelMain.Controls.Add(Me.panelBigLeft)
        Me.panelMain.Controls.Add(Me.panelBigRight)
        Me.panelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMain.Location = New System.Drawing.Point(0, 0)
        Me.panelMain.Name = "panelMain"
        Me.panelMain.Size = New System.Drawing.Size(1365, 608)
        Me.panelMain.TabIndex = 16
        '
        'panelBigLeft
        '
        Me.panelBigLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panelBigLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelBigLeft.Controls.Add(Me.TreeViewForniture)
        Me.panelBigLeft.Location = New System.Drawing.Point(4, 5)
        Me.panelBigLeft.Name = "panelBigLeft"
        Me.panelBigLeft.Padding = New System.Windows.Forms.Padding(5)
        Me.panelBigLeft.Size = New System.Drawing.Size(165, 591)
        Me.panelBigLeft.TabIndex = 8
        '
        'TreeViewForniture
        '
        Me.TreeViewForniture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewForniture.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeViewForniture.HideSelection = False
        Me.TreeViewForniture.Location = New System.Drawing.Point(5, 5)
        Me.TreeViewForniture.Margin = New System.Windows.Forms.Padding(5)
        Me.TreeViewForniture.Name = "TreeViewForniture"
        Me.TreeViewForniture.Size = New System.Drawing.Size(153, 579)
        Me.TreeViewForniture.TabIndex = 0
        '
        'panelBigRight
        '
        Me.panelBigRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelBigRight.Controls.Add(Me.panelGriglia)
        Me.panelBigRight.Controls.Add(Me.panelTabControl)
        Me.panelBigRight.Controls.Add(Me.panelTop)
        Me.panelBigRight.Location = New System.Drawing.Point(173, 5)
        Me.panelBigRight.Name = "panelBigRight"
        Me.panelBigRight.Size = New System.Drawing.Size(1187, 598)
        Me.panelBigRight.TabIndex = 7
        '
        'panelGriglia
        '
        Me.panelGriglia.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelGriglia.Controls.Add(Me.PanelProgressBar)
        Me.panelGriglia.Controls.Add(Me.dgwLISTA)
        Me.panelGriglia.Location = New System.Drawing.Point(1, 32)
        Me.panelGriglia.Name = "panelGriglia"
        Me.panelGriglia.Padding = New System.Windows.Forms.Padding(3)
        Me.panelGriglia.Size = New System.Drawing.Size(1181, 277)
        Me.panelGriglia.TabIndex = 12
        '
        'PanelProgressBar
        '
        Me.PanelProgressBar.BackColor = System.Drawing.Color.DarkSlateGray
        Me.PanelProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressBottom)
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressTop)
        Me.PanelProgressBar.Controls.Add(Me.ProgressBar1)
        Me.PanelProgressBar.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelProgressBar.Location = New System.Drawing.Point(127, 116)
        Me.PanelProgressBar.Name = "PanelProgressBar"
        Me.PanelProgressBar.Size = New System.Drawing.Size(700, 86)
        Me.PanelProgressBar.TabIndex = 17
        Me.PanelProgressBar.Visible = False
        '
        'LabelProgressBottom
        '
        Me.LabelProgressBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelProgressBottom.AutoSize = True
        Me.LabelProgressBottom.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgressBottom.ForeColor = System.Drawing.Color.White
        Me.LabelProgressBottom.Location = New System.Drawing.Point(18, 57)
        Me.LabelProgressBottom.Name = "LabelProgressBottom"
        Me.LabelProgressBottom.Size = New System.Drawing.Size(100, 16)
        Me.LabelProgressBottom.TabIndex = 3
        Me.LabelProgressBottom.Text = "Attesa Server...."
        '
        'LabelProgressTop
        '
        Me.LabelProgressTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelProgressTop.AutoSize = True
        Me.LabelProgressTop.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgressTop.ForeColor = System.Drawing.Color.White
        Me.LabelProgressTop.Location = New System.Drawing.Point(18, 12)
        Me.LabelProgressTop.Name = "LabelProgressTop"
        Me.LabelProgressTop.Size = New System.Drawing.Size(145, 16)
        Me.LabelProgressTop.TabIndex = 2
        Me.LabelProgressTop.Text = "Creazione Fatture.."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.BackColor = System.Drawing.Color.LightSlateGray
        Me.ProgressBar1.Location = New System.Drawing.Point(21, 32)
        Me.ProgressBar1.MarqueeAnimationSpeed = 60
        Me.ProgressBar1.Minimum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(660, 22)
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
        Me.dgwLISTA.BackColorFixed = System.Drawing.Color.Gainsboro
        Me.dgwLISTA.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgwLISTA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgwLISTA.CausesValidation = False
        Me.dgwLISTA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.dgwLISTA.ClipSeparators = ""
        Me.dgwLISTA.ColSel = 0
        Me.dgwLISTA.ColumCount = 0
        Me.dgwLISTA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.NavajoWhite
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle46.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle46.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwLISTA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle46
        Me.dgwLISTA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgwLISTA.DecimalSeparator = ","
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwLISTA.DefaultCellStyle = DataGridViewCellStyle47
        Me.dgwLISTA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgwLISTA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgwLISTA.EnableHeadersVisualStyles = False
        Me.dgwLISTA.ExtendLastCol = False
        Me.dgwLISTA.FixedCols = 0
        Me.dgwLISTA.ForeColorFixed = System.Drawing.Color.Gainsboro
        Me.dgwLISTA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.dgwLISTA.IsNewTable = False
        Me.dgwLISTA.IsOnHeaderClick_AvvisoRiordina = False
        Me.dgwLISTA.LeftCol = 0
        Me.dgwLISTA.Location = New System.Drawing.Point(3, 3)
        Me.dgwLISTA.Name = "dgwLISTA"
        Me.dgwLISTA.NextCurrentCol = -1
        Me.dgwLISTA.NextCurrentRow = -1
        Me.dgwLISTA.OnEnterGoNextCol = True
        Me.dgwLISTA.ReadOnly = True
        Me.dgwLISTA.Row = 0
        Me.dgwLISTA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwLISTA.RowHeadersDefaultCellStyle = DataGridViewCellStyle48
        Me.dgwLISTA.RowHeadersVisible = False
        Me.dgwLISTA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgwLISTA.RowSel = 0
        Me.dgwLISTA.ScrollTrack = True
        Me.dgwLISTA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgwLISTA.SetGridStyle = 7
        Me.dgwLISTA.ShowCellToolTips = False
        Me.dgwLISTA.Size = New System.Drawing.Size(1175, 271)
        Me.dgwLISTA.StandardTab = True
        Me.dgwLISTA.StopPaint = False
        Me.dgwLISTA.TabIndex = 3
        '
        'panelTabControl
        '
        Me.panelTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelTabControl.Controls.Add(Me.panelBottoni)
        Me.panelTabControl.Controls.Add(Me.TabControl1)
        Me.panelTabControl.Location = New System.Drawing.Point(3, 195)
        Me.panelTabControl.Name = "panelTabControl"
        Me.panelTabControl.Size = New System.Drawing.Size(1181, 400)
        Me.panelTabControl.TabIndex = 17
        '
        'panelBottoni
        '
        Me.panelBottoni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panelBottoni.Controls.Add(Me.cmdXLS)
        Me.panelBottoni.Controls.Add(Me.lblTotBolli)
        Me.panelBottoni.Controls.Add(Me.PanelGeneraInvio)
        Me.panelBottoni.Controls.Add(Me.lblTotaleFatture)
        Me.panelBottoni.Controls.Add(Me.btnPDF)
        Me.panelBottoni.Controls.Add(Me.cmdStampa)
        Me.panelBottoni.Controls.Add(Me.cmdExportXML)
        Me.panelBottoni.Controls.Add(Me.cmdExit)
        Me.panelBottoni.Location = New System.Drawing.Point(3, 115)
        Me.panelBottoni.Name = "panelBottoni"
        Me.panelBottoni.Size = New System.Drawing.Size(1145, 67)
        Me.panelBottoni.TabIndex = 16
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(729, 5)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(40, 36)
        Me.cmdXLS.TabIndex = 215
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'lblTotBolli
        '
        Me.lblTotBolli.BackColor = System.Drawing.Color.White
        Me.lblTotBolli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotBolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotBolli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotBolli.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotBolli.ForeColor = System.Drawing.Color.Black
        Me.lblTotBolli.Location = New System.Drawing.Point(1016, 45)
        Me.lblTotBolli.Name = "lblTotBolli"
        Me.lblTotBolli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotBolli.Size = New System.Drawing.Size(121, 18)
        Me.lblTotBolli.TabIndex = 214
        Me.lblTotBolli.Text = "0 €"
        Me.lblTotBolli.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelGeneraInvio
        '
        Me.PanelGeneraInvio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelGeneraInvio.Controls.Add(Me.btnAggiorna)
        Me.PanelGeneraInvio.Controls.Add(Me.btnGeneraFornitura)
        Me.PanelGeneraInvio.Controls.Add(Me.btnInviaFornitura)
        Me.PanelGeneraInvio.Controls.Add(Me.Label_3)
        Me.PanelGeneraInvio.Controls.Add(Me.Label_2)
        Me.PanelGeneraInvio.Controls.Add(Me.Label_1)
        Me.PanelGeneraInvio.Controls.Add(Me.Label24)
        Me.PanelGeneraInvio.Location = New System.Drawing.Point(1, 0)
        Me.PanelGeneraInvio.Name = "PanelGeneraInvio"
        Me.PanelGeneraInvio.Size = New System.Drawing.Size(489, 67)
        Me.PanelGeneraInvio.TabIndex = 213
        '
        'btnAggiorna
        '
        Me.btnAggiorna.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAggiorna.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAggiorna.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnAggiorna.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAggiorna.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAggiorna.ForeColor = System.Drawing.Color.White
        Me.btnAggiorna.Image = CType(resources.GetObject("btnAggiorna.Image"), System.Drawing.Image)
        Me.btnAggiorna.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAggiorna.Location = New System.Drawing.Point(344, 4)
        Me.btnAggiorna.Name = "btnAggiorna"
        Me.btnAggiorna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAggiorna.Size = New System.Drawing.Size(137, 36)
        Me.btnAggiorna.TabIndex = 16
        Me.btnAggiorna.Text = "Aggiorna file"
        Me.btnAggiorna.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAggiorna.UseVisualStyleBackColor = False
        '
        'btnGeneraFornitura
        '
        Me.btnGeneraFornitura.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnGeneraFornitura.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnGeneraFornitura.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnGeneraFornitura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeneraFornitura.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGeneraFornitura.ForeColor = System.Drawing.Color.White
        Me.btnGeneraFornitura.Image = CType(resources.GetObject("btnGeneraFornitura.Image"), System.Drawing.Image)
        Me.btnGeneraFornitura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGeneraFornitura.Location = New System.Drawing.Point(46, 4)
        Me.btnGeneraFornitura.Name = "btnGeneraFornitura"
        Me.btnGeneraFornitura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnGeneraFornitura.Size = New System.Drawing.Size(83, 36)
        Me.btnGeneraFornitura.TabIndex = 18
        Me.btnGeneraFornitura.Text = "Genera"
        Me.btnGeneraFornitura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGeneraFornitura.UseVisualStyleBackColor = False
        '
        'btnInviaFornitura
        '
        Me.btnInviaFornitura.BackColor = System.Drawing.Color.White
        Me.btnInviaFornitura.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnInviaFornitura.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnInviaFornitura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInviaFornitura.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInviaFornitura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnInviaFornitura.Image = CType(resources.GetObject("btnInviaFornitura.Image"), System.Drawing.Image)
        Me.btnInviaFornitura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInviaFornitura.Location = New System.Drawing.Point(179, 4)
        Me.btnInviaFornitura.Name = "btnInviaFornitura"
        Me.btnInviaFornitura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnInviaFornitura.Size = New System.Drawing.Size(110, 36)
        Me.btnInviaFornitura.TabIndex = 19
        Me.btnInviaFornitura.Text = "Invia"
        Me.btnInviaFornitura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInviaFornitura.UseVisualStyleBackColor = False
        '
        'Label_3
        '
        Me.Label_3.AutoSize = True
        Me.Label_3.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_3.ForeColor = System.Drawing.Color.Maroon
        Me.Label_3.Location = New System.Drawing.Point(304, 10)
        Me.Label_3.Name = "Label_3"
        Me.Label_3.Size = New System.Drawing.Size(40, 23)
        Me.Label_3.TabIndex = 23
        Me.Label_3.Text = "------"
        '
        'Label_2
        '
        Me.Label_2.AutoSize = True
        Me.Label_2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_2.ForeColor = System.Drawing.Color.Maroon
        Me.Label_2.Location = New System.Drawing.Point(140, 10)
        Me.Label_2.Name = "Label_2"
        Me.Label_2.Size = New System.Drawing.Size(40, 23)
        Me.Label_2.TabIndex = 22
        Me.Label_2.Text = "------"
        '
        'Label_1
        '
        Me.Label_1.AutoSize = True
        Me.Label_1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_1.ForeColor = System.Drawing.Color.Maroon
        Me.Label_1.Location = New System.Drawing.Point(7, 10)
        Me.Label_1.Name = "Label_1"
        Me.Label_1.Size = New System.Drawing.Size(40, 23)
        Me.Label_1.TabIndex = 21
        Me.Label_1.Text = "------"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(6, 45)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(476, 17)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "Esportazioni dati nella cartella Export del programma per Fase 1,2,3."
        '
        'lblTotaleFatture
        '
        Me.lblTotaleFatture.BackColor = System.Drawing.Color.White
        Me.lblTotaleFatture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotaleFatture.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotaleFatture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotaleFatture.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotaleFatture.ForeColor = System.Drawing.Color.Black
        Me.lblTotaleFatture.Location = New System.Drawing.Point(972, 14)
        Me.lblTotaleFatture.Name = "lblTotaleFatture"
        Me.lblTotaleFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotaleFatture.Size = New System.Drawing.Size(165, 27)
        Me.lblTotaleFatture.TabIndex = 212
        Me.lblTotaleFatture.Text = "0 €"
        Me.lblTotaleFatture.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPDF
        '
        Me.btnPDF.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPDF.BackColor = System.Drawing.Color.White
        Me.btnPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPDF.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPDF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPDF.Image = CType(resources.GetObject("btnPDF.Image"), System.Drawing.Image)
        Me.btnPDF.Location = New System.Drawing.Point(684, 5)
        Me.btnPDF.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPDF.Size = New System.Drawing.Size(40, 36)
        Me.btnPDF.TabIndex = 211
        Me.btnPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPDF.UseVisualStyleBackColor = False
        '
        'cmdStampa
        '
        Me.cmdStampa.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdStampa.BackColor = System.Drawing.Color.White
        Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampa.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampa.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
        Me.cmdStampa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStampa.Location = New System.Drawing.Point(775, 5)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampa.Size = New System.Drawing.Size(73, 36)
        Me.cmdStampa.TabIndex = 21
        Me.cmdStampa.Text = "Stampa"
        Me.cmdStampa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStampa.UseVisualStyleBackColor = False
        '
        'cmdExportXML
        '
        Me.cmdExportXML.BackColor = System.Drawing.Color.White
        Me.cmdExportXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExportXML.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdExportXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExportXML.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExportXML.Image = CType(resources.GetObject("cmdExportXML.Image"), System.Drawing.Image)
        Me.cmdExportXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExportXML.Location = New System.Drawing.Point(526, 5)
        Me.cmdExportXML.Name = "cmdExportXML"
        Me.cmdExportXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExportXML.Size = New System.Drawing.Size(136, 36)
        Me.cmdExportXML.TabIndex = 20
        Me.cmdExportXML.Text = "Esporta XML"
        Me.cmdExportXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExportXML.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(896, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(70, 36)
        Me.cmdExit.TabIndex = 15
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageMain)
        Me.TabControl1.Controls.Add(Me.TabPageFiltro)
        Me.TabControl1.Controls.Add(Me.TabPageEsito)
        Me.TabControl1.Controls.Add(Me.TabFunzioniSpeciali)
        Me.TabControl1.Controls.Add(Me.TabPageLegenda)
        Me.TabControl1.Location = New System.Drawing.Point(3, 187)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1175, 209)
        Me.TabControl1.TabIndex = 0
        '
        'TabPageMain
        '
        Me.TabPageMain.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPageMain.Controls.Add(Me.pictureClip)
        Me.TabPageMain.Controls.Add(Me.PanelCodiceDestinatario)
        Me.TabPageMain.Controls.Add(Me.chkTestMode)
        Me.TabPageMain.Controls.Add(Me.PanelBanda)
        Me.TabPageMain.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMain.Name = "TabPageMain"
        Me.TabPageMain.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMain.Size = New System.Drawing.Size(1167, 183)
        Me.TabPageMain.TabIndex = 0
        Me.TabPageMain.Text = "Spazio Cloud"
        '
        'pictureClip
        '
        Me.pictureClip.Image = CType(resources.GetObject("pictureClip.Image"), System.Drawing.Image)
        Me.pictureClip.Location = New System.Drawing.Point(147, 123)
        Me.pictureClip.Name = "pictureClip"
        Me.pictureClip.Size = New System.Drawing.Size(16, 16)
        Me.pictureClip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureClip.TabIndex = 83
        Me.pictureClip.TabStop = False
        Me.pictureClip.Visible = False
        '
        'PanelCodiceDestinatario
        '
        Me.PanelCodiceDestinatario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCodiceDestinatario.Controls.Add(Me.Label12)
        Me.PanelCodiceDestinatario.Controls.Add(Me.Label11)
        Me.PanelCodiceDestinatario.Controls.Add(Me.LabelCodDest)
        Me.PanelCodiceDestinatario.Location = New System.Drawing.Point(320, 26)
        Me.PanelCodiceDestinatario.Name = "PanelCodiceDestinatario"
        Me.PanelCodiceDestinatario.Size = New System.Drawing.Size(255, 71)
        Me.PanelCodiceDestinatario.TabIndex = 82
        Me.PanelCodiceDestinatario.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(6, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(244, 14)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "L' ID della Società Mittente è"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Maroon
        Me.Label11.Location = New System.Drawing.Point(5, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(240, 20)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "00000000-0000-0000-0000-000000000000"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCodDest
        '
        Me.LabelCodDest.BackColor = System.Drawing.Color.Transparent
        Me.LabelCodDest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCodDest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelCodDest.Location = New System.Drawing.Point(5, 2)
        Me.LabelCodDest.Name = "LabelCodDest"
        Me.LabelCodDest.Size = New System.Drawing.Size(274, 14)
        Me.LabelCodDest.TabIndex = 86
        Me.LabelCodDest.Text = "ID SDI Composto chiesto al tuo Provider:"
        Me.LabelCodDest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTestMode
        '
        Me.chkTestMode.AutoSize = True
        Me.chkTestMode.Location = New System.Drawing.Point(10, 123)
        Me.chkTestMode.Name = "chkTestMode"
        Me.chkTestMode.Size = New System.Drawing.Size(117, 17)
        Me.chkTestMode.TabIndex = 81
        Me.chkTestMode.Text = "Attiva Test Mode"
        Me.chkTestMode.UseVisualStyleBackColor = True
        Me.chkTestMode.Visible = False
        '
        'PanelBanda
        '
        Me.PanelBanda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBanda.Controls.Add(Me.lblBarraFREE)
        Me.PanelBanda.Controls.Add(Me.lblLastAccess)
        Me.PanelBanda.Controls.Add(Me.lblMBRimasti)
        Me.PanelBanda.Controls.Add(Me.lblMBDisponibili)
        Me.PanelBanda.Controls.Add(Me.lblMBUsed)
        Me.PanelBanda.Controls.Add(Me.Label20)
        Me.PanelBanda.Controls.Add(Me.lblBarraWARNING)
        Me.PanelBanda.Controls.Add(Me.lblBarraUSED)
        Me.PanelBanda.Controls.Add(Me.Label1)
        Me.PanelBanda.Controls.Add(Me.lblBarraBianca)
        Me.PanelBanda.Location = New System.Drawing.Point(8, 13)
        Me.PanelBanda.Name = "PanelBanda"
        Me.PanelBanda.Size = New System.Drawing.Size(256, 99)
        Me.PanelBanda.TabIndex = 77
        '
        'lblBarraFREE
        '
        Me.lblBarraFREE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBarraFREE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarraFREE.Image = CType(resources.GetObject("lblBarraFREE.Image"), System.Drawing.Image)
        Me.lblBarraFREE.Location = New System.Drawing.Point(26, 25)
        Me.lblBarraFREE.Name = "lblBarraFREE"
        Me.lblBarraFREE.Size = New System.Drawing.Size(200, 21)
        Me.lblBarraFREE.TabIndex = 78
        Me.lblBarraFREE.Text = "0"
        Me.lblBarraFREE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastAccess
        '
        Me.lblLastAccess.BackColor = System.Drawing.Color.Transparent
        Me.lblLastAccess.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastAccess.ForeColor = System.Drawing.Color.DimGray
        Me.lblLastAccess.Location = New System.Drawing.Point(7, 71)
        Me.lblLastAccess.Name = "lblLastAccess"
        Me.lblLastAccess.Size = New System.Drawing.Size(235, 14)
        Me.lblLastAccess.TabIndex = 88
        Me.lblLastAccess.Text = "Last Access : 20/12/2019 11:22:59"
        Me.lblLastAccess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMBRimasti
        '
        Me.lblMBRimasti.BackColor = System.Drawing.Color.Transparent
        Me.lblMBRimasti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMBRimasti.ForeColor = System.Drawing.Color.Black
        Me.lblMBRimasti.Location = New System.Drawing.Point(165, 7)
        Me.lblMBRimasti.Name = "lblMBRimasti"
        Me.lblMBRimasti.Size = New System.Drawing.Size(86, 14)
        Me.lblMBRimasti.TabIndex = 87
        Me.lblMBRimasti.Text = "77,153 Mb."
        Me.lblMBRimasti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMBDisponibili
        '
        Me.lblMBDisponibili.BackColor = System.Drawing.Color.Transparent
        Me.lblMBDisponibili.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMBDisponibili.ForeColor = System.Drawing.Color.Black
        Me.lblMBDisponibili.Location = New System.Drawing.Point(151, 46)
        Me.lblMBDisponibili.Name = "lblMBDisponibili"
        Me.lblMBDisponibili.Size = New System.Drawing.Size(94, 14)
        Me.lblMBDisponibili.TabIndex = 86
        Me.lblMBDisponibili.Text = "77,153 Mb."
        Me.lblMBDisponibili.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMBUsed
        '
        Me.lblMBUsed.BackColor = System.Drawing.Color.Transparent
        Me.lblMBUsed.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMBUsed.ForeColor = System.Drawing.Color.Maroon
        Me.lblMBUsed.Location = New System.Drawing.Point(3, 46)
        Me.lblMBUsed.Name = "lblMBUsed"
        Me.lblMBUsed.Size = New System.Drawing.Size(133, 14)
        Me.lblMBUsed.TabIndex = 85
        Me.lblMBUsed.Text = "77,153 Mb."
        Me.lblMBUsed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(4, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(155, 14)
        Me.Label20.TabIndex = 84
        Me.Label20.Text = "Riepilogo Quota Cloud"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarraWARNING
        '
        Me.lblBarraWARNING.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBarraWARNING.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarraWARNING.Image = CType(resources.GetObject("lblBarraWARNING.Image"), System.Drawing.Image)
        Me.lblBarraWARNING.Location = New System.Drawing.Point(26, 25)
        Me.lblBarraWARNING.Name = "lblBarraWARNING"
        Me.lblBarraWARNING.Size = New System.Drawing.Size(200, 21)
        Me.lblBarraWARNING.TabIndex = 83
        Me.lblBarraWARNING.Text = "0"
        Me.lblBarraWARNING.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarraUSED
        '
        Me.lblBarraUSED.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBarraUSED.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarraUSED.Image = CType(resources.GetObject("lblBarraUSED.Image"), System.Drawing.Image)
        Me.lblBarraUSED.Location = New System.Drawing.Point(26, 25)
        Me.lblBarraUSED.Name = "lblBarraUSED"
        Me.lblBarraUSED.Size = New System.Drawing.Size(200, 21)
        Me.lblBarraUSED.TabIndex = 79
        Me.lblBarraUSED.Text = "0"
        Me.lblBarraUSED.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(40, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 21)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarraBianca
        '
        Me.lblBarraBianca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBarraBianca.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarraBianca.Image = CType(resources.GetObject("lblBarraBianca.Image"), System.Drawing.Image)
        Me.lblBarraBianca.Location = New System.Drawing.Point(26, 25)
        Me.lblBarraBianca.Name = "lblBarraBianca"
        Me.lblBarraBianca.Size = New System.Drawing.Size(200, 21)
        Me.lblBarraBianca.TabIndex = 89
        Me.lblBarraBianca.Text = "0"
        Me.lblBarraBianca.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPageFiltro
        '
        Me.TabPageFiltro.BackColor = System.Drawing.Color.LightGray
        Me.TabPageFiltro.Controls.Add(Me.Panel4)
        Me.TabPageFiltro.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFiltro.Name = "TabPageFiltro"
        Me.TabPageFiltro.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFiltro.Size = New System.Drawing.Size(1167, 183)
        Me.TabPageFiltro.TabIndex = 1
        Me.TabPageFiltro.Text = "Filtro Documenti"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.chkNOTD01)
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Controls.Add(Me.txtFiltroImporto2)
        Me.Panel4.Controls.Add(Me.txtFiltroImporto1)
        Me.Panel4.Controls.Add(Me.lblIntervallo)
        Me.Panel4.Controls.Add(Me.lblFiltroCedCessionario)
        Me.Panel4.Controls.Add(Me.txtFiltroCessionario)
        Me.Panel4.Controls.Add(Me.chkHideEsitoZIP)
        Me.Panel4.Controls.Add(Me.chkReg4)
        Me.Panel4.Controls.Add(Me.chkReg3)
        Me.Panel4.Controls.Add(Me.chkReg2)
        Me.Panel4.Controls.Add(Me.chkReg1)
        Me.Panel4.Controls.Add(Me.chkHideEsitoNS)
        Me.Panel4.Controls.Add(Me.chkHideEsitoNMC)
        Me.Panel4.Controls.Add(Me.chkHideEsitoRC)
        Me.Panel4.Controls.Add(Me.DTPFiltroEND)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.DTPFiltroINI)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.chkHideEsitate)
        Me.Panel4.Controls.Add(Me.chkHideSent)
        Me.Panel4.Controls.Add(Me.cmdApplicaFiltro)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.txtFiltroIdSDI)
        Me.Panel4.Location = New System.Drawing.Point(6, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(910, 173)
        Me.Panel4.TabIndex = 80
        '
        'chkNOTD01
        '
        Me.chkNOTD01.AutoSize = True
        Me.chkNOTD01.Location = New System.Drawing.Point(709, 57)
        Me.chkNOTD01.Name = "chkNOTD01"
        Me.chkNOTD01.Size = New System.Drawing.Size(163, 17)
        Me.chkNOTD01.TabIndex = 95
        Me.chkNOTD01.Text = "Escludi Fatture Inviate PDF"
        Me.chkNOTD01.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(304, 95)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(22, 17)
        Me.Label21.TabIndex = 94
        Me.Label21.Text = "e"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFiltroImporto2
        '
        Me.txtFiltroImporto2.AllowEmptyDateTextValue = False
        Me.txtFiltroImporto2.AllowNegative = True
        Me.txtFiltroImporto2.AutoTab = False
        Me.txtFiltroImporto2.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroImporto2.BP = False
        Me.txtFiltroImporto2.CMcopy = "Copia"
        Me.txtFiltroImporto2.CMcut = "Taglia"
        Me.txtFiltroImporto2.CMdel = "Cancella"
        Me.txtFiltroImporto2.CMpaste = "Incolla"
        Me.txtFiltroImporto2.CtlEnabled = True
        Me.txtFiltroImporto2.DecimalPlaces = 2
        Me.txtFiltroImporto2.DecimalSign = ","
        Me.txtFiltroImporto2.ErrorBeep = False
        Me.txtFiltroImporto2.Flash = False
        Me.txtFiltroImporto2.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtFiltroImporto2.IsTextToBeSelected = False
        Me.txtFiltroImporto2.Location = New System.Drawing.Point(328, 92)
        Me.txtFiltroImporto2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroImporto2.MaxLength = 12
        Me.txtFiltroImporto2.MaxNumber = CType(0, Long)
        Me.txtFiltroImporto2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroImporto2.MinNumber = CType(0, Long)
        Me.txtFiltroImporto2.mrAlignment = 0
        Me.txtFiltroImporto2.mrAppearance = 0
        Me.txtFiltroImporto2.mrBorderStyle = 2
        Me.txtFiltroImporto2.mrTextType = 1
        Me.txtFiltroImporto2.Name = "txtFiltroImporto2"
        Me.txtFiltroImporto2.NegativeAllowed = True
        Me.txtFiltroImporto2.NumericEmptyIsNotZero = False
        Me.txtFiltroImporto2.Range = False
        Me.txtFiltroImporto2.RangeMax = 0R
        Me.txtFiltroImporto2.RangeMin = 0R
        Me.txtFiltroImporto2.ShortcutsEnabled = False
        Me.txtFiltroImporto2.ShowCalendar = False
        Me.txtFiltroImporto2.Size = New System.Drawing.Size(66, 20)
        Me.txtFiltroImporto2.TabIndex = 92
        Me.txtFiltroImporto2.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtFiltroImporto2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtFiltroImporto2.ValidCharaters = ""
        Me.txtFiltroImporto2.Value = New Date(2024, 7, 10, 14, 50, 26, 365)
        Me.txtFiltroImporto2.WhatType = 1
        '
        'txtFiltroImporto1
        '
        Me.txtFiltroImporto1.AllowEmptyDateTextValue = False
        Me.txtFiltroImporto1.AllowNegative = True
        Me.txtFiltroImporto1.AutoTab = False
        Me.txtFiltroImporto1.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroImporto1.BP = False
        Me.txtFiltroImporto1.CMcopy = "Copia"
        Me.txtFiltroImporto1.CMcut = "Taglia"
        Me.txtFiltroImporto1.CMdel = "Cancella"
        Me.txtFiltroImporto1.CMpaste = "Incolla"
        Me.txtFiltroImporto1.CtlEnabled = True
        Me.txtFiltroImporto1.DecimalPlaces = 2
        Me.txtFiltroImporto1.DecimalSign = ","
        Me.txtFiltroImporto1.ErrorBeep = False
        Me.txtFiltroImporto1.Flash = False
        Me.txtFiltroImporto1.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtFiltroImporto1.IsTextToBeSelected = False
        Me.txtFiltroImporto1.Location = New System.Drawing.Point(328, 67)
        Me.txtFiltroImporto1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroImporto1.MaxLength = 12
        Me.txtFiltroImporto1.MaxNumber = CType(0, Long)
        Me.txtFiltroImporto1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroImporto1.MinNumber = CType(0, Long)
        Me.txtFiltroImporto1.mrAlignment = 0
        Me.txtFiltroImporto1.mrAppearance = 0
        Me.txtFiltroImporto1.mrBorderStyle = 2
        Me.txtFiltroImporto1.mrTextType = 1
        Me.txtFiltroImporto1.Name = "txtFiltroImporto1"
        Me.txtFiltroImporto1.NegativeAllowed = True
        Me.txtFiltroImporto1.NumericEmptyIsNotZero = False
        Me.txtFiltroImporto1.Range = False
        Me.txtFiltroImporto1.RangeMax = 0R
        Me.txtFiltroImporto1.RangeMin = 0R
        Me.txtFiltroImporto1.ShortcutsEnabled = False
        Me.txtFiltroImporto1.ShowCalendar = False
        Me.txtFiltroImporto1.Size = New System.Drawing.Size(66, 20)
        Me.txtFiltroImporto1.TabIndex = 91
        Me.txtFiltroImporto1.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtFiltroImporto1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtFiltroImporto1.ValidCharaters = ""
        Me.txtFiltroImporto1.Value = New Date(2024, 7, 10, 14, 50, 26, 368)
        Me.txtFiltroImporto1.WhatType = 1
        '
        'lblIntervallo
        '
        Me.lblIntervallo.BackColor = System.Drawing.Color.Transparent
        Me.lblIntervallo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntervallo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntervallo.Location = New System.Drawing.Point(263, 69)
        Me.lblIntervallo.Name = "lblIntervallo"
        Me.lblIntervallo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntervallo.Size = New System.Drawing.Size(66, 17)
        Me.lblIntervallo.TabIndex = 93
        Me.lblIntervallo.Text = "Intervallo"
        Me.lblIntervallo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFiltroCedCessionario
        '
        Me.lblFiltroCedCessionario.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroCedCessionario.Location = New System.Drawing.Point(242, 15)
        Me.lblFiltroCedCessionario.Name = "lblFiltroCedCessionario"
        Me.lblFiltroCedCessionario.Size = New System.Drawing.Size(81, 14)
        Me.lblFiltroCedCessionario.TabIndex = 90
        Me.lblFiltroCedCessionario.Text = "Cessionario"
        Me.lblFiltroCedCessionario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFiltroCessionario
        '
        Me.txtFiltroCessionario.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltroCessionario.Location = New System.Drawing.Point(328, 11)
        Me.txtFiltroCessionario.MaxLength = 10
        Me.txtFiltroCessionario.Name = "txtFiltroCessionario"
        Me.txtFiltroCessionario.Size = New System.Drawing.Size(125, 21)
        Me.txtFiltroCessionario.TabIndex = 89
        '
        'chkHideEsitoZIP
        '
        Me.chkHideEsitoZIP.AutoSize = True
        Me.chkHideEsitoZIP.Location = New System.Drawing.Point(709, 34)
        Me.chkHideEsitoZIP.Name = "chkHideEsitoZIP"
        Me.chkHideEsitoZIP.Size = New System.Drawing.Size(150, 17)
        Me.chkHideEsitoZIP.TabIndex = 88
        Me.chkHideEsitoZIP.Text = "Nascondi Esiti Scaricati"
        Me.chkHideEsitoZIP.UseVisualStyleBackColor = True
        '
        'chkReg4
        '
        Me.chkReg4.AutoSize = True
        Me.chkReg4.Checked = True
        Me.chkReg4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReg4.Location = New System.Drawing.Point(157, 95)
        Me.chkReg4.Name = "chkReg4"
        Me.chkReg4.Size = New System.Drawing.Size(74, 17)
        Me.chkReg4.TabIndex = 87
        Me.chkReg4.Text = "Emilia Rom."
        Me.chkReg4.UseVisualStyleBackColor = True
        '
        'chkReg3
        '
        Me.chkReg3.AutoSize = True
        Me.chkReg3.Checked = True
        Me.chkReg3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReg3.Location = New System.Drawing.Point(157, 72)
        Me.chkReg3.Name = "chkReg3"
        Me.chkReg3.Size = New System.Drawing.Size(74, 17)
        Me.chkReg3.TabIndex = 86
        Me.chkReg3.Text = "Friuli V.G."
        Me.chkReg3.UseVisualStyleBackColor = True
        '
        'chkReg2
        '
        Me.chkReg2.AutoSize = True
        Me.chkReg2.Checked = True
        Me.chkReg2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReg2.Location = New System.Drawing.Point(50, 95)
        Me.chkReg2.Name = "chkReg2"
        Me.chkReg2.Size = New System.Drawing.Size(74, 17)
        Me.chkReg2.TabIndex = 85
        Me.chkReg2.Text = "Calabria"
        Me.chkReg2.UseVisualStyleBackColor = True
        '
        'chkReg1
        '
        Me.chkReg1.AutoSize = True
        Me.chkReg1.Checked = True
        Me.chkReg1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReg1.Location = New System.Drawing.Point(50, 72)
        Me.chkReg1.Name = "chkReg1"
        Me.chkReg1.Size = New System.Drawing.Size(74, 17)
        Me.chkReg1.TabIndex = 84
        Me.chkReg1.Text = "Basilicata"
        Me.chkReg1.UseVisualStyleBackColor = True
        '
        'chkHideEsitoNS
        '
        Me.chkHideEsitoNS.AutoSize = True
        Me.chkHideEsitoNS.Location = New System.Drawing.Point(709, 11)
        Me.chkHideEsitoNS.Name = "chkHideEsitoNS"
        Me.chkHideEsitoNS.Size = New System.Drawing.Size(194, 17)
        Me.chkHideEsitoNS.TabIndex = 83
        Me.chkHideEsitoNS.Text = "Escludi Ricevute di Scarto (NS)"
        Me.chkHideEsitoNS.UseVisualStyleBackColor = True
        '
        'chkHideEsitoNMC
        '
        Me.chkHideEsitoNMC.AutoSize = True
        Me.chkHideEsitoNMC.Location = New System.Drawing.Point(476, 80)
        Me.chkHideEsitoNMC.Name = "chkHideEsitoNMC"
        Me.chkHideEsitoNMC.Size = New System.Drawing.Size(203, 17)
        Me.chkHideEsitoNMC.TabIndex = 82
        Me.chkHideEsitoNMC.Text = "Escludi Mancata Consegna (MC)"
        Me.chkHideEsitoNMC.UseVisualStyleBackColor = True
        '
        'chkHideEsitoRC
        '
        Me.chkHideEsitoRC.AutoSize = True
        Me.chkHideEsitoRC.Location = New System.Drawing.Point(476, 57)
        Me.chkHideEsitoRC.Name = "chkHideEsitoRC"
        Me.chkHideEsitoRC.Size = New System.Drawing.Size(194, 17)
        Me.chkHideEsitoRC.TabIndex = 81
        Me.chkHideEsitoRC.Text = "Escludi Ricevute Consegna (RC)"
        Me.chkHideEsitoRC.UseVisualStyleBackColor = True
        '
        'DTPFiltroEND
        '
        Me.DTPFiltroEND.AllowEmptyDateTextValue = False
        Me.DTPFiltroEND.AllowNegative = False
        Me.DTPFiltroEND.AutoTab = False
        Me.DTPFiltroEND.BorderColor = System.Drawing.Color.Black
        Me.DTPFiltroEND.BP = True
        Me.DTPFiltroEND.CMcopy = "Copia"
        Me.DTPFiltroEND.CMcut = "Taglia"
        Me.DTPFiltroEND.CMdel = "Cancella"
        Me.DTPFiltroEND.CMpaste = "Incolla"
        Me.DTPFiltroEND.CtlEnabled = True
        Me.DTPFiltroEND.DecimalPlaces = 0
        Me.DTPFiltroEND.DecimalSign = ","
        Me.DTPFiltroEND.ErrorBeep = True
        Me.DTPFiltroEND.Flash = False
        Me.DTPFiltroEND.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPFiltroEND.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.DTPFiltroEND.IsTextToBeSelected = False
        Me.DTPFiltroEND.Location = New System.Drawing.Point(50, 40)
        Me.DTPFiltroEND.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTPFiltroEND.MaxLength = 10
        Me.DTPFiltroEND.MaxNumber = CType(0, Long)
        Me.DTPFiltroEND.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPFiltroEND.MinNumber = CType(0, Long)
        Me.DTPFiltroEND.mrAlignment = 0
        Me.DTPFiltroEND.mrAppearance = 0
        Me.DTPFiltroEND.mrBorderStyle = 2
        Me.DTPFiltroEND.mrTextType = 2
        Me.DTPFiltroEND.Name = "DTPFiltroEND"
        Me.DTPFiltroEND.NegativeAllowed = False
        Me.DTPFiltroEND.NumericEmptyIsNotZero = False
        Me.DTPFiltroEND.Range = False
        Me.DTPFiltroEND.RangeMax = 0R
        Me.DTPFiltroEND.RangeMin = 0R
        Me.DTPFiltroEND.ShortcutsEnabled = False
        Me.DTPFiltroEND.ShowCalendar = True
        Me.DTPFiltroEND.Size = New System.Drawing.Size(113, 22)
        Me.DTPFiltroEND.TabIndex = 80
        Me.DTPFiltroEND.Text = "01/01/1900"
        Me.DTPFiltroEND.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTPFiltroEND.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.DTPFiltroEND.ValidCharaters = ""
        Me.DTPFiltroEND.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.DTPFiltroEND.WhatType = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(29, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 13)
        Me.Label7.TabIndex = 79
        Me.Label7.Text = "aI"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DTPFiltroINI
        '
        Me.DTPFiltroINI.AllowEmptyDateTextValue = False
        Me.DTPFiltroINI.AllowNegative = False
        Me.DTPFiltroINI.AutoTab = False
        Me.DTPFiltroINI.BorderColor = System.Drawing.Color.Black
        Me.DTPFiltroINI.BP = True
        Me.DTPFiltroINI.CMcopy = "Copia"
        Me.DTPFiltroINI.CMcut = "Taglia"
        Me.DTPFiltroINI.CMdel = "Cancella"
        Me.DTPFiltroINI.CMpaste = "Incolla"
        Me.DTPFiltroINI.CtlEnabled = True
        Me.DTPFiltroINI.DecimalPlaces = 0
        Me.DTPFiltroINI.DecimalSign = ","
        Me.DTPFiltroINI.ErrorBeep = True
        Me.DTPFiltroINI.Flash = False
        Me.DTPFiltroINI.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPFiltroINI.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.DTPFiltroINI.IsTextToBeSelected = False
        Me.DTPFiltroINI.Location = New System.Drawing.Point(50, 11)
        Me.DTPFiltroINI.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTPFiltroINI.MaxLength = 10
        Me.DTPFiltroINI.MaxNumber = CType(0, Long)
        Me.DTPFiltroINI.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPFiltroINI.MinNumber = CType(0, Long)
        Me.DTPFiltroINI.mrAlignment = 0
        Me.DTPFiltroINI.mrAppearance = 0
        Me.DTPFiltroINI.mrBorderStyle = 2
        Me.DTPFiltroINI.mrTextType = 2
        Me.DTPFiltroINI.Name = "DTPFiltroINI"
        Me.DTPFiltroINI.NegativeAllowed = False
        Me.DTPFiltroINI.NumericEmptyIsNotZero = False
        Me.DTPFiltroINI.Range = False
        Me.DTPFiltroINI.RangeMax = 0R
        Me.DTPFiltroINI.RangeMin = 0R
        Me.DTPFiltroINI.ShortcutsEnabled = False
        Me.DTPFiltroINI.ShowCalendar = True
        Me.DTPFiltroINI.Size = New System.Drawing.Size(113, 22)
        Me.DTPFiltroINI.TabIndex = 78
        Me.DTPFiltroINI.Text = "01/01/1900"
        Me.DTPFiltroINI.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTPFiltroINI.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.DTPFiltroINI.ValidCharaters = ""
        Me.DTPFiltroINI.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.DTPFiltroINI.WhatType = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(22, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 13)
        Me.Label10.TabIndex = 77
        Me.Label10.Text = "Dal"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkHideEsitate
        '
        Me.chkHideEsitate.AutoSize = True
        Me.chkHideEsitate.Location = New System.Drawing.Point(476, 34)
        Me.chkHideEsitate.Name = "chkHideEsitate"
        Me.chkHideEsitate.Size = New System.Drawing.Size(176, 17)
        Me.chkHideEsitate.TabIndex = 75
        Me.chkHideEsitate.Text = "Nascondi Esiti Già Ricevuti"
        Me.chkHideEsitate.UseVisualStyleBackColor = True
        '
        'chkHideSent
        '
        Me.chkHideSent.AutoSize = True
        Me.chkHideSent.Location = New System.Drawing.Point(476, 11)
        Me.chkHideSent.Name = "chkHideSent"
        Me.chkHideSent.Size = New System.Drawing.Size(164, 17)
        Me.chkHideSent.TabIndex = 74
        Me.chkHideSent.Text = "Nascondi Già Inviate1"
        Me.chkHideSent.UseVisualStyleBackColor = True
        '
        'cmdApplicaFiltro
        '
        Me.cmdApplicaFiltro.BackColor = System.Drawing.Color.White
        Me.cmdApplicaFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplicaFiltro.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdApplicaFiltro.FlatAppearance.BorderSize = 2
        Me.cmdApplicaFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplicaFiltro.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplicaFiltro.ForeColor = System.Drawing.Color.DimGray
        Me.cmdApplicaFiltro.Image = CType(resources.GetObject("cmdApplicaFiltro.Image"), System.Drawing.Image)
        Me.cmdApplicaFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplicaFiltro.Location = New System.Drawing.Point(787, 114)
        Me.cmdApplicaFiltro.Name = "cmdApplicaFiltro"
        Me.cmdApplicaFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplicaFiltro.Size = New System.Drawing.Size(105, 28)
        Me.cmdApplicaFiltro.TabIndex = 73
        Me.cmdApplicaFiltro.Text = "Applica"
        Me.cmdApplicaFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdApplicaFiltro.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(265, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 14)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "ID SDI"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFiltroIdSDI
        '
        Me.txtFiltroIdSDI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltroIdSDI.Location = New System.Drawing.Point(328, 38)
        Me.txtFiltroIdSDI.MaxLength = 10
        Me.txtFiltroIdSDI.Name = "txtFiltroIdSDI"
        Me.txtFiltroIdSDI.Size = New System.Drawing.Size(109, 21)
        Me.txtFiltroIdSDI.TabIndex = 67
        '
        'TabPageEsito
        '
        Me.TabPageEsito.BackColor = System.Drawing.Color.Gray
        Me.TabPageEsito.Controls.Add(Me.WebView1)
        Me.TabPageEsito.Controls.Add(Me.dgwListaFilesEsiti)
        Me.TabPageEsito.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEsito.Name = "TabPageEsito"
        Me.TabPageEsito.Size = New System.Drawing.Size(1167, 183)
        Me.TabPageEsito.TabIndex = 2
        Me.TabPageEsito.Text = "Visualizza Esiti"
        '
        'WebView1
        '
        Me.WebView1.AllowExternalDrop = True
        Me.WebView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebView1.BackColor = System.Drawing.Color.White
        Me.WebView1.CreationProperties = Nothing
        Me.WebView1.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView1.Location = New System.Drawing.Point(387, 1)
        Me.WebView1.Name = "WebView1"
        Me.WebView1.Size = New System.Drawing.Size(777, 182)
        Me.WebView1.TabIndex = 5
        Me.WebView1.ZoomFactor = 1.0R
        '
        'dgwListaFilesEsiti
        '
        Me.dgwListaFilesEsiti.AllowUserToAddRows = False
        Me.dgwListaFilesEsiti.AllowUserToDeleteRows = False
        Me.dgwListaFilesEsiti.AllowUserToResizeColumns = False
        Me.dgwListaFilesEsiti.AllowUserToResizeRows = False
        Me.dgwListaFilesEsiti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgwListaFilesEsiti.BackColorFixed = System.Drawing.Color.Gainsboro
        Me.dgwListaFilesEsiti.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgwListaFilesEsiti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgwListaFilesEsiti.CausesValidation = False
        Me.dgwListaFilesEsiti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.dgwListaFilesEsiti.ClipSeparators = ""
        Me.dgwListaFilesEsiti.ColSel = 0
        Me.dgwListaFilesEsiti.ColumCount = 0
        Me.dgwListaFilesEsiti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.NavajoWhite
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle49.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle49.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwListaFilesEsiti.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle49
        Me.dgwListaFilesEsiti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgwListaFilesEsiti.DecimalSeparator = ","
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle50.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.Color.Linen
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwListaFilesEsiti.DefaultCellStyle = DataGridViewCellStyle50
        Me.dgwListaFilesEsiti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgwListaFilesEsiti.EnableHeadersVisualStyles = False
        Me.dgwListaFilesEsiti.ExtendLastCol = False
        Me.dgwListaFilesEsiti.FixedCols = 0
        Me.dgwListaFilesEsiti.ForeColorFixed = System.Drawing.Color.Gainsboro
        Me.dgwListaFilesEsiti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.dgwListaFilesEsiti.IsNewTable = False
        Me.dgwListaFilesEsiti.IsOnHeaderClick_AvvisoRiordina = False
        Me.dgwListaFilesEsiti.LeftCol = 0
        Me.dgwListaFilesEsiti.Location = New System.Drawing.Point(0, 0)
        Me.dgwListaFilesEsiti.Name = "dgwListaFilesEsiti"
        Me.dgwListaFilesEsiti.NextCurrentCol = -1
        Me.dgwListaFilesEsiti.NextCurrentRow = -1
        Me.dgwListaFilesEsiti.OnEnterGoNextCol = True
        Me.dgwListaFilesEsiti.ReadOnly = True
        Me.dgwListaFilesEsiti.Row = 0
        Me.dgwListaFilesEsiti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle51.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle51.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle51.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle51.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle51.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwListaFilesEsiti.RowHeadersDefaultCellStyle = DataGridViewCellStyle51
        Me.dgwListaFilesEsiti.RowHeadersVisible = False
        Me.dgwListaFilesEsiti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgwListaFilesEsiti.RowSel = 0
        Me.dgwListaFilesEsiti.ScrollTrack = True
        Me.dgwListaFilesEsiti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgwListaFilesEsiti.SetGridStyle = 7
        Me.dgwListaFilesEsiti.ShowCellToolTips = False
        Me.dgwListaFilesEsiti.Size = New System.Drawing.Size(386, 183)
        Me.dgwListaFilesEsiti.StandardTab = True
        Me.dgwListaFilesEsiti.StopPaint = False
        Me.dgwListaFilesEsiti.TabIndex = 4
        '
        'TabFunzioniSpeciali
        '
        Me.TabFunzioniSpeciali.BackColor = System.Drawing.Color.LightGray
        Me.TabFunzioniSpeciali.Controls.Add(Me.btnImportaEsiti)
        Me.TabFunzioniSpeciali.Controls.Add(Me.Panel2)
        Me.TabFunzioniSpeciali.Controls.Add(Me.btnResetSpeedFiles)
        Me.TabFunzioniSpeciali.Controls.Add(Me.PanelLogin)
        Me.TabFunzioniSpeciali.Controls.Add(Me.cmdRicreaEsitiZIP)
        Me.TabFunzioniSpeciali.Controls.Add(Me.btnScaricaEsitiNextYear)
        Me.TabFunzioniSpeciali.Controls.Add(Me.btnRipristinoArchivi)
        Me.TabFunzioniSpeciali.Controls.Add(Me.Panel1)
        Me.TabFunzioniSpeciali.Controls.Add(Me.btnExtraCheck)
        Me.TabFunzioniSpeciali.Controls.Add(Me.btnDeleteSel)
        Me.TabFunzioniSpeciali.Location = New System.Drawing.Point(4, 22)
        Me.TabFunzioniSpeciali.Name = "TabFunzioniSpeciali"
        Me.TabFunzioniSpeciali.Size = New System.Drawing.Size(1167, 183)
        Me.TabFunzioniSpeciali.TabIndex = 4
        Me.TabFunzioniSpeciali.Text = "Funzioni Speciali"
        '
        'btnImportaEsiti
        '
        Me.btnImportaEsiti.BackColor = System.Drawing.Color.White
        Me.btnImportaEsiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImportaEsiti.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnImportaEsiti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportaEsiti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportaEsiti.ForeColor = System.Drawing.Color.Gray
        Me.btnImportaEsiti.Image = CType(resources.GetObject("btnImportaEsiti.Image"), System.Drawing.Image)
        Me.btnImportaEsiti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportaEsiti.Location = New System.Drawing.Point(13, 90)
        Me.btnImportaEsiti.Name = "btnImportaEsiti"
        Me.btnImportaEsiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnImportaEsiti.Size = New System.Drawing.Size(125, 38)
        Me.btnImportaEsiti.TabIndex = 82
        Me.btnImportaEsiti.TabStop = False
        Me.btnImportaEsiti.Text = "Importa File Esiti"
        Me.btnImportaEsiti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImportaEsiti.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkShowPassword)
        Me.Panel2.Controls.Add(Me.btnCambioPassword)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txtNewPassword2)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.txtNewPassword1)
        Me.Panel2.Location = New System.Drawing.Point(537, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(278, 118)
        Me.Panel2.TabIndex = 79
        '
        'chkShowPassword
        '
        Me.chkShowPassword.ForeColor = System.Drawing.Color.Black
        Me.chkShowPassword.Location = New System.Drawing.Point(10, 62)
        Me.chkShowPassword.Name = "chkShowPassword"
        Me.chkShowPassword.Size = New System.Drawing.Size(116, 22)
        Me.chkShowPassword.TabIndex = 74
        Me.chkShowPassword.Text = "Mostra Password"
        Me.chkShowPassword.UseVisualStyleBackColor = True
        '
        'btnCambioPassword
        '
        Me.btnCambioPassword.BackColor = System.Drawing.Color.White
        Me.btnCambioPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCambioPassword.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnCambioPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCambioPassword.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCambioPassword.ForeColor = System.Drawing.Color.DimGray
        Me.btnCambioPassword.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCambioPassword.Location = New System.Drawing.Point(139, 62)
        Me.btnCambioPassword.Name = "btnCambioPassword"
        Me.btnCambioPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCambioPassword.Size = New System.Drawing.Size(103, 24)
        Me.btnCambioPassword.TabIndex = 73
        Me.btnCambioPassword.Text = "Cambio"
        Me.btnCambioPassword.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 23)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Ripeti Pass. Digit.:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNewPassword2
        '
        Me.txtNewPassword2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword2.Location = New System.Drawing.Point(130, 34)
        Me.txtNewPassword2.MaxLength = 50
        Me.txtNewPassword2.Name = "txtNewPassword2"
        Me.txtNewPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword2.Size = New System.Drawing.Size(143, 21)
        Me.txtNewPassword2.TabIndex = 67
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 28)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "Nuova Password Digit.:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNewPassword1
        '
        Me.txtNewPassword1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword1.Location = New System.Drawing.Point(131, 9)
        Me.txtNewPassword1.MaxLength = 50
        Me.txtNewPassword1.Name = "txtNewPassword1"
        Me.txtNewPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword1.Size = New System.Drawing.Size(142, 21)
        Me.txtNewPassword1.TabIndex = 65
        '
        'btnResetSpeedFiles
        '
        Me.btnResetSpeedFiles.BackColor = System.Drawing.Color.White
        Me.btnResetSpeedFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnResetSpeedFiles.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnResetSpeedFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetSpeedFiles.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetSpeedFiles.ForeColor = System.Drawing.Color.DimGray
        Me.btnResetSpeedFiles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetSpeedFiles.Location = New System.Drawing.Point(510, 148)
        Me.btnResetSpeedFiles.Name = "btnResetSpeedFiles"
        Me.btnResetSpeedFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnResetSpeedFiles.Size = New System.Drawing.Size(116, 27)
        Me.btnResetSpeedFiles.TabIndex = 77
        Me.btnResetSpeedFiles.TabStop = False
        Me.btnResetSpeedFiles.Text = "Speed Files"
        Me.btnResetSpeedFiles.UseVisualStyleBackColor = False
        '
        'PanelLogin
        '
        Me.PanelLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLogin.Controls.Add(Me.btnResetPassword)
        Me.PanelLogin.Controls.Add(Me.Label3)
        Me.PanelLogin.Controls.Add(Me.txtLogin)
        Me.PanelLogin.Controls.Add(Me.Label19)
        Me.PanelLogin.Controls.Add(Me.txtEmail)
        Me.PanelLogin.Location = New System.Drawing.Point(837, 10)
        Me.PanelLogin.Name = "PanelLogin"
        Me.PanelLogin.Size = New System.Drawing.Size(220, 118)
        Me.PanelLogin.TabIndex = 80
        '
        'btnResetPassword
        '
        Me.btnResetPassword.BackColor = System.Drawing.Color.White
        Me.btnResetPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnResetPassword.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnResetPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetPassword.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetPassword.ForeColor = System.Drawing.Color.DimGray
        Me.btnResetPassword.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetPassword.Location = New System.Drawing.Point(59, 60)
        Me.btnResetPassword.Name = "btnResetPassword"
        Me.btnResetPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnResetPassword.Size = New System.Drawing.Size(125, 26)
        Me.btnResetPassword.TabIndex = 75
        Me.btnResetPassword.Text = "Reset Password"
        Me.btnResetPassword.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 14)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "Utente:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLogin
        '
        Me.txtLogin.Enabled = False
        Me.txtLogin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogin.Location = New System.Drawing.Point(59, 9)
        Me.txtLogin.MaxLength = 50
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.ReadOnly = True
        Me.txtLogin.Size = New System.Drawing.Size(156, 21)
        Me.txtLogin.TabIndex = 999
        Me.txtLogin.TabStop = False
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(7, 38)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 14)
        Me.Label19.TabIndex = 71
        Me.Label19.Text = "Email:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.Enabled = False
        Me.txtEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(59, 34)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(156, 21)
        Me.txtEmail.TabIndex = 70
        Me.txtEmail.TabStop = False
        '
        'cmdRicreaEsitiZIP
        '
        Me.cmdRicreaEsitiZIP.BackColor = System.Drawing.Color.White
        Me.cmdRicreaEsitiZIP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRicreaEsitiZIP.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdRicreaEsitiZIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRicreaEsitiZIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRicreaEsitiZIP.ForeColor = System.Drawing.Color.DimGray
        Me.cmdRicreaEsitiZIP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRicreaEsitiZIP.Location = New System.Drawing.Point(265, 149)
        Me.cmdRicreaEsitiZIP.Name = "cmdRicreaEsitiZIP"
        Me.cmdRicreaEsitiZIP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRicreaEsitiZIP.Size = New System.Drawing.Size(116, 26)
        Me.cmdRicreaEsitiZIP.TabIndex = 76
        Me.cmdRicreaEsitiZIP.TabStop = False
        Me.cmdRicreaEsitiZIP.Text = "Re-Crea ZIP Esiti"
        Me.cmdRicreaEsitiZIP.UseVisualStyleBackColor = False
        '
        'btnScaricaEsitiNextYear
        '
        Me.btnScaricaEsitiNextYear.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnScaricaEsitiNextYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnScaricaEsitiNextYear.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnScaricaEsitiNextYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnScaricaEsitiNextYear.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScaricaEsitiNextYear.ForeColor = System.Drawing.Color.White
        Me.btnScaricaEsitiNextYear.Image = CType(resources.GetObject("btnScaricaEsitiNextYear.Image"), System.Drawing.Image)
        Me.btnScaricaEsitiNextYear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScaricaEsitiNextYear.Location = New System.Drawing.Point(13, 11)
        Me.btnScaricaEsitiNextYear.Name = "btnScaricaEsitiNextYear"
        Me.btnScaricaEsitiNextYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnScaricaEsitiNextYear.Size = New System.Drawing.Size(94, 36)
        Me.btnScaricaEsitiNextYear.TabIndex = 81
        Me.btnScaricaEsitiNextYear.Text = "NextYear"
        Me.btnScaricaEsitiNextYear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnScaricaEsitiNextYear.UseVisualStyleBackColor = False
        '
        'btnRipristinoArchivi
        '
        Me.btnRipristinoArchivi.BackColor = System.Drawing.Color.White
        Me.btnRipristinoArchivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRipristinoArchivi.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnRipristinoArchivi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRipristinoArchivi.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRipristinoArchivi.ForeColor = System.Drawing.Color.DimGray
        Me.btnRipristinoArchivi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRipristinoArchivi.Location = New System.Drawing.Point(152, 149)
        Me.btnRipristinoArchivi.Name = "btnRipristinoArchivi"
        Me.btnRipristinoArchivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRipristinoArchivi.Size = New System.Drawing.Size(98, 26)
        Me.btnRipristinoArchivi.TabIndex = 75
        Me.btnRipristinoArchivi.TabStop = False
        Me.btnRipristinoArchivi.Text = "Ripristino"
        Me.btnRipristinoArchivi.UseVisualStyleBackColor = False
        Me.btnRipristinoArchivi.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtCodiceSblocco)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.DateTimePickerEnd)
        Me.Panel1.Controls.Add(Me.DateTimePickerStart)
        Me.Panel1.Controls.Add(Me.chkScaricaTutto)
        Me.Panel1.Location = New System.Drawing.Point(149, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(365, 117)
        Me.Panel1.TabIndex = 78
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(9, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(346, 13)
        Me.Label23.TabIndex = 71
        Me.Label23.Text = "( Se non conosci il codice di sblocco, chiediamo assistenza al nostro provider )"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Codice Sblocco:"
        '
        'txtCodiceSblocco
        '
        Me.txtCodiceSblocco.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodiceSblocco.Location = New System.Drawing.Point(12, 62)
        Me.txtCodiceSblocco.MaxLength = 50
        Me.txtCodiceSblocco.Name = "txtCodiceSblocco"
        Me.txtCodiceSblocco.Size = New System.Drawing.Size(166, 21)
        Me.txtCodiceSblocco.TabIndex = 69
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(188, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 13)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Data Fine Esporta:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(188, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "Data Inizio Esporta:"
        '
        'DateTimePickerEnd
        '
        Me.DateTimePickerEnd.AllowEmptyDateTextValue = False
        Me.DateTimePickerEnd.AllowNegative = False
        Me.DateTimePickerEnd.AutoTab = False
        Me.DateTimePickerEnd.BorderColor = System.Drawing.Color.Black
        Me.DateTimePickerEnd.BP = True
        Me.DateTimePickerEnd.CMcopy = "Copia"
        Me.DateTimePickerEnd.CMcut = "Taglia"
        Me.DateTimePickerEnd.CMdel = "Cancella"
        Me.DateTimePickerEnd.CMpaste = "Incolla"
        Me.DateTimePickerEnd.CtlEnabled = True
        Me.DateTimePickerEnd.DecimalPlaces = 0
        Me.DateTimePickerEnd.DecimalSign = ","
        Me.DateTimePickerEnd.ErrorBeep = True
        Me.DateTimePickerEnd.Flash = False
        Me.DateTimePickerEnd.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePickerEnd.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.DateTimePickerEnd.IsTextToBeSelected = False
        Me.DateTimePickerEnd.Location = New System.Drawing.Point(188, 63)
        Me.DateTimePickerEnd.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DateTimePickerEnd.MaxLength = 10
        Me.DateTimePickerEnd.MaxNumber = CType(0, Long)
        Me.DateTimePickerEnd.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DateTimePickerEnd.MinNumber = CType(0, Long)
        Me.DateTimePickerEnd.mrAlignment = 0
        Me.DateTimePickerEnd.mrAppearance = 0
        Me.DateTimePickerEnd.mrBorderStyle = 2
        Me.DateTimePickerEnd.mrTextType = 2
        Me.DateTimePickerEnd.Name = "DateTimePickerEnd"
        Me.DateTimePickerEnd.NegativeAllowed = False
        Me.DateTimePickerEnd.NumericEmptyIsNotZero = False
        Me.DateTimePickerEnd.Range = False
        Me.DateTimePickerEnd.RangeMax = 0R
        Me.DateTimePickerEnd.RangeMin = 0R
        Me.DateTimePickerEnd.ShortcutsEnabled = False
        Me.DateTimePickerEnd.ShowCalendar = True
        Me.DateTimePickerEnd.Size = New System.Drawing.Size(106, 21)
        Me.DateTimePickerEnd.TabIndex = 35
        Me.DateTimePickerEnd.Text = "01/01/1900"
        Me.DateTimePickerEnd.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DateTimePickerEnd.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.DateTimePickerEnd.ValidCharaters = ""
        Me.DateTimePickerEnd.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.DateTimePickerEnd.WhatType = 2
        '
        'DateTimePickerStart
        '
        Me.DateTimePickerStart.AllowEmptyDateTextValue = False
        Me.DateTimePickerStart.AllowNegative = False
        Me.DateTimePickerStart.AutoTab = False
        Me.DateTimePickerStart.BorderColor = System.Drawing.Color.Black
        Me.DateTimePickerStart.BP = True
        Me.DateTimePickerStart.CMcopy = "Copia"
        Me.DateTimePickerStart.CMcut = "Taglia"
        Me.DateTimePickerStart.CMdel = "Cancella"
        Me.DateTimePickerStart.CMpaste = "Incolla"
        Me.DateTimePickerStart.CtlEnabled = True
        Me.DateTimePickerStart.DecimalPlaces = 0
        Me.DateTimePickerStart.DecimalSign = ","
        Me.DateTimePickerStart.ErrorBeep = True
        Me.DateTimePickerStart.Flash = False
        Me.DateTimePickerStart.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePickerStart.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.DateTimePickerStart.IsTextToBeSelected = False
        Me.DateTimePickerStart.Location = New System.Drawing.Point(188, 21)
        Me.DateTimePickerStart.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DateTimePickerStart.MaxLength = 10
        Me.DateTimePickerStart.MaxNumber = CType(0, Long)
        Me.DateTimePickerStart.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DateTimePickerStart.MinNumber = CType(0, Long)
        Me.DateTimePickerStart.mrAlignment = 0
        Me.DateTimePickerStart.mrAppearance = 0
        Me.DateTimePickerStart.mrBorderStyle = 2
        Me.DateTimePickerStart.mrTextType = 2
        Me.DateTimePickerStart.Name = "DateTimePickerStart"
        Me.DateTimePickerStart.NegativeAllowed = False
        Me.DateTimePickerStart.NumericEmptyIsNotZero = False
        Me.DateTimePickerStart.Range = False
        Me.DateTimePickerStart.RangeMax = 0R
        Me.DateTimePickerStart.RangeMin = 0R
        Me.DateTimePickerStart.ShortcutsEnabled = False
        Me.DateTimePickerStart.ShowCalendar = True
        Me.DateTimePickerStart.Size = New System.Drawing.Size(106, 21)
        Me.DateTimePickerStart.TabIndex = 34
        Me.DateTimePickerStart.Text = "01/01/1900"
        Me.DateTimePickerStart.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DateTimePickerStart.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.DateTimePickerStart.ValidCharaters = ""
        Me.DateTimePickerStart.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.DateTimePickerStart.WhatType = 2
        '
        'chkScaricaTutto
        '
        Me.chkScaricaTutto.ForeColor = System.Drawing.Color.Black
        Me.chkScaricaTutto.Location = New System.Drawing.Point(12, 4)
        Me.chkScaricaTutto.Name = "chkScaricaTutto"
        Me.chkScaricaTutto.Size = New System.Drawing.Size(166, 36)
        Me.chkScaricaTutto.TabIndex = 30
        Me.chkScaricaTutto.Text = "Verifica Assoluta Senza filtro con Cod.Sblocco"
        Me.chkScaricaTutto.UseVisualStyleBackColor = True
        '
        'btnExtraCheck
        '
        Me.btnExtraCheck.BackColor = System.Drawing.Color.White
        Me.btnExtraCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExtraCheck.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnExtraCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExtraCheck.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExtraCheck.ForeColor = System.Drawing.Color.DimGray
        Me.btnExtraCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExtraCheck.Location = New System.Drawing.Point(397, 149)
        Me.btnExtraCheck.Name = "btnExtraCheck"
        Me.btnExtraCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExtraCheck.Size = New System.Drawing.Size(98, 26)
        Me.btnExtraCheck.TabIndex = 74
        Me.btnExtraCheck.TabStop = False
        Me.btnExtraCheck.Text = "Re-Iscrivi"
        Me.btnExtraCheck.UseVisualStyleBackColor = False
        '
        'btnDeleteSel
        '
        Me.btnDeleteSel.BackColor = System.Drawing.Color.White
        Me.btnDeleteSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeleteSel.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDeleteSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteSel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteSel.ForeColor = System.Drawing.Color.Gray
        Me.btnDeleteSel.Image = CType(resources.GetObject("btnDeleteSel.Image"), System.Drawing.Image)
        Me.btnDeleteSel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteSel.Location = New System.Drawing.Point(13, 148)
        Me.btnDeleteSel.Name = "btnDeleteSel"
        Me.btnDeleteSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDeleteSel.Size = New System.Drawing.Size(125, 27)
        Me.btnDeleteSel.TabIndex = 76
        Me.btnDeleteSel.TabStop = False
        Me.btnDeleteSel.Text = "Elimina Selez."
        Me.btnDeleteSel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDeleteSel.UseVisualStyleBackColor = False
        '
        'TabPageLegenda
        '
        Me.TabPageLegenda.Controls.Add(Me.Panel3)
        Me.TabPageLegenda.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLegenda.Name = "TabPageLegenda"
        Me.TabPageLegenda.Size = New System.Drawing.Size(1167, 183)
        Me.TabPageLegenda.TabIndex = 3
        Me.TabPageLegenda.Text = "Legenda"
        Me.TabPageLegenda.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1167, 183)
        Me.Panel3.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.Label22)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.Label18)
        Me.Panel5.Controls.Add(Me.Label17)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1167, 183)
        Me.Panel5.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Image = CType(resources.GetObject("Label22.Image"), System.Drawing.Image)
        Me.Label22.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label22.Location = New System.Drawing.Point(6, 91)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(1158, 35)
        Me.Label22.TabIndex = 78
        Me.Label22.Text = resources.GetString("Label22.Text")
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label15.Location = New System.Drawing.Point(6, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(929, 24)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "   = Apertura Menu a Tendina per il Cliente corrente."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Image = CType(resources.GetObject("Label18.Image"), System.Drawing.Image)
        Me.Label18.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label18.Location = New System.Drawing.Point(6, 128)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(1128, 47)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = resources.GetString("Label18.Text")
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(6, 67)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(1128, 24)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "   = Cliccando sull'Elenco Fatture raggruppate per Tipologia. Clicca per visualiz" &
    "zare."
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Image = CType(resources.GetObject("Label16.Image"), System.Drawing.Image)
        Me.Label16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label16.Location = New System.Drawing.Point(6, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(1126, 23)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = resources.GetString("Label16.Text")
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(6, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(929, 20)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "   = Apertura Menu a Tendina per rinominare , aggiornare o eliminare Cliente."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label13.Location = New System.Drawing.Point(15, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(922, 24)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Significato delle immagini :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelTop
        '
        Me.panelTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelTop.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.panelTop.Controls.Add(Me.LabelTop)
        Me.panelTop.ForeColor = System.Drawing.Color.Black
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(1184, 30)
        Me.panelTop.TabIndex = 11
        '
        'LabelTop
        '
        Me.LabelTop.AutoSize = True
        Me.LabelTop.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTop.ForeColor = System.Drawing.Color.Black
        Me.LabelTop.Location = New System.Drawing.Point(5, 4)
        Me.LabelTop.Name = "LabelTop"
        Me.LabelTop.Size = New System.Drawing.Size(121, 19)
        Me.LabelTop.TabIndex = 0
        Me.LabelTop.Text = "Benvenuto su:"
        Me.LabelTop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "folder.png")
        Me.ImageList1.Images.SetKeyName(1, "folder-open.png")
        Me.ImageList1.Images.SetKeyName(2, "printer_which-printer.png")
        Me.ImageList1.Images.SetKeyName(3, "print-preview.png")
        Me.ImageList1.Images.SetKeyName(4, "Ingranaggio.png")
        Me.ImageList1.Images.SetKeyName(5, "euro.bmp")
        Me.ImageList1.Images.SetKeyName(6, "pdf.png")
        Me.ImageList1.Images.SetKeyName(7, "xml.png")
        '
        'frm_FTE_ServiziTelematici
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1365, 608)
        Me.Controls.Add(Me.panelMain)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_FTE_ServiziTelematici"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "------------------ MODULO INVIO E RICEZIONE FATTURE TELEMATICHE SDI ------------" &
    "-------"
        Me.panelMain.ResumeLayout(False)
        Me.panelBigLeft.ResumeLayout(False)
        Me.panelBigRight.ResumeLayout(False)
        Me.panelGriglia.ResumeLayout(False)
        Me.PanelProgressBar.ResumeLayout(False)
        Me.PanelProgressBar.PerformLayout()
        CType(Me.dgwLISTA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTabControl.ResumeLayout(False)
        Me.panelBottoni.ResumeLayout(False)
        Me.PanelGeneraInvio.ResumeLayout(False)
        Me.PanelGeneraInvio.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageMain.ResumeLayout(False)
        Me.TabPageMain.PerformLayout()
        CType(Me.pictureClip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCodiceDestinatario.ResumeLayout(False)
        Me.PanelBanda.ResumeLayout(False)
        Me.TabPageFiltro.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPageEsito.ResumeLayout(False)
        CType(Me.WebView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgwListaFilesEsiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabFunzioniSpeciali.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanelLogin.ResumeLayout(False)
        Me.PanelLogin.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPageLegenda.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TreeViewForniture As System.Windows.Forms.TreeView
    Friend WithEvents panelGriglia As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents dgwLISTA As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents lblTotBolli As System.Windows.Forms.Label
    Friend WithEvents PanelGeneraInvio As System.Windows.Forms.Panel
    Friend WithEvents btnGeneraFornitura As System.Windows.Forms.Button
    Friend WithEvents btnInviaFornitura As System.Windows.Forms.Button
    Friend WithEvents Label_3 As System.Windows.Forms.Label
    Friend WithEvents Label_2 As System.Windows.Forms.Label
    Friend WithEvents Label_1 As System.Windows.Forms.Label
    Friend WithEvents lblTotaleFatture As System.Windows.Forms.Label
    Friend WithEvents cmdStampa As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents PanelCodiceDestinatario As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelCodDest As System.Windows.Forms.Label
    Friend WithEvents PanelBanda As System.Windows.Forms.Panel
    Friend WithEvents lblBarraFREE As System.Windows.Forms.Label
    Friend WithEvents lblLastAccess As System.Windows.Forms.Label
    Friend WithEvents lblMBRimasti As System.Windows.Forms.Label
    Friend WithEvents lblMBDisponibili As System.Windows.Forms.Label
    Friend WithEvents lblMBUsed As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblBarraWARNING As System.Windows.Forms.Label
    Friend WithEvents lblBarraUSED As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBarraBianca As System.Windows.Forms.Label
    Friend WithEvents TabPageFiltro As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroImporto2 As mrTextbox.mrTextbox
    Friend WithEvents txtFiltroImporto1 As mrTextbox.mrTextbox
    Friend WithEvents lblIntervallo As System.Windows.Forms.Label
    Friend WithEvents lblFiltroCedCessionario As System.Windows.Forms.Label
    Friend WithEvents txtFiltroCessionario As System.Windows.Forms.TextBox
    Friend WithEvents chkHideEsitoZIP As System.Windows.Forms.CheckBox
    Friend WithEvents chkHideEsitoNS As System.Windows.Forms.CheckBox
    Friend WithEvents chkHideEsitoNMC As System.Windows.Forms.CheckBox
    Friend WithEvents chkHideEsitoRC As System.Windows.Forms.CheckBox
    Friend WithEvents DTPFiltroEND As mrTextbox.mrTextbox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DTPFiltroINI As mrTextbox.mrTextbox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkHideEsitate As System.Windows.Forms.CheckBox
    Friend WithEvents cmdApplicaFiltro As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroIdSDI As System.Windows.Forms.TextBox
    Friend WithEvents TabPageEsito As System.Windows.Forms.TabPage
    Friend WithEvents WebView1 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents TabFunzioniSpeciali As System.Windows.Forms.TabPage
    Friend WithEvents btnImportaEsiti As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCambioPassword As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmdRicreaEsitiZIP As System.Windows.Forms.Button
    Friend WithEvents btnScaricaEsitiNextYear As System.Windows.Forms.Button
    Friend WithEvents btnRipristinoArchivi As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodiceSblocco As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
End Namespace
