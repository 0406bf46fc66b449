Namespace MessageLists
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Visual_Stampa_Anagrafica_Tabelle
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

    Public ButtonTips As System.Windows.Forms.ToolTip
    Public WithEvents cmdCreaGruppoClienti As System.Windows.Forms.Button
    Public WithEvents cmdExitAndProceed As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FrameCee As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.Panel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nella finestra di codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Visual_Stampa_Anagrafica_Tabelle))
        Dim CellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim CellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ButtonTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCreaGruppoClienti = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdExitAndProceed = New System.Windows.Forms.Button
        Me.FrameCee = New System.Windows.Forms.GroupBox
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me._StatusBar1_Panel1 = New System.Windows.Forms.Panel
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog
        Me.ExportButton = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FrameCee.SuspendLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCreaGruppoClienti
        '
        Me.cmdCreaGruppoClienti.BackColor = System.Drawing.Color.White
        Me.cmdCreaGruppoClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreaGruppoClienti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCreaGruppoClienti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreaGruppoClienti.Image = CType(resources.GetObject("cmdCreaGruppoClienti.Image"), System.Drawing.Image)
        Me.cmdCreaGruppoClienti.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCreaGruppoClienti.Location = New System.Drawing.Point(316, 8)
        Me.cmdCreaGruppoClienti.Name = "cmdCreaGruppoClienti"
        Me.cmdCreaGruppoClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreaGruppoClienti.Size = New System.Drawing.Size(148, 40)
        Me.cmdCreaGruppoClienti.TabIndex = 6
        Me.cmdCreaGruppoClienti.Text = "Crea gruppo cliente"
        Me.cmdCreaGruppoClienti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCreaGruppoClienti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonTips.SetToolTip(Me.cmdCreaGruppoClienti, "Stampa")
        Me.cmdCreaGruppoClienti.UseVisualStyleBackColor = False
        Me.cmdCreaGruppoClienti.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(192, 8)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(48, 40)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonTips.SetToolTip(Me.cmdPrint, "Stampa anagrafica tabelle")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExitAndProceed
        '
        Me.cmdExitAndProceed.BackColor = System.Drawing.Color.White
        Me.cmdExitAndProceed.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExitAndProceed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExitAndProceed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExitAndProceed.Image = CType(resources.GetObject("cmdExitAndProceed.Image"), System.Drawing.Image)
        Me.cmdExitAndProceed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExitAndProceed.Location = New System.Drawing.Point(12, 8)
        Me.cmdExitAndProceed.Name = "cmdExitAndProceed"
        Me.cmdExitAndProceed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExitAndProceed.Size = New System.Drawing.Size(88, 40)
        Me.cmdExitAndProceed.TabIndex = 5
        Me.cmdExitAndProceed.Text = "&Esci"
        Me.cmdExitAndProceed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExitAndProceed.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExitAndProceed.UseVisualStyleBackColor = False
        '
        'FrameCee
        '
        Me.FrameCee.BackColor = System.Drawing.Color.Transparent
        Me.FrameCee.Controls.Add(Me.FlexGrid)
        Me.FrameCee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameCee.Location = New System.Drawing.Point(0, 53)
        Me.FrameCee.Name = "FrameCee"
        Me.FrameCee.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCee.Size = New System.Drawing.Size(985, 425)
        Me.FrameCee.TabIndex = 1
        Me.FrameCee.TabStop = False
        '
        'FlexGrid
        '
        Me.FlexGrid.AllowUserToAddRows = False
        Me.FlexGrid.AllowUserToDeleteRows = False
        Me.FlexGrid.AllowUserToResizeColumns = False
        Me.FlexGrid.AllowUserToResizeRows = False
        Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGrid.CausesValidation = False
        Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGrid.ClipSeparators = ""
        Me.FlexGrid.ColSel = 0
        Me.FlexGrid.ColumCount = 0
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DateFormat = "dd/MM/yyyy"
        Me.FlexGrid.DecimalSeparator = ","
        CellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        CellStyle1.BackColor = System.Drawing.SystemColors.Window
        CellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        CellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        CellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        CellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexGrid.DefaultCellStyle = CellStyle1
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(8, 6)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = True
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        CellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        CellStyle2.BackColor = System.Drawing.SystemColors.Control
        CellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CellStyle2.ForeColor = System.Drawing.SystemColors.Control
        CellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        CellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        CellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = CellStyle2
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = 7
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(969, 411)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 2
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 480)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(992, 24)
        Me.StatusBar1.TabIndex = 0
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = True
        Me._StatusBar1_Panel1.Location = New System.Drawing.Point(0, 0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(200, 100)
        Me._StatusBar1_Panel1.TabIndex = 0
        '
        '_saveDialog
        '
        Me._saveDialog.Title = "Salva come file excel"
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportButton.Location = New System.Drawing.Point(248, 8)
        Me.ExportButton.Name = "cmdXLS"
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(48, 40)
        Me.ExportButton.TabIndex = 57
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExportButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(899, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(78, 40)
        Me.btnCancel.TabIndex = 58
        Me.btnCancel.Text = "Ann&ulla"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Form_Visual_Stampa_Anagrafica_Tabelle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(992, 504)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.cmdCreaGruppoClienti)
        Me.Controls.Add(Me.cmdExitAndProceed)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.FrameCee)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-10, 16)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Visual_Stampa_Anagrafica_Tabelle"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa anagrafica tabelle"
        Me.FrameCee.ResumeLayout(False)
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
End Class
End Namespace
