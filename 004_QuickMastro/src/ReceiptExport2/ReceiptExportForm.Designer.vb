Namespace ReceiptExport2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceiptExportForm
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceiptExportForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrameRiepilogo = New System.Windows.Forms.GroupBox()
        Me.lblTotRicevute = New System.Windows.Forms.Label()
        Me.lblRecords = New System.Windows.Forms.Label()
        Me.frameColor3 = New System.Windows.Forms.GroupBox()
        Me.txtNomeFile = New System.Windows.Forms.TextBox()
        Me.cmdNomeFile = New System.Windows.Forms.Button()
        Me._Label8_0 = New System.Windows.Forms.Label()
        Me.FileSaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.cmdCreaFile = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.LabelControls = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.FrameRiepilogo.SuspendLayout()
        Me.frameColor3.SuspendLayout()
        CType(Me.LabelControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameRiepilogo
        '
        Me.FrameRiepilogo.BackColor = System.Drawing.Color.Transparent
        Me.FrameRiepilogo.Controls.Add(Me.lblTotRicevute)
        Me.FrameRiepilogo.Controls.Add(Me.lblRecords)
        Me.FrameRiepilogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameRiepilogo.Location = New System.Drawing.Point(16, 88)
        Me.FrameRiepilogo.Name = "FrameRiepilogo"
        Me.FrameRiepilogo.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRiepilogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRiepilogo.Size = New System.Drawing.Size(345, 73)
        Me.FrameRiepilogo.TabIndex = 6
        Me.FrameRiepilogo.TabStop = False
        Me.FrameRiepilogo.Text = "Riepilogo"
        '
        'lblTotRicevute
        '
        Me.lblTotRicevute.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lblTotRicevute.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotRicevute.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotRicevute.ForeColor = System.Drawing.Color.Black
        Me.lblTotRicevute.Location = New System.Drawing.Point(242, 20)
        Me.lblTotRicevute.Name = "lblTotRicevute"
        Me.lblTotRicevute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotRicevute.Size = New System.Drawing.Size(56, 20)
        Me.lblTotRicevute.TabIndex = 8
        Me.lblTotRicevute.Text = "0"
        Me.lblTotRicevute.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRecords
        '
        Me.lblRecords.BackColor = System.Drawing.Color.Transparent
        Me.lblRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecords.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecords.ForeColor = System.Drawing.Color.Black
        Me.lblRecords.Location = New System.Drawing.Point(16, 24)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecords.Size = New System.Drawing.Size(220, 17)
        Me.lblRecords.TabIndex = 7
        Me.lblRecords.Text = "Totale fatture ricevute"
        Me.lblRecords.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frameColor3
        '
        Me.frameColor3.BackColor = System.Drawing.Color.Transparent
        Me.frameColor3.Controls.Add(Me.txtNomeFile)
        Me.frameColor3.Controls.Add(Me.cmdNomeFile)
        Me.frameColor3.Controls.Add(Me._Label8_0)
        Me.frameColor3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameColor3.Location = New System.Drawing.Point(16, 8)
        Me.frameColor3.Name = "frameColor3"
        Me.frameColor3.Padding = New System.Windows.Forms.Padding(0)
        Me.frameColor3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameColor3.Size = New System.Drawing.Size(649, 67)
        Me.frameColor3.TabIndex = 4
        Me.frameColor3.TabStop = False
        '
        'txtNomeFile
        '
        Me.txtNomeFile.AcceptsReturn = True
        Me.txtNomeFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtNomeFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNomeFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNomeFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNomeFile.Location = New System.Drawing.Point(16, 32)
        Me.txtNomeFile.MaxLength = 0
        Me.txtNomeFile.Name = "txtNomeFile"
        Me.txtNomeFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNomeFile.Size = New System.Drawing.Size(367, 20)
        Me.txtNomeFile.TabIndex = 0
        '
        'cmdNomeFile
        '
        Me.cmdNomeFile.BackColor = System.Drawing.Color.White
        Me.cmdNomeFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNomeFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNomeFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNomeFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNomeFile.Location = New System.Drawing.Point(392, 30)
        Me.cmdNomeFile.Name = "cmdNomeFile"
        Me.cmdNomeFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNomeFile.Size = New System.Drawing.Size(30, 22)
        Me.cmdNomeFile.TabIndex = 1
        Me.cmdNomeFile.Text = "..."
        Me.cmdNomeFile.UseVisualStyleBackColor = False
        '
        '_Label8_0
        '
        Me._Label8_0.BackColor = System.Drawing.Color.Transparent
        Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_0.ForeColor = System.Drawing.Color.Black
        Me.LabelControls.SetOrAppend(Me._Label8_0, CType(0, Short))
        Me._Label8_0.Location = New System.Drawing.Point(16, 16)
        Me._Label8_0.Name = "_Label8_0"
        Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_0.Size = New System.Drawing.Size(263, 17)
        Me._Label8_0.TabIndex = 5
        Me._Label8_0.Text = "File delle prenotazioni in formato Lannolio"
        '
        'cmdCreaFile
        '
        Me.cmdCreaFile.BackColor = System.Drawing.Color.White
        Me.cmdCreaFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreaFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCreaFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreaFile.Image = CType(resources.GetObject("cmdCreaFile.Image"), System.Drawing.Image)
        Me.cmdCreaFile.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCreaFile.Location = New System.Drawing.Point(560, 108)
        Me.cmdCreaFile.Name = "cmdCreaFile"
        Me.cmdCreaFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreaFile.Size = New System.Drawing.Size(105, 53)
        Me.cmdCreaFile.TabIndex = 3
        Me.cmdCreaFile.Text = "Avvia esportazione"
        Me.cmdCreaFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCreaFile.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(472, 108)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(73, 53)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Chiudi"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'LabelControls
        '
        '
        'ReceiptExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(687, 177)
        Me.Controls.Add(Me.FrameRiepilogo)
        Me.Controls.Add(Me.frameColor3)
        Me.Controls.Add(Me.cmdCreaFile)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReceiptExportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grande distribuzione"
        Me.FrameRiepilogo.ResumeLayout(False)
        Me.frameColor3.ResumeLayout(False)
        Me.frameColor3.PerformLayout()
        CType(Me.LabelControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents lblTotRicevute As System.Windows.Forms.Label
    Public WithEvents lblRecords As System.Windows.Forms.Label
    Public WithEvents FrameRiepilogo As System.Windows.Forms.GroupBox
    Public WithEvents txtNomeFile As System.Windows.Forms.TextBox
    Public WithEvents cmdNomeFile As System.Windows.Forms.Button
    Public FileSaveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents frameColor3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCreaFile As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public LabelControls As FormControls.ControlCollections.LabelCollection
End Class
End Namespace
