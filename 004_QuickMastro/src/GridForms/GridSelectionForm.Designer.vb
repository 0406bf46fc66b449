Namespace GridForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridSelectionForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public Hints As System.Windows.Forms.ToolTip
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridSelectionForm))
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Hints = New System.Windows.Forms.ToolTip(components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancel.Location = New System.Drawing.Point(512, 347)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 48)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "F12-Back"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOK.Location = New System.Drawing.Point(584, 347)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(89, 48)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "F10-Save"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.UseVisualStyleBackColor = False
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
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DecimalSeparator = "."
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(8, 8)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = True
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = 7
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(665, 330)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 0
        '
        'GridSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(683, 402)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.FlexGrid)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelAddModelloExport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SELEZIONA MODELLI DA AGGIUNGERE"
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
