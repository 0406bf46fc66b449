Namespace CompaniesSummaryForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportForm
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.flexGrid2 = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameStatusBar = New System.Windows.Forms.GroupBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me._cmdXLS = New System.Windows.Forms.Button()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelANNOARCHIVI = New System.Windows.Forms.Label()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        CType(Me.flexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameStatusBar.SuspendLayout()
        Me.frameTop.SuspendLayout()
        Me.StatusBar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(111, 11)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(42, 31)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._toolTip.SetToolTip(Me.cmdPrint, "Stampa Corrente")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 24)
        Me.SSTab1.Location = New System.Drawing.Point(4, 66)
        Me.SSTab1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(1027, 432)
        Me.SSTab1.TabIndex = 9
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.FlexGrid)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._SSTab1_TabPage0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(1019, 400)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Risultato Determinazione"
        '
        'FlexGrid
        '
        Me.FlexGrid.AllowUserToAddRows = False
        Me.FlexGrid.AllowUserToDeleteRows = False
        Me.FlexGrid.AllowUserToResizeColumns = False
        Me.FlexGrid.AllowUserToResizeRows = False
        Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGrid.CausesValidation = False
        Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGrid.ClipSeparators = ""
        Me.FlexGrid.ColSel = 0
        Me.FlexGrid.ColumCount = 0
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGrid.ColumnHeadersHeight = 40
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DecimalSeparator = "."
        Me.FlexGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(0, 0)
        Me.FlexGrid.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = False
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidth = 72
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = 7
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(1019, 400)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 10
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.flexGrid2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._SSTab1_TabPage1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(529, 256)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Riepilogo"
        '
        'flexGrid2
        '
        Me.flexGrid2.AllowUserToAddRows = False
        Me.flexGrid2.AllowUserToDeleteRows = False
        Me.flexGrid2.AllowUserToResizeColumns = False
        Me.flexGrid2.AllowUserToResizeRows = False
        Me.flexGrid2.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGrid2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGrid2.CausesValidation = False
        Me.flexGrid2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGrid2.ClipSeparators = ""
        Me.flexGrid2.ColSel = 0
        Me.flexGrid2.ColumCount = 0
        Me.flexGrid2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGrid2.ColumnHeadersHeight = 40
        Me.flexGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGrid2.DecimalSeparator = "."
        Me.flexGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexGrid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGrid2.EnableHeadersVisualStyles = False
        Me.flexGrid2.ExtendLastCol = False
        Me.flexGrid2.FixedCols = 0
        Me.flexGrid2.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGrid2.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGrid2.IsNewTable = False
        Me.flexGrid2.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGrid2.LeftCol = 0
        Me.flexGrid2.Location = New System.Drawing.Point(0, 0)
        Me.flexGrid2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.flexGrid2.Name = "flexGrid2"
        Me.flexGrid2.NextCurrentCol = -1
        Me.flexGrid2.NextCurrentRow = -1
        Me.flexGrid2.OnEnterGoNextCol = False
        Me.flexGrid2.Row = 0
        Me.flexGrid2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexGrid2.RowHeadersVisible = False
        Me.flexGrid2.RowHeadersWidth = 72
        Me.flexGrid2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGrid2.RowSel = 0
        Me.flexGrid2.ScrollTrack = True
        Me.flexGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGrid2.SetGridStyle = 7
        Me.flexGrid2.ShowCellToolTips = False
        Me.flexGrid2.Size = New System.Drawing.Size(529, 256)
        Me.flexGrid2.StandardTab = True
        Me.flexGrid2.StopPaint = False
        Me.flexGrid2.TabIndex = 11
        '
        'FrameStatusBar
        '
        Me.FrameStatusBar.BackColor = System.Drawing.Color.Transparent
        Me.FrameStatusBar.Controls.Add(Me.ProgressBar)
        Me.FrameStatusBar.Controls.Add(Me.labelfondo)
        Me.FrameStatusBar.Controls.Add(Me.labeltop)
        Me.FrameStatusBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameStatusBar.Location = New System.Drawing.Point(202, 0)
        Me.FrameStatusBar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.FrameStatusBar.Name = "FrameStatusBar"
        Me.FrameStatusBar.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameStatusBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameStatusBar.Size = New System.Drawing.Size(366, 61)
        Me.FrameStatusBar.TabIndex = 5
        Me.FrameStatusBar.TabStop = False
        Me.FrameStatusBar.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(4, 24)
        Me.ProgressBar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(337, 18)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 6
        Me.ProgressBar.Value = 100
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(4, 42)
        Me.labelfondo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(193, 15)
        Me.labelfondo.TabIndex = 8
        Me.labelfondo.Text = "labelfondo"
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(4, 9)
        Me.labeltop.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(193, 13)
        Me.labeltop.TabIndex = 7
        Me.labeltop.Text = "labeltop"
        '
        'frameTop
        '
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.Controls.Add(Me._cmdXLS)
        Me.frameTop.Controls.Add(Me.cmdPrint)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(4, 0)
        Me.frameTop.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(159, 48)
        Me.frameTop.TabIndex = 0
        Me.frameTop.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(4, 11)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(47, 31)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me._cmdXLS.BackColor = System.Drawing.Color.White
        Me._cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me._cmdXLS.Location = New System.Drawing.Point(58, 11)
        Me._cmdXLS.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._cmdXLS.Name = "cmdXLS"
        Me._cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdXLS.Size = New System.Drawing.Size(42, 31)
        Me._cmdXLS.TabIndex = 2
        Me._cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._cmdXLS.UseVisualStyleBackColor = False
        '
        'StatusBar2
        '
        Me.StatusBar2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar2.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1})
        Me.StatusBar2.Location = New System.Drawing.Point(0, 504)
        Me.StatusBar2.Name = "StatusBar2"
        Me.StatusBar2.Padding = New System.Windows.Forms.Padding(1, 0, 8, 0)
        Me.StatusBar2.Size = New System.Drawing.Size(1038, 22)
        Me.StatusBar2.TabIndex = 4
        '
        '_StatusBar2_Panel1
        '
        Me._StatusBar2_Panel1.AutoSize = False
        Me._StatusBar2_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel1.Name = "_StatusBar2_Panel1"
        Me._StatusBar2_Panel1.Size = New System.Drawing.Size(1029, 22)
        Me._StatusBar2_Panel1.Spring = True
        Me._StatusBar2_Panel1.Text = "ToolStripSplitButton1"
        Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelANNOARCHIVI
        '
        Me.labelANNOARCHIVI.BackColor = System.Drawing.Color.Transparent
        Me.labelANNOARCHIVI.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelANNOARCHIVI.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelANNOARCHIVI.ForeColor = System.Drawing.Color.Black
        Me.labelANNOARCHIVI.Location = New System.Drawing.Point(179, 17)
        Me.labelANNOARCHIVI.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labelANNOARCHIVI.Name = "labelANNOARCHIVI"
        Me.labelANNOARCHIVI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelANNOARCHIVI.Size = New System.Drawing.Size(369, 23)
        Me.labelANNOARCHIVI.TabIndex = 12
        Me.labelANNOARCHIVI.Text = "ANNO FINANZIARIO:"
        '
        'ReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1038, 526)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.FrameStatusBar)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.StatusBar2)
        Me.Controls.Add(Me.labelANNOARCHIVI)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Previsione Impegni V/Determinazione"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        CType(Me.flexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameStatusBar.ResumeLayout(False)
        Me.frameTop.ResumeLayout(False)
        Me.StatusBar2.ResumeLayout(False)
        Me.StatusBar2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public Sub New()
        MyBase.New()

        ' Nota: l'istruzione che segue è richiesta da Progettazione Windows Form.
        ' Non modificala o eliminala mediante l'editor del codice.
        InitializeComponent()
    End Sub

    'Necessario per il Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip

    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents flexGrid2 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents FrameStatusBar As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents _cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar2_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar2 As System.Windows.Forms.StatusStrip
    Public WithEvents labelANNOARCHIVI As System.Windows.Forms.Label
#End Region
End Class
End Namespace
