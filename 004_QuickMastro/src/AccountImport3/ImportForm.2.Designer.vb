Namespace AccountImport3
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.frmBilancio = New System.Windows.Forms.GroupBox()
        Me.btnTracciatiFiles = New System.Windows.Forms.Button()
        Me.chkSeparatoreDecimaliVirgola = New System.Windows.Forms.CheckBox()
        Me.chkAggiornaConti = New System.Windows.Forms.CheckBox()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdPercorsoConti = New System.Windows.Forms.Button()
        Me.cmdPercorsoPrimaNota = New System.Windows.Forms.Button()
        Me.frameHelp = New System.Windows.Forms.GroupBox()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.lblHelp2 = New System.Windows.Forms.Label()
        Me.flexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.txtPercorsoConti = New mrTextbox.mrTextbox()
        Me.txtPercorsoMovimenti = New mrTextbox.mrTextbox()
        Me.flexTuttaLaPrimaNota = New UC_FLEXGRID.UC_DataGridView()
        Me.FlexPrimaNota = New UC_FLEXGRID.UC_DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.imageContiOK = New System.Windows.Forms.PictureBox()
        Me.ImageFattureOK = New System.Windows.Forms.PictureBox()
        Me.imageContiError = New System.Windows.Forms.PictureBox()
        Me.imageFattureError = New System.Windows.Forms.PictureBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.frameBarradistato = New System.Windows.Forms.GroupBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.frmBilancio.SuspendLayout()
        Me.frameHelp.SuspendLayout()
        CType(Me.flexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexTuttaLaPrimaNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlexPrimaNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageFattureOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageFattureError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameBarradistato.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBilancio
        '
        Me.frmBilancio.BackColor = System.Drawing.Color.Transparent
        Me.frmBilancio.Controls.Add(Me.chkAggiornaConti)
        Me.frmBilancio.Controls.Add(Me.btnTracciatiFiles)
        Me.frmBilancio.Controls.Add(Me.chkSeparatoreDecimaliVirgola)
        Me.frmBilancio.Controls.Add(Me.cmdImport)
        Me.frmBilancio.Controls.Add(Me.cmdPercorsoConti)
        Me.frmBilancio.Controls.Add(Me.cmdPercorsoPrimaNota)
        Me.frmBilancio.Controls.Add(Me.frameHelp)
        Me.frmBilancio.Controls.Add(Me.flexConti)
        Me.frmBilancio.Controls.Add(Me.txtPercorsoConti)
        Me.frmBilancio.Controls.Add(Me.txtPercorsoMovimenti)
        Me.frmBilancio.Controls.Add(Me.flexTuttaLaPrimaNota)
        Me.frmBilancio.Controls.Add(Me.FlexPrimaNota)
        Me.frmBilancio.Controls.Add(Me.Label1)
        Me.frmBilancio.Controls.Add(Me.Label2)
        Me.frmBilancio.Controls.Add(Me.imageContiOK)
        Me.frmBilancio.Controls.Add(Me.ImageFattureOK)
        Me.frmBilancio.Controls.Add(Me.imageContiError)
        Me.frmBilancio.Controls.Add(Me.imageFattureError)
        Me.frmBilancio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmBilancio.Location = New System.Drawing.Point(7, 62)
        Me.frmBilancio.Name = "frmBilancio"
        Me.frmBilancio.Padding = New System.Windows.Forms.Padding(0)
        Me.frmBilancio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmBilancio.Size = New System.Drawing.Size(799, 195)
        Me.frmBilancio.TabIndex = 5
        Me.frmBilancio.TabStop = False
        Me.frmBilancio.Text = "Import Pagelle"
        '
        'btnTracciatiFiles
        '
        Me.btnTracciatiFiles.BackColor = System.Drawing.Color.White
        Me.btnTracciatiFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTracciatiFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTracciatiFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTracciatiFiles.Image = CType(resources.GetObject("btnTracciatiFiles.Image"), System.Drawing.Image)
        Me.btnTracciatiFiles.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTracciatiFiles.Location = New System.Drawing.Point(9, 125)
        Me.btnTracciatiFiles.Name = "btnTracciatiFiles"
        Me.btnTracciatiFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTracciatiFiles.Size = New System.Drawing.Size(80, 50)
        Me.btnTracciatiFiles.TabIndex = 29
        Me.btnTracciatiFiles.Text = "Richiedi tracciati"
        Me.btnTracciatiFiles.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTracciatiFiles.UseVisualStyleBackColor = False
        '
        'chkSeparatoreDecimaliVirgola
        '
        Me.chkSeparatoreDecimaliVirgola.AutoSize = True
        Me.chkSeparatoreDecimaliVirgola.Checked = True
        Me.chkSeparatoreDecimaliVirgola.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSeparatoreDecimaliVirgola.Location = New System.Drawing.Point(616, 15)
        Me.chkSeparatoreDecimaliVirgola.Name = "chkSeparatoreDecimaliVirgola"
        Me.chkSeparatoreDecimaliVirgola.Size = New System.Drawing.Size(170, 17)
        Me.chkSeparatoreDecimaliVirgola.TabIndex = 28
        Me.chkSeparatoreDecimaliVirgola.Text = "Separatore decimali -> ,"
        Me.chkSeparatoreDecimaliVirgola.UseVisualStyleBackColor = True
        '
        'chkAggiornaConti
        '
        Me.chkAggiornaConti.BackColor = System.Drawing.Color.Transparent
        Me.chkAggiornaConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAggiornaConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAggiornaConti.Font = New System.Drawing.Font("ARIAL", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAggiornaConti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAggiornaConti.Location = New System.Drawing.Point(196, 46)
        Me.chkAggiornaConti.Name = "chkAggiornaConti"
        Me.chkAggiornaConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAggiornaConti.Size = New System.Drawing.Size(365, 17)
        Me.chkAggiornaConti.TabIndex = 23
        Me.chkAggiornaConti.Text = "Se presente sostituisci"
        Me.chkAggiornaConti.UseVisualStyleBackColor = False
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.White
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Image = CType(resources.GetObject("cmdImport.Image"), System.Drawing.Image)
        Me.cmdImport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImport.Location = New System.Drawing.Point(616, 38)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(97, 46)
        Me.cmdImport.TabIndex = 14
        Me.cmdImport.Text = "Importa"
        Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'cmdPercorsoConti
        '
        Me.cmdPercorsoConti.BackColor = System.Drawing.Color.White
        Me.cmdPercorsoConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoConti.Font = New System.Drawing.Font("ARIAL", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoConti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoConti.Location = New System.Drawing.Point(568, 15)
        Me.cmdPercorsoConti.Name = "cmdPercorsoConti"
        Me.cmdPercorsoConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoConti.Size = New System.Drawing.Size(29, 21)
        Me.cmdPercorsoConti.TabIndex = 12
        Me.cmdPercorsoConti.Text = "..."
        Me.cmdPercorsoConti.UseVisualStyleBackColor = False
        '
        'cmdPercorsoPrimaNota
        '
        Me.cmdPercorsoPrimaNota.BackColor = System.Drawing.Color.White
        Me.cmdPercorsoPrimaNota.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPercorsoPrimaNota.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPercorsoPrimaNota.Font = New System.Drawing.Font("ARIAL", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPercorsoPrimaNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPercorsoPrimaNota.Location = New System.Drawing.Point(568, 63)
        Me.cmdPercorsoPrimaNota.Name = "cmdPercorsoPrimaNota"
        Me.cmdPercorsoPrimaNota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPercorsoPrimaNota.Size = New System.Drawing.Size(29, 21)
        Me.cmdPercorsoPrimaNota.TabIndex = 11
        Me.cmdPercorsoPrimaNota.Text = "..."
        Me.cmdPercorsoPrimaNota.UseVisualStyleBackColor = False
        '
        'frameHelp
        '
        Me.frameHelp.BackColor = System.Drawing.Color.Transparent
        Me.frameHelp.Controls.Add(Me.lblHelp)
        Me.frameHelp.Controls.Add(Me.lblHelp2)
        Me.frameHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameHelp.Location = New System.Drawing.Point(95, 108)
        Me.frameHelp.Name = "frameHelp"
        Me.frameHelp.Padding = New System.Windows.Forms.Padding(0)
        Me.frameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameHelp.Size = New System.Drawing.Size(618, 73)
        Me.frameHelp.TabIndex = 6
        Me.frameHelp.TabStop = False
        Me.frameHelp.Text = "Istruzioni conversione"
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelp.Location = New System.Drawing.Point(8, 16)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(601, 49)
        Me.lblHelp.TabIndex = 8
        Me.lblHelp.Text = "2) Cliccare sul pulsante ..." &
            " affianco alla casella di testo e cercare i files"
        '
        'lblHelp2
        '
        Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelp2.Location = New System.Drawing.Point(8, 32)
        Me.lblHelp2.Name = "lblHelp2"
        Me.lblHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp2.Size = New System.Drawing.Size(601, 33)
        Me.lblHelp2.TabIndex = 7
        Me.lblHelp2.Text = "1) Sui PC Windows, tutti i files csv vengono aperti con Microsoft Excel, quindi pe" &
            "r leggere i files è" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "consigliabile che Microsoft Excel sia installato " &
            "sul PC."
        '
        'flexConti
        '
        Me.flexConti.AllowUserToAddRows = False
        Me.flexConti.AllowUserToDeleteRows = False
        Me.flexConti.AllowUserToResizeColumns = False
        Me.flexConti.AllowUserToResizeRows = False
        Me.flexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexConti.CausesValidation = False
        Me.flexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexConti.ClipSeparators = ""
        Me.flexConti.ColSel = 0
        Me.flexConti.ColumCount = 0
        Me.flexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexConti.DecimalSeparator = ","
        Me.flexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexConti.EnableHeadersVisualStyles = False
        Me.flexConti.ExtendLastCol = False
        Me.flexConti.FixedCols = 0
        Me.flexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexConti.IsNewTable = False
        Me.flexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexConti.LeftCol = 0
        Me.flexConti.Location = New System.Drawing.Point(585, 92)
        Me.flexConti.Name = "flexConti"
        Me.flexConti.NextCurrentCol = -1
        Me.flexConti.NextCurrentRow = -1
        Me.flexConti.OnEnterGoNextCol = False
        Me.flexConti.Row = 0
        Me.flexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Basic Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.flexConti.RowHeadersVisible = False
        Me.flexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexConti.RowSel = 0
        Me.flexConti.ScrollTrack = True
        Me.flexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexConti.SetGridStyle = UC_FLEXGRID.TIPO_FORMATO_GRIGLIA.Formato_Vario
        Me.flexConti.ShowCellToolTips = False
        Me.flexConti.Size = New System.Drawing.Size(41, 25)
        Me.flexConti.StandardTab = True
        Me.flexConti.StopPaint = False
        Me.flexConti.TabIndex = 9
        Me.flexConti.Visible = False
        '
        'txtPercorsoConti
        '
        Me.txtPercorsoConti.AllowEmptyDateTextValue = False
        Me.txtPercorsoConti.AllowNegative = False
        Me.txtPercorsoConti.AutoTab = False
        Me.txtPercorsoConti.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoConti.BP = False
        Me.txtPercorsoConti.CMcopy = Global.Microsoft.VisualBasic.ChrW(11300)
        Me.txtPercorsoConti.CMcut = Global.Microsoft.VisualBasic.ChrW(11308)
        Me.txtPercorsoConti.CMdel = Global.Microsoft.VisualBasic.ChrW(11314)
        Me.txtPercorsoConti.CMpaste = Global.Microsoft.VisualBasic.ChrW(11324)
        Me.txtPercorsoConti.CtlEnabled = True
        Me.txtPercorsoConti.DecimalPlaces = 0
        Me.txtPercorsoConti.DecimalSign = ","
        Me.txtPercorsoConti.ErrorBeep = False
        Me.txtPercorsoConti.Flash = False
        Me.txtPercorsoConti.InputType = mrTextbox.mrTextbox._IType.Standard
        Me.txtPercorsoConti.IsTextToBeSelected = False
        Me.txtPercorsoConti.Location = New System.Drawing.Point(192, 16)
        Me.txtPercorsoConti.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoConti.MaxLength = 50
        Me.txtPercorsoConti.MaxNumber = 0L
        Me.txtPercorsoConti.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoConti.MinNumber = 0L
        Me.txtPercorsoConti.mrAlignment = 0
        Me.txtPercorsoConti.mrAppearance = 0
        Me.txtPercorsoConti.mrBorderStyle = 2
        Me.txtPercorsoConti.mrTextType = 0
        Me.txtPercorsoConti.Name = "txtPercorsoConti"
        Me.txtPercorsoConti.NegativeAllowed = False
        Me.txtPercorsoConti.NumericEmptyIsNotZero = False
        Me.txtPercorsoConti.Range = False
        Me.txtPercorsoConti.RangeMax = 0R
        Me.txtPercorsoConti.RangeMin = 0R
        Me.txtPercorsoConti.ShortcutsEnabled = False
        Me.txtPercorsoConti.ShowCalendar = False
        Me.txtPercorsoConti.Size = New System.Drawing.Size(369, 20)
        Me.txtPercorsoConti.TabIndex = 13
        Me.txtPercorsoConti.TriangleColor = mrTextbox.mrTextbox._TriColor.BLUE
        Me.txtPercorsoConti.TriPosition = mrTextbox.mrTextbox._TriPos.DESTRA_SOPRA
        Me.txtPercorsoConti.ValidCharaters = ""
        Me.txtPercorsoConti.Value = New Date(2024, 9, 3, 11, 30, 53, 81)
        Me.txtPercorsoConti.WhatType = 0
        '
        'txtPercorsoMovimenti
        '
        Me.txtPercorsoMovimenti.AllowEmptyDateTextValue = False
        Me.txtPercorsoMovimenti.AllowNegative = False
        Me.txtPercorsoMovimenti.AutoTab = False
        Me.txtPercorsoMovimenti.BorderColor = System.Drawing.Color.Black
        Me.txtPercorsoMovimenti.BP = False
        Me.txtPercorsoMovimenti.CMcopy = Global.Microsoft.VisualBasic.ChrW(11300)
        Me.txtPercorsoMovimenti.CMcut = Global.Microsoft.VisualBasic.ChrW(11308)
        Me.txtPercorsoMovimenti.CMdel = Global.Microsoft.VisualBasic.ChrW(11314)
        Me.txtPercorsoMovimenti.CMpaste = Global.Microsoft.VisualBasic.ChrW(11324)
        Me.txtPercorsoMovimenti.CtlEnabled = True
        Me.txtPercorsoMovimenti.DecimalPlaces = 0
        Me.txtPercorsoMovimenti.DecimalSign = ","
        Me.txtPercorsoMovimenti.ErrorBeep = False
        Me.txtPercorsoMovimenti.Flash = False
        Me.txtPercorsoMovimenti.InputType = mrTextbox.mrTextbox._IType.Standard
        Me.txtPercorsoMovimenti.IsTextToBeSelected = False
        Me.txtPercorsoMovimenti.Location = New System.Drawing.Point(192, 64)
        Me.txtPercorsoMovimenti.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoMovimenti.MaxLength = 50
        Me.txtPercorsoMovimenti.MaxNumber = 0L
        Me.txtPercorsoMovimenti.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPercorsoMovimenti.MinNumber = 0L
        Me.txtPercorsoMovimenti.mrAlignment = 0
        Me.txtPercorsoMovimenti.mrAppearance = 0
        Me.txtPercorsoMovimenti.mrBorderStyle = 2
        Me.txtPercorsoMovimenti.mrTextType = 0
        Me.txtPercorsoMovimenti.Name = "txtPercorsoMovimenti"
        Me.txtPercorsoMovimenti.NegativeAllowed = False
        Me.txtPercorsoMovimenti.NumericEmptyIsNotZero = False
        Me.txtPercorsoMovimenti.Range = False
        Me.txtPercorsoMovimenti.RangeMax = 0R
        Me.txtPercorsoMovimenti.RangeMin = 0R
        Me.txtPercorsoMovimenti.ShortcutsEnabled = False
        Me.txtPercorsoMovimenti.ShowCalendar = False
        Me.txtPercorsoMovimenti.Size = New System.Drawing.Size(369, 20)
        Me.txtPercorsoMovimenti.TabIndex = 15
        Me.txtPercorsoMovimenti.TriangleColor = mrTextbox.mrTextbox._TriColor.BLUE
        Me.txtPercorsoMovimenti.TriPosition = mrTextbox.mrTextbox._TriPos.DESTRA_SOPRA
        Me.txtPercorsoMovimenti.ValidCharaters = ""
        Me.txtPercorsoMovimenti.Value = New Date(2024, 9, 3, 11, 30, 53, 86)
        Me.txtPercorsoMovimenti.WhatType = 0
        '
        'flexTuttaLaPrimaNota
        '
        Me.flexTuttaLaPrimaNota.AllowUserToAddRows = False
        Me.flexTuttaLaPrimaNota.AllowUserToDeleteRows = False
        Me.flexTuttaLaPrimaNota.AllowUserToResizeColumns = False
        Me.flexTuttaLaPrimaNota.AllowUserToResizeRows = False
        Me.flexTuttaLaPrimaNota.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexTuttaLaPrimaNota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexTuttaLaPrimaNota.CausesValidation = False
        Me.flexTuttaLaPrimaNota.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexTuttaLaPrimaNota.ClipSeparators = ""
        Me.flexTuttaLaPrimaNota.ColSel = 0
        Me.flexTuttaLaPrimaNota.ColumCount = 0
        Me.flexTuttaLaPrimaNota.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexTuttaLaPrimaNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexTuttaLaPrimaNota.DecimalSeparator = ","
        Me.flexTuttaLaPrimaNota.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexTuttaLaPrimaNota.EnableHeadersVisualStyles = False
        Me.flexTuttaLaPrimaNota.ExtendLastCol = False
        Me.flexTuttaLaPrimaNota.FixedCols = 0
        Me.flexTuttaLaPrimaNota.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexTuttaLaPrimaNota.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexTuttaLaPrimaNota.IsNewTable = False
        Me.flexTuttaLaPrimaNota.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexTuttaLaPrimaNota.LeftCol = 0
        Me.flexTuttaLaPrimaNota.Location = New System.Drawing.Point(633, 92)
        Me.flexTuttaLaPrimaNota.Name = "flexTuttaLaPrimaNota"
        Me.flexTuttaLaPrimaNota.NextCurrentCol = -1
        Me.flexTuttaLaPrimaNota.NextCurrentRow = -1
        Me.flexTuttaLaPrimaNota.OnEnterGoNextCol = False
        Me.flexTuttaLaPrimaNota.Row = 0
        Me.flexTuttaLaPrimaNota.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Basic Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTuttaLaPrimaNota.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.flexTuttaLaPrimaNota.RowHeadersVisible = False
        Me.flexTuttaLaPrimaNota.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexTuttaLaPrimaNota.RowSel = 0
        Me.flexTuttaLaPrimaNota.ScrollTrack = True
        Me.flexTuttaLaPrimaNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexTuttaLaPrimaNota.SetGridStyle = UC_FLEXGRID.TIPO_FORMATO_GRIGLIA.Formato_Vario
        Me.flexTuttaLaPrimaNota.ShowCellToolTips = False
        Me.flexTuttaLaPrimaNota.Size = New System.Drawing.Size(33, 25)
        Me.flexTuttaLaPrimaNota.StandardTab = True
        Me.flexTuttaLaPrimaNota.StopPaint = False
        Me.flexTuttaLaPrimaNota.TabIndex = 16
        Me.flexTuttaLaPrimaNota.Visible = False
        '
        'FlexPrimaNota
        '
        Me.FlexPrimaNota.AllowUserToAddRows = False
        Me.FlexPrimaNota.AllowUserToDeleteRows = False
        Me.FlexPrimaNota.AllowUserToResizeColumns = False
        Me.FlexPrimaNota.AllowUserToResizeRows = False
        Me.FlexPrimaNota.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrimaNota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexPrimaNota.CausesValidation = False
        Me.FlexPrimaNota.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexPrimaNota.ClipSeparators = ""
        Me.FlexPrimaNota.ColSel = 0
        Me.FlexPrimaNota.ColumCount = 0
        Me.FlexPrimaNota.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexPrimaNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexPrimaNota.DecimalSeparator = ","
        Me.FlexPrimaNota.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexPrimaNota.EnableHeadersVisualStyles = False
        Me.FlexPrimaNota.ExtendLastCol = False
        Me.FlexPrimaNota.FixedCols = 0
        Me.FlexPrimaNota.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrimaNota.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexPrimaNota.IsNewTable = False
        Me.FlexPrimaNota.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexPrimaNota.LeftCol = 0
        Me.FlexPrimaNota.Location = New System.Drawing.Point(673, 92)
        Me.FlexPrimaNota.Name = "FlexPrimaNota"
        Me.FlexPrimaNota.NextCurrentCol = -1
        Me.FlexPrimaNota.NextCurrentRow = -1
        Me.FlexPrimaNota.OnEnterGoNextCol = False
        Me.FlexPrimaNota.Row = 0
        Me.FlexPrimaNota.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Basic Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexPrimaNota.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.FlexPrimaNota.RowHeadersVisible = False
        Me.FlexPrimaNota.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexPrimaNota.RowSel = 0
        Me.FlexPrimaNota.ScrollTrack = True
        Me.FlexPrimaNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexPrimaNota.SetGridStyle = UC_FLEXGRID.TIPO_FORMATO_GRIGLIA.Formato_Vario
        Me.FlexPrimaNota.ShowCellToolTips = False
        Me.FlexPrimaNota.Size = New System.Drawing.Size(33, 25)
        Me.FlexPrimaNota.StandardTab = True
        Me.FlexPrimaNota.StopPaint = False
        Me.FlexPrimaNota.TabIndex = 17
        Me.FlexPrimaNota.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Basic Roman", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(154, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Percorso Tabella Pagelle"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Basic Roman", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(154, 27)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Percorso Voti Alunni"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imageContiOK
        '
        Me.imageContiOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageContiOK.Image = CType(resources.GetObject("imageContiOK.Image"), System.Drawing.Image)
        Me.imageContiOK.Location = New System.Drawing.Point(168, 12)
        Me.imageContiOK.Name = "imageContiOK"
        Me.imageContiOK.Size = New System.Drawing.Size(24, 24)
        Me.imageContiOK.TabIndex = 24
        Me.imageContiOK.TabStop = False
        '
        'ImageFattureOK
        '
        Me.ImageFattureOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageFattureOK.Image = CType(resources.GetObject("ImageFattureOK.Image"), System.Drawing.Image)
        Me.ImageFattureOK.Location = New System.Drawing.Point(168, 60)
        Me.ImageFattureOK.Name = "ImageFattureOK"
        Me.ImageFattureOK.Size = New System.Drawing.Size(24, 24)
        Me.ImageFattureOK.TabIndex = 25
        Me.ImageFattureOK.TabStop = False
        '
        'imageContiError
        '
        Me.imageContiError.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageContiError.Image = CType(resources.GetObject("imageContiError.Image"), System.Drawing.Image)
        Me.imageContiError.Location = New System.Drawing.Point(166, 12)
        Me.imageContiError.Name = "imageContiError"
        Me.imageContiError.Size = New System.Drawing.Size(24, 24)
        Me.imageContiError.TabIndex = 26
        Me.imageContiError.TabStop = False
        '
        'imageFattureError
        '
        Me.imageFattureError.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageFattureError.Image = CType(resources.GetObject("imageFattureError.Image"), System.Drawing.Image)
        Me.imageFattureError.Location = New System.Drawing.Point(166, 60)
        Me.imageFattureError.Name = "imageFattureError"
        Me.imageFattureError.Size = New System.Drawing.Size(24, 24)
        Me.imageFattureError.TabIndex = 27
        Me.imageFattureError.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(7, 7)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(53, 47)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'frameBarradistato
        '
        Me.frameBarradistato.BackColor = System.Drawing.Color.Transparent
        Me.frameBarradistato.Controls.Add(Me.ProgressBar)
        Me.frameBarradistato.Controls.Add(Me.labeltop)
        Me.frameBarradistato.Controls.Add(Me.labelfondo)
        Me.frameBarradistato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameBarradistato.Location = New System.Drawing.Point(7, 255)
        Me.frameBarradistato.Name = "frameBarradistato"
        Me.frameBarradistato.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBarradistato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBarradistato.Size = New System.Drawing.Size(731, 87)
        Me.frameBarradistato.TabIndex = 1
        Me.frameBarradistato.TabStop = False
        Me.frameBarradistato.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(16, 36)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(697, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 2
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(16, 21)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 14)
        Me.labeltop.TabIndex = 4
        Me.labeltop.Text = "labeltop"
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(16, 64)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(689, 17)
        Me.labelfondo.TabIndex = 3
        Me.labelfondo.Text = "labelfondo"
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Basic Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 347)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(813, 22)
        Me.StatusBar1.TabIndex = 0
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Pronto"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Basic Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(66, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(679, 25)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Bilancio XBRL"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(813, 369)
        Me.Controls.Add(Me.frmBilancio)
        Me.Controls.Add(Me.frameBarradistato)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Basic Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione Bilancio XBRL"
        Me.frmBilancio.ResumeLayout(False)
        Me.frmBilancio.PerformLayout()
        Me.frameHelp.ResumeLayout(False)
        CType(Me.flexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexTuttaLaPrimaNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlexPrimaNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageContiOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageFattureOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageContiError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageFattureError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameBarradistato.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
