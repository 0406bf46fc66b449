<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_EsitoErrori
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
    'Può essere modificato tramite Progettazione Windows Form.  
    'Non modificarlo nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_EsitoErrori))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBData = New System.Windows.Forms.RadioButton()
        Me.RBProtocollo = New System.Windows.Forms.RadioButton()
        Me.DTPFine = New System.Windows.Forms.DateTimePicker()
        Me.DTPInizio = New System.Windows.Forms.DateTimePicker()
        Me.ButtonEsiti = New System.Windows.Forms.Button()
        Me.txtProtocollo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProtocolloSel = New System.Windows.Forms.TextBox()
        Me.BtnDettErrori = New System.Windows.Forms.Button()
        Me.DGWResult = New System.Windows.Forms.DataGridView()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.btnOpenPDF = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DGWResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnExit
        '
        Me.BtnExit.BackColor = System.Drawing.Color.White
        Me.BtnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(566, 96)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(94, 61)
        Me.BtnExit.TabIndex = 38
        Me.BtnExit.Text = "CHIUDI"
        Me.BtnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnExit.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBData)
        Me.GroupBox1.Controls.Add(Me.RBProtocollo)
        Me.GroupBox1.Controls.Add(Me.DTPFine)
        Me.GroupBox1.Controls.Add(Me.DTPInizio)
        Me.GroupBox1.Controls.Add(Me.ButtonEsiti)
        Me.GroupBox1.Controls.Add(Me.txtProtocollo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(548, 153)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Stato invii"
        '
        'RBData
        '
        Me.RBData.AutoSize = True
        Me.RBData.Location = New System.Drawing.Point(20, 84)
        Me.RBData.Name = "RBData"
        Me.RBData.Size = New System.Drawing.Size(77, 17)
        Me.RBData.TabIndex = 40
        Me.RBData.Text = "Data inizio:"
        Me.RBData.UseVisualStyleBackColor = True
        '
        'RBProtocollo
        '
        Me.RBProtocollo.AutoSize = True
        Me.RBProtocollo.Checked = True
        Me.RBProtocollo.Location = New System.Drawing.Point(20, 29)
        Me.RBProtocollo.Name = "RBProtocollo"
        Me.RBProtocollo.Size = New System.Drawing.Size(72, 17)
        Me.RBProtocollo.TabIndex = 39
        Me.RBProtocollo.TabStop = True
        Me.RBProtocollo.Text = "Protocollo"
        Me.RBProtocollo.UseVisualStyleBackColor = True
        '
        'DTPFine
        '
        Me.DTPFine.Location = New System.Drawing.Point(98, 111)
        Me.DTPFine.Name = "DTPFine"
        Me.DTPFine.Size = New System.Drawing.Size(169, 20)
        Me.DTPFine.TabIndex = 37
        '
        'DTPInizio
        '
        Me.DTPInizio.Location = New System.Drawing.Point(98, 80)
        Me.DTPInizio.Name = "DTPInizio"
        Me.DTPInizio.Size = New System.Drawing.Size(169, 20)
        Me.DTPInizio.TabIndex = 36
        '
        'ButtonEsiti
        '
        Me.ButtonEsiti.BackColor = System.Drawing.Color.White
        Me.ButtonEsiti.Image = CType(resources.GetObject("ButtonEsiti.Image"), System.Drawing.Image)
        Me.ButtonEsiti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonEsiti.Location = New System.Drawing.Point(450, 19)
        Me.ButtonEsiti.Name = "ButtonEsiti"
        Me.ButtonEsiti.Size = New System.Drawing.Size(92, 61)
        Me.ButtonEsiti.TabIndex = 35
        Me.ButtonEsiti.Text = "Esito invio"
        Me.ButtonEsiti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonEsiti.UseVisualStyleBackColor = False
        '
        'txtProtocollo
        '
        Me.txtProtocollo.Location = New System.Drawing.Point(98, 26)
        Me.txtProtocollo.MaxLength = 30
        Me.txtProtocollo.Name = "txtProtocollo"
        Me.txtProtocollo.Size = New System.Drawing.Size(173, 20)
        Me.txtProtocollo.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(39, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Data fine:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtProtocolloSel)
        Me.GroupBox2.Controls.Add(Me.BtnDettErrori)
        Me.GroupBox2.Controls.Add(Me.DGWResult)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 163)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(656, 286)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Esito invio"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(127, 214)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Protocollo selezionato:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProtocolloSel
        '
        Me.txtProtocolloSel.Location = New System.Drawing.Point(130, 230)
        Me.txtProtocolloSel.MaxLength = 30
        Me.txtProtocolloSel.Name = "txtProtocolloSel"
        Me.txtProtocolloSel.Size = New System.Drawing.Size(182, 20)
        Me.txtProtocolloSel.TabIndex = 40
        '
        'BtnDettErrori
        '
        Me.BtnDettErrori.BackColor = System.Drawing.Color.White
        Me.BtnDettErrori.Image = CType(resources.GetObject("BtnDettErrori.Image"), System.Drawing.Image)
        Me.BtnDettErrori.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnDettErrori.Location = New System.Drawing.Point(7, 211)
        Me.BtnDettErrori.Name = "BtnDettErrori"
        Me.BtnDettErrori.Size = New System.Drawing.Size(90, 59)
        Me.BtnDettErrori.TabIndex = 39
        Me.BtnDettErrori.Text = "Dettaglio errori"
        Me.BtnDettErrori.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnDettErrori.UseVisualStyleBackColor = False
        Me.BtnDettErrori.Visible = False
        '
        'DGWResult
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGWResult.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGWResult.BackgroundColor = System.Drawing.Color.White
        Me.DGWResult.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGWResult.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGWResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGWResult.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGWResult.Location = New System.Drawing.Point(6, 19)
        Me.DGWResult.MultiSelect = False
        Me.DGWResult.Name = "DGWResult"
        Me.DGWResult.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGWResult.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGWResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGWResult.Size = New System.Drawing.Size(642, 186)
        Me.DGWResult.TabIndex = 36
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'btnOpenPDF
        '
        Me.btnOpenPDF.BackColor = System.Drawing.Color.White
        Me.btnOpenPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenPDF.Image = CType(resources.GetObject("btnOpenPDF.Image"), System.Drawing.Image)
        Me.btnOpenPDF.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOpenPDF.Location = New System.Drawing.Point(566, 23)
        Me.btnOpenPDF.Name = "btnOpenPDF"
        Me.btnOpenPDF.Size = New System.Drawing.Size(94, 61)
        Me.btnOpenPDF.TabIndex = 42
        Me.btnOpenPDF.Text = "RICEVUTA"
        Me.btnOpenPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOpenPDF.UseVisualStyleBackColor = False
        '
        'Form_EsitoErrori
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(672, 563)
        Me.Controls.Add(Me.btnOpenPDF)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_EsitoErrori"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ESITO INVIO / ERRORI"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DGWResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DTPFine As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonEsiti As System.Windows.Forms.Button
    Friend WithEvents txtProtocollo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RBData As System.Windows.Forms.RadioButton
    Friend WithEvents RBProtocollo As System.Windows.Forms.RadioButton
    Friend WithEvents DGWResult As System.Windows.Forms.DataGridView
    Friend WithEvents BtnDettErrori As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProtocolloSel As System.Windows.Forms.TextBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnOpenPDF As System.Windows.Forms.Button
End Class
