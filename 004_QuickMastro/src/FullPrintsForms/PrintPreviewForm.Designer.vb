Namespace FullPrintsForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintPreviewForm
	Inherits System.Windows.Forms.Form

	'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.
	'Non modificarla nell'editor del codice.
    Public ToolTips As ToolTip
    Public WithEvents cmdPrint As Button
    Public WithEvents cmdExit As Button
    Public WithEvents PdfButton As Button
    Public WithEvents frameOption As GroupBox
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintPreviewForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.frameOption = New System.Windows.Forms.GroupBox()
        Me.btnPageSetup = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PanelScrolling = New System.Windows.Forms.Panel()
        Me.PB_Stampa = New System.Windows.Forms.PictureBox()
        Me.FlexStampa = New UC_FLEXGRID.UC_DataGridView()
        Me.frameOption.SuspendLayout()
        Me.PanelScrolling.SuspendLayout()
        CType(Me.PB_Stampa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlexStampa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(78, 12)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(48, 39)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTips.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'frameOption
        '
        Me.frameOption.BackColor = System.Drawing.Color.Transparent
        Me.frameOption.Controls.Add(Me.btnPageSetup)
        Me.frameOption.Controls.Add(Me.cmdPrint)
        Me.frameOption.Controls.Add(Me.cmdExit)
        Me.frameOption.Controls.Add(Me.PdfButton)
        Me.frameOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.frameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameOption.Location = New System.Drawing.Point(0, 0)
        Me.frameOption.Name = "frameOption"
        Me.frameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.frameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameOption.Size = New System.Drawing.Size(859, 57)
        Me.frameOption.TabIndex = 5
        Me.frameOption.TabStop = False
        '
        'btnPageSetup
        '
        Me.btnPageSetup.AccessibleDescription = "3"
        Me.btnPageSetup.AccessibleName = "1"
        Me.btnPageSetup.BackColor = System.Drawing.Color.White
        Me.btnPageSetup.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnPageSetup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPageSetup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPageSetup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPageSetup.Location = New System.Drawing.Point(205, 11)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(82, 39)
        Me.btnPageSetup.TabIndex = 8
        Me.btnPageSetup.Text = "Setup"
        Me.btnPageSetup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPageSetup.UseVisualStyleBackColor = False
        Me.btnPageSetup.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(12, 12)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 39)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(142, 12)
        Me.PdfButton.Name = "cmdPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(46, 39)
        Me.PdfButton.TabIndex = 1
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PanelScrolling
        '
        Me.PanelScrolling.AutoScroll = True
        Me.PanelScrolling.AutoSize = True
        Me.PanelScrolling.BackColor = System.Drawing.Color.White
        Me.PanelScrolling.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelScrolling.Controls.Add(Me.PB_Stampa)
        Me.PanelScrolling.Controls.Add(Me.FlexStampa)
        Me.PanelScrolling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScrolling.Location = New System.Drawing.Point(0, 57)
        Me.PanelScrolling.Name = "PanelScrolling"
        Me.PanelScrolling.Size = New System.Drawing.Size(859, 460)
        Me.PanelScrolling.TabIndex = 10
        '
        'PB_Stampa
        '
        Me.PB_Stampa.BackColor = System.Drawing.Color.White
        Me.PB_Stampa.Location = New System.Drawing.Point(0, 0)
        Me.PB_Stampa.Name = "PB_Stampa"
        Me.PB_Stampa.Size = New System.Drawing.Size(400, 341)
        Me.PB_Stampa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Stampa.TabIndex = 11
        Me.PB_Stampa.TabStop = False
        '
        'FlexStampa
        '
        Me.FlexStampa.AllowUserToAddRows = False
        Me.FlexStampa.AllowUserToDeleteRows = False
        Me.FlexStampa.AllowUserToResizeColumns = False
        Me.FlexStampa.AllowUserToResizeRows = False
        Me.FlexStampa.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexStampa.BackgroundColor = System.Drawing.Color.White
        Me.FlexStampa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FlexStampa.CausesValidation = False
        Me.FlexStampa.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.FlexStampa.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexStampa.ClipSeparators = ""
        Me.FlexStampa.ColSel = 0
        Me.FlexStampa.ColumCount = 0
        Me.FlexStampa.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.FlexStampa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexStampa.DecimalSeparator = ","
        Me.FlexStampa.Dock = System.Windows.Forms.DockStyle.Left
        Me.FlexStampa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FlexStampa.EnableHeadersVisualStyles = False
        Me.FlexStampa.ExtendLastCol = False
        Me.FlexStampa.FixedCols = 0
        Me.FlexStampa.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexStampa.GrigliaColor = System.Drawing.Color.White
        Me.FlexStampa.IsNewTable = False
        Me.FlexStampa.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexStampa.LeftCol = 0
        Me.FlexStampa.Location = New System.Drawing.Point(0, 0)
        Me.FlexStampa.Name = "FlexStampa"
        Me.FlexStampa.NextCurrentCol = -1
        Me.FlexStampa.NextCurrentRow = -1
        Me.FlexStampa.OnEnterGoNextCol = True
        Me.FlexStampa.ReadOnly = True
        Me.FlexStampa.Row = 0
        Me.FlexStampa.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexStampa.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexStampa.RowHeadersVisible = False
        Me.FlexStampa.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexStampa.RowSel = 0
        Me.FlexStampa.ScrollTrack = True
        Me.FlexStampa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexStampa.SetGridStyle = 0
        Me.FlexStampa.ShowCellToolTips = False
        Me.FlexStampa.Size = New System.Drawing.Size(226, 458)
        Me.FlexStampa.StandardTab = True
        Me.FlexStampa.StopPaint = False
        Me.FlexStampa.TabIndex = 10
        '
        'STAMPA_GRIDS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(859, 517)
        Me.Controls.Add(Me.PanelScrolling)
        Me.Controls.Add(Me.frameOption)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "STAMPA_GRIDS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa"
        Me.frameOption.ResumeLayout(False)
        Me.PanelScrolling.ResumeLayout(False)
        Me.PanelScrolling.PerformLayout()
        CType(Me.PB_Stampa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlexStampa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
    Friend WithEvents btnPageSetup As Button
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents PanelScrolling As Panel
    Friend WithEvents FlexStampa As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents PB_Stampa As PictureBox
End Class
End Namespace
