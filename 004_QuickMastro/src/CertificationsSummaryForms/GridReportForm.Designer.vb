Namespace CertificationsSummaryForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridReportForm
	Inherits System.Windows.Forms.Form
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
	Public ToolTip As System.Windows.Forms.ToolTip
	Public WithEvents FGCertiAnnuali As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents SSTab As System.Windows.Forms.TabControl
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents XlsButton As System.Windows.Forms.Button
	Public WithEvents cmdAnnulla As System.Windows.Forms.Button
	Public SaveDialog As System.Windows.Forms.SaveFileDialog
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridReportForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.cmdAnnulla = New System.Windows.Forms.Button()
		Me.SSTab = New System.Windows.Forms.TabControl()
		Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage()
		Me.FGCertiAnnuali = New UC_FLEXGRID.UC_DataGridView()
		Me.XlsButton = New System.Windows.Forms.Button()
		Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.SSTab.SuspendLayout()
		Me._SSTab_TabPage0.SuspendLayout()
		CType(Me.FGCertiAnnuali, System.ComponentModel.ISupportInitialize).BeginInit()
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
		Me.cmdPrint.Location = New System.Drawing.Point(67, 0)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(49, 49)
		Me.cmdPrint.TabIndex = 1
		Me.cmdPrint.Text = " "
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip.SetToolTip(Me.cmdPrint, "Stampa")
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdAnnulla
		'
		Me.cmdAnnulla.BackColor = System.Drawing.Color.White
		Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
		Me.cmdAnnulla.Location = New System.Drawing.Point(7, 0)
		Me.cmdAnnulla.Name = "cmdAnnulla"
		Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnulla.Size = New System.Drawing.Size(49, 49)
		Me.cmdAnnulla.TabIndex = 3
		Me.cmdAnnulla.Text = " "
		Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip.SetToolTip(Me.cmdAnnulla, "Chiude")
		Me.cmdAnnulla.UseVisualStyleBackColor = False
		'
		'SSTab
		'
		Me.SSTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
		Me.SSTab.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab.Location = New System.Drawing.Point(0, 56)
		Me.SSTab.Name = "SSTab"
		Me.SSTab.SelectedIndex = 0
		Me.SSTab.Size = New System.Drawing.Size(777, 507)
		Me.SSTab.TabIndex = 5
		'
		'_SSTab_TabPage0
		'
		Me._SSTab_TabPage0.Controls.Add(Me.FGCertiAnnuali)
		Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._SSTab_TabPage0.Name = "_SSTab_TabPage0"
		Me._SSTab_TabPage0.Size = New System.Drawing.Size(769, 481)
		Me._SSTab_TabPage0.TabIndex = 0
		Me._SSTab_TabPage0.Text = "TOTALI COMM."
		'
		'FGCertiAnnuali
		'
		Me.FGCertiAnnuali.AllowUserToAddRows = False
		Me.FGCertiAnnuali.AllowUserToDeleteRows = False
		Me.FGCertiAnnuali.AllowUserToResizeColumns = False
		Me.FGCertiAnnuali.AllowUserToResizeRows = False
		Me.FGCertiAnnuali.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FGCertiAnnuali.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FGCertiAnnuali.CausesValidation = False
		Me.FGCertiAnnuali.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FGCertiAnnuali.ClipSeparators = ""
		Me.FGCertiAnnuali.ColSel = 0
		Me.FGCertiAnnuali.ColumCount = 0
		Me.FGCertiAnnuali.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.FGCertiAnnuali.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FGCertiAnnuali.DateFormat = "dd/MM/yyyy"
		Me.FGCertiAnnuali.DecimalSeparator = ","
		Me.FGCertiAnnuali.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FGCertiAnnuali.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FGCertiAnnuali.EnableHeadersVisualStyles = False
		Me.FGCertiAnnuali.ExtendLastCol = False
		Me.FGCertiAnnuali.FixedCols = 0
		Me.FGCertiAnnuali.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FGCertiAnnuali.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FGCertiAnnuali.IsNewTable = False
		Me.FGCertiAnnuali.IsOnHeaderClick_AvvisoRiordina = False
		Me.FGCertiAnnuali.LeftCol = 0
		Me.FGCertiAnnuali.Location = New System.Drawing.Point(0, 0)
		Me.FGCertiAnnuali.Name = "FGCertiAnnuali"
		Me.FGCertiAnnuali.NextCurrentCol = -1
		Me.FGCertiAnnuali.NextCurrentRow = -1
		Me.FGCertiAnnuali.OnEnterGoNextCol = True
		Me.FGCertiAnnuali.Row = 0
		Me.FGCertiAnnuali.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FGCertiAnnuali.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.FGCertiAnnuali.RowHeadersVisible = False
		Me.FGCertiAnnuali.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FGCertiAnnuali.RowSel = 0
		Me.FGCertiAnnuali.ScrollTrack = True
		Me.FGCertiAnnuali.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FGCertiAnnuali.SetGridStyle = 7
		Me.FGCertiAnnuali.ShowCellToolTips = False
		Me.FGCertiAnnuali.Size = New System.Drawing.Size(769, 481)
		Me.FGCertiAnnuali.StandardTab = True
		Me.FGCertiAnnuali.StopPaint = False
		Me.FGCertiAnnuali.TabIndex = 0
		'
		'XlsButton
		'
		Me.XlsButton.BackColor = System.Drawing.Color.White
		Me.XlsButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.XlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.XlsButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.XlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
		Me.XlsButton.Location = New System.Drawing.Point(125, 0)
		Me.XlsButton.Name = "cmdXLS"
		Me.XlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.XlsButton.Size = New System.Drawing.Size(49, 49)
		Me.XlsButton.TabIndex = 2
		Me.XlsButton.Text = " "
		Me.XlsButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.XlsButton.UseVisualStyleBackColor = False
		'
		'SaveDialog
		'
		Me.SaveDialog.Title = "Salva foglio elettronico"
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 566)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(783, 22)
		Me.StatusBar1.TabIndex = 4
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
		Me._StatusBar1_Panel1.Text = "Descrizione"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'GridReportForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(783, 588)
		Me.Controls.Add(Me.SSTab)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.XlsButton)
		Me.Controls.Add(Me.cmdAnnulla)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "GridReportForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Totali Prov.ni"
		Me.SSTab.ResumeLayout(False)
		Me._SSTab_TabPage0.ResumeLayout(False)
		CType(Me.FGCertiAnnuali, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

#End Region 
End Class
End Namespace
