Namespace LedgerViewer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedgerForm
#Region "Windows Form Designer generated code "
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
    Public WithEvents chkFontXL As System.Windows.Forms.CheckBox
    Public WithEvents cmdFiltra As System.Windows.Forms.Button
    Public WithEvents txtFiltroTesto As mrTextbox.mrTextbox
    Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents chkFontLarge As System.Windows.Forms.CheckBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents FlexGridMastri As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents lblLette As System.Windows.Forms.Label
    Public WithEvents lblTrovate As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblProgDiff As System.Windows.Forms.Label
    Public WithEvents lblTotDiff As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblProgAvere As System.Windows.Forms.Label
    Public WithEvents lblProgDare As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblTotAvere As System.Windows.Forms.Label
    Public WithEvents lblTotDare As System.Windows.Forms.Label
    Public WithEvents Frame As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerForm))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFiltra = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.btnAddIBAN = New System.Windows.Forms.Button()
        Me.chkFontXL = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtFiltroTesto = New mrTextbox.mrTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkFontLarge = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FlexGridMastri = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame = New System.Windows.Forms.GroupBox()
        Me.lblLette = New System.Windows.Forms.Label()
        Me.lblTrovate = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblProgDiff = New System.Windows.Forms.Label()
        Me.lblTotDiff = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblProgAvere = New System.Windows.Forms.Label()
        Me.lblProgDare = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTotAvere = New System.Windows.Forms.Label()
        Me.lblTotDare = New System.Windows.Forms.Label()
        Me.txtAddTestoPRN = New mrTextbox.mrTextbox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkColoraIncPG = New System.Windows.Forms.CheckBox()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdPDF = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkSemplificata = New System.Windows.Forms.CheckBox()
        Me.chkStampaAnonima = New System.Windows.Forms.CheckBox()
        Me.Frame1.SuspendLayout()
        CType(Me.FlexGridMastri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFiltra
        '
        Me.cmdFiltra.BackColor = System.Drawing.Color.White
        Me.cmdFiltra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltra.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFiltra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltra.Image = CType(resources.GetObject("cmdFiltra.Image"), System.Drawing.Image)
        Me.cmdFiltra.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdFiltra.Location = New System.Drawing.Point(149, 18)
        Me.cmdFiltra.Name = "cmdFiltra"
        Me.cmdFiltra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltra.Size = New System.Drawing.Size(39, 27)
        Me.cmdFiltra.TabIndex = 23
        Me.cmdFiltra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFiltra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFiltra, "Filtra")
        Me.cmdFiltra.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(160, 6)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(46, 39)
        Me.cmdPrint.TabIndex = 20
        Me.cmdPrint.TabStop = False
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'btnAddIBAN
        '
        Me.btnAddIBAN.BackColor = System.Drawing.Color.White
        Me.btnAddIBAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddIBAN.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAddIBAN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddIBAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddIBAN.Location = New System.Drawing.Point(422, 43)
        Me.btnAddIBAN.Name = "btnAddIBAN"
        Me.btnAddIBAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddIBAN.Size = New System.Drawing.Size(51, 22)
        Me.btnAddIBAN.TabIndex = 29
        Me.btnAddIBAN.Text = ">>"
        Me.btnAddIBAN.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAddIBAN, "Stampa")
        Me.btnAddIBAN.UseVisualStyleBackColor = False
        '
        'chkFontXL
        '
        Me.chkFontXL.BackColor = System.Drawing.Color.Transparent
        Me.chkFontXL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFontXL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFontXL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFontXL.ForeColor = System.Drawing.Color.Black
        Me.chkFontXL.Location = New System.Drawing.Point(728, 22)
        Me.chkFontXL.Name = "chkFontXL"
        Me.chkFontXL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFontXL.Size = New System.Drawing.Size(129, 17)
        Me.chkFontXL.TabIndex = 26
        Me.chkFontXL.Text = "Font X Larghezza"
        Me.chkFontXL.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdFiltra)
        Me.Frame1.Controls.Add(Me.txtFiltroTesto)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(212, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(201, 50)
        Me.Frame1.TabIndex = 22
        Me.Frame1.TabStop = False
        '
        'txtFiltroTesto
        '
        Me.txtFiltroTesto.AllowEmptyDateTextValue = False
        Me.txtFiltroTesto.AllowNegative = False
        Me.txtFiltroTesto.AutoTab = False
        Me.txtFiltroTesto.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroTesto.BP = False
        Me.txtFiltroTesto.CMcopy = "&Copia"
        Me.txtFiltroTesto.CMcut = "&Taglia"
        Me.txtFiltroTesto.CMdel = "&Cancella"
        Me.txtFiltroTesto.CMpaste = "&Incolla"
        Me.txtFiltroTesto.CtlEnabled = True
        Me.txtFiltroTesto.DecimalPlaces = 0
        Me.txtFiltroTesto.DecimalSign = ","
        Me.txtFiltroTesto.ErrorBeep = False
        Me.txtFiltroTesto.Flash = False
        Me.txtFiltroTesto.InputType = mrTextbox.mrTextbox._IType.strinput_type
        Me.txtFiltroTesto.IsTextToBeSelected = False
        Me.txtFiltroTesto.Location = New System.Drawing.Point(8, 24)
        Me.txtFiltroTesto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MaxLength = 50
        Me.txtFiltroTesto.MaxNumber = 0
        Me.txtFiltroTesto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MinNumber = 0
        Me.txtFiltroTesto.mrAlignment = mrTextbox.mrTextbox._Align.mrLeft
        Me.txtFiltroTesto.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtFiltroTesto.mrBorderStyle = mrTextbox.mrTextbox._mrBorderStyle.mrParent
        Me.txtFiltroTesto.mrTextType = mrTextbox.mrTextbox._textType.mrAlphanumeric
        Me.txtFiltroTesto.Name = "txtFiltroTesto"
        Me.txtFiltroTesto.NegativeAllowed = False
        Me.txtFiltroTesto.NumericEmptyIsNotZero = False
        Me.txtFiltroTesto.Range = False
        Me.txtFiltroTesto.RangeMax = 0R
        Me.txtFiltroTesto.RangeMin = 0R
        Me.txtFiltroTesto.ShortcutsEnabled = False
        Me.txtFiltroTesto.ShowCalendar = False
        Me.txtFiltroTesto.Size = New System.Drawing.Size(129, 21)
        Me.txtFiltroTesto.TabIndex = 0
        Me.txtFiltroTesto.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtFiltroTesto.TriPosition = mrTextbox.mrTextbox._TriPos.mrNone
        Me.txtFiltroTesto.ValidCharaters = ""
        Me.txtFiltroTesto.Value = New Date(2025, 1, 12, 18, 38, 24, 43)
        Me.txtFiltroTesto.WhatType = 0
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(153, 17)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Filtro Altri campi:"
        '
        'chkFontLarge
        '
        Me.chkFontLarge.BackColor = System.Drawing.Color.Transparent
        Me.chkFontLarge.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFontLarge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFontLarge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFontLarge.ForeColor = System.Drawing.Color.Black
        Me.chkFontLarge.Location = New System.Drawing.Point(728, 1)
        Me.chkFontLarge.Name = "chkFontLarge"
        Me.chkFontLarge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFontLarge.Size = New System.Drawing.Size(129, 17)
        Me.chkFontLarge.TabIndex = 21
        Me.chkFontLarge.Text = "Font Larghezza"
        Me.chkFontLarge.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(10, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(45, 39)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FlexGridMastri
        '
        Me.FlexGridMastri.AllowUserToAddRows = False
        Me.FlexGridMastri.AllowUserToDeleteRows = False
        Me.FlexGridMastri.AllowUserToResizeColumns = False
        Me.FlexGridMastri.AllowUserToResizeRows = False
        Me.FlexGridMastri.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexGridMastri.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridMastri.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridMastri.CausesValidation = False
        Me.FlexGridMastri.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridMastri.ClipSeparators = ""
        Me.FlexGridMastri.ColSel = 0
        Me.FlexGridMastri.ColumCount = 0
        Me.FlexGridMastri.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridMastri.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridMastri.DateFormat = "dd/MM/yyyy"
        Me.FlexGridMastri.DecimalSeparator = ","
        Me.FlexGridMastri.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridMastri.EnableHeadersVisualStyles = False
        Me.FlexGridMastri.ExtendLastCol = False
        Me.FlexGridMastri.FixedCols = 0
        Me.FlexGridMastri.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridMastri.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridMastri.IsNewTable = False
        Me.FlexGridMastri.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridMastri.LeftCol = 0
        Me.FlexGridMastri.Location = New System.Drawing.Point(8, 71)
        Me.FlexGridMastri.Name = "FlexGridMastri"
        Me.FlexGridMastri.NextCurrentCol = -1
        Me.FlexGridMastri.NextCurrentRow = -1
        Me.FlexGridMastri.OnEnterGoNextCol = True
        Me.FlexGridMastri.Row = 0
        Me.FlexGridMastri.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridMastri.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.FlexGridMastri.RowHeadersVisible = False
        Me.FlexGridMastri.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridMastri.RowSel = 0
        Me.FlexGridMastri.ScrollTrack = True
        Me.FlexGridMastri.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridMastri.SetGridStyle = 7
        Me.FlexGridMastri.ShowCellToolTips = False
        Me.FlexGridMastri.Size = New System.Drawing.Size(991, 359)
        Me.FlexGridMastri.StandardTab = True
        Me.FlexGridMastri.StopPaint = False
        Me.FlexGridMastri.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 504)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 19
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
        Me._StatusBar1_Panel1.Text = "F1 - AIUTO"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(163, 22)
        Me._StatusBar1_Panel2.Text = "F4 - Prima nota da riga"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.AutoSize = False
        Me.ToolStripStatusLabel4.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel4.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(96, 22)
        Me.ToolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.AutoSize = False
        Me.ToolStripStatusLabel6.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel6.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripStatusLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel5.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(137, 22)
        Me.ToolStripStatusLabel5.Text = "F8 - Elimina righe selez."
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(47, 22)
        Me.ToolStripStatusLabel2.Text = "ALT+F:"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripStatusLabel1.Text = "F5 - Colora Inc/PG"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame
        '
        Me.Frame.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame.BackColor = System.Drawing.Color.Transparent
        Me.Frame.Controls.Add(Me.lblLette)
        Me.Frame.Controls.Add(Me.lblTrovate)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.lblProgDiff)
        Me.Frame.Controls.Add(Me.lblTotDiff)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.lblProgAvere)
        Me.Frame.Controls.Add(Me.lblProgDare)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.lblTotAvere)
        Me.Frame.Controls.Add(Me.lblTotDare)
        Me.Frame.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame.ForeColor = System.Drawing.Color.Black
        Me.Frame.Location = New System.Drawing.Point(6, 426)
        Me.Frame.Name = "Frame"
        Me.Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame.Size = New System.Drawing.Size(733, 73)
        Me.Frame.TabIndex = 3
        Me.Frame.TabStop = False
        '
        'lblLette
        '
        Me.lblLette.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblLette.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLette.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLette.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblLette.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLette.ForeColor = System.Drawing.Color.Black
        Me.lblLette.Location = New System.Drawing.Point(104, 51)
        Me.lblLette.Name = "lblLette"
        Me.lblLette.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLette.Size = New System.Drawing.Size(73, 17)
        Me.lblLette.TabIndex = 18
        Me.lblLette.Text = "Label7"
        Me.lblLette.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTrovate
        '
        Me.lblTrovate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTrovate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTrovate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrovate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTrovate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrovate.ForeColor = System.Drawing.Color.Black
        Me.lblTrovate.Location = New System.Drawing.Point(104, 27)
        Me.lblTrovate.Name = "lblTrovate"
        Me.lblTrovate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrovate.Size = New System.Drawing.Size(73, 17)
        Me.lblTrovate.TabIndex = 17
        Me.lblTrovate.Text = "Label7"
        Me.lblTrovate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(16, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(82, 17)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Trovate: "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(16, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(82, 17)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Lette: "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(637, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Differenze"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProgDiff
        '
        Me.lblProgDiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblProgDiff.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProgDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDiff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProgDiff.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgDiff.ForeColor = System.Drawing.Color.Black
        Me.lblProgDiff.Location = New System.Drawing.Point(608, 27)
        Me.lblProgDiff.Name = "lblProgDiff"
        Me.lblProgDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDiff.Size = New System.Drawing.Size(113, 17)
        Me.lblProgDiff.TabIndex = 13
        Me.lblProgDiff.Text = "Label7"
        Me.lblProgDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotDiff
        '
        Me.lblTotDiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotDiff.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotDiff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotDiff.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDiff.ForeColor = System.Drawing.Color.Black
        Me.lblTotDiff.Location = New System.Drawing.Point(608, 51)
        Me.lblTotDiff.Name = "lblTotDiff"
        Me.lblTotDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotDiff.Size = New System.Drawing.Size(113, 17)
        Me.lblTotDiff.TabIndex = 12
        Me.lblTotDiff.Text = "Label7"
        Me.lblTotDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(479, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Selezione"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(351, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Prog. Pagina"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProgAvere
        '
        Me.lblProgAvere.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblProgAvere.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProgAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgAvere.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProgAvere.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgAvere.ForeColor = System.Drawing.Color.Black
        Me.lblProgAvere.Location = New System.Drawing.Point(439, 27)
        Me.lblProgAvere.Name = "lblProgAvere"
        Me.lblProgAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgAvere.Size = New System.Drawing.Size(113, 17)
        Me.lblProgAvere.TabIndex = 9
        Me.lblProgAvere.Text = "Label7"
        Me.lblProgAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProgDare
        '
        Me.lblProgDare.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblProgDare.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProgDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDare.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProgDare.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgDare.ForeColor = System.Drawing.Color.Black
        Me.lblProgDare.Location = New System.Drawing.Point(319, 27)
        Me.lblProgDare.Name = "lblProgDare"
        Me.lblProgDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDare.Size = New System.Drawing.Size(113, 17)
        Me.lblProgDare.TabIndex = 8
        Me.lblProgDare.Text = "Label7"
        Me.lblProgDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(207, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(109, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Totali Progressivi: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(207, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(109, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Prog. Pagina: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotAvere
        '
        Me.lblTotAvere.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotAvere.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotAvere.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotAvere.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAvere.ForeColor = System.Drawing.Color.Black
        Me.lblTotAvere.Location = New System.Drawing.Point(439, 51)
        Me.lblTotAvere.Name = "lblTotAvere"
        Me.lblTotAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotAvere.Size = New System.Drawing.Size(113, 17)
        Me.lblTotAvere.TabIndex = 5
        Me.lblTotAvere.Text = "Label7"
        Me.lblTotAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotDare
        '
        Me.lblTotDare.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotDare.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotDare.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotDare.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDare.ForeColor = System.Drawing.Color.Black
        Me.lblTotDare.Location = New System.Drawing.Point(319, 51)
        Me.lblTotDare.Name = "lblTotDare"
        Me.lblTotDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotDare.Size = New System.Drawing.Size(113, 17)
        Me.lblTotDare.TabIndex = 4
        Me.lblTotDare.Text = "Label7"
        Me.lblTotDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAddTestoPRN
        '
        Me.txtAddTestoPRN.AllowEmptyDateTextValue = False
        Me.txtAddTestoPRN.AllowNegative = False
        Me.txtAddTestoPRN.AutoTab = False
        Me.txtAddTestoPRN.BorderColor = System.Drawing.Color.Black
        Me.txtAddTestoPRN.BP = False
        Me.txtAddTestoPRN.CMcopy = "&Copia"
        Me.txtAddTestoPRN.CMcut = "&Taglia"
        Me.txtAddTestoPRN.CMdel = "&Cancella"
        Me.txtAddTestoPRN.CMpaste = "&Incolla"
        Me.txtAddTestoPRN.CtlEnabled = True
        Me.txtAddTestoPRN.DecimalPlaces = 0
        Me.txtAddTestoPRN.DecimalSign = ","
        Me.txtAddTestoPRN.ErrorBeep = False
        Me.txtAddTestoPRN.Flash = False
        Me.txtAddTestoPRN.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddTestoPRN.InputType = mrTextbox.mrTextbox._IType.strinput_type
        Me.txtAddTestoPRN.IsTextToBeSelected = False
        Me.txtAddTestoPRN.Location = New System.Drawing.Point(422, 19)
        Me.txtAddTestoPRN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAddTestoPRN.MaxLength = 50
        Me.txtAddTestoPRN.MaxNumber = 0
        Me.txtAddTestoPRN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAddTestoPRN.MinNumber = 0
        Me.txtAddTestoPRN.mrAlignment = mrTextbox.mrTextbox._Align.mrLeft
        Me.txtAddTestoPRN.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtAddTestoPRN.mrBorderStyle = mrTextbox.mrTextbox._mrBorderStyle.mrParent
        Me.txtAddTestoPRN.mrTextType = mrTextbox.mrTextbox._textType.mrAlphanumeric
        Me.txtAddTestoPRN.Name = "txtAddTestoPRN"
        Me.txtAddTestoPRN.NegativeAllowed = False
        Me.txtAddTestoPRN.NumericEmptyIsNotZero = False
        Me.txtAddTestoPRN.Range = False
        Me.txtAddTestoPRN.RangeMax = 0R
        Me.txtAddTestoPRN.RangeMin = 0R
        Me.txtAddTestoPRN.ShortcutsEnabled = False
        Me.txtAddTestoPRN.ShowCalendar = False
        Me.txtAddTestoPRN.Size = New System.Drawing.Size(288, 18)
        Me.txtAddTestoPRN.TabIndex = 27
        Me.txtAddTestoPRN.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtAddTestoPRN.TriPosition = mrTextbox.mrTextbox._TriPos.mrNone
        Me.txtAddTestoPRN.ValidCharaters = ""
        Me.txtAddTestoPRN.Value = New Date(2025, 1, 12, 18, 38, 24, 98)
        Me.txtAddTestoPRN.WhatType = 0
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(426, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(217, 17)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Aggiungi testo a lista stampa:"
        '
        'chkColoraIncPG
        '
        Me.chkColoraIncPG.BackColor = System.Drawing.Color.Transparent
        Me.chkColoraIncPG.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkColoraIncPG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkColoraIncPG.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkColoraIncPG.ForeColor = System.Drawing.Color.Black
        Me.chkColoraIncPG.Location = New System.Drawing.Point(861, 1)
        Me.chkColoraIncPG.Name = "chkColoraIncPG"
        Me.chkColoraIncPG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkColoraIncPG.Size = New System.Drawing.Size(130, 17)
        Me.chkColoraIncPG.TabIndex = 30
        Me.chkColoraIncPG.Text = "Funzione F5"
        Me.chkColoraIncPG.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(60, 6)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(47, 39)
        Me.cmdXLS.TabIndex = 54
        Me.cmdXLS.TabStop = False
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdPDF
        '
        Me.cmdPDF.BackColor = System.Drawing.Color.White
        Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.cmdPDF.Location = New System.Drawing.Point(112, 6)
        Me.cmdPDF.Name = "cmdPDF"
        Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPDF.Size = New System.Drawing.Size(44, 39)
        Me.cmdPDF.TabIndex = 57
        Me.cmdPDF.TabStop = False
        Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPDF.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(12, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(338, 12)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Il tasto F6 abilita la modifica per accedere ai campi di memo incrociati."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Gainsboro
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(600, 45)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(110, 20)
        Me.Button1.TabIndex = 59
        Me.Button1.Text = "Trasporto"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'chkSemplificata
        '
        Me.chkSemplificata.BackColor = System.Drawing.Color.Transparent
        Me.chkSemplificata.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSemplificata.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSemplificata.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSemplificata.ForeColor = System.Drawing.Color.Black
        Me.chkSemplificata.Location = New System.Drawing.Point(861, 22)
        Me.chkSemplificata.Name = "chkSemplificata"
        Me.chkSemplificata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSemplificata.Size = New System.Drawing.Size(129, 17)
        Me.chkSemplificata.TabIndex = 60
        Me.chkSemplificata.Text = "Elenco semplificato"
        Me.chkSemplificata.UseVisualStyleBackColor = False
        '
        'chkStampaAnonima
        '
        Me.chkStampaAnonima.BackColor = System.Drawing.Color.Transparent
        Me.chkStampaAnonima.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStampaAnonima.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkStampaAnonima.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStampaAnonima.ForeColor = System.Drawing.Color.Black
        Me.chkStampaAnonima.Location = New System.Drawing.Point(728, 43)
        Me.chkStampaAnonima.Name = "chkStampaAnonima"
        Me.chkStampaAnonima.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStampaAnonima.Size = New System.Drawing.Size(129, 17)
        Me.chkStampaAnonima.TabIndex = 61
        Me.chkStampaAnonima.Text = "Stampa Anonima"
        Me.chkStampaAnonima.UseVisualStyleBackColor = False
        '
        'LedgerForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 526)
        Me.Controls.Add(Me.chkStampaAnonima)
        Me.Controls.Add(Me.chkSemplificata)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmdPDF)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.chkColoraIncPG)
        Me.Controls.Add(Me.btnAddIBAN)
        Me.Controls.Add(Me.txtAddTestoPRN)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkFontXL)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.chkFontLarge)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.FlexGridMastri)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Frame)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LedgerForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Trova nella Contabilità"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.FlexGridMastri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents txtAddTestoPRN As mrTextbox.mrTextbox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents btnAddIBAN As System.Windows.Forms.Button
    Public WithEvents chkColoraIncPG As System.Windows.Forms.CheckBox
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPDF As System.Windows.Forms.Button
    Public WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
	Public WithEvents chkSemplificata As System.Windows.Forms.CheckBox
	Public WithEvents chkStampaAnonima As System.Windows.Forms.CheckBox
#End Region
End Class
End Namespace
