Namespace FlexReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportForm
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
	Public HelpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents ExportXlsButton As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public ExportDialog As System.Windows.Forms.SaveFileDialog
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents FlexReport As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Public WithEvents LabelHelp As System.Windows.Forms.Label
    'NOTA: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm))
    Dim DataGridViewCellStyle200 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdExit = New System.Windows.Forms.Button()
    Me.cmdPrint = New System.Windows.Forms.Button()
    Me.ExportDialog = New System.Windows.Forms.SaveFileDialog()
    Me.ExportXlsButton = New System.Windows.Forms.Button()
    Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
    Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
    Me.SSTab = New System.Windows.Forms.TabControl()
    Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage()
    Me.FlexReport = New UC_FLEXGRID.UC_DataGridView()
    Me.LabelHelp = New System.Windows.Forms.Label()
    Me.PdfButton = New System.Windows.Forms.Button()
    Me.StatusBar1.SuspendLayout()
    Me.SSTab.SuspendLayout()
    Me._SSTab_TabPage0.SuspendLayout()
    CType(Me.FlexReport, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cmdExit
    '
    Me.cmdExit.BackColor = System.Drawing.Color.White
    Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
    Me.cmdExit.Location = New System.Drawing.Point(8, 6)
    Me.cmdExit.Name = "cmdExit"
    Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdExit.Size = New System.Drawing.Size(88, 36)
    Me.cmdExit.TabIndex = 2
    Me.cmdExit.Text = "&Esci"
    Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.HelpToolTip.SetToolTip(Me.cmdExit, "Premere per uscire")
    Me.cmdExit.UseVisualStyleBackColor = False
    '
    'cmdPrint
    '
    Me.cmdPrint.BackColor = System.Drawing.Color.White
    Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
    Me.cmdPrint.Location = New System.Drawing.Point(107, 6)
    Me.cmdPrint.Name = "cmdPrint"
    Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdPrint.Size = New System.Drawing.Size(47, 36)
    Me.cmdPrint.TabIndex = 0
    Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.HelpToolTip.SetToolTip(Me.cmdPrint, "Premere per stampare ")
    Me.cmdPrint.UseVisualStyleBackColor = False
    '
    'ExportXlsButton
    '
    Me.ExportXlsButton.BackColor = System.Drawing.Color.White
    Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.ExportXlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
    Me.ExportXlsButton.Location = New System.Drawing.Point(164, 6)
    Me.ExportXlsButton.Name = "cmdXLS"
    Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ExportXlsButton.Size = New System.Drawing.Size(47, 36)
    Me.ExportXlsButton.TabIndex = 1
    Me.ExportXlsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ExportXlsButton.UseVisualStyleBackColor = False
    '
    'StatusBar1
    '
    Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
    Me.StatusBar1.Location = New System.Drawing.Point(0, 556)
    Me.StatusBar1.Name = "StatusBar1"
    Me.StatusBar1.Size = New System.Drawing.Size(864, 22)
    Me.StatusBar1.TabIndex = 3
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
    Me._StatusBar1_Panel1.Text = "▀"
    Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'SSTab
    '
    Me.SSTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
    Me.SSTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SSTab.ItemSize = New System.Drawing.Size(42, 18)
    Me.SSTab.Location = New System.Drawing.Point(4, 48)
    Me.SSTab.Name = "SSTab"
    Me.SSTab.SelectedIndex = 0
    Me.SSTab.Size = New System.Drawing.Size(860, 498)
    Me.SSTab.TabIndex = 4
    '
    '_SSTab_TabPage0
    '
    Me._SSTab_TabPage0.Controls.Add(Me.FlexReport)
    Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 22)
    Me._SSTab_TabPage0.Name = "_SSTab_TabPage0"
    Me._SSTab_TabPage0.Size = New System.Drawing.Size(852, 472)
    Me._SSTab_TabPage0.TabIndex = 0
    Me._SSTab_TabPage0.Text = "Due colonne"
    '
    'FlexReport
    '
    Me.FlexReport.AllowUserToAddRows = False
    Me.FlexReport.AllowUserToDeleteRows = False
    Me.FlexReport.AllowUserToResizeColumns = False
    Me.FlexReport.AllowUserToResizeRows = False
    Me.FlexReport.BackColorFixed = System.Drawing.SystemColors.Control
    Me.FlexReport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.FlexReport.CausesValidation = False
    Me.FlexReport.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.FlexReport.ClipSeparators = ""
    Me.FlexReport.ColSel = 0
    Me.FlexReport.ColumCount = 0
    Me.FlexReport.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.FlexReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.FlexReport.DateFormat = "dd/MM/yyyy"
    Me.FlexReport.DecimalSeparator = "."
    Me.FlexReport.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FlexReport.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
    Me.FlexReport.EnableHeadersVisualStyles = False
    Me.FlexReport.ExtendLastCol = False
    Me.FlexReport.FixedCols = 0
    Me.FlexReport.ForeColorFixed = System.Drawing.SystemColors.Control
    Me.FlexReport.GrigliaColor = System.Drawing.Color.WhiteSmoke
    Me.FlexReport.IsNewTable = False
    Me.FlexReport.IsOnHeaderClick_AvvisoRiordina = False
    Me.FlexReport.LeftCol = 0
    Me.FlexReport.Location = New System.Drawing.Point(0, 0)
    Me.FlexReport.Name = "FlexReport"
    Me.FlexReport.NextCurrentCol = -1
    Me.FlexReport.NextCurrentRow = -1
    Me.FlexReport.OnEnterGoNextCol = False
    Me.FlexReport.Row = 0
    Me.FlexReport.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle200.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle200.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle200.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle200.ForeColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle200.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle200.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle200.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.FlexReport.RowHeadersDefaultCellStyle = DataGridViewCellStyle200
    Me.FlexReport.RowHeadersVisible = False
    Me.FlexReport.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.FlexReport.RowSel = 0
    Me.FlexReport.ScrollTrack = True
    Me.FlexReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.FlexReport.SetGridStyle = 7
    Me.FlexReport.ShowCellToolTips = False
    Me.FlexReport.Size = New System.Drawing.Size(852, 472)
    Me.FlexReport.StandardTab = True
    Me.FlexReport.StopPaint = False
    Me.FlexReport.TabIndex = 5
    '
    'LabelHelp
    '
    Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
    Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
    Me.LabelHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LabelHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.LabelHelp.Location = New System.Drawing.Point(257, 4)
    Me.LabelHelp.Name = "LabelHelp"
    Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.LabelHelp.Size = New System.Drawing.Size(585, 33)
    Me.LabelHelp.TabIndex = 6
    Me.LabelHelp.Text = ""
    Me.LabelHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'PdfButton
    '
    Me.PdfButton.BackColor = System.Drawing.Color.White
    Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.PdfButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
    Me.PdfButton.Location = New System.Drawing.Point(223, 6)
    Me.PdfButton.Name = "cmdPDF"
    Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.PdfButton.Size = New System.Drawing.Size(44, 36)
    Me.PdfButton.TabIndex = 18
    Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.PdfButton.UseVisualStyleBackColor = False
    '
    'ReportForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.LightGray
    Me.ClientSize = New System.Drawing.Size(864, 578)
    Me.Controls.Add(Me.PdfButton)
    Me.Controls.Add(Me.ExportXlsButton)
    Me.Controls.Add(Me.cmdExit)
    Me.Controls.Add(Me.cmdPrint)
    Me.Controls.Add(Me.StatusBar1)
    Me.Controls.Add(Me.SSTab)
    Me.Controls.Add(Me.LabelHelp)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(-6, 10)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "ReportForm"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Movimenti di Cassa"
    Me.StatusBar1.ResumeLayout(False)
    Me.StatusBar1.PerformLayout()
    Me.SSTab.ResumeLayout(False)
    Me._SSTab_TabPage0.ResumeLayout(False)
    CType(Me.FlexReport, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Public WithEvents PdfButton As System.Windows.Forms.Button
#End Region 
End Class
End Namespace
