Imports Resources2

Namespace GridReports2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportForm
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
    Public WithEvents FlexGridMastri As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents lblHelp As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FlexGridMastri = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.XlsButton = New System.Windows.Forms.Button()
        CType(Me.FlexGridMastri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(6, 4)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 39)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = StringTable.GetString2(203610)
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdExit, StringTable.GetString2(49470))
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
        Me.FlexGridMastri.ColumnHeadersHeight = 29
        Me.FlexGridMastri.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridMastri.DateFormat = StringTable.GetString2(1114)
        Me.FlexGridMastri.DecimalSeparator = StringTable.GetString2(584)
        Me.FlexGridMastri.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridMastri.EnableHeadersVisualStyles = False
        Me.FlexGridMastri.ExtendLastCol = False
        Me.FlexGridMastri.FixedCols = 0
        Me.FlexGridMastri.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridMastri.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridMastri.IsNewTable = False
        Me.FlexGridMastri.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridMastri.LeftCol = 0
        Me.FlexGridMastri.Location = New System.Drawing.Point(0, 46)
        Me.FlexGridMastri.Margin = New System.Windows.Forms.Padding(2)
        Me.FlexGridMastri.Name = StringTable.GetString2(514294)
        Me.FlexGridMastri.NextCurrentCol = -1
        Me.FlexGridMastri.NextCurrentRow = -1
        Me.FlexGridMastri.OnEnterGoNextCol = True
        Me.FlexGridMastri.Row = 0
        Me.FlexGridMastri.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridMastri.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGridMastri.RowHeadersVisible = False
        Me.FlexGridMastri.RowHeadersWidth = 51
        Me.FlexGridMastri.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridMastri.RowSel = 0
        Me.FlexGridMastri.ScrollTrack = True
        Me.FlexGridMastri.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridMastri.SetGridStyle = 7
        Me.FlexGridMastri.ShowCellToolTips = False
        Me.FlexGridMastri.Size = New System.Drawing.Size(1008, 420)
        Me.FlexGridMastri.StandardTab = True
        Me.FlexGridMastri.StopPaint = False
        Me.FlexGridMastri.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 466)
        Me.StatusBar1.Name = StringTable.GetString2(36184)
        Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusBar1.Size = New System.Drawing.Size(1008, 24)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 3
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
        Me._StatusBar1_Panel1.Name = StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(268, 24)
        Me._StatusBar1_Panel1.Spring = True
        Me._StatusBar1_Panel1.Text = StringTable.GetString2(347086)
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
        Me._StatusBar1_Panel2.Name = StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 24)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(268, 24)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.Text = StringTable.GetString2(624840)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 24)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(268, 24)
        Me._StatusBar1_Panel5.Spring = True
        Me._StatusBar1_Panel5.Text = StringTable.GetString2(514244)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHelp
        '
        Me.lblHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!)
        Me.lblHelp.ForeColor = System.Drawing.Color.Black
        Me.lblHelp.Location = New System.Drawing.Point(299, 17)
        Me.lblHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblHelp.Name = StringTable.GetString2(128402)
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(704, 13)
        Me.lblHelp.TabIndex = 4
        Me.lblHelp.Text = StringTable.GetString2(624888)
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject(StringTable.GetString2(52848)), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(164, 4)
        Me.PdfButton.Name = StringTable.GetString2(52876)
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(47, 39)
        Me.PdfButton.TabIndex = 11
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'XlsButton
        '
        Me.XlsButton.BackColor = System.Drawing.Color.White
        Me.XlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.XlsButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.XlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.XlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XlsButton.Image = CType(resources.GetObject(StringTable.GetString2(32332)), System.Drawing.Image)
        Me.XlsButton.Location = New System.Drawing.Point(99, 4)
        Me.XlsButton.Name = StringTable.GetString2(32360)
        Me.XlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.XlsButton.Size = New System.Drawing.Size(47, 39)
        Me.XlsButton.TabIndex = 55
        Me.XlsButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.XlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.XlsButton.UseVisualStyleBackColor = False
        '
        'ReportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1008, 490)
        Me.Controls.Add(Me.XlsButton)
        Me.Controls.Add(Me.PdfButton)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.FlexGridMastri)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.lblHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(625066)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(625084)
        CType(Me.FlexGridMastri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents PdfButton As System.Windows.Forms.Button
    Public WithEvents XlsButton As System.Windows.Forms.Button
End Class
End Namespace
