Namespace CustomersSuppliersStatusForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
	Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdUscita As System.Windows.Forms.Button
    Public WithEvents cmdXls As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdUscita = New System.Windows.Forms.Button
        Me.cmdXls = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.SSTab = New System.Windows.Forms.TabControl
        Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage
        Me.FlexGridFornitori = New UC_FLEXGRID.UC_DataGridView
        Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage
        Me.FlexGridForniAnalitiche = New UC_FLEXGRID.UC_DataGridView
        Me._SSTab_TabPage2 = New System.Windows.Forms.TabPage
        Me.FlexGridClienti = New UC_FLEXGRID.UC_DataGridView
        Me._SSTab_TabPage3 = New System.Windows.Forms.TabPage
        Me.FlexGridClientiAnalitiche = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog
        Me.cmdPDF = New System.Windows.Forms.Button
        Me.SSTab.SuspendLayout()
        Me._SSTab_TabPage0.SuspendLayout()
        CType(Me.FlexGridFornitori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage1.SuspendLayout()
        CType(Me.FlexGridForniAnalitiche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage2.SuspendLayout()
        CType(Me.FlexGridClienti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage3.SuspendLayout()
        CType(Me.FlexGridClientiAnalitiche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdUscita
        '
        Me.cmdUscita.BackColor = System.Drawing.Color.White
        Me.cmdUscita.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUscita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUscita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUscita.Image = CType(resources.GetObject("cmdUscita.Image"), System.Drawing.Image)
        Me.cmdUscita.Location = New System.Drawing.Point(8, 7)
        Me.cmdUscita.Name = "cmdUscita"
        Me.cmdUscita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUscita.Size = New System.Drawing.Size(89, 36)
        Me.cmdUscita.TabIndex = 3
        Me.cmdUscita.Text = "&Esci"
        Me.cmdUscita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUscita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdUscita.UseVisualStyleBackColor = False
        '
        'cmdXls
        '
        Me.cmdXls.BackColor = System.Drawing.Color.White
        Me.cmdXls.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXls.Image = CType(resources.GetObject("cmdXls.Image"), System.Drawing.Image)
        Me.cmdXls.Location = New System.Drawing.Point(175, 7)
        Me.cmdXls.Name = "cmdXls"
        Me.cmdXls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXls.Size = New System.Drawing.Size(49, 36)
        Me.cmdXls.TabIndex = 2
        Me.cmdXls.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXls.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(119, 7)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(49, 36)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'SSTab
        '
        Me.SSTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage1)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage2)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage3)
        Me.SSTab.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab.ItemSize = New System.Drawing.Size(42, 26)
        Me.SSTab.Location = New System.Drawing.Point(6, 56)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(992, 570)
        Me.SSTab.TabIndex = 4
        '
        '_SSTab_TabPage0
        '
        Me._SSTab_TabPage0.Controls.Add(Me.FlexGridFornitori)
        Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage0.Name = "_SSTab_TabPage0"
        Me._SSTab_TabPage0.Size = New System.Drawing.Size(984, 536)
        Me._SSTab_TabPage0.TabIndex = 0
        Me._SSTab_TabPage0.Text = "Fornitori"
        '
        'FlexGridFornitori
        '
        Me.FlexGridFornitori.AllowUserToAddRows = False
        Me.FlexGridFornitori.AllowUserToDeleteRows = False
        Me.FlexGridFornitori.AllowUserToResizeColumns = False
        Me.FlexGridFornitori.AllowUserToResizeRows = False
        Me.FlexGridFornitori.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridFornitori.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridFornitori.CausesValidation = False
        Me.FlexGridFornitori.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridFornitori.ClipSeparators = ""
        Me.FlexGridFornitori.ColSel = 0
        Me.FlexGridFornitori.ColumCount = 0
        Me.FlexGridFornitori.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridFornitori.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridFornitori.DecimalSeparator = "."
        Me.FlexGridFornitori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexGridFornitori.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridFornitori.EnableHeadersVisualStyles = False
        Me.FlexGridFornitori.ExtendLastCol = False
        Me.FlexGridFornitori.FixedCols = 0
        Me.FlexGridFornitori.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridFornitori.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridFornitori.IsNewTable = False
        Me.FlexGridFornitori.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridFornitori.LeftCol = 0
        Me.FlexGridFornitori.Location = New System.Drawing.Point(0, 0)
        Me.FlexGridFornitori.Name = "FlexGridFornitori"
        Me.FlexGridFornitori.NextCurrentCol = -1
        Me.FlexGridFornitori.NextCurrentRow = -1
        Me.FlexGridFornitori.OnEnterGoNextCol = False
        Me.FlexGridFornitori.Row = 0
        Me.FlexGridFornitori.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridFornitori.RowHeadersDefaultCellStyle = DataGridViewCellStyle33
        Me.FlexGridFornitori.RowHeadersVisible = False
        Me.FlexGridFornitori.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridFornitori.RowSel = 0
        Me.FlexGridFornitori.ScrollTrack = True
        Me.FlexGridFornitori.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridFornitori.SetGridStyle = 7
        Me.FlexGridFornitori.ShowCellToolTips = False
        Me.FlexGridFornitori.Size = New System.Drawing.Size(984, 536)
        Me.FlexGridFornitori.StandardTab = True
        Me.FlexGridFornitori.StopPaint = False
        Me.FlexGridFornitori.TabIndex = 0
        '
        '_SSTab_TabPage1
        '
        Me._SSTab_TabPage1.Controls.Add(Me.FlexGridForniAnalitiche)
        Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage1.Name = "_SSTab_TabPage1"
        Me._SSTab_TabPage1.Size = New System.Drawing.Size(984, 536)
        Me._SSTab_TabPage1.TabIndex = 1
        Me._SSTab_TabPage1.Text = "Analitica Fornitori"
        '
        'FlexGridForniAnalitiche
        '
        Me.FlexGridForniAnalitiche.AllowUserToAddRows = False
        Me.FlexGridForniAnalitiche.AllowUserToDeleteRows = False
        Me.FlexGridForniAnalitiche.AllowUserToResizeColumns = False
        Me.FlexGridForniAnalitiche.AllowUserToResizeRows = False
        Me.FlexGridForniAnalitiche.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridForniAnalitiche.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridForniAnalitiche.CausesValidation = False
        Me.FlexGridForniAnalitiche.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridForniAnalitiche.ClipSeparators = ""
        Me.FlexGridForniAnalitiche.ColSel = 0
        Me.FlexGridForniAnalitiche.ColumCount = 0
        Me.FlexGridForniAnalitiche.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridForniAnalitiche.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridForniAnalitiche.DecimalSeparator = "."
        Me.FlexGridForniAnalitiche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexGridForniAnalitiche.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridForniAnalitiche.EnableHeadersVisualStyles = False
        Me.FlexGridForniAnalitiche.ExtendLastCol = False
        Me.FlexGridForniAnalitiche.FixedCols = 0
        Me.FlexGridForniAnalitiche.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridForniAnalitiche.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridForniAnalitiche.IsNewTable = False
        Me.FlexGridForniAnalitiche.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridForniAnalitiche.LeftCol = 0
        Me.FlexGridForniAnalitiche.Location = New System.Drawing.Point(0, 0)
        Me.FlexGridForniAnalitiche.Name = "FlexGridForniAnalitiche"
        Me.FlexGridForniAnalitiche.NextCurrentCol = -1
        Me.FlexGridForniAnalitiche.NextCurrentRow = -1
        Me.FlexGridForniAnalitiche.OnEnterGoNextCol = False
        Me.FlexGridForniAnalitiche.Row = 0
        Me.FlexGridForniAnalitiche.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridForniAnalitiche.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FlexGridForniAnalitiche.RowHeadersVisible = False
        Me.FlexGridForniAnalitiche.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridForniAnalitiche.RowSel = 0
        Me.FlexGridForniAnalitiche.ScrollTrack = True
        Me.FlexGridForniAnalitiche.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridForniAnalitiche.SetGridStyle = 7
        Me.FlexGridForniAnalitiche.ShowCellToolTips = False
        Me.FlexGridForniAnalitiche.Size = New System.Drawing.Size(984, 536)
        Me.FlexGridForniAnalitiche.StandardTab = True
        Me.FlexGridForniAnalitiche.StopPaint = False
        Me.FlexGridForniAnalitiche.TabIndex = 6
        '
        '_SSTab_TabPage2
        '
        Me._SSTab_TabPage2.Controls.Add(Me.FlexGridClienti)
        Me._SSTab_TabPage2.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage2.Name = "_SSTab_TabPage2"
        Me._SSTab_TabPage2.Size = New System.Drawing.Size(984, 536)
        Me._SSTab_TabPage2.TabIndex = 2
        Me._SSTab_TabPage2.Text = "Clienti"
        '
        'FlexGridClienti
        '
        Me.FlexGridClienti.AllowUserToAddRows = False
        Me.FlexGridClienti.AllowUserToDeleteRows = False
        Me.FlexGridClienti.AllowUserToResizeColumns = False
        Me.FlexGridClienti.AllowUserToResizeRows = False
        Me.FlexGridClienti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridClienti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridClienti.CausesValidation = False
        Me.FlexGridClienti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridClienti.ClipSeparators = ""
        Me.FlexGridClienti.ColSel = 0
        Me.FlexGridClienti.ColumCount = 0
        Me.FlexGridClienti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridClienti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridClienti.DecimalSeparator = "."
        Me.FlexGridClienti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexGridClienti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridClienti.EnableHeadersVisualStyles = False
        Me.FlexGridClienti.ExtendLastCol = False
        Me.FlexGridClienti.FixedCols = 0
        Me.FlexGridClienti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridClienti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridClienti.IsNewTable = False
        Me.FlexGridClienti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridClienti.LeftCol = 0
        Me.FlexGridClienti.Location = New System.Drawing.Point(0, 0)
        Me.FlexGridClienti.Name = "FlexGridClienti"
        Me.FlexGridClienti.NextCurrentCol = -1
        Me.FlexGridClienti.NextCurrentRow = -1
        Me.FlexGridClienti.OnEnterGoNextCol = False
        Me.FlexGridClienti.Row = 0
        Me.FlexGridClienti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridClienti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGridClienti.RowHeadersVisible = False
        Me.FlexGridClienti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridClienti.RowSel = 0
        Me.FlexGridClienti.ScrollTrack = True
        Me.FlexGridClienti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridClienti.SetGridStyle = 7
        Me.FlexGridClienti.ShowCellToolTips = False
        Me.FlexGridClienti.Size = New System.Drawing.Size(984, 536)
        Me.FlexGridClienti.StandardTab = True
        Me.FlexGridClienti.StopPaint = False
        Me.FlexGridClienti.TabIndex = 7
        '
        '_SSTab_TabPage3
        '
        Me._SSTab_TabPage3.Controls.Add(Me.FlexGridClientiAnalitiche)
        Me._SSTab_TabPage3.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage3.Name = "_SSTab_TabPage3"
        Me._SSTab_TabPage3.Size = New System.Drawing.Size(984, 536)
        Me._SSTab_TabPage3.TabIndex = 3
        Me._SSTab_TabPage3.Text = "Analitica Clienti"
        '
        'FlexGridClientiAnalitiche
        '
        Me.FlexGridClientiAnalitiche.AllowUserToAddRows = False
        Me.FlexGridClientiAnalitiche.AllowUserToDeleteRows = False
        Me.FlexGridClientiAnalitiche.AllowUserToResizeColumns = False
        Me.FlexGridClientiAnalitiche.AllowUserToResizeRows = False
        Me.FlexGridClientiAnalitiche.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridClientiAnalitiche.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridClientiAnalitiche.CausesValidation = False
        Me.FlexGridClientiAnalitiche.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridClientiAnalitiche.ClipSeparators = ""
        Me.FlexGridClientiAnalitiche.ColSel = 0
        Me.FlexGridClientiAnalitiche.ColumCount = 0
        Me.FlexGridClientiAnalitiche.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridClientiAnalitiche.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridClientiAnalitiche.DecimalSeparator = "."
        Me.FlexGridClientiAnalitiche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexGridClientiAnalitiche.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridClientiAnalitiche.EnableHeadersVisualStyles = False
        Me.FlexGridClientiAnalitiche.ExtendLastCol = False
        Me.FlexGridClientiAnalitiche.FixedCols = 0
        Me.FlexGridClientiAnalitiche.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridClientiAnalitiche.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridClientiAnalitiche.IsNewTable = False
        Me.FlexGridClientiAnalitiche.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridClientiAnalitiche.LeftCol = 0
        Me.FlexGridClientiAnalitiche.Location = New System.Drawing.Point(0, 0)
        Me.FlexGridClientiAnalitiche.Name = "FlexGridClientiAnalitiche"
        Me.FlexGridClientiAnalitiche.NextCurrentCol = -1
        Me.FlexGridClientiAnalitiche.NextCurrentRow = -1
        Me.FlexGridClientiAnalitiche.OnEnterGoNextCol = False
        Me.FlexGridClientiAnalitiche.Row = 0
        Me.FlexGridClientiAnalitiche.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridClientiAnalitiche.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexGridClientiAnalitiche.RowHeadersVisible = False
        Me.FlexGridClientiAnalitiche.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridClientiAnalitiche.RowSel = 0
        Me.FlexGridClientiAnalitiche.ScrollTrack = True
        Me.FlexGridClientiAnalitiche.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridClientiAnalitiche.SetGridStyle = 7
        Me.FlexGridClientiAnalitiche.ShowCellToolTips = False
        Me.FlexGridClientiAnalitiche.Size = New System.Drawing.Size(984, 536)
        Me.FlexGridClientiAnalitiche.StandardTab = True
        Me.FlexGridClientiAnalitiche.StopPaint = False
        Me.FlexGridClientiAnalitiche.TabIndex = 8
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 5
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "3708"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdPDF
        '
        Me.cmdPDF.BackColor = System.Drawing.Color.White
        Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.cmdPDF.Location = New System.Drawing.Point(234, 7)
        Me.cmdPDF.Name = "cmdPDF"
        Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPDF.Size = New System.Drawing.Size(45, 36)
        Me.cmdPDF.TabIndex = 59
        Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPDF.UseVisualStyleBackColor = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.cmdPDF)
        Me.Controls.Add(Me.cmdXls)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.cmdUscita)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lista Movimenti (Scadenzario)"
        Me.SSTab.ResumeLayout(False)
        Me._SSTab_TabPage0.ResumeLayout(False)
        CType(Me.FlexGridFornitori, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage1.ResumeLayout(False)
        CType(Me.FlexGridForniAnalitiche, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage2.ResumeLayout(False)
        CType(Me.FlexGridClienti, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage3.ResumeLayout(False)
        CType(Me.FlexGridClientiAnalitiche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents FlexGridFornitori As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents FlexGridForniAnalitiche As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents FlexGridClienti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents FlexGridClientiAnalitiche As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdPDF As System.Windows.Forms.Button
#End Region
End Class
End Namespace
