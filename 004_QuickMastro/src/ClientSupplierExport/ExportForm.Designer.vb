Namespace ClientSupplierExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents btnVerificaPIVACF As System.Windows.Forms.Button
    Public WithEvents flexGriglia As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ExportXlsButton As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents chkClienti As System.Windows.Forms.CheckBox
    Public WithEvents chkFornitori As System.Windows.Forms.CheckBox
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnVerificaPIVACF = New System.Windows.Forms.Button
        Me.ExportXlsButton = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.flexGriglia = New UC_FLEXGRID.UC_DataGridView
        Me.chkClienti = New System.Windows.Forms.CheckBox
        Me.chkFornitori = New System.Windows.Forms.CheckBox
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Frame1.SuspendLayout()
        CType(Me.flexGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnVerificaPIVACF
        '
        Me.btnVerificaPIVACF.BackColor = System.Drawing.Color.White
        Me.btnVerificaPIVACF.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVerificaPIVACF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerificaPIVACF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVerificaPIVACF.Image = CType(resources.GetObject("btnVerificaPIVACF.Image"), System.Drawing.Image)
        Me.btnVerificaPIVACF.Location = New System.Drawing.Point(102, 83)
        Me.btnVerificaPIVACF.Name = "btnVerificaPIVACF"
        Me.btnVerificaPIVACF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVerificaPIVACF.Size = New System.Drawing.Size(69, 57)
        Me.btnVerificaPIVACF.TabIndex = 8
        Me.btnVerificaPIVACF.Text = "PIVA in CF"
        Me.btnVerificaPIVACF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintToolTip.SetToolTip(Me.btnVerificaPIVACF, "Riesce Clienti/Fornitori con P. IVA ma senza C.Fiscale ")
        Me.btnVerificaPIVACF.UseVisualStyleBackColor = False
        '
        'ExportXlsButton
        '
        Me.ExportXlsButton.BackColor = System.Drawing.Color.White
        Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportXlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportXlsButton.Location = New System.Drawing.Point(180, 83)
        Me.ExportXlsButton.Name = "cmdXLS"
        Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportXlsButton.Size = New System.Drawing.Size(57, 57)
        Me.ExportXlsButton.TabIndex = 6
        Me.ExportXlsButton.Text = "Excel"
        Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintToolTip.SetToolTip(Me.ExportXlsButton, "Riesce Clienti/Fornitori con P. IVA ma senza C.Fiscale ")
        Me.ExportXlsButton.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(16, 83)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(76, 57)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "Stampa"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintToolTip.SetToolTip(Me.cmdOK, "Stampa elenco in base alle scelte")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(252, 83)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(53, 57)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintToolTip.SetToolTip(Me.cmdExit, "Esci")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.btnVerificaPIVACF)
        Me.Frame1.Controls.Add(Me.flexGriglia)
        Me.Frame1.Controls.Add(Me.ExportXlsButton)
        Me.Frame1.Controls.Add(Me.cmdOK)
        Me.Frame1.Controls.Add(Me.cmdExit)
        Me.Frame1.Controls.Add(Me.chkClienti)
        Me.Frame1.Controls.Add(Me.chkFornitori)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(24, 17)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(313, 155)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        '
        'flexGriglia
        '
        Me.flexGriglia.AllowUserToAddRows = False
        Me.flexGriglia.AllowUserToDeleteRows = False
        Me.flexGriglia.AllowUserToResizeColumns = False
        Me.flexGriglia.AllowUserToResizeRows = False
        Me.flexGriglia.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGriglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGriglia.CausesValidation = False
        Me.flexGriglia.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGriglia.ClipSeparators = ""
        Me.flexGriglia.ColSel = 0
        Me.flexGriglia.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGriglia.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGriglia.DecimalSeparator = ","
        Me.flexGriglia.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGriglia.EnableHeadersVisualStyles = False
        Me.flexGriglia.ExtendLastCol = False
        Me.flexGriglia.FixedCols = 0
        Me.flexGriglia.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGriglia.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGriglia.IsNewTable = False
        Me.flexGriglia.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGriglia.LeftCol = 0
        Me.flexGriglia.Location = New System.Drawing.Point(256, 16)
        Me.flexGriglia.Name = "flexGriglia"
        Me.flexGriglia.NextCurrentCol = -1
        Me.flexGriglia.NextCurrentRow = -1
        Me.flexGriglia.OnEnterGoNextCol = True
        Me.flexGriglia.Row = 0
        Me.flexGriglia.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGriglia.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexGriglia.RowHeadersVisible = False
        Me.flexGriglia.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGriglia.RowSel = 0
        Me.flexGriglia.ScrollTrack = True
        Me.flexGriglia.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGriglia.SetGridStyle = 7
        Me.flexGriglia.ShowCellToolTips = False
        Me.flexGriglia.Size = New System.Drawing.Size(49, 57)
        Me.flexGriglia.StandardTab = True
        Me.flexGriglia.StopPaint = False
        Me.flexGriglia.TabIndex = 7
        Me.flexGriglia.Visible = False
        '
        'chkClienti
        '
        Me.chkClienti.BackColor = System.Drawing.Color.Transparent
        Me.chkClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkClienti.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClienti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkClienti.Location = New System.Drawing.Point(16, 16)
        Me.chkClienti.Name = "chkClienti"
        Me.chkClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkClienti.Size = New System.Drawing.Size(209, 21)
        Me.chkClienti.TabIndex = 1
        Me.chkClienti.Text = "Solo Clienti "
        Me.chkClienti.UseVisualStyleBackColor = False
        '
        'chkFornitori
        '
        Me.chkFornitori.BackColor = System.Drawing.Color.Transparent
        Me.chkFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFornitori.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFornitori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFornitori.Location = New System.Drawing.Point(16, 40)
        Me.chkFornitori.Name = "chkFornitori"
        Me.chkFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFornitori.Size = New System.Drawing.Size(169, 21)
        Me.chkFornitori.TabIndex = 2
        Me.chkFornitori.Text = "Solo Fornitori"
        Me.chkFornitori.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 204)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(368, 22)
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
        Me._StatusBar1_Panel1.Text = "ToolStripStatusLabel1"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(368, 226)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampa elenco Clienti/Fornitori in excel"
        Me.Frame1.ResumeLayout(False)
        CType(Me.flexGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
