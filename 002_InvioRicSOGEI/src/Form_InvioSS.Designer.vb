<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_InvioSS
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_InvioSS))
        Me.btnINVIO = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSelFileZIP = New System.Windows.Forms.Button()
        Me.txtURL_FileZIP = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.txtCFProp = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBoxEsito = New System.Windows.Forms.GroupBox()
        Me.BtnEsito = New System.Windows.Forms.Button()
        Me.btnRicevuta = New System.Windows.Forms.Button()
        Me.RTBResult = New System.Windows.Forms.RichTextBox()
        Me.ToolStripMenuItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.lblEndPoint = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxEsito.SuspendLayout()
        Me.ToolStripMenuItem.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnINVIO
        '
        Me.btnINVIO.BackColor = System.Drawing.Color.White
        Me.btnINVIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnINVIO.Image = CType(resources.GetObject("btnINVIO.Image"), System.Drawing.Image)
        Me.btnINVIO.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnINVIO.Location = New System.Drawing.Point(563, 12)
        Me.btnINVIO.Name = "btnINVIO"
        Me.btnINVIO.Size = New System.Drawing.Size(101, 62)
        Me.btnINVIO.TabIndex = 9
        Me.btnINVIO.Text = "INVIO DATI "
        Me.btnINVIO.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnINVIO.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelFileZIP)
        Me.GroupBox1.Controls.Add(Me.txtURL_FileZIP)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Controls.Add(Me.txtCFProp)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(534, 125)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Documento"
        '
        'btnSelFileZIP
        '
        Me.btnSelFileZIP.BackColor = System.Drawing.Color.White
        Me.btnSelFileZIP.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelFileZIP.Location = New System.Drawing.Point(474, 75)
        Me.btnSelFileZIP.Name = "btnSelFileZIP"
        Me.btnSelFileZIP.Size = New System.Drawing.Size(54, 35)
        Me.btnSelFileZIP.TabIndex = 8
        Me.btnSelFileZIP.Text = "..."
        Me.btnSelFileZIP.UseVisualStyleBackColor = False
        '
        'txtURL_FileZIP
        '
        Me.txtURL_FileZIP.Location = New System.Drawing.Point(9, 88)
        Me.txtURL_FileZIP.MaxLength = 255
        Me.txtURL_FileZIP.Name = "txtURL_FileZIP"
        Me.txtURL_FileZIP.ReadOnly = True
        Me.txtURL_FileZIP.Size = New System.Drawing.Size(461, 20)
        Me.txtURL_FileZIP.TabIndex = 21
        Me.txtURL_FileZIP.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Allegato (file zip con xml)"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(263, 32)
        Me.txtFileName.MaxLength = 255
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.ReadOnly = True
        Me.txtFileName.Size = New System.Drawing.Size(265, 20)
        Me.txtFileName.TabIndex = 7
        '
        'txtCFProp
        '
        Me.txtCFProp.Location = New System.Drawing.Point(9, 32)
        Me.txtCFProp.MaxLength = 20
        Me.txtCFProp.Name = "txtCFProp"
        Me.txtCFProp.ReadOnly = True
        Me.txtCFProp.Size = New System.Drawing.Size(173, 20)
        Me.txtCFProp.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Nome file allegato"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Codice Fiscale Proprietario / Medico"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog"
        '
        'GroupBoxEsito
        '
        Me.GroupBoxEsito.Controls.Add(Me.BtnEsito)
        Me.GroupBoxEsito.Controls.Add(Me.btnRicevuta)
        Me.GroupBoxEsito.Controls.Add(Me.RTBResult)
        Me.GroupBoxEsito.Location = New System.Drawing.Point(12, 150)
        Me.GroupBoxEsito.Name = "GroupBoxEsito"
        Me.GroupBoxEsito.Size = New System.Drawing.Size(658, 152)
        Me.GroupBoxEsito.TabIndex = 21
        Me.GroupBoxEsito.TabStop = False
        Me.GroupBoxEsito.Text = "Esito invio"
        Me.GroupBoxEsito.Visible = False
        '
        'BtnEsito
        '
        Me.BtnEsito.BackColor = System.Drawing.Color.White
        Me.BtnEsito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEsito.Image = CType(resources.GetObject("BtnEsito.Image"), System.Drawing.Image)
        Me.BtnEsito.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnEsito.Location = New System.Drawing.Point(557, 16)
        Me.BtnEsito.Name = "BtnEsito"
        Me.BtnEsito.Size = New System.Drawing.Size(95, 58)
        Me.BtnEsito.TabIndex = 24
        Me.BtnEsito.Text = "ESITO INVIO"
        Me.BtnEsito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnEsito.UseVisualStyleBackColor = False
        '
        'btnRicevuta
        '
        Me.btnRicevuta.BackColor = System.Drawing.Color.White
        Me.btnRicevuta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicevuta.Image = CType(resources.GetObject("btnRicevuta.Image"), System.Drawing.Image)
        Me.btnRicevuta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRicevuta.Location = New System.Drawing.Point(557, 89)
        Me.btnRicevuta.Name = "btnRicevuta"
        Me.btnRicevuta.Size = New System.Drawing.Size(95, 53)
        Me.btnRicevuta.TabIndex = 23
        Me.btnRicevuta.Text = "RICEVUTA"
        Me.btnRicevuta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRicevuta.UseVisualStyleBackColor = False
        '
        'RTBResult
        '
        Me.RTBResult.AutoWordSelection = True
        Me.RTBResult.ContextMenuStrip = Me.ToolStripMenuItem
        Me.RTBResult.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTBResult.HideSelection = False
        Me.RTBResult.Location = New System.Drawing.Point(6, 16)
        Me.RTBResult.Name = "RTBResult"
        Me.RTBResult.ReadOnly = True
        Me.RTBResult.Size = New System.Drawing.Size(528, 126)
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
        'BtnExit
        '
        Me.BtnExit.BackColor = System.Drawing.Color.White
        Me.BtnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(563, 80)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(101, 57)
        Me.BtnExit.TabIndex = 23
        Me.BtnExit.Text = "CHIUDI"
        Me.BtnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnExit.UseVisualStyleBackColor = False
        '
        'lblEndPoint
        '
        Me.lblEndPoint.ForeColor = System.Drawing.Color.Gray
        Me.lblEndPoint.Location = New System.Drawing.Point(3, 308)
        Me.lblEndPoint.Name = "lblEndPoint"
        Me.lblEndPoint.Size = New System.Drawing.Size(667, 20)
        Me.lblEndPoint.TabIndex = 24
        Me.lblEndPoint.Text = "Endpoint"
        Me.lblEndPoint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Form_InvioSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(676, 326)
        Me.Controls.Add(Me.lblEndPoint)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GroupBoxEsito)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnINVIO)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_InvioSS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Invio telematico Sistema TS - Spese sanitarie 730"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxEsito.ResumeLayout(False)
        Me.ToolStripMenuItem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnINVIO As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelFileZIP As System.Windows.Forms.Button
    Friend WithEvents txtURL_FileZIP As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents txtCFProp As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    Friend WithEvents GroupBoxEsito As System.Windows.Forms.GroupBox
    Friend WithEvents RTBResult As System.Windows.Forms.RichTextBox
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents btnRicevuta As System.Windows.Forms.Button
    Friend WithEvents BtnEsito As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblEndPoint As Label
End Class
