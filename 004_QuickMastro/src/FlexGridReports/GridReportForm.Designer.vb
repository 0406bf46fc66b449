Imports UC_FLEXGRID
Imports AmountTools
Imports SessionState
Namespace FlexGridReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridReportForm
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		AppHelpers.StyleStatusBar(StatusBar1)
		StartDateText = AppState.CurrencyCode
		EndDateText = AppState.CurrencySymbol
	End Sub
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
	Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents FlexGridPerci As UC_DataGridView
    Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdXLS As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridReportForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FlexGridPerci = New UC_DataGridView()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.FlexGridPerci, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(102, 10)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(82, 37)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TabStop = False
        Me.cmdPrint.Text = "&Stampa"
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(8, 10)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(79, 37)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "E&sci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FlexGridPerci
        '
        Me.FlexGridPerci.AllowUserToAddRows = False
        Me.FlexGridPerci.AllowUserToDeleteRows = False
        Me.FlexGridPerci.AllowUserToResizeColumns = False
        Me.FlexGridPerci.AllowUserToResizeRows = False
        Me.FlexGridPerci.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexGridPerci.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridPerci.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridPerci.CausesValidation = False
        Me.FlexGridPerci.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridPerci.ClipSeparators = ""
        Me.FlexGridPerci.ColSel = 0
        Me.FlexGridPerci.ColumCount = 0
        Me.FlexGridPerci.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridPerci.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridPerci.DecimalSeparator = ","
        Me.FlexGridPerci.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridPerci.EnableHeadersVisualStyles = False
        Me.FlexGridPerci.ExtendLastCol = False
        Me.FlexGridPerci.FixedCols = 0
        Me.FlexGridPerci.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridPerci.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridPerci.IsNewTable = False
        Me.FlexGridPerci.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridPerci.LeftCol = 0
        Me.FlexGridPerci.Location = New System.Drawing.Point(8, 58)
        Me.FlexGridPerci.Name = "FlexGridPerci"
        Me.FlexGridPerci.NextCurrentCol = -1
        Me.FlexGridPerci.NextCurrentRow = -1
        Me.FlexGridPerci.OnEnterGoNextCol = True
        Me.FlexGridPerci.Row = 0
        Me.FlexGridPerci.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridPerci.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexGridPerci.RowHeadersVisible = False
        Me.FlexGridPerci.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridPerci.RowSel = 0
        Me.FlexGridPerci.ScrollTrack = True
        Me.FlexGridPerci.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridPerci.SetGridStyle = 7
        Me.FlexGridPerci.ShowCellToolTips = False
        Me.FlexGridPerci.Size = New System.Drawing.Size(989, 440)
        Me.FlexGridPerci.StandardTab = True
        Me.FlexGridPerci.StopPaint = False
        Me.FlexGridPerci.TabIndex = 0
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXLS.Location = New System.Drawing.Point(197, 10)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(76, 37)
        Me.cmdXLS.TabIndex = 2
        Me.cmdXLS.TabStop = False
        Me.cmdXLS.Text = "Foglio &XLS"
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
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
        Me._StatusBar1_Panel1.Text = "ToolStripStatusLabel15"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(121, 22)
        Me._StatusBar1_Panel2.Text = "ToolStripStatusLabel15"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(117, 22)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(169, 22)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 504)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 4
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.AutoSize = False
        Me.ToolStripStatusLabel4.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(60, 17)
        Me.ToolStripStatusLabel4.Text = "Algoritmia"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(95, 17)
        Me.ToolStripStatusLabel5.Text = "Tipo di Ordine"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdFiltro)
        Me.Frame1.Controls.Add(Me.mskData2)
        Me.Frame1.Controls.Add(Me.mskData1)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.Black
        Me.Frame1.Location = New System.Drawing.Point(291, -2)
        Me.Frame1.Name = "_Frame1.2"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(364, 54)
        Me.Frame1.TabIndex = 30
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Periodo"
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(292, 11)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(60, 36)
        Me.cmdFiltro.TabIndex = 8
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = "Copy"
        Me.mskData2.CMcut = "Cut"
        Me.mskData2.CMdel = "Delete"
        Me.mskData2.CMpaste = "Paste"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 2
        Me.mskData2.DecimalSign = ","
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.GLDateType
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(170, 18)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = 0
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = CType(0, Double)
        Me.mskData2.RangeMin = CType(0, Double)
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(95, 22)
        Me.mskData2.TabIndex = 3
        Me.mskData2.Text = "  /  /    "
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Bottom
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "Copy"
        Me.mskData1.CMcut = "Cut"
        Me.mskData1.CMdel = "Delete"
        Me.mskData1.CMpaste = "Paste"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.GLDateType
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(42, 18)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = CType(0, Double)
        Me.mskData1.RangeMin = CType(0, Double)
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(95, 22)
        Me.mskData1.TabIndex = 2
        Me.mskData1.Text = "  /  /    "
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Right_Bottom
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(148, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(17, 17)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "<-->"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(12, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(25, 17)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Dal"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GridReportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1004, 526)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.FlexGridPerci)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "28-diario_sintetico"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Analisi Ordini"
        CType(Me.FlexGridPerci, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
End Class
End Namespace
