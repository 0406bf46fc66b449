Namespace OrderMatchingApp
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrderMatchingForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdRipristinaAbbinamenti As System.Windows.Forms.Button
    Public WithEvents _OptionCEE_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionCEE_1 As System.Windows.Forms.RadioButton
    Public WithEvents cmdOrdAbb As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameOrdAbbr As System.Windows.Forms.GroupBox
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblScelta As System.Windows.Forms.Label
    Public WithEvents Connection As FormControls.ControlCollections.RadioButtonCollection

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrderMatchingForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdRipristinaAbbinamenti = New System.Windows.Forms.Button()
        Me.cmdOrdAbb = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.FrameOrdAbbr = New System.Windows.Forms.GroupBox()
        Me._OptionCEE_0 = New System.Windows.Forms.RadioButton()
        Me._OptionCEE_1 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblScelta = New System.Windows.Forms.Label()
        Me.FrameOrdAbbr.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRipristinaAbbinamenti
        '
        Me.cmdRipristinaAbbinamenti.BackColor = System.Drawing.Color.White
        Me.cmdRipristinaAbbinamenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRipristinaAbbinamenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRipristinaAbbinamenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRipristinaAbbinamenti.Image = CType(resources.GetObject("cmdRipristinaAbbinamenti.Image"), System.Drawing.Image)
        Me.cmdRipristinaAbbinamenti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRipristinaAbbinamenti.Location = New System.Drawing.Point(600, 8)
        Me.cmdRipristinaAbbinamenti.Name = "cmdRipristinaAbbinamenti"
        Me.cmdRipristinaAbbinamenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRipristinaAbbinamenti.Size = New System.Drawing.Size(83, 40)
        Me.cmdRipristinaAbbinamenti.TabIndex = 12
        Me.cmdRipristinaAbbinamenti.Text = ""
        Me.cmdRipristinaAbbinamenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRipristinaAbbinamenti, "")
        Me.cmdRipristinaAbbinamenti.UseVisualStyleBackColor = False
        '
        'cmdOrdAbb
        '
        Me.cmdOrdAbb.BackColor = System.Drawing.Color.White
        Me.cmdOrdAbb.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOrdAbb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOrdAbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrdAbb.Image = CType(resources.GetObject("cmdOrdAbb.Image"), System.Drawing.Image)
        Me.cmdOrdAbb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOrdAbb.Location = New System.Drawing.Point(479, 12)
        Me.cmdOrdAbb.Name = "cmdOrdAbb"
        Me.cmdOrdAbb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOrdAbb.Size = New System.Drawing.Size(80, 34)
        Me.cmdOrdAbb.TabIndex = 6
        Me.cmdOrdAbb.Text = ""
        Me.cmdOrdAbb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdOrdAbb, "")
        Me.cmdOrdAbb.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(704, 9)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(93, 40)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.Text = ""
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdPrint, "")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(927, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(77, 40)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = ""
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FrameOrdAbbr
        '
        Me.FrameOrdAbbr.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.FrameOrdAbbr.Controls.Add(Me._OptionCEE_0)
        Me.FrameOrdAbbr.Controls.Add(Me._OptionCEE_1)
        Me.FrameOrdAbbr.Controls.Add(Me.cmdOrdAbb)
        Me.FrameOrdAbbr.Controls.Add(Me.Label2)
        Me.FrameOrdAbbr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOrdAbbr.Location = New System.Drawing.Point(0, 0)
        Me.FrameOrdAbbr.Name = "FrameOrdAbbr"
        Me.FrameOrdAbbr.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOrdAbbr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOrdAbbr.Size = New System.Drawing.Size(561, 66)
        Me.FrameOrdAbbr.TabIndex = 5
        Me.FrameOrdAbbr.TabStop = False
        '
        '_OptionCEE_0
        '
        Me._OptionCEE_0.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me._OptionCEE_0.Checked = True
        Me._OptionCEE_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionCEE_0.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionCEE_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionCEE_0.Location = New System.Drawing.Point(8, 16)
        Me._OptionCEE_0.Name = "_OptionCEE_0"
        Me._OptionCEE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionCEE_0.Size = New System.Drawing.Size(225, 25)
        Me._OptionCEE_0.TabIndex = 8
        Me._OptionCEE_0.TabStop = True
        Me._OptionCEE_0.Text = ""
        Me._OptionCEE_0.UseVisualStyleBackColor = False
        '
        '_OptionCEE_1
        '
        Me._OptionCEE_1.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me._OptionCEE_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionCEE_1.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionCEE_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionCEE_1.Location = New System.Drawing.Point(248, 16)
        Me._OptionCEE_1.Name = "_OptionCEE_1"
        Me._OptionCEE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionCEE_1.Size = New System.Drawing.Size(220, 25)
        Me._OptionCEE_1.TabIndex = 7
        Me._OptionCEE_1.TabStop = True
        Me._OptionCEE_1.Text = ""
        Me._OptionCEE_1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(473, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = ""
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXLS.Location = New System.Drawing.Point(835, 8)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(86, 40)
        Me.cmdXLS.TabIndex = 4
        Me.cmdXLS.Text = ""
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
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
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DecimalSeparator = ""
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(0, 72)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.FlexConti.Size = New System.Drawing.Size(1001, 425)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 2
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 498)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1005, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 0
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = ""
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.Text = ""
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(248, 245, 211)
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(32, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(401, 17)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblScelta
        '
        Me.lblScelta.BackColor = System.Drawing.Color.FromArgb(248, 245, 211)
        Me.lblScelta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScelta.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScelta.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
        Me.lblScelta.Location = New System.Drawing.Point(32, 24)
        Me.lblScelta.Name = "lblScelta"
        Me.lblScelta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScelta.Size = New System.Drawing.Size(513, 25)
        Me.lblScelta.TabIndex = 10
        Me.lblScelta.Text = ""
        '
        'OrderMatchingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ClientSize = New System.Drawing.Size(1005, 520)
        Me.Controls.Add(Me.cmdRipristinaAbbinamenti)
        Me.Controls.Add(Me.FrameOrdAbbr)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblScelta)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OrderMatchingForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.FrameOrdAbbr.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
