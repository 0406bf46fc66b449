Namespace FixedAssetForms
Partial Class FixedAssets
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FixedAssets))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdCancellaAmmti = New System.Windows.Forms.Button()
        Me.cmdContabilizzaAmm = New System.Windows.Forms.Button()
        Me.cmdLock_Unlock = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdSeek = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdRipresaCespiti = New System.Windows.Forms.Button()
        Me.cmdNewCespite = New System.Windows.Forms.Button()
        Me.frameTabella = New System.Windows.Forms.GroupBox()
        Me.SSTabCelle = New System.Windows.Forms.TabControl()
        Me._SSTabCelle_TabPage0 = New System.Windows.Forms.TabPage()
        Me.flexCespiti = New UC_FLEXGRID.UC_DataGridView()
        Me._SSTabCelle_TabPage1 = New System.Windows.Forms.TabPage()
        Me.FlexIniCespiti = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameChiusura = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.mskFineData = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.frameBottom = New System.Windows.Forms.GroupBox()
        Me.ssTabTools = New System.Windows.Forms.TabControl()
        Me._ssTabTools_TabPage0 = New System.Windows.Forms.TabPage()
        Me.cmdSeekVendite = New System.Windows.Forms.Button()
        Me.cmdRipresaSaldi = New System.Windows.Forms.Button()
        Me.LabelReset = New System.Windows.Forms.Label()
        Me._ssTabTools_TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdDismette = New System.Windows.Forms.Button()
        Me._ssTabTools_TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkAdmin = New System.Windows.Forms.CheckBox()
        Me.cmdInsert = New System.Windows.Forms.Button()
        Me.cmdAppendeRiga = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me._ssTabTools_TabPage3 = New System.Windows.Forms.TabPage()
        Me.cmdCancellaVuote = New System.Windows.Forms.Button()
        Me.cmdClearAnno = New System.Windows.Forms.Button()
        Me.cmdAzzera = New System.Windows.Forms.Button()
        Me._ssTabTools_TabPage4 = New System.Windows.Forms.TabPage()
        Me.cmdStoricoStampa = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdVideoLista = New System.Windows.Forms.Button()
        Me.cmdListaConti = New System.Windows.Forms.Button()
        Me.cmdVideoLibro = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.cmdResetFiltro = New System.Windows.Forms.Button()
        Me.txtFiltroCespiti = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlexTmp = New UC_FLEXGRID.UC_DataGridView()
        Me.cmdDettaglioCespite = New System.Windows.Forms.Button()
        Me.cmbCespiti = New System.Windows.Forms.ComboBox()
        Me.cmbAnno = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBoxExit = New System.Windows.Forms.GroupBox()
        Me.myProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.frameTabella.SuspendLayout()
        Me.SSTabCelle.SuspendLayout()
        Me._SSTabCelle_TabPage0.SuspendLayout()
        CType(Me.flexCespiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTabCelle_TabPage1.SuspendLayout()
        CType(Me.FlexIniCespiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameChiusura.SuspendLayout()
        Me.frameBottom.SuspendLayout()
        Me.ssTabTools.SuspendLayout()
        Me._ssTabTools_TabPage0.SuspendLayout()
        Me._ssTabTools_TabPage1.SuspendLayout()
        Me._ssTabTools_TabPage2.SuspendLayout()
        Me._ssTabTools_TabPage3.SuspendLayout()
        Me._ssTabTools_TabPage4.SuspendLayout()
        Me.frameTop.SuspendLayout()
        CType(Me.FlexTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBoxExit.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancellaAmmti
        '
        Me.cmdCancellaAmmti.BackColor = System.Drawing.Color.White
        Me.cmdCancellaAmmti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancellaAmmti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancellaAmmti.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancellaAmmti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancellaAmmti.Image = CType(resources.GetObject("cmdCancellaAmmti.Image"), System.Drawing.Image)
        Me.cmdCancellaAmmti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancellaAmmti.Location = New System.Drawing.Point(113, 10)
        Me.cmdCancellaAmmti.Name = "cmdCancellaAmmti"
        Me.cmdCancellaAmmti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancellaAmmti.Size = New System.Drawing.Size(97, 60)
        Me.cmdCancellaAmmti.TabIndex = 45
        Me.cmdCancellaAmmti.Text = "Cancella" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ammortamenti"
        Me.cmdCancellaAmmti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancellaAmmti.UseVisualStyleBackColor = False
        '
        'cmdContabilizzaAmm
        '
        Me.cmdContabilizzaAmm.BackColor = System.Drawing.Color.White
        Me.cmdContabilizzaAmm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContabilizzaAmm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContabilizzaAmm.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContabilizzaAmm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContabilizzaAmm.Image = CType(resources.GetObject("cmdContabilizzaAmm.Image"), System.Drawing.Image)
        Me.cmdContabilizzaAmm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdContabilizzaAmm.Location = New System.Drawing.Point(219, 11)
        Me.cmdContabilizzaAmm.Name = "cmdContabilizzaAmm"
        Me.cmdContabilizzaAmm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContabilizzaAmm.Size = New System.Drawing.Size(118, 59)
        Me.cmdContabilizzaAmm.TabIndex = 42
        Me.cmdContabilizzaAmm.Text = "Contabilizza" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ammortamenti"
        Me.cmdContabilizzaAmm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdContabilizzaAmm.UseVisualStyleBackColor = False
        '
        'cmdLock_Unlock
        '
        Me.cmdLock_Unlock.BackColor = System.Drawing.Color.White
        Me.cmdLock_Unlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLock_Unlock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLock_Unlock.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLock_Unlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLock_Unlock.Image = CType(resources.GetObject("cmdLock_Unlock.Image"), System.Drawing.Image)
        Me.cmdLock_Unlock.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLock_Unlock.Location = New System.Drawing.Point(8, 10)
        Me.cmdLock_Unlock.Name = "cmdLock_Unlock"
        Me.cmdLock_Unlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLock_Unlock.Size = New System.Drawing.Size(95, 59)
        Me.cmdLock_Unlock.TabIndex = 41
        Me.cmdLock_Unlock.Text = "Chiudi l'esercizio"
        Me.cmdLock_Unlock.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLock_Unlock.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdXLS.Location = New System.Drawing.Point(81, 9)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(62, 49)
        Me.cmdXLS.TabIndex = 43
        Me.cmdXLS.Text = "EXCEL"
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdSeek
        '
        Me.cmdSeek.BackColor = System.Drawing.Color.White
        Me.cmdSeek.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSeek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSeek.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSeek.Image = CType(resources.GetObject("cmdSeek.Image"), System.Drawing.Image)
        Me.cmdSeek.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSeek.Location = New System.Drawing.Point(6, 64)
        Me.cmdSeek.Name = "cmdSeek"
        Me.cmdSeek.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSeek.Size = New System.Drawing.Size(70, 49)
        Me.cmdSeek.TabIndex = 33
        Me.cmdSeek.Text = "Cerca"
        Me.cmdSeek.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSeek.UseVisualStyleBackColor = False
        '
        'HelpButton
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdHelp.Location = New System.Drawing.Point(81, 64)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(62, 49)
        Me.cmdHelp.TabIndex = 32
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdRipresaCespiti
        '
        Me.cmdRipresaCespiti.BackColor = System.Drawing.Color.White
        Me.cmdRipresaCespiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRipresaCespiti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRipresaCespiti.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRipresaCespiti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRipresaCespiti.Image = CType(resources.GetObject("cmdRipresaCespiti.Image"), System.Drawing.Image)
        Me.cmdRipresaCespiti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRipresaCespiti.Location = New System.Drawing.Point(156, 7)
        Me.cmdRipresaCespiti.Name = "cmdRipresaCespiti"
        Me.cmdRipresaCespiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRipresaCespiti.Size = New System.Drawing.Size(113, 60)
        Me.cmdRipresaCespiti.TabIndex = 30
        Me.cmdRipresaCespiti.Text = "Ripresa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ammortamenti"
        Me.cmdRipresaCespiti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRipresaCespiti.UseVisualStyleBackColor = False
        '
        'cmdNewCespite
        '
        Me.cmdNewCespite.BackColor = System.Drawing.Color.White
        Me.cmdNewCespite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewCespite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewCespite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewCespite.Image = CType(resources.GetObject("cmdNewCespite.Image"), System.Drawing.Image)
        Me.cmdNewCespite.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdNewCespite.Location = New System.Drawing.Point(11, 13)
        Me.cmdNewCespite.Name = "cmdNewCespite"
        Me.cmdNewCespite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewCespite.Size = New System.Drawing.Size(89, 62)
        Me.cmdNewCespite.TabIndex = 28
        Me.cmdNewCespite.Text = "Nuovo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ammortamento"
        Me.cmdNewCespite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdNewCespite.UseVisualStyleBackColor = False
        '
        'frameTabella
        '
        Me.frameTabella.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.frameTabella.BackColor = System.Drawing.Color.Transparent
        Me.frameTabella.Controls.Add(Me.SSTabCelle)
        Me.frameTabella.ForeColor = System.Drawing.Color.Black
        Me.frameTabella.Location = New System.Drawing.Point(1, 189)
        Me.frameTabella.Name = "frameTabella"
        Me.frameTabella.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTabella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTabella.Size = New System.Drawing.Size(1002, 444)
        Me.frameTabella.TabIndex = 34
        Me.frameTabella.TabStop = False
        '
        'SSTabCelle
        '
        Me.SSTabCelle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SSTabCelle.Controls.Add(Me._SSTabCelle_TabPage0)
        Me.SSTabCelle.Controls.Add(Me._SSTabCelle_TabPage1)
        Me.SSTabCelle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabCelle.ItemSize = New System.Drawing.Size(42, 24)
        Me.SSTabCelle.Location = New System.Drawing.Point(0, 8)
        Me.SSTabCelle.Name = "SSTabCelle"
        Me.SSTabCelle.SelectedIndex = 0
        Me.SSTabCelle.Size = New System.Drawing.Size(1002, 431)
        Me.SSTabCelle.TabIndex = 35
        '
        '_SSTabCelle_TabPage0
        '
        Me._SSTabCelle_TabPage0.Controls.Add(Me.flexCespiti)
        Me._SSTabCelle_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._SSTabCelle_TabPage0.Name = "_SSTabCelle_TabPage0"
        Me._SSTabCelle_TabPage0.Size = New System.Drawing.Size(994, 399)
        Me._SSTabCelle_TabPage0.TabIndex = 0
        Me._SSTabCelle_TabPage0.Text = "Cespiti"
        '
        'flexCespiti
        '
        Me.flexCespiti.AllowUserToAddRows = False
        Me.flexCespiti.AllowUserToDeleteRows = False
        Me.flexCespiti.AllowUserToResizeColumns = False
        Me.flexCespiti.AllowUserToResizeRows = False
        Me.flexCespiti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexCespiti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexCespiti.CausesValidation = False
        Me.flexCespiti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexCespiti.ClipSeparators = ""
        Me.flexCespiti.ColSel = 0
        Me.flexCespiti.ColumCount = 0
        Me.flexCespiti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexCespiti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexCespiti.DateFormat = "dd/MM/yyyy"
        Me.flexCespiti.DecimalSeparator = ","
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flexCespiti.DefaultCellStyle = DataGridViewCellStyle1
        Me.flexCespiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexCespiti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexCespiti.EnableHeadersVisualStyles = False
        Me.flexCespiti.ExtendLastCol = False
        Me.flexCespiti.FixedCols = 0
        Me.flexCespiti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexCespiti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexCespiti.IsNewTable = False
        Me.flexCespiti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexCespiti.LeftCol = 0
        Me.flexCespiti.Location = New System.Drawing.Point(0, 0)
        Me.flexCespiti.Name = "flexCespiti"
        Me.flexCespiti.NextCurrentCol = -1
        Me.flexCespiti.NextCurrentRow = -1
        Me.flexCespiti.OnEnterGoNextCol = True
        Me.flexCespiti.Row = 0
        Me.flexCespiti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexCespiti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexCespiti.RowHeadersVisible = False
        Me.flexCespiti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexCespiti.RowSel = 0
        Me.flexCespiti.ScrollTrack = True
        Me.flexCespiti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexCespiti.SetGridStyle = 7
        Me.flexCespiti.ShowCellToolTips = False
        Me.flexCespiti.Size = New System.Drawing.Size(994, 399)
        Me.flexCespiti.StandardTab = True
        Me.flexCespiti.StopPaint = False
        Me.flexCespiti.TabIndex = 16
        '
        '_SSTabCelle_TabPage1
        '
        Me._SSTabCelle_TabPage1.Controls.Add(Me.FlexIniCespiti)
        Me._SSTabCelle_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._SSTabCelle_TabPage1.Name = "_SSTabCelle_TabPage1"
        Me._SSTabCelle_TabPage1.Size = New System.Drawing.Size(994, 399)
        Me._SSTabCelle_TabPage1.TabIndex = 1
        Me._SSTabCelle_TabPage1.Text = "Valori storici"
        '
        'FlexIniCespiti
        '
        Me.FlexIniCespiti.AllowUserToAddRows = False
        Me.FlexIniCespiti.AllowUserToDeleteRows = False
        Me.FlexIniCespiti.AllowUserToResizeColumns = False
        Me.FlexIniCespiti.AllowUserToResizeRows = False
        Me.FlexIniCespiti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexIniCespiti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexIniCespiti.CausesValidation = False
        Me.FlexIniCespiti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexIniCespiti.ClipSeparators = ""
        Me.FlexIniCespiti.ColSel = 0
        Me.FlexIniCespiti.ColumCount = 0
        Me.FlexIniCespiti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexIniCespiti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexIniCespiti.DateFormat = "dd/MM/yyyy"
        Me.FlexIniCespiti.DecimalSeparator = ","
        Me.FlexIniCespiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexIniCespiti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexIniCespiti.EnableHeadersVisualStyles = False
        Me.FlexIniCespiti.ExtendLastCol = False
        Me.FlexIniCespiti.FixedCols = 0
        Me.FlexIniCespiti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexIniCespiti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexIniCespiti.IsNewTable = False
        Me.FlexIniCespiti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexIniCespiti.LeftCol = 0
        Me.FlexIniCespiti.Location = New System.Drawing.Point(0, 0)
        Me.FlexIniCespiti.Name = "FlexIniCespiti"
        Me.FlexIniCespiti.NextCurrentCol = -1
        Me.FlexIniCespiti.NextCurrentRow = -1
        Me.FlexIniCespiti.OnEnterGoNextCol = True
        Me.FlexIniCespiti.Row = 0
        Me.FlexIniCespiti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexIniCespiti.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FlexIniCespiti.RowHeadersVisible = False
        Me.FlexIniCespiti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexIniCespiti.RowSel = 0
        Me.FlexIniCespiti.ScrollTrack = True
        Me.FlexIniCespiti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexIniCespiti.SetGridStyle = 7
        Me.FlexIniCespiti.ShowCellToolTips = False
        Me.FlexIniCespiti.Size = New System.Drawing.Size(994, 399)
        Me.FlexIniCespiti.StandardTab = True
        Me.FlexIniCespiti.StopPaint = False
        Me.FlexIniCespiti.TabIndex = 0
        '
        'FrameChiusura
        '
        Me.FrameChiusura.BackColor = System.Drawing.Color.Transparent
        Me.FrameChiusura.Controls.Add(Me.Button1)
        Me.FrameChiusura.Controls.Add(Me.mskFineData)
        Me.FrameChiusura.Controls.Add(Me.Label4)
        Me.FrameChiusura.Controls.Add(Me.cmdCancellaAmmti)
        Me.FrameChiusura.Controls.Add(Me.cmdContabilizzaAmm)
        Me.FrameChiusura.Controls.Add(Me.cmdLock_Unlock)
        Me.FrameChiusura.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameChiusura.ForeColor = System.Drawing.Color.Black
        Me.FrameChiusura.Location = New System.Drawing.Point(653, -6)
        Me.FrameChiusura.Name = "FrameChiusura"
        Me.FrameChiusura.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameChiusura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameChiusura.Size = New System.Drawing.Size(347, 129)
        Me.FrameChiusura.TabIndex = 40
        Me.FrameChiusura.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(286, 78)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 48
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'mskFineData
        '
        Me.mskFineData.AllowEmptyDateTextValue = False
        Me.mskFineData.AllowNegative = False
        Me.mskFineData.AutoTab = False
        Me.mskFineData.BorderColor = System.Drawing.Color.Black
        Me.mskFineData.BP = True
        Me.mskFineData.CMcopy = Nothing
        Me.mskFineData.CMcut = Nothing
        Me.mskFineData.CMdel = Nothing
        Me.mskFineData.CMpaste = Nothing
        Me.mskFineData.CtlEnabled = True
        Me.mskFineData.DecimalPlaces = 0
        Me.mskFineData.DecimalSign = ","
        Me.mskFineData.ErrorBeep = True
        Me.mskFineData.Flash = False
        Me.mskFineData.InputType = mrTextbox.mrTextbox._IType.Data
        Me.mskFineData.IsTextToBeSelected = False
        Me.mskFineData.Location = New System.Drawing.Point(8, 93)
        Me.mskFineData.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskFineData.MaxLength = 10
        Me.mskFineData.MaxNumber = CType(0, Long)
        Me.mskFineData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskFineData.MinNumber = CType(0, Long)
        Me.mskFineData.mrAlignment = mrTextbox.mrTextbox._mrAlign.Left
        Me.mskFineData.mrAppearance = mrTextbox.mrTextbox._mrAppearance.Flask
        Me.mskFineData.mrBorderStyle = mrTextbox.mrTextbox._mrBorderStyle.Iboprof
        Me.mskFineData.mrTextType = mrTextbox.mrTextbox._mrType.Data
        Me.mskFineData.Name = "mskFineData"
        Me.mskFineData.NegativeAllowed = False
        Me.mskFineData.NumericEmptyIsNotZero = False
        Me.mskFineData.Range = False
        Me.mskFineData.RangeMax = 0R
        Me.mskFineData.RangeMin = 0R
        Me.mskFineData.ShortcutsEnabled = False
        Me.mskFineData.ShowCalendar = True
        Me.mskFineData.Size = New System.Drawing.Size(87, 21)
        Me.mskFineData.TabIndex = 46
        Me.mskFineData.Text = "30/06/2023"
        Me.mskFineData.TriangleColor = mrTextbox.mrTextbox._TriColor.TriBlack
        Me.mskFineData.TriPosition = mrTextbox.mrTextbox._TriPos.Invisible
        Me.mskFineData.ValidCharaters = ""
        Me.mskFineData.Value = New Date(2023, 6, 30, 0, 0, 0, 0)
        Me.mskFineData.WhatType = 2
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Valutazione al"
        '
        'frameBottom
        '
        Me.frameBottom.BackColor = System.Drawing.Color.Transparent
        Me.frameBottom.Controls.Add(Me.ssTabTools)
        Me.frameBottom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameBottom.ForeColor = System.Drawing.Color.Black
        Me.frameBottom.Location = New System.Drawing.Point(151, -6)
        Me.frameBottom.Name = "frameBottom"
        Me.frameBottom.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBottom.Size = New System.Drawing.Size(489, 129)
        Me.frameBottom.TabIndex = 8
        Me.frameBottom.TabStop = False
        '
        'ssTabTools
        '
        Me.ssTabTools.Controls.Add(Me._ssTabTools_TabPage0)
        Me.ssTabTools.Controls.Add(Me._ssTabTools_TabPage1)
        Me.ssTabTools.Controls.Add(Me._ssTabTools_TabPage2)
        Me.ssTabTools.Controls.Add(Me._ssTabTools_TabPage3)
        Me.ssTabTools.Controls.Add(Me._ssTabTools_TabPage4)
        Me.ssTabTools.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabTools.ItemSize = New System.Drawing.Size(42, 24)
        Me.ssTabTools.Location = New System.Drawing.Point(8, 7)
        Me.ssTabTools.Name = "ssTabTools"
        Me.ssTabTools.SelectedIndex = 0
        Me.ssTabTools.Size = New System.Drawing.Size(473, 120)
        Me.ssTabTools.TabIndex = 9
        '
        '_ssTabTools_TabPage0
        '
        Me._ssTabTools_TabPage0.BackColor = System.Drawing.Color.Transparent
        Me._ssTabTools_TabPage0.Controls.Add(Me.cmdSeekVendite)
        Me._ssTabTools_TabPage0.Controls.Add(Me.cmdRipresaSaldi)
        Me._ssTabTools_TabPage0.Controls.Add(Me.LabelReset)
        Me._ssTabTools_TabPage0.Controls.Add(Me.cmdRipresaCespiti)
        Me._ssTabTools_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._ssTabTools_TabPage0.Name = "_ssTabTools_TabPage0"
        Me._ssTabTools_TabPage0.Size = New System.Drawing.Size(465, 88)
        Me._ssTabTools_TabPage0.TabIndex = 0
        Me._ssTabTools_TabPage0.Text = "Cespiti"
        '
        'cmdSeekVendite
        '
        Me.cmdSeekVendite.BackColor = System.Drawing.Color.White
        Me.cmdSeekVendite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSeekVendite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSeekVendite.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSeekVendite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSeekVendite.Image = CType(resources.GetObject("cmdSeekVendite.Image"), System.Drawing.Image)
        Me.cmdSeekVendite.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSeekVendite.Location = New System.Drawing.Point(297, 7)
        Me.cmdSeekVendite.Name = "cmdSeekVendite"
        Me.cmdSeekVendite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSeekVendite.Size = New System.Drawing.Size(89, 60)
        Me.cmdSeekVendite.TabIndex = 39
        Me.cmdSeekVendite.Text = "Cerca" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "vendite"
        Me.cmdSeekVendite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSeekVendite.UseVisualStyleBackColor = False
        '
        'cmdRipresaSaldi
        '
        Me.cmdRipresaSaldi.BackColor = System.Drawing.Color.White
        Me.cmdRipresaSaldi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRipresaSaldi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRipresaSaldi.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRipresaSaldi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRipresaSaldi.Image = CType(resources.GetObject("cmdRipresaSaldi.Image"), System.Drawing.Image)
        Me.cmdRipresaSaldi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRipresaSaldi.Location = New System.Drawing.Point(14, 7)
        Me.cmdRipresaSaldi.Name = "cmdRipresaSaldi"
        Me.cmdRipresaSaldi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRipresaSaldi.Size = New System.Drawing.Size(116, 60)
        Me.cmdRipresaSaldi.TabIndex = 31
        Me.cmdRipresaSaldi.Text = "Ripresa vendita" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cespiti"
        Me.cmdRipresaSaldi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRipresaSaldi.UseVisualStyleBackColor = False
        '
        'LabelReset
        '
        Me.LabelReset.BackColor = System.Drawing.Color.Transparent
        Me.LabelReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelReset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelReset.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelReset.Location = New System.Drawing.Point(7, 71)
        Me.LabelReset.Name = "LabelReset"
        Me.LabelReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelReset.Size = New System.Drawing.Size(425, 15)
        Me.LabelReset.TabIndex = 46
        Me.LabelReset.Text = "RESET"
        '
        '_ssTabTools_TabPage1
        '
        Me._ssTabTools_TabPage1.Controls.Add(Me.cmdNewCespite)
        Me._ssTabTools_TabPage1.Controls.Add(Me.cmdDelete)
        Me._ssTabTools_TabPage1.Controls.Add(Me.cmdDismette)
        Me._ssTabTools_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._ssTabTools_TabPage1.Name = "_ssTabTools_TabPage1"
        Me._ssTabTools_TabPage1.Size = New System.Drawing.Size(465, 88)
        Me._ssTabTools_TabPage1.TabIndex = 1
        Me._ssTabTools_TabPage1.Text = "Ammortamenti"
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDelete.Location = New System.Drawing.Point(107, 13)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(97, 62)
        Me.cmdDelete.TabIndex = 27
        Me.cmdDelete.Text = "Cancella" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Riga"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdDismette
        '
        Me.cmdDismette.BackColor = System.Drawing.Color.White
        Me.cmdDismette.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDismette.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDismette.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDismette.Image = CType(resources.GetObject("cmdDismette.Image"), System.Drawing.Image)
        Me.cmdDismette.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDismette.Location = New System.Drawing.Point(211, 13)
        Me.cmdDismette.Name = "cmdDismette"
        Me.cmdDismette.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDismette.Size = New System.Drawing.Size(112, 62)
        Me.cmdDismette.TabIndex = 26
        Me.cmdDismette.Tag = "1"
        Me.cmdDismette.Text = "Dismissione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cespite"
        Me.cmdDismette.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDismette.UseVisualStyleBackColor = False
        '
        '_ssTabTools_TabPage2
        '
        Me._ssTabTools_TabPage2.Controls.Add(Me.chkAdmin)
        Me._ssTabTools_TabPage2.Controls.Add(Me.cmdInsert)
        Me._ssTabTools_TabPage2.Controls.Add(Me.cmdAppendeRiga)
        Me._ssTabTools_TabPage2.Controls.Add(Me.cmdRemove)
        Me._ssTabTools_TabPage2.Location = New System.Drawing.Point(4, 28)
        Me._ssTabTools_TabPage2.Name = "_ssTabTools_TabPage2"
        Me._ssTabTools_TabPage2.Size = New System.Drawing.Size(465, 88)
        Me._ssTabTools_TabPage2.TabIndex = 2
        Me._ssTabTools_TabPage2.Text = "Aggiusta ammortamenti"
        '
        'chkAdmin
        '
        Me.chkAdmin.BackColor = System.Drawing.Color.Transparent
        Me.chkAdmin.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdmin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAdmin.Location = New System.Drawing.Point(14, 66)
        Me.chkAdmin.Name = "chkAdmin"
        Me.chkAdmin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdmin.Size = New System.Drawing.Size(305, 18)
        Me.chkAdmin.TabIndex = 24
        Me.chkAdmin.Text = "Solo impresa *** VISIBILE ESCLUSIVAMENTE ALL'AMMINISTRATORE ***"
        Me.chkAdmin.UseVisualStyleBackColor = False
        '
        'cmdInsert
        '
        Me.cmdInsert.BackColor = System.Drawing.Color.White
        Me.cmdInsert.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInsert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInsert.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInsert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInsert.Image = CType(resources.GetObject("cmdInsert.Image"), System.Drawing.Image)
        Me.cmdInsert.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdInsert.Location = New System.Drawing.Point(14, 12)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInsert.Size = New System.Drawing.Size(89, 48)
        Me.cmdInsert.TabIndex = 23
        Me.cmdInsert.Text = "Nuova riga"
        Me.cmdInsert.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdInsert.UseVisualStyleBackColor = False
        '
        'cmdAppendeRiga
        '
        Me.cmdAppendeRiga.BackColor = System.Drawing.Color.White
        Me.cmdAppendeRiga.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAppendeRiga.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAppendeRiga.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppendeRiga.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAppendeRiga.Image = CType(resources.GetObject("cmdAppendeRiga.Image"), System.Drawing.Image)
        Me.cmdAppendeRiga.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAppendeRiga.Location = New System.Drawing.Point(118, 12)
        Me.cmdAppendeRiga.Name = "cmdAppendeRiga"
        Me.cmdAppendeRiga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAppendeRiga.Size = New System.Drawing.Size(89, 48)
        Me.cmdAppendeRiga.TabIndex = 21
        Me.cmdAppendeRiga.Text = "Appende riga"
        Me.cmdAppendeRiga.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAppendeRiga.UseVisualStyleBackColor = False
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.Color.White
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemove.Image = CType(resources.GetObject("cmdRemove.Image"), System.Drawing.Image)
        Me.cmdRemove.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRemove.Location = New System.Drawing.Point(230, 12)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(89, 48)
        Me.cmdRemove.TabIndex = 22
        Me.cmdRemove.Text = "Elimina riga"
        Me.cmdRemove.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        '_ssTabTools_TabPage3
        '
        Me._ssTabTools_TabPage3.Controls.Add(Me.cmdCancellaVuote)
        Me._ssTabTools_TabPage3.Controls.Add(Me.cmdClearAnno)
        Me._ssTabTools_TabPage3.Controls.Add(Me.cmdAzzera)
        Me._ssTabTools_TabPage3.Location = New System.Drawing.Point(4, 28)
        Me._ssTabTools_TabPage3.Name = "_ssTabTools_TabPage3"
        Me._ssTabTools_TabPage3.Size = New System.Drawing.Size(465, 88)
        Me._ssTabTools_TabPage3.TabIndex = 3
        Me._ssTabTools_TabPage3.Text = "Utilita'"
        '
        'cmdCancellaVuote
        '
        Me.cmdCancellaVuote.BackColor = System.Drawing.Color.White
        Me.cmdCancellaVuote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancellaVuote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancellaVuote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancellaVuote.Image = CType(resources.GetObject("cmdCancellaVuote.Image"), System.Drawing.Image)
        Me.cmdCancellaVuote.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancellaVuote.Location = New System.Drawing.Point(282, 11)
        Me.cmdCancellaVuote.Name = "cmdCancellaVuote"
        Me.cmdCancellaVuote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancellaVuote.Size = New System.Drawing.Size(89, 67)
        Me.cmdCancellaVuote.TabIndex = 50
        Me.cmdCancellaVuote.Text = "Cancella" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "righe vuote"
        Me.cmdCancellaVuote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancellaVuote.UseVisualStyleBackColor = False
        '
        'cmdClearAnno
        '
        Me.cmdClearAnno.BackColor = System.Drawing.Color.White
        Me.cmdClearAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearAnno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClearAnno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearAnno.Image = CType(resources.GetObject("cmdClearAnno.Image"), System.Drawing.Image)
        Me.cmdClearAnno.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdClearAnno.Location = New System.Drawing.Point(18, 11)
        Me.cmdClearAnno.Name = "cmdClearAnno"
        Me.cmdClearAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearAnno.Size = New System.Drawing.Size(113, 67)
        Me.cmdClearAnno.TabIndex = 19
        Me.cmdClearAnno.Text = "Azzera dati" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dell'esercizio"
        Me.cmdClearAnno.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdClearAnno.UseVisualStyleBackColor = False
        '
        'cmdAzzera
        '
        Me.cmdAzzera.BackColor = System.Drawing.Color.White
        Me.cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAzzera.Image = CType(resources.GetObject("cmdAzzera.Image"), System.Drawing.Image)
        Me.cmdAzzera.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAzzera.Location = New System.Drawing.Point(154, 11)
        Me.cmdAzzera.Name = "cmdAzzera"
        Me.cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAzzera.Size = New System.Drawing.Size(89, 67)
        Me.cmdAzzera.TabIndex = 18
        Me.cmdAzzera.Text = "Ripristina" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ammortamenti"
        Me.cmdAzzera.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAzzera.UseVisualStyleBackColor = False
        '
        '_ssTabTools_TabPage4
        '
        Me._ssTabTools_TabPage4.Controls.Add(Me.cmdStoricoStampa)
        Me._ssTabTools_TabPage4.Controls.Add(Me.cmdPrint)
        Me._ssTabTools_TabPage4.Controls.Add(Me.Label1)
        Me._ssTabTools_TabPage4.Controls.Add(Me.cmdVideoLista)
        Me._ssTabTools_TabPage4.Controls.Add(Me.cmdListaConti)
        Me._ssTabTools_TabPage4.Controls.Add(Me.cmdVideoLibro)
        Me._ssTabTools_TabPage4.Location = New System.Drawing.Point(4, 28)
        Me._ssTabTools_TabPage4.Name = "_ssTabTools_TabPage4"
        Me._ssTabTools_TabPage4.Size = New System.Drawing.Size(465, 88)
        Me._ssTabTools_TabPage4.TabIndex = 4
        Me._ssTabTools_TabPage4.Text = "Ammortizzato"
        '
        'cmdStoricoStampa
        '
        Me.cmdStoricoStampa.BackColor = System.Drawing.Color.White
        Me.cmdStoricoStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStoricoStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStoricoStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStoricoStampa.Image = CType(resources.GetObject("cmdStoricoStampa.Image"), System.Drawing.Image)
        Me.cmdStoricoStampa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdStoricoStampa.Location = New System.Drawing.Point(373, 35)
        Me.cmdStoricoStampa.Name = "cmdStoricoStampa"
        Me.cmdStoricoStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStoricoStampa.Size = New System.Drawing.Size(57, 50)
        Me.cmdStoricoStampa.TabIndex = 49
        Me.cmdStoricoStampa.Text = "Storico"
        Me.cmdStoricoStampa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdStoricoStampa.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPrint.Location = New System.Drawing.Point(91, 35)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(74, 50)
        Me.cmdPrint.TabIndex = 14
        Me.cmdPrint.Text = "Stampa"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(160, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(281, 26)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "       Ricostruzione vecchie stampe          (Per la stampa usare la funzione STORICO STAMPE) " &
    ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdVideoLista
        '
        Me.cmdVideoLista.BackColor = System.Drawing.Color.White
        Me.cmdVideoLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVideoLista.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVideoLista.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVideoLista.Image = CType(resources.GetObject("cmdVideoLista.Image"), System.Drawing.Image)
        Me.cmdVideoLista.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdVideoLista.Location = New System.Drawing.Point(200, 35)
        Me.cmdVideoLista.Name = "cmdVideoLista"
        Me.cmdVideoLista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVideoLista.Size = New System.Drawing.Size(79, 50)
        Me.cmdVideoLista.TabIndex = 13
        Me.cmdVideoLista.Text = "Video Lista"
        Me.cmdVideoLista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdVideoLista.UseVisualStyleBackColor = False
        '
        'cmdListaConti
        '
        Me.cmdListaConti.BackColor = System.Drawing.Color.White
        Me.cmdListaConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListaConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdListaConti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListaConti.Image = CType(resources.GetObject("cmdListaConti.Image"), System.Drawing.Image)
        Me.cmdListaConti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdListaConti.Location = New System.Drawing.Point(284, 35)
        Me.cmdListaConti.Name = "cmdListaConti"
        Me.cmdListaConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListaConti.Size = New System.Drawing.Size(57, 50)
        Me.cmdListaConti.TabIndex = 11
        Me.cmdListaConti.Text = "Lista"
        Me.cmdListaConti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdListaConti.UseVisualStyleBackColor = False
        '
        'cmdVideoLibro
        '
        Me.cmdVideoLibro.BackColor = System.Drawing.Color.White
        Me.cmdVideoLibro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVideoLibro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVideoLibro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVideoLibro.Image = CType(resources.GetObject("cmdVideoLibro.Image"), System.Drawing.Image)
        Me.cmdVideoLibro.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdVideoLibro.Location = New System.Drawing.Point(6, 35)
        Me.cmdVideoLibro.Name = "cmdVideoLibro"
        Me.cmdVideoLibro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVideoLibro.Size = New System.Drawing.Size(80, 50)
        Me.cmdVideoLibro.TabIndex = 12
        Me.cmdVideoLibro.Text = "Video Libro"
        Me.cmdVideoLibro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdVideoLibro.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(6, 9)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(70, 49)
        Me.cmdExit.TabIndex = 44
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'frameTop
        '
        Me.frameTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.cmdResetFiltro)
        Me.frameTop.Controls.Add(Me.txtFiltroCespiti)
        Me.frameTop.Controls.Add(Me.Label3)
        Me.frameTop.Controls.Add(Me.FlexTmp)
        Me.frameTop.Controls.Add(Me.cmdDettaglioCespite)
        Me.frameTop.Controls.Add(Me.cmbCespiti)
        Me.frameTop.Controls.Add(Me.cmbAnno)
        Me.frameTop.Controls.Add(Me.Label2)
        Me.frameTop.Controls.Add(Me.Label6)
        Me.frameTop.Controls.Add(Me.Label7)
        Me.frameTop.Controls.Add(Me.Label8)
        Me.frameTop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameTop.ForeColor = System.Drawing.Color.Black
        Me.frameTop.Location = New System.Drawing.Point(2, 131)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(1002, 65)
        Me.frameTop.TabIndex = 2
        Me.frameTop.TabStop = False
        Me.frameTop.Text = "Cespiti"
        '
        'cmdResetFiltro
        '
        Me.cmdResetFiltro.BackColor = System.Drawing.Color.White
        Me.cmdResetFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdResetFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdResetFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdResetFiltro.Image = CType(resources.GetObject("cmdResetFiltro.Image"), System.Drawing.Image)
        Me.cmdResetFiltro.Location = New System.Drawing.Point(168, 14)
        Me.cmdResetFiltro.Name = "cmdResetFiltro"
        Me.cmdResetFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdResetFiltro.Size = New System.Drawing.Size(23, 21)
        Me.cmdResetFiltro.TabIndex = 51
        Me.cmdResetFiltro.TabStop = False
        Me.cmdResetFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdResetFiltro.UseVisualStyleBackColor = False
        '
        'txtFiltroCespiti
        '
        Me.txtFiltroCespiti.AllowEmptyDateTextValue = False
        Me.txtFiltroCespiti.AllowNegative = False
        Me.txtFiltroCespiti.AutoTab = False
        Me.txtFiltroCespiti.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroCespiti.BP = False
        Me.txtFiltroCespiti.CMcopy = Nothing
        Me.txtFiltroCespiti.CMcut = Nothing
        Me.txtFiltroCespiti.CMdel = Nothing
        Me.txtFiltroCespiti.CMpaste = Nothing
        Me.txtFiltroCespiti.CtlEnabled = True
        Me.txtFiltroCespiti.DecimalPlaces = 0
        Me.txtFiltroCespiti.DecimalSign = ","
        Me.txtFiltroCespiti.ErrorBeep = False
        Me.txtFiltroCespiti.Flash = False
        Me.txtFiltroCespiti.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtFiltroCespiti.IsTextToBeSelected = False
        Me.txtFiltroCespiti.Location = New System.Drawing.Point(65, 14)
        Me.txtFiltroCespiti.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroCespiti.MaxLength = 15
        Me.txtFiltroCespiti.MaxNumber = CType(0, Long)
        Me.txtFiltroCespiti.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroCespiti.MinNumber = CType(0, Long)
        Me.txtFiltroCespiti.mrAlignment = mrTextbox.mrTextbox._mrAlign.Left
        Me.txtFiltroCespiti.mrAppearance = mrTextbox.mrTextbox._mrAppearance.Flask
        Me.txtFiltroCespiti.mrBorderStyle = mrTextbox.mrTextbox._mrBorderStyle.Iboprof
        Me.txtFiltroCespiti.mrTextType = mrTextbox.mrTextbox._mrType.Text
        Me.txtFiltroCespiti.Name = "txtFiltroCespiti"
        Me.txtFiltroCespiti.NegativeAllowed = False
        Me.txtFiltroCespiti.NumericEmptyIsNotZero = False
        Me.txtFiltroCespiti.Range = False
        Me.txtFiltroCespiti.RangeMax = 0R
        Me.txtFiltroCespiti.RangeMin = 0R
        Me.txtFiltroCespiti.ShortcutsEnabled = False
        Me.txtFiltroCespiti.ShowCalendar = False
        Me.txtFiltroCespiti.Size = New System.Drawing.Size(100, 21)
        Me.txtFiltroCespiti.TabIndex = 50
        Me.txtFiltroCespiti.TabStop = False
        Me.txtFiltroCespiti.TriangleColor = mrTextbox.mrTextbox._TriColor.TriBlack
        Me.txtFiltroCespiti.TriPosition = mrTextbox.mrTextbox._TriPos.Invisible
        Me.txtFiltroCespiti.ValidCharaters = ""
        Me.txtFiltroCespiti.Value = New Date(2024, 7, 10, 17, 36, 51, 34)
        Me.txtFiltroCespiti.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(53, 14)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Filtro"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlexTmp
        '
        Me.FlexTmp.AllowUserToAddRows = False
        Me.FlexTmp.AllowUserToDeleteRows = False
        Me.FlexTmp.AllowUserToResizeColumns = False
        Me.FlexTmp.AllowUserToResizeRows = False
        Me.FlexTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexTmp.BackgroundColor = System.Drawing.Color.White
        Me.FlexTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexTmp.CausesValidation = False
        Me.FlexTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexTmp.ClipSeparators = ""
        Me.FlexTmp.ColSel = 0
        Me.FlexTmp.ColumCount = 0
        Me.FlexTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexTmp.DateFormat = "dd/MM/yyyy"
        Me.FlexTmp.DecimalSeparator = ","
        Me.FlexTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexTmp.EnableHeadersVisualStyles = False
        Me.FlexTmp.ExtendLastCol = False
        Me.FlexTmp.FixedCols = 0
        Me.FlexTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexTmp.IsNewTable = False
        Me.FlexTmp.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexTmp.LeftCol = 0
        Me.FlexTmp.Location = New System.Drawing.Point(865, 12)
        Me.FlexTmp.Name = "FlexTmp"
        Me.FlexTmp.NextCurrentCol = -1
        Me.FlexTmp.NextCurrentRow = -1
        Me.FlexTmp.OnEnterGoNextCol = True
        Me.FlexTmp.Row = 0
        Me.FlexTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FlexTmp.RowHeadersVisible = False
        Me.FlexTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexTmp.RowSel = 0
        Me.FlexTmp.ScrollTrack = True
        Me.FlexTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexTmp.SetGridStyle = 7
        Me.FlexTmp.ShowCellToolTips = False
        Me.FlexTmp.Size = New System.Drawing.Size(70, 40)
        Me.FlexTmp.StandardTab = True
        Me.FlexTmp.StopPaint = False
        Me.FlexTmp.TabIndex = 48
        Me.FlexTmp.Visible = False
        '
        'cmdDettaglioCespite
        '
        Me.cmdDettaglioCespite.BackColor = System.Drawing.Color.White
        Me.cmdDettaglioCespite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDettaglioCespite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDettaglioCespite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDettaglioCespite.Image = CType(resources.GetObject("cmdDettaglioCespite.Image"), System.Drawing.Image)
        Me.cmdDettaglioCespite.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDettaglioCespite.Location = New System.Drawing.Point(716, 11)
        Me.cmdDettaglioCespite.Name = "cmdDettaglioCespite"
        Me.cmdDettaglioCespite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDettaglioCespite.Size = New System.Drawing.Size(100, 46)
        Me.cmdDettaglioCespite.TabIndex = 47
        Me.cmdDettaglioCespite.Text = "Riepilogo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dell'esercizio"
        Me.cmdDettaglioCespite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDettaglioCespite.UseVisualStyleBackColor = False
        '
        'cmbCespiti
        '
        Me.cmbCespiti.BackColor = System.Drawing.Color.White
        Me.cmbCespiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCespiti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCespiti.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCespiti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCespiti.Location = New System.Drawing.Point(64, 38)
        Me.cmbCespiti.Name = "cmbCespiti"
        Me.cmbCespiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCespiti.Size = New System.Drawing.Size(634, 21)
        Me.cmbCespiti.Sorted = True
        Me.cmbCespiti.TabIndex = 0
        '
        'cmbAnno
        '
        Me.cmbAnno.BackColor = System.Drawing.Color.White
        Me.cmbAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAnno.Enabled = False
        Me.cmbAnno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAnno.Location = New System.Drawing.Point(648, 14)
        Me.cmbAnno.Name = "cmbAnno"
        Me.cmbAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAnno.Size = New System.Drawing.Size(50, 21)
        Me.cmbAnno.TabIndex = 3
        Me.cmbAnno.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Cespite"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(460, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Valore residuo"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(200, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(81, 14)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Quote acces."
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(551, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(95, 14)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Ammortamento"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3, Me.StatusLabel4, Me.StatusLabel5, Me.StatusLabel6})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 639)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusStrip1.TabIndex = 41
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.StatusLabel1.Text = "."
        '
        'StatusLabel2
        '
        Me.StatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel2.Name = "StatusLabel2"
        Me.StatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.StatusLabel2.Text = "."
        '
        'StatusLabel3
        '
        Me.StatusLabel3.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel3.Name = "StatusLabel3"
        Me.StatusLabel3.Size = New System.Drawing.Size(10, 17)
        Me.StatusLabel3.Text = "."
        '
        'StatusLabel4
        '
        Me.StatusLabel4.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel4.Name = "StatusLabel4"
        Me.StatusLabel4.Size = New System.Drawing.Size(10, 17)
        Me.StatusLabel4.Text = "."
        '
        'StatusLabel5
        '
        Me.StatusLabel5.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel5.Name = "StatusLabel5"
        Me.StatusLabel5.Size = New System.Drawing.Size(10, 17)
        Me.StatusLabel5.Text = "."
        '
        'StatusLabel6
        '
        Me.StatusLabel6.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel6.Name = "StatusLabel6"
        Me.StatusLabel6.Size = New System.Drawing.Size(10, 17)
        Me.StatusLabel6.Text = "."
        '
        'GroupBoxExit
        '
        Me.GroupBoxExit.Controls.Add(Me.cmdExit)
        Me.GroupBoxExit.Controls.Add(Me.cmdSeek)
        Me.GroupBoxExit.Controls.Add(Me.cmdHelp)
        Me.GroupBoxExit.Controls.Add(Me.cmdXLS)
        Me.GroupBoxExit.Location = New System.Drawing.Point(2, -5)
        Me.GroupBoxExit.Name = "GroupBoxExit"
        Me.GroupBoxExit.Size = New System.Drawing.Size(150, 128)
        Me.GroupBoxExit.TabIndex = 42
        Me.GroupBoxExit.TabStop = False
        '
        'myProgressBar
        '
        Me.myProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myProgressBar.Location = New System.Drawing.Point(26, 169)
        Me.myProgressBar.Name = "myProgressBar"
        Me.myProgressBar.Size = New System.Drawing.Size(953, 27)
        Me.myProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.myProgressBar.TabIndex = 43
        Me.myProgressBar.Value = 100
        '
        'labeltop
        '
        Me.labeltop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(28, 151)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 45
        Me.labeltop.Text = "labeltop"
        '
        'labelfondo
        '
        Me.labelfondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(26, 198)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 44
        Me.labelfondo.Text = "labelfondo"
        '
        'FixedAssets
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.GroupBoxExit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.frameTabella)
        Me.Controls.Add(Me.FrameChiusura)
        Me.Controls.Add(Me.frameBottom)
        Me.Controls.Add(Me.myProgressBar)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.labelfondo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FixedAssets"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione ammortamenti"
        Me.frameTabella.ResumeLayout(False)
        Me.SSTabCelle.ResumeLayout(False)
        Me._SSTabCelle_TabPage0.ResumeLayout(False)
        CType(Me.flexCespiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTabCelle_TabPage1.ResumeLayout(False)
        CType(Me.FlexIniCespiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameChiusura.ResumeLayout(False)
        Me.FrameChiusura.PerformLayout()
        Me.frameBottom.ResumeLayout(False)
        Me.ssTabTools.ResumeLayout(False)
        Me._ssTabTools_TabPage0.ResumeLayout(False)
        Me._ssTabTools_TabPage1.ResumeLayout(False)
        Me._ssTabTools_TabPage2.ResumeLayout(False)
        Me._ssTabTools_TabPage3.ResumeLayout(False)
        Me._ssTabTools_TabPage4.ResumeLayout(False)
        Me.frameTop.ResumeLayout(False)
        Me.frameTop.PerformLayout()
        CType(Me.FlexTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBoxExit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
