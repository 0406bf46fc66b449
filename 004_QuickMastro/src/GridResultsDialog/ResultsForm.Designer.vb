Namespace GridResultsDialog
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResultsForm
#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResultsForm))
Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
Me.cmdOK = New System.Windows.Forms.Button
Me.gridResults = New UC_FLEXGRID.UC_DataGridView
CType(Me.gridResults, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'cmdOK
'
Me.cmdOK.BackColor = System.Drawing.Color.White
Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.Black
Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
Me.cmdOK.Location = New System.Drawing.Point(303, 265)
Me.cmdOK.Name = "cmdOK"
Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdOK.Size = New System.Drawing.Size(80, 34)
Me.cmdOK.TabIndex = 0
Me.cmdOK.Text = "&Chiudi"
Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
Me.cmdOK.UseVisualStyleBackColor = False
'
'gridResults
'
Me.gridResults.AllowUserToAddRows = False
Me.gridResults.AllowUserToDeleteRows = False
Me.gridResults.AllowUserToResizeColumns = False
Me.gridResults.AllowUserToResizeRows = False
DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.SandyBrown
DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
Me.gridResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
Me.gridResults.BackColorFixed = System.Drawing.SystemColors.Control
Me.gridResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.gridResults.CausesValidation = False
Me.gridResults.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
Me.gridResults.ClipSeparators = ""
Me.gridResults.ColSel = 0
Me.gridResults.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
Me.gridResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.SandyBrown
DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
Me.gridResults.DefaultCellStyle = DataGridViewCellStyle5
Me.gridResults.Dock = System.Windows.Forms.DockStyle.Top
Me.gridResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
Me.gridResults.EnableHeadersVisualStyles = False
Me.gridResults.ExtendLastCol = False
Me.gridResults.FixedCols = 0
Me.gridResults.ForeColorFixed = System.Drawing.SystemColors.Control
Me.gridResults.GrigliaColor = System.Drawing.Color.WhiteSmoke
Me.gridResults.IsNewTable = False
Me.gridResults.LeftCol = 0
Me.gridResults.Location = New System.Drawing.Point(0, 0)
Me.gridResults.Name = "gridResults"
Me.gridResults.Row = 0
Me.gridResults.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
Me.gridResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
Me.gridResults.RowHeadersVisible = False
Me.gridResults.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
Me.gridResults.RowSel = 0
Me.gridResults.ScrollTrack = True
Me.gridResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
Me.gridResults.SetGridStyle = 7
Me.gridResults.ShowCellToolTips = False
Me.gridResults.Size = New System.Drawing.Size(690, 255)
Me.gridResults.StandardTab = True
Me.gridResults.StopPaint = False
Me.gridResults.TabIndex = 14
'
'ResultsForm
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
Me.ClientSize = New System.Drawing.Size(690, 311)
Me.Controls.Add(Me.gridResults)
Me.Controls.Add(Me.cmdOK)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.ForeColor = System.Drawing.Color.White
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.KeyPreview = True
Me.Location = New System.Drawing.Point(190, 239)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "ResultsForm"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Elenco Modifiche"
CType(Me.gridResults, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)

End Sub
	Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents gridResults As UC_FLEXGRID.UC_DataGridView
#End Region 
End Class
End Namespace
