<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_RicevutePDF
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata solo tramite Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_RicevutePDF))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnOpenPDF = New System.Windows.Forms.Button()
        Me.RTBResult = New System.Windows.Forms.RichTextBox()
        Me.ToolStripMenuItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSetFilePDF = New System.Windows.Forms.Button()
        Me.txtURL_PDF = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProtocollo = New System.Windows.Forms.TextBox()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.btnRicevuta = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.ToolStripMenuItem.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnOpenPDF)
        Me.GroupBox2.Controls.Add(Me.RTBResult)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 171)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(656, 94)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Esito invio"
        '
        'btnOpenPDF
        '
        Me.btnOpenPDF.BackColor = System.Drawing.Color.White
        Me.btnOpenPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenPDF.Image = CType(resources.GetObject("btnOpenPDF.Image"), System.Drawing.Image)
        Me.btnOpenPDF.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOpenPDF.Location = New System.Drawing.Point(506, 29)
        Me.btnOpenPDF.Name = "btnOpenPDF"
        Me.btnOpenPDF.Size = New System.Drawing.Size(142, 55)
        Me.btnOpenPDF.TabIndex = 35
        Me.btnOpenPDF.Text = "RICEVUTA"
        Me.btnOpenPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOpenPDF.UseVisualStyleBackColor = False
        Me.btnOpenPDF.Visible = False
        '
        'RTBResult
        '
        Me.RTBResult.ContextMenuStrip = Me.ToolStripMenuItem
        Me.RTBResult.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTBResult.Location = New System.Drawing.Point(6, 16)
        Me.RTBResult.Name = "RTBResult"
        Me.RTBResult.ReadOnly = True
        Me.RTBResult.Size = New System.Drawing.Size(494, 68)
        Me.RTBResult.TabIndex = 0
        Me.RTBResult.Text = ""
        '
        'ToolStripMenuItem
        '
        Me.ToolStripMenuItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.ToolStripMenuItem.Name = "ContextMenuStrip1"
        Me.ToolStripMenuItem.Size = New System.Drawing.Size(110, 70)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.CutToolStripMenuItem.Text = "Taglia"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.CopyToolStripMenuItem.Text = "Copia"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.PasteToolStripMenuItem.Text = "Incolla"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSetFilePDF)
        Me.GroupBox1.Controls.Add(Me.txtURL_PDF)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtProtocollo)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(500, 140)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ricevuta"
        '
        'btnSetFilePDF
        '
        Me.btnSetFilePDF.BackColor = System.Drawing.Color.White
        Me.btnSetFilePDF.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetFilePDF.Location = New System.Drawing.Point(467, 97)
        Me.btnSetFilePDF.Name = "btnSetFilePDF"
        Me.btnSetFilePDF.Size = New System.Drawing.Size(27, 20)
        Me.btnSetFilePDF.TabIndex = 32
        Me.btnSetFilePDF.Text = "..."
        Me.btnSetFilePDF.UseVisualStyleBackColor = False
        '
        'txtURL_PDF
        '
        Me.txtURL_PDF.Location = New System.Drawing.Point(8, 97)
        Me.txtURL_PDF.MaxLength = 11
        Me.txtURL_PDF.Name = "txtURL_PDF"
        Me.txtURL_PDF.ReadOnly = True
        Me.txtURL_PDF.Size = New System.Drawing.Size(453, 20)
        Me.txtURL_PDF.TabIndex = 34
        Me.txtURL_PDF.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Percorso  ricevuta:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(9, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Protocollo:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProtocollo
        '
        Me.txtProtocollo.Location = New System.Drawing.Point(76, 43)
        Me.txtProtocollo.MaxLength = 30
        Me.txtProtocollo.Name = "txtProtocollo"
        Me.txtProtocollo.Size = New System.Drawing.Size(173, 20)
        Me.txtProtocollo.TabIndex = 28
        '
        'BtnExit
        '
        Me.BtnExit.BackColor = System.Drawing.Color.White
        Me.BtnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(509, 93)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(142, 59)
        Me.BtnExit.TabIndex = 33
        Me.BtnExit.Text = "CHIUDI"
        Me.BtnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnExit.UseVisualStyleBackColor = False
        '
        'btnRicevuta
        '
        Me.btnRicevuta.BackColor = System.Drawing.Color.White
        Me.btnRicevuta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicevuta.Image = CType(resources.GetObject("btnRicevuta.Image"), System.Drawing.Image)
        Me.btnRicevuta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRicevuta.Location = New System.Drawing.Point(509, 12)
        Me.btnRicevuta.Name = "btnRicevuta"
        Me.btnRicevuta.Size = New System.Drawing.Size(142, 65)
        Me.btnRicevuta.TabIndex = 35
        Me.btnRicevuta.Text = "SCARICA RICEVUTA"
        Me.btnRicevuta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRicevuta.UseVisualStyleBackColor = False
        '
        'Form_RicevutePDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(671, 271)
        Me.Controls.Add(Me.btnRicevuta)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_RicevutePDF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SISTEMA TS - RICEVUTA PDF"
        Me.GroupBox2.ResumeLayout(False)
        Me.ToolStripMenuItem.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RTBResult As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetFilePDF As System.Windows.Forms.Button
    Friend WithEvents txtURL_PDF As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProtocollo As System.Windows.Forms.TextBox
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents btnOpenPDF As System.Windows.Forms.Button
    Friend WithEvents btnRicevuta As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
