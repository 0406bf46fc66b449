Namespace ErrorReporting
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridPrintForm
#Region "Vecchio codice generato dalla finestra di progettazione permette la modifica in stile blocco di codice. Non modificare il layout con l'editor codice."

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
    Private components As System.ComponentModel.IContainer
    Public HelpTips As System.Windows.Forms.ToolTip
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdContinua As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents FlexPrint As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTabCEE_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents SSTabCEE As System.Windows.Forms.TabControl
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents flexHash As UC_FLEXGRID.UC_DataGridView
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridPrintForm))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdContinua = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.SSTabCEE = New System.Windows.Forms.TabControl()
        Me._SSTabCEE_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FlexPrint = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.flexHash = New UC_FLEXGRID.UC_DataGridView()
        Me.Frame1.SuspendLayout()
        Me.SSTabCEE.SuspendLayout()
        Me._SSTabCEE_TabPage0.SuspendLayout()
        CType(Me.FlexPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        CType(Me.flexHash, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdContinua
        '
        Me.cmdContinua.BackColor = System.Drawing.Color.White
        Me.cmdContinua.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContinua.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContinua.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContinua.Image = CType(resources.GetObject("cmdContinua.Image"), System.Drawing.Image)
        Me.cmdContinua.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdContinua.Location = New System.Drawing.Point(916, 8)
        Me.cmdContinua.Name = "cmdContinua"
        Me.cmdContinua.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContinua.Size = New System.Drawing.Size(65, 58)
        Me.cmdContinua.TabIndex = 8
        Me.cmdContinua.Text = "&Continua"
        Me.cmdContinua.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdContinua.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpTips.SetToolTip(Me.cmdContinua, "Continua Acquisizione [Alt+C]")
        Me.cmdContinua.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(9, 8)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(51, 43)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpTips.SetToolTip(Me.cmdPrint, "Stampa [Alt+S]")
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(933, 83)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(48, 49)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpTips.SetToolTip(Me.cmdExit, "Continua Acquisizione [Alt+C]")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.Black
        Me.Frame1.Location = New System.Drawing.Point(134, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(763, 152)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(8, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(577, 65)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(8, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(577, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = ""
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(8, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(577, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = ""
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(577, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(73, 8)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(51, 43)
        Me.cmdXLS.TabIndex = 2
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdXLS.UseVisualStyleBackColor = False
        Me.cmdXLS.Visible = False
        '
        'SSTabCEE
        '
        Me.SSTabCEE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTabCEE.Controls.Add(Me._SSTabCEE_TabPage0)
        Me.SSTabCEE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabCEE.ItemSize = New System.Drawing.Size(48, 26)
        Me.SSTabCEE.Location = New System.Drawing.Point(14, 176)
        Me.SSTabCEE.Name = "SSTabCEE"
        Me.SSTabCEE.SelectedIndex = 0
        Me.SSTabCEE.Size = New System.Drawing.Size(982, 449)
        Me.SSTabCEE.TabIndex = 4
        '
        '_SSTabCEE_TabPage0
        '
        Me._SSTabCEE_TabPage0.Controls.Add(Me.FlexPrint)
        Me._SSTabCEE_TabPage0.Location = New System.Drawing.Point(4, 30)
        Me._SSTabCEE_TabPage0.Name = "_SSTabCEE_TabPage0"
        Me._SSTabCEE_TabPage0.Size = New System.Drawing.Size(974, 415)
        Me._SSTabCEE_TabPage0.TabIndex = 0
        Me._SSTabCEE_TabPage0.Text = "Stampa"
        '
        'FlexPrint
        '
        Me.FlexPrint.AllowUserToAddRows = False
        Me.FlexPrint.AllowUserToDeleteRows = False
        Me.FlexPrint.AllowUserToResizeColumns = False
        Me.FlexPrint.AllowUserToResizeRows = False
        Me.FlexPrint.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrint.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexPrint.CausesValidation = False
        Me.FlexPrint.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexPrint.ClipSeparators = ""
        Me.FlexPrint.ColSel = 0
        Me.FlexPrint.ColumCount = 0
        Me.FlexPrint.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexPrint.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexPrint.DecimalSeparator = ","
        Me.FlexPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexPrint.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexPrint.EnableHeadersVisualStyles = False
        Me.FlexPrint.ExtendLastCol = False
        Me.FlexPrint.FixedCols = 0
        Me.FlexPrint.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexPrint.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexPrint.IsNewTable = False
        Me.FlexPrint.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexPrint.LeftCol = 0
        Me.FlexPrint.Location = New System.Drawing.Point(0, 0)
        Me.FlexPrint.Name = "FlexPrint"
        Me.FlexPrint.NextCurrentCol = -1
        Me.FlexPrint.NextCurrentRow = -1
        Me.FlexPrint.OnEnterGoNextCol = True
        Me.FlexPrint.Row = 0
        Me.FlexPrint.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexPrint.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FlexPrint.RowHeadersVisible = False
        Me.FlexPrint.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexPrint.RowSel = 0
        Me.FlexPrint.ScrollTrack = True
        Me.FlexPrint.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexPrint.SetGridStyle = 7
        Me.FlexPrint.ShowCellToolTips = False
        Me.FlexPrint.Size = New System.Drawing.Size(974, 415)
        Me.FlexPrint.StandardTab = True
        Me.FlexPrint.StopPaint = False
        Me.FlexPrint.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 637)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 24)
        Me.StatusBar1.TabIndex = 5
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
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 24)
        Me._StatusBar1_Panel1.Text = "Pronto"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flexHash
        '
        Me.flexHash.AllowUserToAddRows = False
        Me.flexHash.AllowUserToDeleteRows = False
        Me.flexHash.AllowUserToResizeColumns = False
        Me.flexHash.AllowUserToResizeRows = False
        Me.flexHash.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexHash.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexHash.CausesValidation = False
        Me.flexHash.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexHash.ClipSeparators = ""
        Me.flexHash.ColSel = 0
        Me.flexHash.ColumCount = 0
        Me.flexHash.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexHash.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexHash.DecimalSeparator = ","
        Me.flexHash.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexHash.EnableHeadersVisualStyles = False
        Me.flexHash.ExtendLastCol = False
        Me.flexHash.FixedCols = 0
        Me.flexHash.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexHash.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexHash.IsNewTable = False
        Me.flexHash.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexHash.LeftCol = 0
        Me.flexHash.Location = New System.Drawing.Point(933, 154)
        Me.flexHash.Name = "flexHash"
        Me.flexHash.NextCurrentCol = -1
        Me.flexHash.NextCurrentRow = -1
        Me.flexHash.OnEnterGoNextCol = True
        Me.flexHash.Row = 0
        Me.flexHash.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexHash.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.flexHash.RowHeadersVisible = False
        Me.flexHash.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexHash.RowSel = 0
        Me.flexHash.ScrollTrack = True
        Me.flexHash.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexHash.SetGridStyle = 7
        Me.flexHash.ShowCellToolTips = False
        Me.flexHash.Size = New System.Drawing.Size(33, 33)
        Me.flexHash.StandardTab = True
        Me.flexHash.StopPaint = False
        Me.flexHash.TabIndex = 7
        Me.flexHash.Visible = False
        '
        'frmSceltaStampa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdContinua)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.SSTabCEE)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.flexHash)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSceltaStampa"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scelta Formato di Stampa"
        Me.Frame1.ResumeLayout(False)
        Me.SSTabCEE.ResumeLayout(False)
        Me._SSTabCEE_TabPage0.ResumeLayout(False)
        CType(Me.FlexPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.flexHash, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
