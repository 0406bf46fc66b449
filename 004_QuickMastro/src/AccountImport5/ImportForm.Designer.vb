Imports Resources2

Namespace AccountImport5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents cmdImporta As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameImport As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents btnAddPromemoria As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents chkDettaglio As CheckBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents Label2 As Label
    Public WithEvents lblDeskCliente As Label
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents Label5 As Label

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.cmdImporta = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.btnAddPromemoria = New System.Windows.Forms.Button()
        Me.FrameImport = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.lblDeskCliente = New System.Windows.Forms.Label()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkDettaglio = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FrameImport.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.Location = New System.Drawing.Point(182, 17)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(82, 38)
        Me.cmdCancella.TabIndex = 6
        Me.cmdCancella.Text = StringTable.GetString2(32246)
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCancella, StringTable.GetString2(202930))
        Me.cmdCancella.UseVisualStyleBackColor = False
        '
        'cmdImporta
        '
        Me.cmdImporta.BackColor = System.Drawing.Color.White
        Me.cmdImporta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImporta.Image = CType(resources.GetObject("cmdImporta.Image"), System.Drawing.Image)
        Me.cmdImporta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImporta.Location = New System.Drawing.Point(11, 18)
        Me.cmdImporta.Name = "cmdImporta"
        Me.cmdImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImporta.Size = New System.Drawing.Size(81, 38)
        Me.cmdImporta.TabIndex = 5
        Me.cmdImporta.Text = StringTable.GetString2(203042)
        Me.cmdImporta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImporta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdImporta, StringTable.GetString2(127868))
        Me.cmdImporta.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(8, 17)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(80, 38)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = StringTable.GetString2(18176)
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdAnnulla, StringTable.GetString2(18176))
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'btnAddPromemoria
        '
        Me.btnAddPromemoria.BackColor = System.Drawing.Color.White
        Me.btnAddPromemoria.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddPromemoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddPromemoria.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddPromemoria.Image = CType(resources.GetObject("btnAddPromemoria.Image"), System.Drawing.Image)
        Me.btnAddPromemoria.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddPromemoria.Location = New System.Drawing.Point(96, 17)
        Me.btnAddPromemoria.Name = "btnAddPromemoria"
        Me.btnAddPromemoria.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddPromemoria.Size = New System.Drawing.Size(79, 38)
        Me.btnAddPromemoria.TabIndex = 7
        Me.btnAddPromemoria.Text = StringTable.GetString2(42082)
        Me.btnAddPromemoria.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddPromemoria.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAddPromemoria, StringTable.GetString2(202930))
        Me.btnAddPromemoria.UseVisualStyleBackColor = False
        '
        'FrameImport
        '
        Me.FrameImport.BackColor = System.Drawing.Color.Transparent
        Me.FrameImport.Controls.Add(Me.Label1)
        Me.FrameImport.Controls.Add(Me.cmdImporta)
        Me.FrameImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameImport.Location = New System.Drawing.Point(747, -2)
        Me.FrameImport.Name = "FrameImport"
        Me.FrameImport.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameImport.Size = New System.Drawing.Size(232, 63)
        Me.FrameImport.TabIndex = 3
        Me.FrameImport.TabStop = False
        Me.FrameImport.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(98, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(126, 38)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = StringTable.GetString2(203144)
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(984, 22)
        Me.StatusBar1.TabIndex = 1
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
        Me._StatusBar1_Panel1.Text = StringTable.GetString2(129266)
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
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(393, 22)
        Me._StatusBar1_Panel7.Spring = True
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlexGrid
        '
        Me.FlexGrid.AllowUserToAddRows = False
        Me.FlexGrid.AllowUserToDeleteRows = False
        Me.FlexGrid.AllowUserToResizeColumns = False
        Me.FlexGrid.AllowUserToResizeRows = False
        Me.FlexGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGrid.CausesValidation = False
        Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGrid.ClipSeparators = ""
        Me.FlexGrid.ColSel = 0
        Me.FlexGrid.ColumCount = 0
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DecimalSeparator = StringTable.GetString2(584)
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(8, 64)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = True
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = 7
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(967, 568)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdFiltro)
        Me.GroupBox1.Controls.Add(Me.lblDeskCliente)
        Me.GroupBox1.Controls.Add(Me.mskConto)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkDettaglio)
        Me.GroupBox1.Controls.Add(Me.mskData2)
        Me.GroupBox1.Controls.Add(Me.mskData1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(283, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(454, 63)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFiltro.Location = New System.Drawing.Point(373, 24)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(73, 32)
        Me.cmdFiltro.TabIndex = 58
        Me.cmdFiltro.Text = StringTable.GetString2(47590)
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'lblDeskCliente
        '
        Me.lblDeskCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblDeskCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskCliente.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeskCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeskCliente.Location = New System.Drawing.Point(194, 35)
        Me.lblDeskCliente.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDeskCliente.Name = "lblDeskCliente"
        Me.lblDeskCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskCliente.Size = New System.Drawing.Size(171, 21)
        Me.lblDeskCliente.TabIndex = 63
        '
        'mskConto
        '
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BackColor = System.Drawing.Color.White
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = StringTable.GetString2(17820)
        Me.mskConto.CMcut = StringTable.GetString2(17832)
        Me.mskConto.CMdel = StringTable.GetString2(17842)
        Me.mskConto.CMpaste = StringTable.GetString2(17852)
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = StringTable.GetString2(584)
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(197, 13)
        Me.mskConto.Margin = New System.Windows.Forms.Padding(2)
        Me.mskConto.MaxLength = 7
        Me.mskConto.MaxNumber = 0L
        Me.mskConto.MinNumber = 0L
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = 2
        Me.mskConto.mrTextType = 0
        Me.mskConto.Name = "mskConto"
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0R
        Me.mskConto.RangeMin = 0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.Size = New System.Drawing.Size(73, 20)
        Me.mskConto.TabIndex = 61
        Me.mskConto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskConto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.WhatType = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(146, 14)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(52, 18)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = StringTable.GetString2(27392)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDettaglio
        '
        Me.chkDettaglio.BackColor = System.Drawing.Color.Transparent
        Me.chkDettaglio.Checked = True
        Me.chkDettaglio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDettaglio.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDettaglio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDettaglio.Location = New System.Drawing.Point(293, 15)
        Me.chkDettaglio.Name = "chkDettaglio"
        Me.chkDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDettaglio.Size = New System.Drawing.Size(77, 18)
        Me.chkDettaglio.TabIndex = 60
        Me.chkDettaglio.TabStop = False
        Me.chkDettaglio.Text = StringTable.GetString2(101258)
        Me.chkDettaglio.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = StringTable.GetString2(17820)
        Me.mskData2.CMcut = StringTable.GetString2(17832)
        Me.mskData2.CMdel = StringTable.GetString2(17842)
        Me.mskData2.CMpaste = StringTable.GetString2(17852)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = StringTable.GetString2(584)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(72, 36)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0L
        Me.mskData2.MinNumber = 0L
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.Size = New System.Drawing.Size(65, 20)
        Me.mskData2.TabIndex = 57
        Me.mskData2.Text = StringTable.GetString2(203266)
        Me.mskData2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = StringTable.GetString2(17820)
        Me.mskData1.CMcut = StringTable.GetString2(17832)
        Me.mskData1.CMdel = StringTable.GetString2(17842)
        Me.mskData1.CMpaste = StringTable.GetString2(17852)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = StringTable.GetString2(584)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(72, 12)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0L
        Me.mskData1.MinNumber = 0L
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.Size = New System.Drawing.Size(65, 20)
        Me.mskData1.TabIndex = 56
        Me.mskData1.Text = StringTable.GetString2(203266)
        Me.mskData1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.WhatType = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 15)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = StringTable.GetString2(115134)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnAddPromemoria)
        Me.Controls.Add(Me.cmdCancella)
        Me.Controls.Add(Me.FrameImport)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexGrid)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(203290)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(203326)
        Me.FrameImport.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
