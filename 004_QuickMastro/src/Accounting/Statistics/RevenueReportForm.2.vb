Imports System.Windows.Forms.DataVisualization.Charting


Namespace Accounting.Statistics
Partial Class RevenueReportForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RevenueReportForm))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.frameRicavi = New System.Windows.Forms.GroupBox()
        Me.msChartRicavi = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.frameVendite = New System.Windows.Forms.GroupBox()
        Me.msChartVendite = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.frameStatistiche = New System.Windows.Forms.GroupBox()
        Me.GroupboxDati = New System.Windows.Forms.GroupBox()
        Me.flexWork = New UC_FLEXGRID.UC_DataGridView()
        Me.flexData = New UC_FLEXGRID.UC_DataGridView()
        Me.cmdOverView = New System.Windows.Forms.Button()
        Me.txtMastro4 = New mrTextbox.mrTextbox()
        Me.txtMastro3 = New mrTextbox.mrTextbox()
        Me.txtMastro2 = New mrTextbox.mrTextbox()
        Me.txtMastro1 = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDeskAnno = New System.Windows.Forms.Label()
        Me.cmdAnno = New System.Windows.Forms.ComboBox()
        Me.chkMovimenti = New System.Windows.Forms.CheckBox()
        Me.OptionMastro = New System.Windows.Forms.RadioButton()
        Me.OptionConto = New System.Windows.Forms.RadioButton()
        Me.cmdStampa = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.frameStatistiche2 = New System.Windows.Forms.GroupBox()
        Me.lblVERSIONEALERT = New System.Windows.Forms.Label()
        Me.lblTestoRicavi = New System.Windows.Forms.Label()
        Me.lblTestoCosti = New System.Windows.Forms.Label()
        Me.lblTestoNFattVendita = New System.Windows.Forms.Label()
        Me.lblTestoDifferenza = New System.Windows.Forms.Label()
        Me.lblDifferenza = New System.Windows.Forms.Label()
        Me.lblNumFattureVendita = New System.Windows.Forms.Label()
        Me.lblCosti = New System.Windows.Forms.Label()
        Me.lblRicavi = New System.Windows.Forms.Label()
        Me.labelProgress = New System.Windows.Forms.Label()
        Me.frameBudget = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.flexReportBudget = New UC_FLEXGRID.UC_DataGridView()
        Me.frameRicavi.SuspendLayout()
        CType(Me.msChartRicavi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameVendite.SuspendLayout()
        CType(Me.msChartVendite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameStatistiche.SuspendLayout()
        Me.GroupboxDati.SuspendLayout()
        CType(Me.flexWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameStatistiche2.SuspendLayout()
        Me.frameBudget.SuspendLayout()
        CType(Me.flexReportBudget, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 52)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(218, 23)
        Me.ProgressBar1.TabIndex = 0
        Me.ProgressBar1.Value = 100
        Me.ProgressBar1.Visible = False
        '
        'frameRicavi
        '
        Me.frameRicavi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameRicavi.Controls.Add(Me.msChartRicavi)
        Me.frameRicavi.Location = New System.Drawing.Point(8, 109)
        Me.frameRicavi.Name = "frameRicavi"
        Me.frameRicavi.Size = New System.Drawing.Size(564, 298)
        Me.frameRicavi.TabIndex = 1
        Me.frameRicavi.TabStop = False
        Me.frameRicavi.Visible = False
        '
        'msChartRicavi
        '
        ChartArea2.Name = "ChartArea1"
        Me.msChartRicavi.ChartAreas.Add(ChartArea2)
        Me.msChartRicavi.Dock = System.Windows.Forms.DockStyle.Fill
        Legend2.Name = "Legend1"
        Me.msChartRicavi.Legends.Add(Legend2)
        Me.msChartRicavi.Location = New System.Drawing.Point(3, 16)
        Me.msChartRicavi.Name = "msChartRicavi"
        Me.msChartRicavi.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Berry
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedArea
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Series2.YValuesPerPoint = 4
        Me.msChartRicavi.Series.Add(Series2)
        Me.msChartRicavi.Size = New System.Drawing.Size(558, 279)
        Me.msChartRicavi.TabIndex = 0
        Me.msChartRicavi.Text = "Chart1"
        '
        'frameVendite
        '
        Me.frameVendite.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameVendite.Controls.Add(Me.msChartVendite)
        Me.frameVendite.Location = New System.Drawing.Point(8, 413)
        Me.frameVendite.Name = "frameVendite"
        Me.frameVendite.Size = New System.Drawing.Size(993, 236)
        Me.frameVendite.TabIndex = 2
        Me.frameVendite.TabStop = False
        Me.frameVendite.Visible = False
        '
        'msChartVendite
        '
        ChartArea3.Name = "ChartArea1"
        Me.msChartVendite.ChartAreas.Add(ChartArea3)
        Me.msChartVendite.Dock = System.Windows.Forms.DockStyle.Fill
        Legend3.Name = "Legend1"
        Me.msChartVendite.Legends.Add(Legend3)
        Me.msChartVendite.Location = New System.Drawing.Point(3, 16)
        Me.msChartVendite.Name = "msChartVendite"
        Me.msChartVendite.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SeaGreen
        Series3.ChartArea = "ChartArea1"
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        Me.msChartVendite.Series.Add(Series3)
        Me.msChartVendite.Size = New System.Drawing.Size(987, 217)
        Me.msChartVendite.TabIndex = 0
        Me.msChartVendite.Text = "Chart1"
        '
        'frameStatistiche
        '
        Me.frameStatistiche.Controls.Add(Me.GroupboxDati)
        Me.frameStatistiche.Controls.Add(Me.flexData)
        Me.frameStatistiche.Controls.Add(Me.cmdOverView)
        Me.frameStatistiche.Controls.Add(Me.txtMastro4)
        Me.frameStatistiche.Controls.Add(Me.txtMastro3)
        Me.frameStatistiche.Controls.Add(Me.txtMastro2)
        Me.frameStatistiche.Controls.Add(Me.txtMastro1)
        Me.frameStatistiche.Controls.Add(Me.Label1)
        Me.frameStatistiche.Controls.Add(Me.lblDeskAnno)
        Me.frameStatistiche.Controls.Add(Me.cmdAnno)
        Me.frameStatistiche.Controls.Add(Me.chkMovimenti)
        Me.frameStatistiche.Controls.Add(Me.OptionMastro)
        Me.frameStatistiche.Controls.Add(Me.OptionConto)
        Me.frameStatistiche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameStatistiche.Location = New System.Drawing.Point(8, 4)
        Me.frameStatistiche.Name = "frameStatistiche"
        Me.frameStatistiche.Size = New System.Drawing.Size(564, 98)
        Me.frameStatistiche.TabIndex = 3
        Me.frameStatistiche.TabStop = False
        Me.frameStatistiche.Text = "Statistiche"
        '
        'GroupboxDati
        '
        Me.GroupboxDati.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupboxDati.Controls.Add(Me.flexWork)
        Me.GroupboxDati.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.GroupboxDati.Location = New System.Drawing.Point(181, 2)
        Me.GroupboxDati.Name = "GroupboxDati"
        Me.GroupboxDati.Size = New System.Drawing.Size(80, 62)
        Me.GroupboxDati.TabIndex = 25
        Me.GroupboxDati.TabStop = False
        Me.GroupboxDati.Visible = False
        '
        'flexWork
        '
        Me.flexWork.AllowUserToAddRows = False
        Me.flexWork.AllowUserToDeleteRows = False
        Me.flexWork.AllowUserToResizeColumns = False
        Me.flexWork.AllowUserToResizeRows = False
        Me.flexWork.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexWork.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexWork.CausesValidation = False
        Me.flexWork.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexWork.ClipSeparators = ""
        Me.flexWork.ColSel = 0
        Me.flexWork.ColumCount = 0
        Me.flexWork.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexWork.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexWork.DecimalSeparator = ","
        Me.flexWork.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexWork.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexWork.EnableHeadersVisualStyles = False
        Me.flexWork.ExtendLastCol = False
        Me.flexWork.FixedCols = 0
        Me.flexWork.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexWork.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexWork.IsNewTable = False
        Me.flexWork.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexWork.LeftCol = 0
        Me.flexWork.Location = New System.Drawing.Point(3, 17)
        Me.flexWork.Name = "flexWork"
        Me.flexWork.NextCurrentCol = -1
        Me.flexWork.NextCurrentRow = -1
        Me.flexWork.OnEnterGoNextCol = True
        Me.flexWork.Row = 0
        Me.flexWork.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexWork.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.flexWork.RowHeadersVisible = False
        Me.flexWork.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexWork.RowSel = 0
        Me.flexWork.ScrollTrack = True
        Me.flexWork.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexWork.SetGridStyle = 7
        Me.flexWork.ShowCellToolTips = False
        Me.flexWork.Size = New System.Drawing.Size(74, 42)
        Me.flexWork.StandardTab = True
        Me.flexWork.StopPaint = False
        Me.flexWork.TabIndex = 26
        '
        'flexData
        '
        Me.flexData.AllowUserToAddRows = False
        Me.flexData.AllowUserToDeleteRows = False
        Me.flexData.AllowUserToResizeColumns = False
        Me.flexData.AllowUserToResizeRows = False
        Me.flexData.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexData.CausesValidation = False
        Me.flexData.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexData.ClipSeparators = ""
        Me.flexData.ColSel = 0
        Me.flexData.ColumCount = 0
        Me.flexData.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexData.DecimalSeparator = ","
        Me.flexData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexData.EnableHeadersVisualStyles = False
        Me.flexData.ExtendLastCol = False
        Me.flexData.FixedCols = 0
        Me.flexData.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexData.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexData.IsNewTable = False
        Me.flexData.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexData.LeftCol = 0
        Me.flexData.Location = New System.Drawing.Point(124, 2)
        Me.flexData.Name = "flexData"
        Me.flexData.NextCurrentCol = -1
        Me.flexData.NextCurrentRow = -1
        Me.flexData.OnEnterGoNextCol = True
        Me.flexData.Row = 0
        Me.flexData.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexData.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.flexData.RowHeadersVisible = False
        Me.flexData.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexData.RowSel = 0
        Me.flexData.ScrollTrack = True
        Me.flexData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexData.SetGridStyle = 7
        Me.flexData.ShowCellToolTips = False
        Me.flexData.Size = New System.Drawing.Size(51, 25)
        Me.flexData.StandardTab = True
        Me.flexData.StopPaint = False
        Me.flexData.TabIndex = 25
        Me.flexData.Visible = False
        '
        'cmdOverView
        '
        Me.cmdOverView.BackColor = System.Drawing.Color.White
        Me.cmdOverView.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOverView.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdOverView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOverView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOverView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOverView.Image = CType(resources.GetObject("cmdOverView.Image"), System.Drawing.Image)
        Me.cmdOverView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOverView.Location = New System.Drawing.Point(479, 52)
        Me.cmdOverView.Name = "cmdOverView"
        Me.cmdOverView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOverView.Size = New System.Drawing.Size(79, 34)
        Me.cmdOverView.TabIndex = 10
        Me.cmdOverView.Text = "Riepilogo"
        Me.cmdOverView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOverView.UseVisualStyleBackColor = False
        '
        'txtMastro4
        '
        Me.txtMastro4.AllowNegative = False
        Me.txtMastro4.AutoTab = False
        Me.txtMastro4.BorderColor = System.Drawing.Color.Black
        Me.txtMastro4.BP = False
        Me.txtMastro4.CMcopy = ""
        Me.txtMastro4.CMcut = ""
        Me.txtMastro4.CMdel = ""
        Me.txtMastro4.CMpaste = ""
        Me.txtMastro4.CtlEnabled = True
        Me.txtMastro4.DecimalPlaces = 0
        Me.txtMastro4.DecimalSign = ","
        Me.txtMastro4.ErrorBeep = False
        Me.txtMastro4.Flash = False
        Me.txtMastro4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMastro4.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtMastro4.IsTextToBeSelected = False
        Me.txtMastro4.Location = New System.Drawing.Point(358, 61)
        Me.txtMastro4.MaxLength = 50
        Me.txtMastro4.MaxNumber = CType(0, Long)
        Me.txtMastro4.MinNumber = CType(0, Long)
        Me.txtMastro4.mrAlignment = 0
        Me.txtMastro4.mrAppearance = 0
        Me.txtMastro4.mrBorderStyle = 2
        Me.txtMastro4.mrTextType = 0
        Me.txtMastro4.Name = "txtMastro4"
        Me.txtMastro4.NegativeAllowed = False
        Me.txtMastro4.Range = False
        Me.txtMastro4.RangeMax = 0R
        Me.txtMastro4.RangeMin = 0R
        Me.txtMastro4.ShortcutsEnabled = False
        Me.txtMastro4.Size = New System.Drawing.Size(68, 22)
        Me.txtMastro4.TabIndex = 9
        Me.txtMastro4.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtMastro4.TriPosition = mrTextbox.mrTextbox._TriPos.TopRight
        Me.txtMastro4.WhatType = 0
        '
        'txtMastro3
        '
        Me.txtMastro3.AllowNegative = False
        Me.txtMastro3.AutoTab = False
        Me.txtMastro3.BorderColor = System.Drawing.Color.Black
        Me.txtMastro3.BP = False
        Me.txtMastro3.CMcopy = ""
        Me.txtMastro3.CMcut = ""
        Me.txtMastro3.CMdel = ""
        Me.txtMastro3.CMpaste = ""
        Me.txtMastro3.CtlEnabled = True
        Me.txtMastro3.DecimalPlaces = 0
        Me.txtMastro3.DecimalSign = ","
        Me.txtMastro3.ErrorBeep = False
        Me.txtMastro3.Flash = False
        Me.txtMastro3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMastro3.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtMastro3.IsTextToBeSelected = False
        Me.txtMastro3.Location = New System.Drawing.Point(281, 61)
        Me.txtMastro3.MaxLength = 50
        Me.txtMastro3.MaxNumber = CType(0, Long)
        Me.txtMastro3.MinNumber = CType(0, Long)
        Me.txtMastro3.mrAlignment = 0
        Me.txtMastro3.mrAppearance = 0
        Me.txtMastro3.mrBorderStyle = 2
        Me.txtMastro3.mrTextType = 0
        Me.txtMastro3.Name = "txtMastro3"
        Me.txtMastro3.NegativeAllowed = False
        Me.txtMastro3.Range = False
        Me.txtMastro3.RangeMax = 0R
        Me.txtMastro3.RangeMin = 0R
        Me.txtMastro3.ShortcutsEnabled = False
        Me.txtMastro3.Size = New System.Drawing.Size(68, 22)
        Me.txtMastro3.TabIndex = 8
        Me.txtMastro3.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtMastro3.TriPosition = mrTextbox.mrTextbox._TriPos.TopRight
        Me.txtMastro3.WhatType = 0
        '
        'txtMastro2
        '
        Me.txtMastro2.AllowNegative = False
        Me.txtMastro2.AutoTab = False
        Me.txtMastro2.BorderColor = System.Drawing.Color.Black
        Me.txtMastro2.BP = False
        Me.txtMastro2.CMcopy = ""
        Me.txtMastro2.CMcut = ""
        Me.txtMastro2.CMdel = ""
        Me.txtMastro2.CMpaste = ""
        Me.txtMastro2.CtlEnabled = True
        Me.txtMastro2.DecimalPlaces = 0
        Me.txtMastro2.DecimalSign = ","
        Me.txtMastro2.ErrorBeep = False
        Me.txtMastro2.Flash = False
        Me.txtMastro2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMastro2.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtMastro2.IsTextToBeSelected = False
        Me.txtMastro2.Location = New System.Drawing.Point(358, 33)
        Me.txtMastro2.MaxLength = 50
        Me.txtMastro2.MaxNumber = CType(0, Long)
        Me.txtMastro2.MinNumber = CType(0, Long)
        Me.txtMastro2.mrAlignment = 0
        Me.txtMastro2.mrAppearance = 0
        Me.txtMastro2.mrBorderStyle = 2
        Me.txtMastro2.mrTextType = 0
        Me.txtMastro2.Name = "txtMastro2"
        Me.txtMastro2.NegativeAllowed = False
        Me.txtMastro2.Range = False
        Me.txtMastro2.RangeMax = 0R
        Me.txtMastro2.RangeMin = 0R
        Me.txtMastro2.ShortcutsEnabled = False
        Me.txtMastro2.Size = New System.Drawing.Size(68, 22)
        Me.txtMastro2.TabIndex = 7
        Me.txtMastro2.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtMastro2.TriPosition = mrTextbox.mrTextbox._TriPos.TopRight
        Me.txtMastro2.WhatType = 0
        '
        'txtMastro1
        '
        Me.txtMastro1.AllowNegative = False
        Me.txtMastro1.AutoTab = False
        Me.txtMastro1.BorderColor = System.Drawing.Color.Black
        Me.txtMastro1.BP = False
        Me.txtMastro1.CMcopy = ""
        Me.txtMastro1.CMcut = ""
        Me.txtMastro1.CMdel = ""
        Me.txtMastro1.CMpaste = ""
        Me.txtMastro1.CtlEnabled = True
        Me.txtMastro1.DecimalPlaces = 0
        Me.txtMastro1.DecimalSign = ","
        Me.txtMastro1.ErrorBeep = False
        Me.txtMastro1.Flash = False
        Me.txtMastro1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMastro1.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtMastro1.IsTextToBeSelected = False
        Me.txtMastro1.Location = New System.Drawing.Point(281, 33)
        Me.txtMastro1.MaxLength = 50
        Me.txtMastro1.MaxNumber = CType(0, Long)
        Me.txtMastro1.MinNumber = CType(0, Long)
        Me.txtMastro1.mrAlignment = 0
        Me.txtMastro1.mrAppearance = 0
        Me.txtMastro1.mrBorderStyle = 2
        Me.txtMastro1.mrTextType = 0
        Me.txtMastro1.Name = "txtMastro1"
        Me.txtMastro1.NegativeAllowed = False
        Me.txtMastro1.Range = False
        Me.txtMastro1.RangeMax = 0R
        Me.txtMastro1.RangeMin = 0R
        Me.txtMastro1.ShortcutsEnabled = False
        Me.txtMastro1.Size = New System.Drawing.Size(68, 22)
        Me.txtMastro1.TabIndex = 6
        Me.txtMastro1.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtMastro1.TriPosition = mrTextbox.mrTextbox._TriPos.TopRight
        Me.txtMastro1.WhatType = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(263, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Intervallo dei conti di stampa (da - a)"
        '
        'lblDeskAnno
        '
        Me.lblDeskAnno.AutoSize = True
        Me.lblDeskAnno.Location = New System.Drawing.Point(464, 20)
        Me.lblDeskAnno.Name = "lblDeskAnno"
        Me.lblDeskAnno.Size = New System.Drawing.Size(36, 13)
        Me.lblDeskAnno.TabIndex = 4
        Me.lblDeskAnno.Text = "Anno"
        '
        'cmdAnno
        '
        Me.cmdAnno.FormattingEnabled = True
        Me.cmdAnno.Location = New System.Drawing.Point(504, 14)
        Me.cmdAnno.Name = "cmdAnno"
        Me.cmdAnno.Size = New System.Drawing.Size(54, 21)
        Me.cmdAnno.TabIndex = 3
        '
        'chkMovimenti
        '
        Me.chkMovimenti.AutoSize = True
        Me.chkMovimenti.Checked = True
        Me.chkMovimenti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMovimenti.Location = New System.Drawing.Point(10, 69)
        Me.chkMovimenti.Name = "chkMovimenti"
        Me.chkMovimenti.Size = New System.Drawing.Size(244, 17)
        Me.chkMovimenti.TabIndex = 2
        Me.chkMovimenti.Text = "dei conti senza operazioni  (di movimento)"
        Me.chkMovimenti.UseVisualStyleBackColor = True
        '
        'OptionMastro
        '
        Me.OptionMastro.AutoSize = True
        Me.OptionMastro.Checked = True
        Me.OptionMastro.Location = New System.Drawing.Point(10, 43)
        Me.OptionMastro.Name = "OptionMastro"
        Me.OptionMastro.Size = New System.Drawing.Size(123, 17)
        Me.OptionMastro.TabIndex = 1
        Me.OptionMastro.TabStop = True
        Me.OptionMastro.Text = "Stampa per Mastri"
        Me.OptionMastro.UseVisualStyleBackColor = True
        '
        'OptionConto
        '
        Me.OptionConto.AutoSize = True
        Me.OptionConto.Location = New System.Drawing.Point(10, 20)
        Me.OptionConto.Name = "OptionConto"
        Me.OptionConto.Size = New System.Drawing.Size(117, 17)
        Me.OptionConto.TabIndex = 0
        Me.OptionConto.Text = "Stampa per Conti"
        Me.OptionConto.UseVisualStyleBackColor = True
        '
        'cmdStampa
        '
        Me.cmdStampa.BackColor = System.Drawing.Color.White
        Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampa.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
        Me.cmdStampa.Location = New System.Drawing.Point(955, 56)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampa.Size = New System.Drawing.Size(46, 39)
        Me.cmdStampa.TabIndex = 22
        Me.cmdStampa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdStampa.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(956, 11)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(45, 39)
        Me.cmdExit.TabIndex = 21
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'frameStatistiche2
        '
        Me.frameStatistiche2.Controls.Add(Me.lblVERSIONEALERT)
        Me.frameStatistiche2.Controls.Add(Me.lblTestoRicavi)
        Me.frameStatistiche2.Controls.Add(Me.lblTestoCosti)
        Me.frameStatistiche2.Controls.Add(Me.lblTestoNFattVendita)
        Me.frameStatistiche2.Controls.Add(Me.lblTestoDifferenza)
        Me.frameStatistiche2.Controls.Add(Me.lblDifferenza)
        Me.frameStatistiche2.Controls.Add(Me.lblNumFattureVendita)
        Me.frameStatistiche2.Controls.Add(Me.lblCosti)
        Me.frameStatistiche2.Controls.Add(Me.lblRicavi)
        Me.frameStatistiche2.Controls.Add(Me.labelProgress)
        Me.frameStatistiche2.Controls.Add(Me.ProgressBar1)
        Me.frameStatistiche2.Location = New System.Drawing.Point(573, 4)
        Me.frameStatistiche2.Name = "frameStatistiche2"
        Me.frameStatistiche2.Size = New System.Drawing.Size(375, 98)
        Me.frameStatistiche2.TabIndex = 23
        Me.frameStatistiche2.TabStop = False
        '
        'lblVERSIONEALERT
        '
        Me.lblVERSIONEALERT.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVERSIONEALERT.ForeColor = System.Drawing.Color.DimGray
        Me.lblVERSIONEALERT.Location = New System.Drawing.Point(230, 52)
        Me.lblVERSIONEALERT.Name = "lblVERSIONEALERT"
        Me.lblVERSIONEALERT.Size = New System.Drawing.Size(141, 39)
        Me.lblVERSIONEALERT.TabIndex = 14
        Me.lblVERSIONEALERT.Text = "Modalita' non piu' disponibile in questa versione del programma."
        Me.lblVERSIONEALERT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTestoRicavi
        '
        Me.lblTestoRicavi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestoRicavi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblTestoRicavi.Location = New System.Drawing.Point(6, 27)
        Me.lblTestoRicavi.Name = "lblTestoRicavi"
        Me.lblTestoRicavi.Size = New System.Drawing.Size(89, 12)
        Me.lblTestoRicavi.TabIndex = 13
        Me.lblTestoRicavi.Text = "Ricavi Fatture"
        Me.lblTestoRicavi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTestoCosti
        '
        Me.lblTestoCosti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestoCosti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblTestoCosti.Location = New System.Drawing.Point(98, 27)
        Me.lblTestoCosti.Name = "lblTestoCosti"
        Me.lblTestoCosti.Size = New System.Drawing.Size(89, 12)
        Me.lblTestoCosti.TabIndex = 12
        Me.lblTestoCosti.Text = "Costi"
        Me.lblTestoCosti.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTestoNFattVendita
        '
        Me.lblTestoNFattVendita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestoNFattVendita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblTestoNFattVendita.Location = New System.Drawing.Point(186, 29)
        Me.lblTestoNFattVendita.Name = "lblTestoNFattVendita"
        Me.lblTestoNFattVendita.Size = New System.Drawing.Size(100, 12)
        Me.lblTestoNFattVendita.TabIndex = 11
        Me.lblTestoNFattVendita.Text = "N° Documenti Vendita"
        Me.lblTestoNFattVendita.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTestoDifferenza
        '
        Me.lblTestoDifferenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestoDifferenza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblTestoDifferenza.Location = New System.Drawing.Point(294, 29)
        Me.lblTestoDifferenza.Name = "lblTestoDifferenza"
        Me.lblTestoDifferenza.Size = New System.Drawing.Size(77, 12)
        Me.lblTestoDifferenza.TabIndex = 10
        Me.lblTestoDifferenza.Text = "Differenza"
        Me.lblTestoDifferenza.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDifferenza
        '
        Me.lblDifferenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDifferenza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblDifferenza.Location = New System.Drawing.Point(294, 11)
        Me.lblDifferenza.Name = "lblDifferenza"
        Me.lblDifferenza.Size = New System.Drawing.Size(77, 16)
        Me.lblDifferenza.TabIndex = 9
        Me.lblDifferenza.Text = "0"
        Me.lblDifferenza.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNumFattureVendita
        '
        Me.lblNumFattureVendita.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumFattureVendita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblNumFattureVendita.Location = New System.Drawing.Point(193, 10)
        Me.lblNumFattureVendita.Name = "lblNumFattureVendita"
        Me.lblNumFattureVendita.Size = New System.Drawing.Size(77, 16)
        Me.lblNumFattureVendita.TabIndex = 8
        Me.lblNumFattureVendita.Text = "0"
        Me.lblNumFattureVendita.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCosti
        '
        Me.lblCosti.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCosti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblCosti.Location = New System.Drawing.Point(98, 10)
        Me.lblCosti.Name = "lblCosti"
        Me.lblCosti.Size = New System.Drawing.Size(89, 16)
        Me.lblCosti.TabIndex = 7
        Me.lblCosti.Text = "00"
        Me.lblCosti.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRicavi
        '
        Me.lblRicavi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRicavi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.lblRicavi.Location = New System.Drawing.Point(3, 10)
        Me.lblRicavi.Name = "lblRicavi"
        Me.lblRicavi.Size = New System.Drawing.Size(89, 16)
        Me.lblRicavi.TabIndex = 6
        Me.lblRicavi.Text = "00"
        Me.lblRicavi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelProgress
        '
        Me.labelProgress.AutoSize = True
        Me.labelProgress.Location = New System.Drawing.Point(6, 78)
        Me.labelProgress.Name = "labelProgress"
        Me.labelProgress.Size = New System.Drawing.Size(21, 13)
        Me.labelProgress.TabIndex = 5
        Me.labelProgress.Text = "...."
        Me.labelProgress.Visible = False
        '
        'frameBudget
        '
        Me.frameBudget.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameBudget.Controls.Add(Me.Label2)
        Me.frameBudget.Controls.Add(Me.flexReportBudget)
        Me.frameBudget.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.frameBudget.Location = New System.Drawing.Point(579, 109)
        Me.frameBudget.Name = "frameBudget"
        Me.frameBudget.Size = New System.Drawing.Size(422, 298)
        Me.frameBudget.TabIndex = 24
        Me.frameBudget.TabStop = False
        Me.frameBudget.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(292, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Budget attuali rispetto all'epoca dell'anno di avvio del mastrino di budget "
        '
        'flexReportBudget
        '
        Me.flexReportBudget.AllowUserToAddRows = False
        Me.flexReportBudget.AllowUserToDeleteRows = False
        Me.flexReportBudget.AllowUserToResizeColumns = False
        Me.flexReportBudget.AllowUserToResizeRows = False
        Me.flexReportBudget.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexReportBudget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexReportBudget.CausesValidation = False
        Me.flexReportBudget.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexReportBudget.ClipSeparators = ""
        Me.flexReportBudget.ColSel = 0
        Me.flexReportBudget.ColumCount = 0
        Me.flexReportBudget.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexReportBudget.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexReportBudget.DecimalSeparator = ","
        Me.flexReportBudget.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flexReportBudget.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexReportBudget.EnableHeadersVisualStyles = False
        Me.flexReportBudget.ExtendLastCol = False
        Me.flexReportBudget.FixedCols = 0
        Me.flexReportBudget.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexReportBudget.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexReportBudget.IsNewTable = False
        Me.flexReportBudget.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexReportBudget.LeftCol = 0
        Me.flexReportBudget.Location = New System.Drawing.Point(3, 34)
        Me.flexReportBudget.Name = "flexReportBudget"
        Me.flexReportBudget.NextCurrentCol = -1
        Me.flexReportBudget.NextCurrentRow = -1
        Me.flexReportBudget.OnEnterGoNextCol = True
        Me.flexReportBudget.Row = 0
        Me.flexReportBudget.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexReportBudget.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.flexReportBudget.RowHeadersVisible = False
        Me.flexReportBudget.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexReportBudget.RowSel = 0
        Me.flexReportBudget.ScrollTrack = True
        Me.flexReportBudget.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexReportBudget.SetGridStyle = 7
        Me.flexReportBudget.ShowCellToolTips = False
        Me.flexReportBudget.Size = New System.Drawing.Size(416, 261)
        Me.flexReportBudget.StandardTab = True
        Me.flexReportBudget.StopPaint = False
        Me.flexReportBudget.TabIndex = 1
        '
        'RevenueReportForm
        '
        Me.ClientSize = New System.Drawing.Size(1008, 661)
        Me.Controls.Add(Me.frameBudget)
        Me.Controls.Add(Me.frameStatistiche2)
        Me.Controls.Add(Me.cmdStampa)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.frameStatistiche)
        Me.Controls.Add(Me.frameVendite)
        Me.Controls.Add(Me.frameRicavi)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RevenueReportForm"
        Me.frameRicavi.ResumeLayout(False)
        CType(Me.msChartRicavi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameVendite.ResumeLayout(False)
        CType(Me.msChartVendite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameStatistiche.ResumeLayout(False)
        Me.frameStatistiche.PerformLayout()
        Me.GroupboxDati.ResumeLayout(False)
        CType(Me.flexWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameStatistiche2.ResumeLayout(False)
        Me.frameStatistiche2.PerformLayout()
        Me.frameBudget.ResumeLayout(False)
        Me.frameBudget.PerformLayout()
        CType(Me.flexReportBudget, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
