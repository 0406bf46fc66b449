Namespace GridExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintExportForm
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
    Public ButtonTips As System.Windows.Forms.ToolTip
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents XlsButton As System.Windows.Forms.Button
    Public WithEvents FlexPrint As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FrameCee As System.Windows.Forms.GroupBox
    Public WithEvents _SSTabCEE_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents SSTabCEE As System.Windows.Forms.TabControl
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public SaveDialog As System.Windows.Forms.SaveFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintExportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.XlsButton = New System.Windows.Forms.Button()
        Me.SSTabCEE = New System.Windows.Forms.TabControl()
        Me._SSTabCEE_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FrameCee = New System.Windows.Forms.GroupBox()
        Me.FlexPrint = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.SSTabCEE.SuspendLayout
        Me._SSTabCEE_TabPage0.SuspendLayout
        Me.FrameCee.SuspendLayout
        CType(Me.FlexPrint,System.ComponentModel.ISupportInitialize).BeginInit
        Me.StatusBar1.SuspendLayout
        Me.SuspendLayout
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"),System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(95, 2)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(84, 40)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "Stampa"
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonTips.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = false
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"),System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(6, 2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(80, 40)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonTips.SetToolTip(Me.cmdExit, "Esci")
        Me.cmdExit.UseVisualStyleBackColor = false
        '
        'XlsButton
        '
        Me.XlsButton.BackColor = System.Drawing.Color.White
        Me.XlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.XlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.XlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XlsButton.Image = CType(resources.GetObject("cmdXLS.Image"),System.Drawing.Image)
        Me.XlsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.XlsButton.Location = New System.Drawing.Point(184, 2)
        Me.XlsButton.Name = "cmdXLS"
        Me.XlsButton.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.XlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.XlsButton.Size = New System.Drawing.Size(84, 40)
        Me.XlsButton.TabIndex = 2
        Me.XlsButton.Text = "Excel"
        Me.XlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.XlsButton.UseVisualStyleBackColor = false
        '
        'SSTabCEE
        '
        Me.SSTabCEE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.SSTabCEE.Controls.Add(Me._SSTabCEE_TabPage0)
        Me.SSTabCEE.Font = New System.Drawing.Font("Arial Narrow", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SSTabCEE.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTabCEE.Location = New System.Drawing.Point(6, 50)
        Me.SSTabCEE.Name = "SSTabCEE"
        Me.SSTabCEE.SelectedIndex = 0
        Me.SSTabCEE.Size = New System.Drawing.Size(972, 578)
        Me.SSTabCEE.TabIndex = 4
        '
        '_SSTabCEE_TabPage0
        '
        Me._SSTabCEE_TabPage0.Controls.Add(Me.FrameCee)
        Me._SSTabCEE_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTabCEE_TabPage0.Name = "_SSTabCEE_TabPage0"
        Me._SSTabCEE_TabPage0.Size = New System.Drawing.Size(964, 552)
        Me._SSTabCEE_TabPage0.TabIndex = 0
        Me._SSTabCEE_TabPage0.Text = "Visualizzazione"
        '
        'FrameCee
        '
        Me.FrameCee.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FrameCee.BackColor = System.Drawing.Color.Transparent
        Me.FrameCee.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FrameCee.Controls.Add(Me.FlexPrint)
        Me.FrameCee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameCee.Location = New System.Drawing.Point(4, -15)
        Me.FrameCee.Name = "FrameCee"
        Me.FrameCee.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCee.Size = New System.Drawing.Size(957, 564)
        Me.FrameCee.TabIndex = 6
        Me.FrameCee.TabStop = false
        '
        'FlexPrint
        '
        Me.FlexPrint.AllowUserToAddRows = false
        Me.FlexPrint.AllowUserToDeleteRows = false
        Me.FlexPrint.AllowUserToResizeColumns = false
        Me.FlexPrint.AllowUserToResizeRows = false
        Me.FlexPrint.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrint.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexPrint.CausesValidation = false
        Me.FlexPrint.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexPrint.ClipSeparators = ""
        Me.FlexPrint.ColSel = 0
        Me.FlexPrint.ColumCount = 0
        Me.FlexPrint.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexPrint.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexPrint.DateFormat = "dd/MM/yyyy"
        Me.FlexPrint.DecimalSeparator = "."
        Me.FlexPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexPrint.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexPrint.EnableHeadersVisualStyles = false
        Me.FlexPrint.ExtendLastCol = false
        Me.FlexPrint.FixedCols = 0
        Me.FlexPrint.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrint.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexPrint.IsNewTable = false
        Me.FlexPrint.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexPrint.LeftCol = 0
        Me.FlexPrint.Location = New System.Drawing.Point(0, 19)
        Me.FlexPrint.Name = "FlexPrint"
        Me.FlexPrint.NextCurrentCol = -1
        Me.FlexPrint.NextCurrentRow = -1
        Me.FlexPrint.OnEnterGoNextCol = false
        Me.FlexPrint.Row = 0
        Me.FlexPrint.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Narrow", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexPrint.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexPrint.RowHeadersVisible = false
        Me.FlexPrint.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexPrint.RowSel = 0
        Me.FlexPrint.ScrollTrack = true
        Me.FlexPrint.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexPrint.SetGridStyle = 7
        Me.FlexPrint.ShowCellToolTips = false
        Me.FlexPrint.Size = New System.Drawing.Size(957, 545)
        Me.FlexPrint.StandardTab = true
        Me.FlexPrint.StopPaint = false
        Me.FlexPrint.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 637)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(984, 24)
        Me.StatusBar1.TabIndex = 5
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = false
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top)  _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right)  _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(969, 24)
        Me._StatusBar1_Panel1.Spring = true
        Me._StatusBar1_Panel1.Text = "Pronto.."
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"),System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(274, 2)
        Me.PdfButton.Name = "cmdPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(47, 40)
        Me.PdfButton.TabIndex = 3
        Me.PdfButton.TabStop = false
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = false
        '
        'PrintExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.PdfButton)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.XlsButton)
        Me.Controls.Add(Me.SSTabCEE)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "PrintExportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Riepilogo per Cliente"
        Me.SSTabCEE.ResumeLayout(false)
        Me._SSTabCEE_TabPage0.ResumeLayout(false)
        Me.FrameCee.ResumeLayout(false)
        CType(Me.FlexPrint,System.ComponentModel.ISupportInitialize).EndInit
        Me.StatusBar1.ResumeLayout(false)
        Me.StatusBar1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Public WithEvents PdfButton As System.Windows.Forms.Button
End Class
End Namespace
