Imports UC_FLEXGRID

Namespace ProfessionalRegisterForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class VatRegisterForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdAnnulla = New System.Windows.Forms.Button
		Me.flexGridTmp = New UC_FLEXGRID.UC_DataGridView
		Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog
		Me.cmdXLS = New System.Windows.Forms.Button
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ssTabRegIVA = New System.Windows.Forms.TabControl
		Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage
		Me.flexINCPG = New UC_FLEXGRID.UC_DataGridView
		Me.cmdPDF = New System.Windows.Forms.Button
		CType(Me.flexGridTmp, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.ssTabRegIVA.SuspendLayout()
		Me._ssTabRegIVA_TabPage0.SuspendLayout()
		CType(Me.flexINCPG, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdAnnulla
		'
		Me.cmdAnnulla.BackColor = System.Drawing.Color.White
		Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
		Me.cmdAnnulla.Location = New System.Drawing.Point(8, 0)
		Me.cmdAnnulla.Name = "cmdAnnulla"
		Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnulla.Size = New System.Drawing.Size(42, 39)
		Me.cmdAnnulla.TabIndex = 1
		Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me._toolTip.SetToolTip(Me.cmdAnnulla, "Esci")
		Me.cmdAnnulla.UseVisualStyleBackColor = False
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
		Me.flexGridTmp.DecimalSeparator = "."
		Me.flexGridTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexGridTmp.EnableHeadersVisualStyles = False
		Me.flexGridTmp.ExtendLastCol = False
		Me.flexGridTmp.FixedCols = 0
		Me.flexGridTmp.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexGridTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexGridTmp.IsNewTable = False
		Me.flexGridTmp.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexGridTmp.LeftCol = 0
		Me.flexGridTmp.Location = New System.Drawing.Point(296, 0)
		Me.flexGridTmp.Name = "flexGridTmp"
		Me.flexGridTmp.NextCurrentCol = -1
		Me.flexGridTmp.NextCurrentRow = -1
		Me.flexGridTmp.OnEnterGoNextCol = True
		Me.flexGridTmp.Row = 0
		Me.flexGridTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexGridTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.flexGridTmp.RowHeadersVisible = False
		Me.flexGridTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexGridTmp.RowSel = 0
		Me.flexGridTmp.ScrollTrack = True
		Me.flexGridTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexGridTmp.SetGridStyle = 7
		Me.flexGridTmp.ShowCellToolTips = False
		Me.flexGridTmp.Size = New System.Drawing.Size(81, 49)
		Me.flexGridTmp.StandardTab = True
		Me.flexGridTmp.StopPaint = False
		Me.flexGridTmp.TabIndex = 3
		Me.flexGridTmp.Visible = False
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXLS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(76, 0)
		Me.cmdXLS.Name = "cmdXLS"
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(45, 39)
		Me.cmdXLS.TabIndex = 0
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdXLS.UseVisualStyleBackColor = False
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 512)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(794, 22)
		Me.StatusBar1.TabIndex = 2
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.LinkColor = System.Drawing.Color.Black
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "i"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ssTabRegIVA
		'
		Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
		Me.ssTabRegIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 24)
		Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 56)
		Me.ssTabRegIVA.Name = "ssTabRegIVA"
		Me.ssTabRegIVA.SelectedIndex = 0
		Me.ssTabRegIVA.Size = New System.Drawing.Size(793, 457)
		Me.ssTabRegIVA.TabIndex = 4
		'
		'_ssTabRegIVA_TabPage0
		'
		Me._ssTabRegIVA_TabPage0.Controls.Add(Me.flexINCPG)
		Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 28)
		Me._ssTabRegIVA_TabPage0.Name = "_ssTabRegIVA_TabPage0"
		Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(785, 425)
		Me._ssTabRegIVA_TabPage0.TabIndex = 0
		Me._ssTabRegIVA_TabPage0.Text = "i"
		'
		'flexINCPG
		'
		Me.flexINCPG.AllowUserToAddRows = False
		Me.flexINCPG.AllowUserToDeleteRows = False
		Me.flexINCPG.AllowUserToResizeColumns = False
		Me.flexINCPG.AllowUserToResizeRows = False
		Me.flexINCPG.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexINCPG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexINCPG.CausesValidation = False
		Me.flexINCPG.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexINCPG.ClipSeparators = ""
		Me.flexINCPG.ColSel = 0
		Me.flexINCPG.ColumCount = 0
		Me.flexINCPG.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexINCPG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexINCPG.DecimalSeparator = "."
		Me.flexINCPG.Dock = System.Windows.Forms.DockStyle.Fill
		Me.flexINCPG.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexINCPG.EnableHeadersVisualStyles = False
		Me.flexINCPG.ExtendLastCol = False
		Me.flexINCPG.FixedCols = 0
		Me.flexINCPG.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexINCPG.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexINCPG.IsNewTable = False
		Me.flexINCPG.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexINCPG.LeftCol = 0
		Me.flexINCPG.Location = New System.Drawing.Point(0, 0)
		Me.flexINCPG.Name = "flexINCPG"
		Me.flexINCPG.NextCurrentCol = -1
		Me.flexINCPG.NextCurrentRow = -1
		Me.flexINCPG.OnEnterGoNextCol = True
		Me.flexINCPG.Row = 0
		Me.flexINCPG.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexINCPG.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.flexINCPG.RowHeadersVisible = False
		Me.flexINCPG.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexINCPG.RowSel = 0
		Me.flexINCPG.ScrollTrack = True
		Me.flexINCPG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexINCPG.SetGridStyle = 7
		Me.flexINCPG.ShowCellToolTips = False
		Me.flexINCPG.Size = New System.Drawing.Size(785, 425)
		Me.flexINCPG.StandardTab = True
		Me.flexINCPG.StopPaint = False
		Me.flexINCPG.TabIndex = 5
		'
		'cmdPDF
		'
		Me.cmdPDF.BackColor = System.Drawing.Color.White
		Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
		Me.cmdPDF.Location = New System.Drawing.Point(127, 0)
		Me.cmdPDF.Name = "cmdPDF"
		Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPDF.Size = New System.Drawing.Size(44, 39)
		Me.cmdPDF.TabIndex = 58
		Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdPDF.UseVisualStyleBackColor = False
		'
		'VatRegisterForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(794, 534)
		Me.Controls.Add(Me.cmdPDF)
		Me.Controls.Add(Me.flexGridTmp)
		Me.Controls.Add(Me.cmdAnnulla)
		Me.Controls.Add(Me.cmdXLS)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.ssTabRegIVA)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "VatRegisterForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "i"
		CType(Me.flexGridTmp, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ssTabRegIVA.ResumeLayout(False)
		Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
		CType(Me.flexINCPG, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents flexGridTmp As UC_DataGridView
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents flexINCPG As UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    Public WithEvents cmdPDF As System.Windows.Forms.Button
#End Region
End Class
End Namespace
