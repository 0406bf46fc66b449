Namespace Invoicing.VatRegister
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VatRegisterForm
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
	Public ToolTips As System.Windows.Forms.ToolTip
	Public WithEvents LabelHelp As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents flexGridTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
	Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents GridResoconto As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents VSPrinter As Object
    Public WithEvents cmbCodIVA As System.Windows.Forms.ComboBox
    Public WithEvents lblRegistroNum As System.Windows.Forms.Label
    Public WithEvents cmdFiltroCodIVA As System.Windows.Forms.Button
    Public WithEvents btnPDF As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdFiltroCodIVA = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmbCodIVA = New System.Windows.Forms.ComboBox()
        Me.lblRegistroNum = New System.Windows.Forms.Label()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.flexGridTmp = New UC_FLEXGRID.UC_DataGridView()
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me._ssTabRegIVA_TabPage1 = New System.Windows.Forms.TabPage()
        Me.GridResoconto = New UC_FLEXGRID.UC_DataGridView()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnPDF = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        CType(Me.flexGridTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ssTabRegIVA_TabPage1.SuspendLayout()
        CType(Me.GridResoconto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(212, 2)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(52, 39)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTips.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'cmdFiltroCodIVA
        '
        Me.cmdFiltroCodIVA.BackColor = System.Drawing.Color.White
        Me.cmdFiltroCodIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltroCodIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltroCodIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltroCodIVA.Image = CType(resources.GetObject("cmdFiltroCodIVA.Image"), System.Drawing.Image)
        Me.cmdFiltroCodIVA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFiltroCodIVA.Location = New System.Drawing.Point(635, 25)
        Me.cmdFiltroCodIVA.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdFiltroCodIVA.Name = "cmdFiltroCodIVA"
        Me.cmdFiltroCodIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltroCodIVA.Size = New System.Drawing.Size(37, 25)
        Me.cmdFiltroCodIVA.TabIndex = 13
        Me.cmdFiltroCodIVA.TabStop = False
        Me.cmdFiltroCodIVA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTips.SetToolTip(Me.cmdFiltroCodIVA, "Filtro per Cod.IVA")
        Me.cmdFiltroCodIVA.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(11, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(76, 38)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "&Chiudi"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdFiltroCodIVA)
        Me.Frame1.Controls.Add(Me.cmbCodIVA)
        Me.Frame1.Controls.Add(Me.lblRegistroNum)
        Me.Frame1.Controls.Add(Me.LabelHelp)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame1.Location = New System.Drawing.Point(280, -4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(708, 55)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        '
        'cmbCodIVA
        '
        Me.cmbCodIVA.BackColor = System.Drawing.Color.White
        Me.cmbCodIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCodIVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCodIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbCodIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCodIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCodIVA.Location = New System.Drawing.Point(529, 26)
        Me.cmbCodIVA.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbCodIVA.Name = "cmbCodIVA"
        Me.cmbCodIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCodIVA.Size = New System.Drawing.Size(78, 24)
        Me.cmbCodIVA.TabIndex = 11
        Me.cmbCodIVA.TabStop = False
        '
        'lblRegistroNum
        '
        Me.lblRegistroNum.BackColor = System.Drawing.Color.Transparent
        Me.lblRegistroNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegistroNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblRegistroNum.Location = New System.Drawing.Point(502, 9)
        Me.lblRegistroNum.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRegistroNum.Name = "lblRegistroNum"
        Me.lblRegistroNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegistroNum.Size = New System.Drawing.Size(131, 14)
        Me.lblRegistroNum.TabIndex = 12
        Me.lblRegistroNum.Text = "Filtra Cod. IVA"
        Me.lblRegistroNum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.ForeColor = System.Drawing.Color.Black
        Me.LabelHelp.Location = New System.Drawing.Point(6, 34)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(378, 14)
        Me.LabelHelp.TabIndex = 10
        Me.LabelHelp.Text = " "
        '
        'flexGridTmp
        '
        Me.flexGridTmp.AllowUserToAddRows = False
        Me.flexGridTmp.AllowUserToDeleteRows = False
        Me.flexGridTmp.AllowUserToResizeColumns = False
        Me.flexGridTmp.AllowUserToResizeRows = False
        Me.flexGridTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGridTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGridTmp.CausesValidation = False
        Me.flexGridTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGridTmp.ClipSeparators = ""
        Me.flexGridTmp.ColSel = 0
        Me.flexGridTmp.ColumCount = 0
        Me.flexGridTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGridTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGridTmp.DateFormat = "yyyyMMdd"
        Me.flexGridTmp.DecimalSeparator = ","
        Me.flexGridTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGridTmp.EnableHeadersVisualStyles = False
        Me.flexGridTmp.ExtendLastCol = False
        Me.flexGridTmp.FixedCols = 0
        Me.flexGridTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGridTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGridTmp.IsNewTable = False
        Me.flexGridTmp.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGridTmp.LeftCol = 0
        Me.flexGridTmp.Location = New System.Drawing.Point(971, 12)
        Me.flexGridTmp.Name = "flexGridTmp"
        Me.flexGridTmp.NextCurrentCol = -1
        Me.flexGridTmp.NextCurrentRow = -1
        Me.flexGridTmp.OnEnterGoNextCol = True
        Me.flexGridTmp.Row = 0
        Me.flexGridTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGridTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.flexGridTmp.RowHeadersVisible = False
        Me.flexGridTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGridTmp.RowSel = 0
        Me.flexGridTmp.ScrollTrack = True
        Me.flexGridTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGridTmp.SetGridStyle = 7
        Me.flexGridTmp.ShowCellToolTips = False
        Me.flexGridTmp.Size = New System.Drawing.Size(33, 49)
        Me.flexGridTmp.StandardTab = True
        Me.flexGridTmp.StopPaint = False
        Me.flexGridTmp.TabIndex = 8
        Me.flexGridTmp.Visible = False
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage1)
        Me.ssTabRegIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 24)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 56)
        Me.ssTabRegIVA.Name = "ssTabRegIVA"
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(992, 568)
        Me.ssTabRegIVA.TabIndex = 4
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridRegIVA)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._ssTabRegIVA_TabPage0.Name = "_ssTabRegIVA_TabPage0"
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(984, 536)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = "Registro"
        '
        'gridRegIVA
        '
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DateFormat = "yyyyMMdd"
        Me.gridRegIVA.DecimalSeparator = ","
        Me.gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(0, 0)
        Me.gridRegIVA.Name = "gridRegIVA"
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(984, 536)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 0
        '
        '_ssTabRegIVA_TabPage1
        '
        Me._ssTabRegIVA_TabPage1.Controls.Add(Me.GridResoconto)
        Me._ssTabRegIVA_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._ssTabRegIVA_TabPage1.Name = "_ssTabRegIVA_TabPage1"
        Me._ssTabRegIVA_TabPage1.Size = New System.Drawing.Size(984, 536)
        Me._ssTabRegIVA_TabPage1.TabIndex = 1
        Me._ssTabRegIVA_TabPage1.Text = "Riepilogo"
        '
        'GridResoconto
        '
        Me.GridResoconto.AllowUserToAddRows = False
        Me.GridResoconto.AllowUserToDeleteRows = False
        Me.GridResoconto.AllowUserToResizeColumns = False
        Me.GridResoconto.AllowUserToResizeRows = False
        Me.GridResoconto.BackColorFixed = System.Drawing.SystemColors.Control
        Me.GridResoconto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridResoconto.CausesValidation = False
        Me.GridResoconto.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.GridResoconto.ClipSeparators = ""
        Me.GridResoconto.ColSel = 0
        Me.GridResoconto.ColumCount = 0
        Me.GridResoconto.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GridResoconto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridResoconto.DateFormat = "yyyyMMdd"
        Me.GridResoconto.DecimalSeparator = ","
        Me.GridResoconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridResoconto.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.GridResoconto.EnableHeadersVisualStyles = False
        Me.GridResoconto.ExtendLastCol = False
        Me.GridResoconto.FixedCols = 0
        Me.GridResoconto.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.GridResoconto.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.GridResoconto.IsNewTable = False
        Me.GridResoconto.IsOnHeaderClick_AvvisoRiordina = False
        Me.GridResoconto.LeftCol = 0
        Me.GridResoconto.Location = New System.Drawing.Point(0, 0)
        Me.GridResoconto.Name = "GridResoconto"
        Me.GridResoconto.NextCurrentCol = -1
        Me.GridResoconto.NextCurrentRow = -1
        Me.GridResoconto.OnEnterGoNextCol = True
        Me.GridResoconto.Row = 0
        Me.GridResoconto.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridResoconto.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.GridResoconto.RowHeadersVisible = False
        Me.GridResoconto.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridResoconto.RowSel = 0
        Me.GridResoconto.ScrollTrack = True
        Me.GridResoconto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridResoconto.SetGridStyle = 7
        Me.GridResoconto.ShowCellToolTips = False
        Me.GridResoconto.Size = New System.Drawing.Size(984, 536)
        Me.GridResoconto.StandardTab = True
        Me.GridResoconto.StopPaint = False
        Me.GridResoconto.TabIndex = 6
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(96, 2)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(52, 39)
        Me.cmdXLS.TabIndex = 2
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 5
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Pannello 1"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(61, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(61, 22)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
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
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(134, 22)
        Me._StatusBar1_Panel5.Text = "Pannello 5"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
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
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(141, 22)
        Me._StatusBar1_Panel8.Text = "Scritte Estensioni"
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPDF
        '
        Me.btnPDF.BackColor = System.Drawing.Color.White
        Me.btnPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPDF.Image = CType(resources.GetObject("btnPDF.Image"), System.Drawing.Image)
        Me.btnPDF.Location = New System.Drawing.Point(154, 2)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPDF.Size = New System.Drawing.Size(52, 39)
        Me.btnPDF.TabIndex = 10
        Me.btnPDF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPDF.UseVisualStyleBackColor = False
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.btnPDF)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.flexGridTmp)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VatRegisterForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registri Iva"
        Me.Frame1.ResumeLayout(False)
        CType(Me.flexGridTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ssTabRegIVA_TabPage1.ResumeLayout(False)
        CType(Me.GridResoconto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
