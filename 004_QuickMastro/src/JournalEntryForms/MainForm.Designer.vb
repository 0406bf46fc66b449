Namespace JournalEntryForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.GridLibGio = New UC_FLEXGRID.UC_DataGridView
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.XlsButton = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.PdfButton = New System.Windows.Forms.Button
        Me.labeltop = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        CType(Me.GridLibGio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(8, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(48, 40)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(68, 5)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(48, 40)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'GridLibGio
        '
        Me.GridLibGio.AllowUserToAddRows = False
        Me.GridLibGio.AllowUserToDeleteRows = False
        Me.GridLibGio.AllowUserToResizeColumns = False
        Me.GridLibGio.AllowUserToResizeRows = False
        Me.GridLibGio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridLibGio.BackColorFixed = System.Drawing.SystemColors.Control
        Me.GridLibGio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridLibGio.CausesValidation = False
        Me.GridLibGio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.GridLibGio.ClipSeparators = ""
        Me.GridLibGio.ColSel = 0
        Me.GridLibGio.ColumCount = 0
        Me.GridLibGio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GridLibGio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridLibGio.DecimalSeparator = ","
        Me.GridLibGio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.GridLibGio.EnableHeadersVisualStyles = False
        Me.GridLibGio.ExtendLastCol = False
        Me.GridLibGio.FixedCols = 0
        Me.GridLibGio.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.GridLibGio.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.GridLibGio.IsNewTable = False
        Me.GridLibGio.IsOnHeaderClick_AvvisoRiordina = False
        Me.GridLibGio.LeftCol = 0
        Me.GridLibGio.Location = New System.Drawing.Point(0, 51)
        Me.GridLibGio.Name = "GridLibGio"
        Me.GridLibGio.NextCurrentCol = -1
        Me.GridLibGio.NextCurrentRow = -1
        Me.GridLibGio.OnEnterGoNextCol = False
        Me.GridLibGio.Row = 0
        Me.GridLibGio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridLibGio.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridLibGio.RowHeadersVisible = False
        Me.GridLibGio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridLibGio.RowSel = 0
        Me.GridLibGio.ScrollTrack = True
        Me.GridLibGio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridLibGio.SetGridStyle = 7
        Me.GridLibGio.ShowCellToolTips = False
        Me.GridLibGio.Size = New System.Drawing.Size(1002, 492)
        Me.GridLibGio.StandardTab = True
        Me.GridLibGio.StopPaint = False
        Me.GridLibGio.TabIndex = 0
        '
        'XlsButton
        '
        Me.XlsButton.BackColor = System.Drawing.Color.White
        Me.XlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.XlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.XlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.XlsButton.Location = New System.Drawing.Point(124, 5)
        Me.XlsButton.Name = "cmdXLS"
        Me.XlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.XlsButton.Size = New System.Drawing.Size(48, 40)
        Me.XlsButton.TabIndex = 2
        Me.XlsButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.XlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.XlsButton.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 511)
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(265, 22)
        Me._StatusBar1_Panel1.Spring = True
        Me._StatusBar1_Panel1.Text = ""
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(265, 22)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.Text = "Lavori in Regime Iva Normale"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(265, 22)
        Me._StatusBar1_Panel5.Spring = True
        Me._StatusBar1_Panel5.Text = "Verifica circolazione beni, gestione titolari, rimanenze"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.PdfButton.Location = New System.Drawing.Point(180, 5)
        Me.PdfButton.Name = "cmdPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(48, 40)
        Me.PdfButton.TabIndex = 18
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'labeltop
        '
        Me.labeltop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(31, 178)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(562, 17)
        Me.labeltop.TabIndex = 22
        Me.labeltop.Text = "Attendere…"
        Me.labeltop.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(31, 198)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(933, 27)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 23
        Me.ProgressBar1.Value = 15
        Me.ProgressBar1.Visible = False
        '
        'frmExtraStampa
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1004, 533)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.PdfButton)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.GridLibGio)
        Me.Controls.Add(Me.XlsButton)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExtraStampa"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registro IVA acquisti"
        CType(Me.GridLibGio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public ToolTipHelp As System.Windows.Forms.ToolTip
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents GridLibGio As UC_FLEXGRID.UC_DataGridView
    Public SaveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents XlsButton As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents PdfButton As System.Windows.Forms.Button
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
End Namespace
