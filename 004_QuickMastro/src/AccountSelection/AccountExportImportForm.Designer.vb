Namespace AccountSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountExportImportForm
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CheckExport As System.Windows.Forms.CheckBox
    Public WithEvents CheckImport As System.Windows.Forms.CheckBox
    Public WithEvents cmdExport As System.Windows.Forms.Button
    Public WithEvents FrameExport As System.Windows.Forms.GroupBox
    Public WithEvents ChkSelAll As System.Windows.Forms.CheckBox
    Public WithEvents OptionFornitori As System.Windows.Forms.RadioButton
    Public WithEvents OptionClienti As System.Windows.Forms.RadioButton
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents txtFiltroDescrizione As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents comboMastro As System.Windows.Forms.ComboBox
    Public WithEvents cmdDeleteAnaComune As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents lblMastro As System.Windows.Forms.Label
    Public WithEvents FrameImport As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents flexGridAnaComune As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountExportImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExport = New System.Windows.Forms.Button
        Me.cmdDeleteAnaComune = New System.Windows.Forms.Button
        Me.cmdImport = New System.Windows.Forms.Button
        Me.CheckExport = New System.Windows.Forms.CheckBox
        Me.CheckImport = New System.Windows.Forms.CheckBox
        Me.FrameExport = New System.Windows.Forms.GroupBox
        Me.FrameFiltro = New System.Windows.Forms.GroupBox
        Me.ChkSelAll = New System.Windows.Forms.CheckBox
        Me.OptionFornitori = New System.Windows.Forms.RadioButton
        Me.OptionClienti = New System.Windows.Forms.RadioButton
        Me.cmdFiltro = New System.Windows.Forms.Button
        Me.txtFiltroDescrizione = New mrTextbox.mrTextbox
        Me.Label3 = New System.Windows.Forms.Label
        Me.FrameImport = New System.Windows.Forms.GroupBox
        Me.comboMastro = New System.Windows.Forms.ComboBox
        Me.lblMastro = New System.Windows.Forms.Label
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.flexGridAnaComune = New UC_FLEXGRID.UC_DataGridView
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.labelfondo = New System.Windows.Forms.Label
        Me.labeltop = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.FrameExport.SuspendLayout()
        Me.FrameFiltro.SuspendLayout()
        Me.FrameImport.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        CType(Me.flexGridAnaComune, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.White
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"), System.Drawing.Image)
        Me.cmdExport.Location = New System.Drawing.Point(8, 13)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(217, 56)
        Me.cmdExport.TabIndex = 15
        Me.cmdExport.TabStop = False
        Me.cmdExport.Text = "Elabora EXPORT"
        Me.cmdExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdExport, "Avvia importazione nel Piano dei Conti")
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdDeleteAnaComune
        '
        Me.cmdDeleteAnaComune.BackColor = System.Drawing.Color.White
        Me.cmdDeleteAnaComune.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteAnaComune.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteAnaComune.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteAnaComune.Image = CType(resources.GetObject("cmdDeleteAnaComune.Image"), System.Drawing.Image)
        Me.cmdDeleteAnaComune.Location = New System.Drawing.Point(8, 46)
        Me.cmdDeleteAnaComune.Name = "cmdDeleteAnaComune"
        Me.cmdDeleteAnaComune.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteAnaComune.Size = New System.Drawing.Size(176, 55)
        Me.cmdDeleteAnaComune.TabIndex = 7
        Me.cmdDeleteAnaComune.TabStop = False
        Me.cmdDeleteAnaComune.Text = "Cancella "
        Me.cmdDeleteAnaComune.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdDeleteAnaComune, "Avvia importazione nel Piano dei Conti")
        Me.cmdDeleteAnaComune.UseVisualStyleBackColor = False
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.White
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Image = CType(resources.GetObject("cmdImport.Image"), System.Drawing.Image)
        Me.cmdImport.Location = New System.Drawing.Point(190, 46)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(145, 55)
        Me.cmdImport.TabIndex = 6
        Me.cmdImport.TabStop = False
        Me.cmdImport.Text = "Importa"
        Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdImport, "Avvia importazione nel Piano dei Conti")
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'CheckExport
        '
        Me.CheckExport.BackColor = System.Drawing.Color.Transparent
        Me.CheckExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckExport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckExport.Location = New System.Drawing.Point(717, 235)
        Me.CheckExport.Name = "CheckExport"
        Me.CheckExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckExport.Size = New System.Drawing.Size(268, 30)
        Me.CheckExport.TabIndex = 17
        Me.CheckExport.Text = "Procedura di Esportazione"
        Me.CheckExport.UseVisualStyleBackColor = False
        '
        'CheckImport
        '
        Me.CheckImport.BackColor = System.Drawing.Color.Transparent
        Me.CheckImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckImport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckImport.Location = New System.Drawing.Point(8, 230)
        Me.CheckImport.Name = "CheckImport"
        Me.CheckImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckImport.Size = New System.Drawing.Size(305, 17)
        Me.CheckImport.TabIndex = 16
        Me.CheckImport.Text = "Procedura di Importazione"
        Me.CheckImport.UseVisualStyleBackColor = False
        '
        'FrameExport
        '
        Me.FrameExport.BackColor = System.Drawing.Color.Transparent
        Me.FrameExport.Controls.Add(Me.cmdExport)
        Me.FrameExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameExport.Location = New System.Drawing.Point(714, 264)
        Me.FrameExport.Name = "FrameExport"
        Me.FrameExport.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameExport.Size = New System.Drawing.Size(233, 76)
        Me.FrameExport.TabIndex = 14
        Me.FrameExport.TabStop = False
        Me.FrameExport.Visible = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.ChkSelAll)
        Me.FrameFiltro.Controls.Add(Me.OptionFornitori)
        Me.FrameFiltro.Controls.Add(Me.OptionClienti)
        Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
        Me.FrameFiltro.Controls.Add(Me.txtFiltroDescrizione)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(354, 227)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(335, 113)
        Me.FrameFiltro.TabIndex = 13
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "Filtra Conti"
        '
        'ChkSelAll
        '
        Me.ChkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.ChkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkSelAll.Location = New System.Drawing.Point(96, 57)
        Me.ChkSelAll.Name = "ChkSelAll"
        Me.ChkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSelAll.Size = New System.Drawing.Size(105, 17)
        Me.ChkSelAll.TabIndex = 21
        Me.ChkSelAll.Text = "Seleziona tutti"
        Me.ChkSelAll.UseVisualStyleBackColor = False
        '
        'OptionFornitori
        '
        Me.OptionFornitori.BackColor = System.Drawing.Color.Transparent
        Me.OptionFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFornitori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionFornitori.Location = New System.Drawing.Point(16, 83)
        Me.OptionFornitori.Name = "OptionFornitori"
        Me.OptionFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFornitori.Size = New System.Drawing.Size(65, 17)
        Me.OptionFornitori.TabIndex = 10
        Me.OptionFornitori.TabStop = True
        Me.OptionFornitori.Text = "Fornitori"
        Me.OptionFornitori.UseVisualStyleBackColor = False
        '
        'OptionClienti
        '
        Me.OptionClienti.BackColor = System.Drawing.Color.Transparent
        Me.OptionClienti.Checked = True
        Me.OptionClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionClienti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionClienti.Location = New System.Drawing.Point(16, 56)
        Me.OptionClienti.Name = "OptionClienti"
        Me.OptionClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionClienti.Size = New System.Drawing.Size(81, 21)
        Me.OptionClienti.TabIndex = 9
        Me.OptionClienti.TabStop = True
        Me.OptionClienti.Text = "Clienti"
        Me.OptionClienti.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(208, 62)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(117, 45)
        Me.cmdFiltro.TabIndex = 11
        Me.cmdFiltro.TabStop = False
        Me.cmdFiltro.Text = "Filtra"
        Me.cmdFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'txtFiltroDescrizione
        '
        Me.txtFiltroDescrizione.AllowNegative = False
        Me.txtFiltroDescrizione.AutoTab = False
        Me.txtFiltroDescrizione.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroDescrizione.BP = False
        Me.txtFiltroDescrizione.CMcopy = ""
        Me.txtFiltroDescrizione.CMcut = ""
        Me.txtFiltroDescrizione.CMdel = ""
        Me.txtFiltroDescrizione.CMpaste = ""
        Me.txtFiltroDescrizione.CtlEnabled = True
        Me.txtFiltroDescrizione.DecimalPlaces = 0
        Me.txtFiltroDescrizione.DecimalSign = ","
        Me.txtFiltroDescrizione.ErrorBeep = False
        Me.txtFiltroDescrizione.Flash = False
        Me.txtFiltroDescrizione.InputType = mrTextbox.mrTextbox._IType.All
        Me.txtFiltroDescrizione.IsTextToBeSelected = False
        Me.txtFiltroDescrizione.Location = New System.Drawing.Point(8, 32)
        Me.txtFiltroDescrizione.MaxLength = 50
        Me.txtFiltroDescrizione.MaxNumber = 0
        Me.txtFiltroDescrizione.MinNumber = 0
        Me.txtFiltroDescrizione.mrAlignment = 0
        Me.txtFiltroDescrizione.mrAppearance = 0
        Me.txtFiltroDescrizione.mrBorderStyle = 2
        Me.txtFiltroDescrizione.mrTextType = 0
        Me.txtFiltroDescrizione.Name = "txtFiltroDescrizione"
        Me.txtFiltroDescrizione.NegativeAllowed = False
        Me.txtFiltroDescrizione.NumericEmptyIsNotZero = False
        Me.txtFiltroDescrizione.Range = False
        Me.txtFiltroDescrizione.RangeMax = 0
        Me.txtFiltroDescrizione.RangeMin = 0
        Me.txtFiltroDescrizione.ShortcutsEnabled = False
        Me.txtFiltroDescrizione.Size = New System.Drawing.Size(185, 20)
        Me.txtFiltroDescrizione.TabIndex = 8
        Me.txtFiltroDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFiltroDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
        Me.txtFiltroDescrizione.ValidCharaters = ""
        Me.txtFiltroDescrizione.WhatType = Short.Parse("0")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(297, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Descrizione Conto"
        '
        'FrameImport
        '
        Me.FrameImport.BackColor = System.Drawing.Color.Transparent
        Me.FrameImport.Controls.Add(Me.comboMastro)
        Me.FrameImport.Controls.Add(Me.cmdDeleteAnaComune)
        Me.FrameImport.Controls.Add(Me.cmdImport)
        Me.FrameImport.Controls.Add(Me.lblMastro)
        Me.FrameImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameImport.Location = New System.Drawing.Point(6, 248)
        Me.FrameImport.Name = "FrameImport"
        Me.FrameImport.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameImport.Size = New System.Drawing.Size(341, 112)
        Me.FrameImport.TabIndex = 2
        Me.FrameImport.TabStop = False
        Me.FrameImport.Visible = False
        '
        'comboMastro
        '
        Me.comboMastro.BackColor = System.Drawing.Color.White
        Me.comboMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboMastro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboMastro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboMastro.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMastro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboMastro.Location = New System.Drawing.Point(72, 16)
        Me.comboMastro.Name = "comboMastro"
        Me.comboMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboMastro.Size = New System.Drawing.Size(225, 22)
        Me.comboMastro.TabIndex = 18
        Me.comboMastro.TabStop = False
        '
        'lblMastro
        '
        Me.lblMastro.BackColor = System.Drawing.Color.Transparent
        Me.lblMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMastro.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMastro.Location = New System.Drawing.Point(8, 20)
        Me.lblMastro.Name = "lblMastro"
        Me.lblMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMastro.Size = New System.Drawing.Size(57, 17)
        Me.lblMastro.TabIndex = 19
        Me.lblMastro.Text = "Mastro"
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DecimalSeparator = ","
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(7, 367)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = False
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(988, 189)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 1
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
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
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(893, 22)
        Me._StatusBar1_Panel2.Spring = True
        Me._StatusBar1_Panel2.Text = "label2"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(392, 17)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.Text = "label3"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flexGridAnaComune
        '
        Me.flexGridAnaComune.AllowUserToAddRows = False
        Me.flexGridAnaComune.AllowUserToDeleteRows = False
        Me.flexGridAnaComune.AllowUserToResizeColumns = False
        Me.flexGridAnaComune.AllowUserToResizeRows = False
        Me.flexGridAnaComune.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGridAnaComune.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGridAnaComune.CausesValidation = False
        Me.flexGridAnaComune.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGridAnaComune.ClipSeparators = ""
        Me.flexGridAnaComune.ColSel = 0
        Me.flexGridAnaComune.ColumCount = 0
        Me.flexGridAnaComune.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGridAnaComune.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGridAnaComune.DecimalSeparator = ","
        Me.flexGridAnaComune.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGridAnaComune.EnableHeadersVisualStyles = False
        Me.flexGridAnaComune.ExtendLastCol = False
        Me.flexGridAnaComune.FixedCols = 0
        Me.flexGridAnaComune.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGridAnaComune.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGridAnaComune.IsNewTable = False
        Me.flexGridAnaComune.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGridAnaComune.LeftCol = 0
        Me.flexGridAnaComune.Location = New System.Drawing.Point(7, 17)
        Me.flexGridAnaComune.Name = "flexGridAnaComune"
        Me.flexGridAnaComune.NextCurrentCol = -1
        Me.flexGridAnaComune.NextCurrentRow = -1
        Me.flexGridAnaComune.OnEnterGoNextCol = False
        Me.flexGridAnaComune.Row = 0
        Me.flexGridAnaComune.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGridAnaComune.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexGridAnaComune.RowHeadersVisible = False
        Me.flexGridAnaComune.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGridAnaComune.RowSel = 0
        Me.flexGridAnaComune.ScrollTrack = True
        Me.flexGridAnaComune.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGridAnaComune.SetGridStyle = 7
        Me.flexGridAnaComune.ShowCellToolTips = False
        Me.flexGridAnaComune.Size = New System.Drawing.Size(988, 205)
        Me.flexGridAnaComune.StandardTab = True
        Me.flexGridAnaComune.StopPaint = False
        Me.flexGridAnaComune.TabIndex = 3
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(16, 64)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(809, 25)
        Me.ProgressBar.TabIndex = 22
        Me.ProgressBar.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(16, 96)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 24
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(16, 40)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 23
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(552, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(329, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Seleziona riga e premi F2 per estendere il Mastro e Importare nuovi Conti."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(353, 344)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(345, 19)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "AnaComune"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(0, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(345, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Pdc"
        '
        'AccountExportImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 586)
        Me.Controls.Add(Me.CheckExport)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckImport)
        Me.Controls.Add(Me.FrameExport)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.FrameImport)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.flexGridAnaComune)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountExportImportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Upload Data"
        Me.FrameExport.ResumeLayout(False)
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.FrameImport.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.flexGridAnaComune, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
