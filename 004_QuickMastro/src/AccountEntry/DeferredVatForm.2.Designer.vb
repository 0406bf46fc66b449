Namespace AccountEntry
Partial Class DeferredVatForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
        <DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeferredVatForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdAllegaIns = New System.Windows.Forms.Button()
        Me.cmdShowAllegato = New System.Windows.Forms.Button()
        Me.cmdEraseAllegato = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.cmdNewCliente = New System.Windows.Forms.Button()
        Me.cmdAddRecord = New System.Windows.Forms.Button()
        Me.frameAllegati = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.FrameNumProg = New System.Windows.Forms.GroupBox()
        Me.btnDuplicaReg = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HelpButton2 = New System.Windows.Forms.Button()
        Me.txtTypeDoc = New System.Windows.Forms.Label()
        Me.mskProgress = New System.Windows.Forms.Label()
        Me.FrameData = New System.Windows.Forms.GroupBox()
        Me.mskDataDoc = New mrTextbox.mrTextbox()
        Me.mskDataReg = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lblTipoDoc = New System.Windows.Forms.Label()
        Me.frameListaFT = New System.Windows.Forms.GroupBox()
        Me.cmdBancarie = New System.Windows.Forms.Button()
        Me.cmdListaFatture = New System.Windows.Forms.Button()
        Me.cmdNonSaldate = New System.Windows.Forms.Button()
        Me.cmdPDF = New System.Windows.Forms.Button()
        Me.FrameDescrizione = New System.Windows.Forms.GroupBox()
        Me.chkScadenzario = New System.Windows.Forms.CheckBox()
        Me.chkCompensoTerzi = New System.Windows.Forms.CheckBox()
        Me.txtTotIncPg = New mrTextbox.mrTextbox()
        Me.lblTotIncPg = New System.Windows.Forms.Label()
        Me.cmdIvaEsigDiff = New System.Windows.Forms.Button()
        Me.chkSuReddito = New System.Windows.Forms.CheckBox()
        Me.mskDeskOp = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.lblProgDiff = New System.Windows.Forms.Label()
        Me.lblProgAvere = New System.Windows.Forms.Label()
        Me.lblProgDare = New System.Windows.Forms.Label()
        Me.lblSaldoContoDare = New System.Windows.Forms.Label()
        Me.lblSaldoConto = New System.Windows.Forms.Label()
        Me.lblSaldoContoTesto = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkRisconti = New System.Windows.Forms.CheckBox()
        Me.frameRatei = New System.Windows.Forms.GroupBox()
        Me.lblHelpRateo = New System.Windows.Forms.Label()
        Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView()
        Me.frameIVADIFF = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblTotImposta = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblTotFattura = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblTotImpostaInc = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTotIncassato = New System.Windows.Forms.Label()
        Me.FrameHelp = New System.Windows.Forms.GroupBox()
        Me.lblHELP = New System.Windows.Forms.Label()
        Me.LabelIVADIFFERITA2 = New System.Windows.Forms.Label()
        Me.LabelIVADIFFERITA = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel10 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel11 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel12 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel13 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel14 = New System.Windows.Forms.ToolStripStatusLabel
        Me.frameAvantiDietro = New System.Windows.Forms.GroupBox()
        Me.btnPrecNum = New System.Windows.Forms.Button()
        Me.btnNextNum = New System.Windows.Forms.Button()
        Me.btnAddRighe = New System.Windows.Forms.Button()
        Me.btnSblocca = New System.Windows.Forms.Button()
        Me.frameAllegati.SuspendLayout
        Me.Frame3.SuspendLayout
        Me.FrameNumProg.SuspendLayout
        Me.FrameData.SuspendLayout
        Me.Frame5.SuspendLayout
        Me.frameListaFT.SuspendLayout
        Me.FrameDescrizione.SuspendLayout
        Me.TabControl1.SuspendLayout
        Me.TabPage1.SuspendLayout
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameTop.SuspendLayout
        Me.TabPage2.SuspendLayout
        Me.frameRatei.SuspendLayout
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameIVADIFF.SuspendLayout
        Me.FrameHelp.SuspendLayout
        Me.StatusBar1.SuspendLayout
        Me.frameAvantiDietro.SuspendLayout
        Me.SuspendLayout
        '
        'cmdAllegaIns
        '
        Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
        Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllegaIns.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllegaIns.Image = CType(resources.GetObject("cmdAllegaIns.Image"),System.Drawing.Image)
        Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAllegaIns.Location = New System.Drawing.Point(10, 10)
        Me.cmdAllegaIns.Name = "cmdAllegaIns"
        Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllegaIns.Size = New System.Drawing.Size(82, 36)
        Me.cmdAllegaIns.TabIndex = 41
        Me.cmdAllegaIns.TabStop = false
        Me.cmdAllegaIns.Text = "Allega"
        Me.cmdAllegaIns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAllegaIns.UseVisualStyleBackColor = false
        '
        'cmdShowAllegato
        '
        Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
        Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowAllegato.Image = CType(resources.GetObject("cmdShowAllegato.Image"),System.Drawing.Image)
        Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdShowAllegato.Location = New System.Drawing.Point(99, 10)
        Me.cmdShowAllegato.Name = "cmdShowAllegato"
        Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowAllegato.Size = New System.Drawing.Size(81, 36)
        Me.cmdShowAllegato.TabIndex = 42
        Me.cmdShowAllegato.TabStop = false
        Me.cmdShowAllegato.Text = "Visualizza"
        Me.cmdShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdShowAllegato.UseVisualStyleBackColor = false
        Me.cmdShowAllegato.Visible = false
        '
        'cmdEraseAllegato
        '
        Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
        Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEraseAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEraseAllegato.Image = CType(resources.GetObject("cmdEraseAllegato.Image"),System.Drawing.Image)
        Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdEraseAllegato.Location = New System.Drawing.Point(99, 48)
        Me.cmdEraseAllegato.Name = "cmdEraseAllegato"
        Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEraseAllegato.Size = New System.Drawing.Size(81, 36)
        Me.cmdEraseAllegato.TabIndex = 43
        Me.cmdEraseAllegato.TabStop = false
        Me.cmdEraseAllegato.Text = "Elimina"
        Me.cmdEraseAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdEraseAllegato.UseVisualStyleBackColor = false
        Me.cmdEraseAllegato.Visible = false
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Honeydew
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"),System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdOK.Location = New System.Drawing.Point(95, 16)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(82, 38)
        Me.cmdOK.TabIndex = 51
        Me.cmdOK.TabStop = false
        Me.cmdOK.Text = "Salva"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = false
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"),System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCancel.Location = New System.Drawing.Point(6, 16)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(74, 38)
        Me.cmdCancel.TabIndex = 54
        Me.cmdCancel.TabStop = false
        Me.cmdCancel.Text = "Annulla"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = false
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"),System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCancella.Location = New System.Drawing.Point(184, 16)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(81, 38)
        Me.cmdCancella.TabIndex = 53
        Me.cmdCancella.TabStop = false
        Me.cmdCancella.Text = "Elimina"
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancella.UseVisualStyleBackColor = false
        Me.cmdCancella.Visible = false
        '
        'cmdNewCliente
        '
        Me.cmdNewCliente.BackColor = System.Drawing.Color.White
        Me.cmdNewCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewCliente.Image = CType(resources.GetObject("cmdNewCliente.Image"),System.Drawing.Image)
        Me.cmdNewCliente.Location = New System.Drawing.Point(171, 15)
        Me.cmdNewCliente.Name = "cmdNewCliente"
        Me.cmdNewCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewCliente.Size = New System.Drawing.Size(36, 37)
        Me.cmdNewCliente.TabIndex = 191
        Me.cmdNewCliente.TabStop = false
        Me.cmdNewCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdNewCliente.UseVisualStyleBackColor = false
        '
        'cmdAddRecord
        '
        Me.cmdAddRecord.BackColor = System.Drawing.Color.White
        Me.cmdAddRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddRecord.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdAddRecord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddRecord.Image = CType(resources.GetObject("cmdAddRecord.Image"),System.Drawing.Image)
        Me.cmdAddRecord.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAddRecord.Location = New System.Drawing.Point(86, 15)
        Me.cmdAddRecord.Name = "cmdAddRecord"
        Me.cmdAddRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddRecord.Size = New System.Drawing.Size(46, 37)
        Me.cmdAddRecord.TabIndex = 189
        Me.cmdAddRecord.TabStop = false
        Me.cmdAddRecord.Text = "Nuovo"
        Me.cmdAddRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAddRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdAddRecord.UseVisualStyleBackColor = false
        '
        'frameAllegati
        '
        Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
        Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
        Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
        Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
        Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAllegati.Location = New System.Drawing.Point(85, 58)
        Me.frameAllegati.Name = "frameAllegati"
        Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAllegati.Size = New System.Drawing.Size(186, 88)
        Me.frameAllegati.TabIndex = 40
        Me.frameAllegati.TabStop = false
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.cmdCancella)
        Me.Frame3.Controls.Add(Me.cmdOK)
        Me.Frame3.Controls.Add(Me.cmdCancel)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(0, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(274, 66)
        Me.Frame3.TabIndex = 50
        Me.Frame3.TabStop = false
        '
        'FrameNumProg
        '
        Me.FrameNumProg.BackColor = System.Drawing.Color.Transparent
        Me.FrameNumProg.Controls.Add(Me.btnDuplicaReg)
        Me.FrameNumProg.Controls.Add(Me.cmdNewCliente)
        Me.FrameNumProg.Controls.Add(Me.Label6)
        Me.FrameNumProg.Controls.Add(Me.HelpButton2)
        Me.FrameNumProg.Controls.Add(Me.cmdAddRecord)
        Me.FrameNumProg.Controls.Add(Me.txtTypeDoc)
        Me.FrameNumProg.Controls.Add(Me.mskProgress)
        Me.FrameNumProg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameNumProg.Location = New System.Drawing.Point(694, 0)
        Me.FrameNumProg.Name = "FrameNumProg"
        Me.FrameNumProg.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameNumProg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameNumProg.Size = New System.Drawing.Size(303, 66)
        Me.FrameNumProg.TabIndex = 400
        Me.FrameNumProg.TabStop = false
        '
        'btnDuplicaReg
        '
        Me.btnDuplicaReg.BackColor = System.Drawing.Color.White
        Me.btnDuplicaReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDuplicaReg.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnDuplicaReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDuplicaReg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnDuplicaReg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDuplicaReg.Image = CType(resources.GetObject("btnDuplicaReg.Image"),System.Drawing.Image)
        Me.btnDuplicaReg.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDuplicaReg.Location = New System.Drawing.Point(213, 15)
        Me.btnDuplicaReg.Name = "btnDuplicaReg"
        Me.btnDuplicaReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDuplicaReg.Size = New System.Drawing.Size(82, 37)
        Me.btnDuplicaReg.TabIndex = 406
        Me.btnDuplicaReg.TabStop = false
        Me.btnDuplicaReg.Text = "Mantieni"
        Me.btnDuplicaReg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDuplicaReg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDuplicaReg.UseVisualStyleBackColor = false
        Me.btnDuplicaReg.Visible = false
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(4, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Progressivo N.°"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HelpButton2
        '
        Me.HelpButton2.BackColor = System.Drawing.Color.White
        Me.HelpButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton2.Image = CType(resources.GetObject("cmdhelp.Image"),System.Drawing.Image)
        Me.HelpButton2.Location = New System.Drawing.Point(134, 15)
        Me.HelpButton2.Name = "HelpButton2"
        Me.HelpButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton2.Size = New System.Drawing.Size(36, 37)
        Me.HelpButton2.TabIndex = 190
        Me.HelpButton2.TabStop = false
        Me.HelpButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpButton2.UseVisualStyleBackColor = false
        Me.HelpButton2.Visible = false
        '
        'txtTypeDoc
        '
        Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTypeDoc.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtTypeDoc.ForeColor = System.Drawing.Color.Black
        Me.txtTypeDoc.Location = New System.Drawing.Point(13, 45)
        Me.txtTypeDoc.Name = "txtTypeDoc"
        Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTypeDoc.Size = New System.Drawing.Size(69, 14)
        Me.txtTypeDoc.TabIndex = 23
        Me.txtTypeDoc.Text = "D0"
        Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mskProgress
        '
        Me.mskProgress.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskProgress.ForeColor = System.Drawing.Color.Black
        Me.mskProgress.Location = New System.Drawing.Point(6, 22)
        Me.mskProgress.Name = "mskProgress"
        Me.mskProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress.Size = New System.Drawing.Size(77, 21)
        Me.mskProgress.TabIndex = 22
        Me.mskProgress.Text = "454654"
        '
        'FrameData
        '
        Me.FrameData.BackColor = System.Drawing.Color.Transparent
        Me.FrameData.Controls.Add(Me.mskDataDoc)
        Me.FrameData.Controls.Add(Me.mskDataReg)
        Me.FrameData.Controls.Add(Me.Label2)
        Me.FrameData.Controls.Add(Me.Label1)
        Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameData.Location = New System.Drawing.Point(475, 0)
        Me.FrameData.Name = "FrameData"
        Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameData.Size = New System.Drawing.Size(220, 66)
        Me.FrameData.TabIndex = 0
        Me.FrameData.TabStop = false
        '
        'mskDataDoc
        '
        Me.mskDataDoc.AllowEmptyDateTextValue = false
        Me.mskDataDoc.AllowNegative = false
        Me.mskDataDoc.AutoTab = false
        Me.mskDataDoc.BorderColor = System.Drawing.Color.Black
        Me.mskDataDoc.BP = true
        Me.mskDataDoc.CMcopy = "&Copia"
        Me.mskDataDoc.CMcut = "&Taglia"
        Me.mskDataDoc.CMdel = "&Elimina"
        Me.mskDataDoc.CMpaste = "&Incolla"
        Me.mskDataDoc.CtlEnabled = true
        Me.mskDataDoc.DecimalPlaces = 0
        Me.mskDataDoc.DecimalSign = ","
        Me.mskDataDoc.ErrorBeep = true
        Me.mskDataDoc.Flash = false
        Me.mskDataDoc.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.mrDate
        Me.mskDataDoc.IsTextToBeSelected = true
        Me.mskDataDoc.Location = New System.Drawing.Point(118, 38)
        Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MaxLength = 10
        Me.mskDataDoc.MaxNumber = 0
        Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MinNumber = 0
        Me.mskDataDoc.mrAlignment = 0
        Me.mskDataDoc.mrAppearance = 0
        Me.mskDataDoc.mrBorderStyle = 2
        Me.mskDataDoc.mrTextType = 2
        Me.mskDataDoc.Name = "mskDataDoc"
        Me.mskDataDoc.NegativeAllowed = false
        Me.mskDataDoc.NumericEmptyIsNotZero = false
        Me.mskDataDoc.Range = false
        Me.mskDataDoc.RangeMax = 0R
        Me.mskDataDoc.RangeMin = 0R
        Me.mskDataDoc.ShortcutsEnabled = false
        Me.mskDataDoc.ShowCalendar = true
        Me.mskDataDoc.Size = New System.Drawing.Size(94, 22)
        Me.mskDataDoc.TabIndex = 1
        Me.mskDataDoc.Text = "13/07/2022"
        Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Left_Side
        Me.mskDataDoc.ValidCharaters = ""
        Me.mskDataDoc.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.mskDataDoc.WhatType = 2
        '
        'mskDataReg
        '
        Me.mskDataReg.AllowEmptyDateTextValue = false
        Me.mskDataReg.AllowNegative = false
        Me.mskDataReg.AutoTab = false
        Me.mskDataReg.BorderColor = System.Drawing.Color.Black
        Me.mskDataReg.BP = true
        Me.mskDataReg.CMcopy = "&Copia"
        Me.mskDataReg.CMcut = "&Taglia"
        Me.mskDataReg.CMdel = "&Elimina"
        Me.mskDataReg.CMpaste = "&Incolla"
        Me.mskDataReg.CtlEnabled = true
        Me.mskDataReg.DecimalPlaces = 0
        Me.mskDataReg.DecimalSign = ","
        Me.mskDataReg.ErrorBeep = true
        Me.mskDataReg.Flash = false
        Me.mskDataReg.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.mrDate
        Me.mskDataReg.IsTextToBeSelected = true
        Me.mskDataReg.Location = New System.Drawing.Point(118, 12)
        Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MaxLength = 10
        Me.mskDataReg.MaxNumber = 0
        Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MinNumber = 0
        Me.mskDataReg.mrAlignment = 0
        Me.mskDataReg.mrAppearance = 0
        Me.mskDataReg.mrBorderStyle = 2
        Me.mskDataReg.mrTextType = 2
        Me.mskDataReg.Name = "mskDataReg"
        Me.mskDataReg.NegativeAllowed = false
        Me.mskDataReg.NumericEmptyIsNotZero = false
        Me.mskDataReg.Range = false
        Me.mskDataReg.RangeMax = 0R
        Me.mskDataReg.RangeMin = 0R
        Me.mskDataReg.ShortcutsEnabled = false
        Me.mskDataReg.ShowCalendar = true
        Me.mskDataReg.Size = New System.Drawing.Size(94, 22)
        Me.mskDataReg.TabIndex = 0
        Me.mskDataReg.Text = "13/07/2022"
        Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Left_Side
        Me.mskDataReg.ValidCharaters = ""
        Me.mskDataReg.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.mskDataReg.WhatType = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(104, 18)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Data Documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(7, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(103, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Data Registrazione"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.lblTipoDoc)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(271, 0)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(205, 66)
        Me.Frame5.TabIndex = 400
        Me.Frame5.TabStop = false
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipoDoc.Font = New System.Drawing.Font("Verdana", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTipoDoc.ForeColor = System.Drawing.Color.Black
        Me.lblTipoDoc.Location = New System.Drawing.Point(7, 15)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipoDoc.Size = New System.Drawing.Size(178, 25)
        Me.lblTipoDoc.TabIndex = 17
        Me.lblTipoDoc.Text = "FATTURA VENDITA"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameListaFT
        '
        Me.frameListaFT.BackColor = System.Drawing.Color.Transparent
        Me.frameListaFT.Controls.Add(Me.cmdBancarie)
        Me.frameListaFT.Controls.Add(Me.cmdListaFatture)
        Me.frameListaFT.Controls.Add(Me.cmdNonSaldate)
        Me.frameListaFT.Controls.Add(Me.cmdPDF)
        Me.frameListaFT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameListaFT.Location = New System.Drawing.Point(270, 58)
        Me.frameListaFT.Name = "frameListaFT"
        Me.frameListaFT.Padding = New System.Windows.Forms.Padding(0)
        Me.frameListaFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameListaFT.Size = New System.Drawing.Size(206, 88)
        Me.frameListaFT.TabIndex = 32
        Me.frameListaFT.TabStop = false
        '
        'cmdBancarie
        '
        Me.cmdBancarie.BackColor = System.Drawing.Color.White
        Me.cmdBancarie.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBancarie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBancarie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBancarie.Location = New System.Drawing.Point(116, 49)
        Me.cmdBancarie.Name = "cmdBancarie"
        Me.cmdBancarie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBancarie.Size = New System.Drawing.Size(84, 36)
        Me.cmdBancarie.TabIndex = 35
        Me.cmdBancarie.TabStop = false
        Me.cmdBancarie.Text = "Bancarie"
        Me.cmdBancarie.UseVisualStyleBackColor = false
        Me.cmdBancarie.Visible = false
        '
        'cmdListaFatture
        '
        Me.cmdListaFatture.BackColor = System.Drawing.Color.White
        Me.cmdListaFatture.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListaFatture.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdListaFatture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdListaFatture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListaFatture.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdListaFatture.Location = New System.Drawing.Point(4, 10)
        Me.cmdListaFatture.Name = "cmdListaFatture"
        Me.cmdListaFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListaFatture.Size = New System.Drawing.Size(82, 36)
        Me.cmdListaFatture.TabIndex = 33
        Me.cmdListaFatture.TabStop = false
        Me.cmdListaFatture.Text = "Proposte"
        Me.cmdListaFatture.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdListaFatture.UseVisualStyleBackColor = false
        '
        'cmdNonSaldate
        '
        Me.cmdNonSaldate.BackColor = System.Drawing.Color.White
        Me.cmdNonSaldate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNonSaldate.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.cmdNonSaldate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNonSaldate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNonSaldate.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdNonSaldate.Location = New System.Drawing.Point(116, 10)
        Me.cmdNonSaldate.Name = "cmdNonSaldate"
        Me.cmdNonSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNonSaldate.Size = New System.Drawing.Size(84, 36)
        Me.cmdNonSaldate.TabIndex = 34
        Me.cmdNonSaldate.TabStop = false
        Me.cmdNonSaldate.Text = "Non Saldate"
        Me.cmdNonSaldate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdNonSaldate.UseVisualStyleBackColor = false
        '
        'cmdPDF
        '
        Me.cmdPDF.BackColor = System.Drawing.Color.White
        Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPDF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"),System.Drawing.Image)
        Me.cmdPDF.Location = New System.Drawing.Point(4, 48)
        Me.cmdPDF.Name = "cmdPDF"
        Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPDF.Size = New System.Drawing.Size(47, 37)
        Me.cmdPDF.TabIndex = 405
        Me.cmdPDF.TabStop = false
        Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPDF.UseVisualStyleBackColor = false
        '
        'FrameDescrizione
        '
        Me.FrameDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.FrameDescrizione.Controls.Add(Me.chkScadenzario)
        Me.FrameDescrizione.Controls.Add(Me.chkCompensoTerzi)
        Me.FrameDescrizione.Controls.Add(Me.txtTotIncPg)
        Me.FrameDescrizione.Controls.Add(Me.lblTotIncPg)
        Me.FrameDescrizione.Controls.Add(Me.cmdIvaEsigDiff)
        Me.FrameDescrizione.Controls.Add(Me.chkSuReddito)
        Me.FrameDescrizione.Controls.Add(Me.mskDeskOp)
        Me.FrameDescrizione.Controls.Add(Me.Label10)
        Me.FrameDescrizione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameDescrizione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDescrizione.Location = New System.Drawing.Point(472, 59)
        Me.FrameDescrizione.Name = "FrameDescrizione"
        Me.FrameDescrizione.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDescrizione.Size = New System.Drawing.Size(525, 87)
        Me.FrameDescrizione.TabIndex = 3
        Me.FrameDescrizione.TabStop = false
        '
        'chkScadenzario
        '
        Me.chkScadenzario.BackColor = System.Drawing.Color.Transparent
        Me.chkScadenzario.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScadenzario.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkScadenzario.Location = New System.Drawing.Point(181, 41)
        Me.chkScadenzario.Name = "chkScadenzario"
        Me.chkScadenzario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScadenzario.Size = New System.Drawing.Size(99, 18)
        Me.chkScadenzario.TabIndex = 6
        Me.chkScadenzario.TabStop = false
        Me.chkScadenzario.Text = "Scadenzario"
        Me.chkScadenzario.UseVisualStyleBackColor = false
        '
        'chkCompensoTerzi
        '
        Me.chkCompensoTerzi.BackColor = System.Drawing.Color.Transparent
        Me.chkCompensoTerzi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCompensoTerzi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCompensoTerzi.Location = New System.Drawing.Point(13, 61)
        Me.chkCompensoTerzi.Name = "chkCompensoTerzi"
        Me.chkCompensoTerzi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCompensoTerzi.Size = New System.Drawing.Size(164, 18)
        Me.chkCompensoTerzi.TabIndex = 5
        Me.chkCompensoTerzi.TabStop = false
        Me.chkCompensoTerzi.Text = "Compenso / Rivalsa"
        Me.chkCompensoTerzi.UseVisualStyleBackColor = false
        '
        'txtTotIncPg
        '
        Me.txtTotIncPg.AllowEmptyDateTextValue = false
        Me.txtTotIncPg.AllowNegative = false
        Me.txtTotIncPg.AutoTab = false
        Me.txtTotIncPg.BorderColor = System.Drawing.Color.Black
        Me.txtTotIncPg.BP = false
        Me.txtTotIncPg.CMcopy = "&Copia"
        Me.txtTotIncPg.CMcut = "&Taglia"
        Me.txtTotIncPg.CMdel = "&Elimina"
        Me.txtTotIncPg.CMpaste = "&Incolla"
        Me.txtTotIncPg.CtlEnabled = true
        Me.txtTotIncPg.DecimalPlaces = 0
        Me.txtTotIncPg.DecimalSign = ","
        Me.txtTotIncPg.ErrorBeep = false
        Me.txtTotIncPg.Flash = false
        Me.txtTotIncPg.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.txtTotIncPg.IsTextToBeSelected = true
        Me.txtTotIncPg.Location = New System.Drawing.Point(415, 63)
        Me.txtTotIncPg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotIncPg.MaxLength = 50
        Me.txtTotIncPg.MaxNumber = 0
        Me.txtTotIncPg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotIncPg.MinNumber = 0
        Me.txtTotIncPg.mrAlignment = 0
        Me.txtTotIncPg.mrAppearance = 0
        Me.txtTotIncPg.mrBorderStyle = 2
        Me.txtTotIncPg.mrTextType = 0
        Me.txtTotIncPg.Name = "txtTotIncPg"
        Me.txtTotIncPg.NegativeAllowed = false
        Me.txtTotIncPg.NumericEmptyIsNotZero = false
        Me.txtTotIncPg.Range = false
        Me.txtTotIncPg.RangeMax = 0R
        Me.txtTotIncPg.RangeMin = 0R
        Me.txtTotIncPg.ShortcutsEnabled = false
        Me.txtTotIncPg.ShowCalendar = false
        Me.txtTotIncPg.Size = New System.Drawing.Size(104, 20)
        Me.txtTotIncPg.TabIndex = 7
        Me.txtTotIncPg.TabStop = false
        Me.txtTotIncPg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotIncPg.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtTotIncPg.TriPosition = mrTextbox.mrTextbox._TriPos.Left_Side
        Me.txtTotIncPg.ValidCharaters = ""
        Me.txtTotIncPg.Value = New Date(2024, 7, 10, 17, 34, 41, 354)
        Me.txtTotIncPg.Visible = false
        Me.txtTotIncPg.WhatType = 0
        '
        'lblTotIncPg
        '
        Me.lblTotIncPg.BackColor = System.Drawing.Color.Transparent
        Me.lblTotIncPg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotIncPg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.lblTotIncPg.Location = New System.Drawing.Point(396, 46)
        Me.lblTotIncPg.Name = "lblTotIncPg"
        Me.lblTotIncPg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotIncPg.Size = New System.Drawing.Size(129, 16)
        Me.lblTotIncPg.TabIndex = 185
        Me.lblTotIncPg.Text = "Tot Inc. previsto"
        Me.lblTotIncPg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblTotIncPg.Visible = false
        '
        'cmdIvaEsigDiff
        '
        Me.cmdIvaEsigDiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(225,Byte),Integer), CType(CType(242,Byte),Integer), CType(CType(232,Byte),Integer))
        Me.cmdIvaEsigDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIvaEsigDiff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIvaEsigDiff.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdIvaEsigDiff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIvaEsigDiff.Location = New System.Drawing.Point(286, 48)
        Me.cmdIvaEsigDiff.Name = "cmdIvaEsigDiff"
        Me.cmdIvaEsigDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIvaEsigDiff.Size = New System.Drawing.Size(104, 36)
        Me.cmdIvaEsigDiff.TabIndex = 8
        Me.cmdIvaEsigDiff.TabStop = false
        Me.cmdIvaEsigDiff.Text = "Visualizza"
        Me.cmdIvaEsigDiff.UseVisualStyleBackColor = false
        Me.cmdIvaEsigDiff.Visible = false
        '
        'chkSuReddito
        '
        Me.chkSuReddito.BackColor = System.Drawing.Color.Transparent
        Me.chkSuReddito.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSuReddito.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSuReddito.Location = New System.Drawing.Point(13, 41)
        Me.chkSuReddito.Name = "chkSuReddito"
        Me.chkSuReddito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSuReddito.Size = New System.Drawing.Size(145, 16)
        Me.chkSuReddito.TabIndex = 4
        Me.chkSuReddito.TabStop = false
        Me.chkSuReddito.Text = "Su reddito"
        Me.chkSuReddito.UseVisualStyleBackColor = false
        '
        'mskDeskOp
        '
        Me.mskDeskOp.AllowEmptyDateTextValue = false
        Me.mskDeskOp.AllowNegative = false
        Me.mskDeskOp.AutoTab = false
        Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
        Me.mskDeskOp.BP = false
        Me.mskDeskOp.CMcopy = "&Copia"
        Me.mskDeskOp.CMcut = "&Taglia"
        Me.mskDeskOp.CMdel = "&Elimina"
        Me.mskDeskOp.CMpaste = "&Incolla"
        Me.mskDeskOp.CtlEnabled = true
        Me.mskDeskOp.DecimalPlaces = 0
        Me.mskDeskOp.DecimalSign = ","
        Me.mskDeskOp.ErrorBeep = false
        Me.mskDeskOp.Flash = false
        Me.mskDeskOp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.mskDeskOp.IsTextToBeSelected = true
        Me.mskDeskOp.Location = New System.Drawing.Point(73, 10)
        Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MaxLength = 50
        Me.mskDeskOp.MaxNumber = 0
        Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MinNumber = 0
        Me.mskDeskOp.mrAlignment = 0
        Me.mskDeskOp.mrAppearance = 0
        Me.mskDeskOp.mrBorderStyle = 2
        Me.mskDeskOp.mrTextType = 0
        Me.mskDeskOp.Name = "mskDeskOp"
        Me.mskDeskOp.NegativeAllowed = false
        Me.mskDeskOp.NumericEmptyIsNotZero = false
        Me.mskDeskOp.Range = false
        Me.mskDeskOp.RangeMax = 0R
        Me.mskDeskOp.RangeMin = 0R
        Me.mskDeskOp.ShortcutsEnabled = false
        Me.mskDeskOp.ShowCalendar = false
        Me.mskDeskOp.Size = New System.Drawing.Size(446, 20)
        Me.mskDeskOp.TabIndex = 3
        Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.Left_Side
        Me.mskDeskOp.ValidCharaters = ""
        Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 34, 41, 370)
        Me.mskDeskOp.WhatType = 0
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(3, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(69, 17)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Descrizione"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(75, 24)
        Me.TabControl1.Location = New System.Drawing.Point(-2, 146)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(933, 349)
        Me.TabControl1.TabIndex = 9
        Me.TabControl1.TabStop = false
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.FlexConti)
        Me.TabPage1.Controls.Add(Me.frameTop)
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(925, 317)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "FATTURAZIONE"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = false
        Me.FlexConti.AllowUserToDeleteRows = false
        Me.FlexConti.AllowUserToResizeColumns = false
        Me.FlexConti.AllowUserToResizeRows = false
        Me.FlexConti.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = false
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DateFormat = "dd/MM/yyyy"
        Me.FlexConti.DecimalSeparator = ","
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle1
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = false
        Me.FlexConti.ExtendLastCol = false
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = false
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(2, 3)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = true
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexConti.RowHeadersVisible = false
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = true
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = false
        Me.FlexConti.Size = New System.Drawing.Size(920, 279)
        Me.FlexConti.StandardTab = true
        Me.FlexConti.StopPaint = false
        Me.FlexConti.TabIndex = 10
        '
        'frameTop
        '
        Me.frameTop.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.frameTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.frameTop.Controls.Add(Me.lblProgDiff)
        Me.frameTop.Controls.Add(Me.lblProgAvere)
        Me.frameTop.Controls.Add(Me.lblProgDare)
        Me.frameTop.Controls.Add(Me.lblSaldoContoDare)
        Me.frameTop.Controls.Add(Me.lblSaldoConto)
        Me.frameTop.Controls.Add(Me.lblSaldoContoTesto)
        Me.frameTop.Controls.Add(Me.Label16)
        Me.frameTop.Controls.Add(Me.Label5)
        Me.frameTop.Controls.Add(Me.Label3)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(0, 283)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(975, 29)
        Me.frameTop.TabIndex = 800
        Me.frameTop.TabStop = false
        '
        'lblProgDiff
        '
        Me.lblProgDiff.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgDiff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDiff.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblProgDiff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgDiff.Location = New System.Drawing.Point(798, 5)
        Me.lblProgDiff.Name = "lblProgDiff"
        Me.lblProgDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDiff.Size = New System.Drawing.Size(109, 20)
        Me.lblProgDiff.TabIndex = 12
        Me.lblProgDiff.Text = "lblProgDiff"
        Me.lblProgDiff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProgAvere
        '
        Me.lblProgAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgAvere.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblProgAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgAvere.Location = New System.Drawing.Point(607, 5)
        Me.lblProgAvere.Name = "lblProgAvere"
        Me.lblProgAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgAvere.Size = New System.Drawing.Size(113, 20)
        Me.lblProgAvere.TabIndex = 9
        Me.lblProgAvere.Text = "lblProgAvere"
        Me.lblProgAvere.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProgDare
        '
        Me.lblProgDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDare.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblProgDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgDare.Location = New System.Drawing.Point(478, 5)
        Me.lblProgDare.Name = "lblProgDare"
        Me.lblProgDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDare.Size = New System.Drawing.Size(113, 20)
        Me.lblProgDare.TabIndex = 8
        Me.lblProgDare.Text = "lblProgDare"
        Me.lblProgDare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSaldoContoDare
        '
        Me.lblSaldoContoDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblSaldoContoDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaldoContoDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaldoContoDare.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblSaldoContoDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSaldoContoDare.Location = New System.Drawing.Point(274, 5)
        Me.lblSaldoContoDare.Name = "lblSaldoContoDare"
        Me.lblSaldoContoDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaldoContoDare.Size = New System.Drawing.Size(118, 20)
        Me.lblSaldoContoDare.TabIndex = 17
        Me.lblSaldoContoDare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldoContoDare.Visible = false
        '
        'lblSaldoConto
        '
        Me.lblSaldoConto.BackColor = System.Drawing.Color.Transparent
        Me.lblSaldoConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaldoConto.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblSaldoConto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaldoConto.Location = New System.Drawing.Point(225, 6)
        Me.lblSaldoConto.Name = "lblSaldoConto"
        Me.lblSaldoConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaldoConto.Size = New System.Drawing.Size(49, 16)
        Me.lblSaldoConto.TabIndex = 18
        Me.lblSaldoConto.Text = "Saldo :"
        Me.lblSaldoConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldoConto.Visible = false
        '
        'lblSaldoContoTesto
        '
        Me.lblSaldoContoTesto.BackColor = System.Drawing.Color.Transparent
        Me.lblSaldoContoTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaldoContoTesto.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblSaldoContoTesto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaldoContoTesto.Location = New System.Drawing.Point(5, 8)
        Me.lblSaldoContoTesto.Name = "lblSaldoContoTesto"
        Me.lblSaldoContoTesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaldoContoTesto.Size = New System.Drawing.Size(215, 15)
        Me.lblSaldoContoTesto.TabIndex = 14
        Me.lblSaldoContoTesto.Text = "Saldo Conto (guadagno - perdita)"
        Me.lblSaldoContoTesto.Visible = false
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(-224, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(130, 20)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Incassato:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(720, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Progr. Diff. :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(417, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(60, 15)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Progr. :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkRisconti)
        Me.TabPage2.Controls.Add(Me.frameRatei)
        Me.TabPage2.Location = New System.Drawing.Point(4, 28)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(925, 317)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "RICONCILIAZIONE IVA"
        Me.TabPage2.UseVisualStyleBackColor = true
        '
        'chkRisconti
        '
        Me.chkRisconti.BackColor = System.Drawing.Color.Transparent
        Me.chkRisconti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRisconti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkRisconti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRisconti.Location = New System.Drawing.Point(11, 4)
        Me.chkRisconti.Name = "chkRisconti"
        Me.chkRisconti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRisconti.Size = New System.Drawing.Size(209, 17)
        Me.chkRisconti.TabIndex = 11
        Me.chkRisconti.TabStop = false
        Me.chkRisconti.Text = "Perdita Incasso Esigibile Differito Italia"
        Me.chkRisconti.UseVisualStyleBackColor = false
        '
        'frameRatei
        '
        Me.frameRatei.Controls.Add(Me.lblHelpRateo)
        Me.frameRatei.Controls.Add(Me.FlexRatei)
        Me.frameRatei.Location = New System.Drawing.Point(2, 16)
        Me.frameRatei.Name = "frameRatei"
        Me.frameRatei.Size = New System.Drawing.Size(972, 298)
        Me.frameRatei.TabIndex = 9
        Me.frameRatei.TabStop = false
        '
        'lblHelpRateo
        '
        Me.lblHelpRateo.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.lblHelpRateo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblHelpRateo.Location = New System.Drawing.Point(6, 269)
        Me.lblHelpRateo.Name = "lblHelpRateo"
        Me.lblHelpRateo.Size = New System.Drawing.Size(918, 26)
        Me.lblHelpRateo.TabIndex = 6
        Me.lblHelpRateo.Text = resources.GetString("lblHelpRateo.Text")
        '
        'FlexRatei
        '
        Me.FlexRatei.AllowUserToAddRows = false
        Me.FlexRatei.AllowUserToDeleteRows = false
        Me.FlexRatei.AllowUserToResizeColumns = false
        Me.FlexRatei.AllowUserToResizeRows = false
        Me.FlexRatei.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right
        Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexRatei.CausesValidation = false
        Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexRatei.ClipSeparators = ""
        Me.FlexRatei.ColSel = 0
        Me.FlexRatei.ColumCount = 0
        Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexRatei.DateFormat = "dd/MM/yyyy"
        Me.FlexRatei.DecimalSeparator = ","
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexRatei.DefaultCellStyle = DataGridViewCellStyle3
        Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexRatei.EnableHeadersVisualStyles = false
        Me.FlexRatei.ExtendLastCol = false
        Me.FlexRatei.FixedCols = 0
        Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexRatei.IsNewTable = false
        Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = false
        Me.FlexRatei.LeftCol = 0
        Me.FlexRatei.Location = New System.Drawing.Point(5, 10)
        Me.FlexRatei.Name = "FlexRatei"
        Me.FlexRatei.NextCurrentCol = -1
        Me.FlexRatei.NextCurrentRow = -1
        Me.FlexRatei.OnEnterGoNextCol = true
        Me.FlexRatei.Row = 0
        Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FlexRatei.RowHeadersVisible = false
        Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexRatei.RowSel = 0
        Me.FlexRatei.ScrollTrack = true
        Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexRatei.SetGridStyle = 7
        Me.FlexRatei.ShowCellToolTips = false
        Me.FlexRatei.Size = New System.Drawing.Size(919, 257)
        Me.FlexRatei.StandardTab = true
        Me.FlexRatei.StopPaint = false
        Me.FlexRatei.TabIndex = 12
        '
        'frameIVADIFF
        '
        Me.frameIVADIFF.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.frameIVADIFF.BackColor = System.Drawing.Color.Transparent
        Me.frameIVADIFF.Controls.Add(Me.Label14)
        Me.frameIVADIFF.Controls.Add(Me.lblTotImposta)
        Me.frameIVADIFF.Controls.Add(Me.Label17)
        Me.frameIVADIFF.Controls.Add(Me.lblTotFattura)
        Me.frameIVADIFF.Controls.Add(Me.Label12)
        Me.frameIVADIFF.Controls.Add(Me.lblTotImpostaInc)
        Me.frameIVADIFF.Controls.Add(Me.Label9)
        Me.frameIVADIFF.Controls.Add(Me.lblTotIncassato)
        Me.frameIVADIFF.Location = New System.Drawing.Point(6, 496)
        Me.frameIVADIFF.Name = "frameIVADIFF"
        Me.frameIVADIFF.Size = New System.Drawing.Size(528, 57)
        Me.frameIVADIFF.TabIndex = 400
        Me.frameIVADIFF.TabStop = false
        Me.frameIVADIFF.Text = "Somme Fattura"
        Me.frameIVADIFF.Visible = false
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(303, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(106, 18)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Imposta Documento:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotImposta
        '
        Me.lblTotImposta.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotImposta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotImposta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotImposta.Font = New System.Drawing.Font("Verdana", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTotImposta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotImposta.Location = New System.Drawing.Point(410, 34)
        Me.lblTotImposta.Name = "lblTotImposta"
        Me.lblTotImposta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotImposta.Size = New System.Drawing.Size(113, 20)
        Me.lblTotImposta.TabIndex = 17
        Me.lblTotImposta.Text = "lblTotImposta"
        Me.lblTotImposta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(303, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(103, 20)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Da Pagare:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotFattura
        '
        Me.lblTotFattura.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotFattura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotFattura.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotFattura.Font = New System.Drawing.Font("Verdana", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTotFattura.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotFattura.Location = New System.Drawing.Point(410, 11)
        Me.lblTotFattura.Name = "lblTotFattura"
        Me.lblTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotFattura.Size = New System.Drawing.Size(113, 20)
        Me.lblTotFattura.TabIndex = 15
        Me.lblTotFattura.Text = "lblTotFattura"
        Me.lblTotFattura.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 34)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(169, 18)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Imposta da Riconciliare:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotImpostaInc
        '
        Me.lblTotImpostaInc.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotImpostaInc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotImpostaInc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotImpostaInc.Font = New System.Drawing.Font("Verdana", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTotImpostaInc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotImpostaInc.Location = New System.Drawing.Point(181, 34)
        Me.lblTotImpostaInc.Name = "lblTotImpostaInc"
        Me.lblTotImpostaInc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotImpostaInc.Size = New System.Drawing.Size(113, 20)
        Me.lblTotImpostaInc.TabIndex = 13
        Me.lblTotImpostaInc.Text = "lblTotImpostaInc"
        Me.lblTotImpostaInc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(169, 20)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Incassato:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotIncassato
        '
        Me.lblTotIncassato.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotIncassato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotIncassato.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotIncassato.Font = New System.Drawing.Font("Verdana", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTotIncassato.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotIncassato.Location = New System.Drawing.Point(181, 11)
        Me.lblTotIncassato.Name = "lblTotIncassato"
        Me.lblTotIncassato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotIncassato.Size = New System.Drawing.Size(113, 20)
        Me.lblTotIncassato.TabIndex = 11
        Me.lblTotIncassato.Text = "lblTotIncassato"
        Me.lblTotIncassato.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameHelp
        '
        Me.FrameHelp.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.FrameHelp.BackColor = System.Drawing.Color.Transparent
        Me.FrameHelp.Controls.Add(Me.lblHELP)
        Me.FrameHelp.Location = New System.Drawing.Point(534, 496)
        Me.FrameHelp.Name = "FrameHelp"
        Me.FrameHelp.Size = New System.Drawing.Size(430, 56)
        Me.FrameHelp.TabIndex = 400
        Me.FrameHelp.TabStop = false
        '
        'lblHELP
        '
        Me.lblHELP.Location = New System.Drawing.Point(-1, 8)
        Me.lblHELP.Name = "lblHELP"
        Me.lblHELP.Size = New System.Drawing.Size(412, 44)
        Me.lblHELP.TabIndex = 0
        Me.lblHELP.Text = "HELP"
        Me.lblHELP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelIVADIFFERITA2
        '
        Me.LabelIVADIFFERITA2.BackColor = System.Drawing.Color.Transparent
        Me.LabelIVADIFFERITA2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelIVADIFFERITA2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelIVADIFFERITA2.Font = New System.Drawing.Font("Verdana", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LabelIVADIFFERITA2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelIVADIFFERITA2.Location = New System.Drawing.Point(178, 248)
        Me.LabelIVADIFFERITA2.Name = "LabelIVADIFFERITA2"
        Me.LabelIVADIFFERITA2.Padding = New System.Windows.Forms.Padding(10)
        Me.LabelIVADIFFERITA2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelIVADIFFERITA2.Size = New System.Drawing.Size(729, 105)
        Me.LabelIVADIFFERITA2.TabIndex = 195
        Me.LabelIVADIFFERITA2.Text = "Gestione Perdita Incasso Esigibile Differito Italia"
        '
        'LabelIVADIFFERITA
        '
        Me.LabelIVADIFFERITA.BackColor = System.Drawing.Color.Transparent
        Me.LabelIVADIFFERITA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelIVADIFFERITA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelIVADIFFERITA.Font = New System.Drawing.Font("Verdana", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LabelIVADIFFERITA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelIVADIFFERITA.Location = New System.Drawing.Point(178, 206)
        Me.LabelIVADIFFERITA.Name = "LabelIVADIFFERITA"
        Me.LabelIVADIFFERITA.Padding = New System.Windows.Forms.Padding(10)
        Me.LabelIVADIFFERITA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelIVADIFFERITA.Size = New System.Drawing.Size(729, 43)
        Me.LabelIVADIFFERITA.TabIndex = 194
        Me.LabelIVADIFFERITA.Text = "Gestione Perdita Incasso Esigibile Differito Italia"
        '
        'StatusBar1
        '
        Me.StatusBar1.AutoSize = false
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1,Me._StatusBar1_Panel2,Me._StatusBar1_Panel3,Me._StatusBar1_Panel4,Me._StatusBar1_Panel5,Me._StatusBar1_Panel6,Me._StatusBar1_Panel7,Me._StatusBar1_Panel8,Me._StatusBar1_Panel9,Me._StatusBar1_Panel10,Me._StatusBar1_Panel11,Me._StatusBar1_Panel12,Me._StatusBar1_Panel13,Me._StatusBar1_Panel14})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 554)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 401
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(77, 22)
        Me._StatusBar1_Panel1.Text = "VISUALIZZA"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel2.Text = "CTRL"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel3.Text = "/"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel4.Text = "CTRL"
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel5.Text = "CTRL"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel6.Text = "CTRL"
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(38, 22)
        Me._StatusBar1_Panel7.Text = "MAIUSC"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel8.Text = "CTRL"
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = "_StatusBar1_Panel9"
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel9.Text = "CTRL"
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel10
        '
        Me._StatusBar1_Panel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel10.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel10.Name = "_StatusBar1_Panel10"
        Me._StatusBar1_Panel10.Size = New System.Drawing.Size(38, 22)
        Me._StatusBar1_Panel10.Text = "MAIUSC"
        Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel11
        '
        Me._StatusBar1_Panel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel11.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel11.Name = "_StatusBar1_Panel11"
        Me._StatusBar1_Panel11.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel11.Text = "CTRL"
        Me._StatusBar1_Panel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel12
        '
        Me._StatusBar1_Panel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel12.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel12.Name = "_StatusBar1_Panel12"
        Me._StatusBar1_Panel12.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel12.Text = "CTRL"
        '
        '_StatusBar1_Panel13
        '
        Me._StatusBar1_Panel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel13.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel13.Name = "_StatusBar1_Panel13"
        Me._StatusBar1_Panel13.Size = New System.Drawing.Size(4, 22)
        '
        '_StatusBar1_Panel14
        '
        Me._StatusBar1_Panel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel14.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel14.Name = "_StatusBar1_Panel14"
        Me._StatusBar1_Panel14.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel14.Text = "/"
        '
        'frameAvantiDietro
        '
        Me.frameAvantiDietro.BackColor = System.Drawing.Color.Transparent
        Me.frameAvantiDietro.Controls.Add(Me.btnPrecNum)
        Me.frameAvantiDietro.Controls.Add(Me.btnNextNum)
        Me.frameAvantiDietro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAvantiDietro.Location = New System.Drawing.Point(1, 58)
        Me.frameAvantiDietro.Name = "frameAvantiDietro"
        Me.frameAvantiDietro.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAvantiDietro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAvantiDietro.Size = New System.Drawing.Size(85, 86)
        Me.frameAvantiDietro.TabIndex = 402
        Me.frameAvantiDietro.TabStop = false
        Me.frameAvantiDietro.Visible = false
        '
        'btnPrecNum
        '
        Me.btnPrecNum.BackColor = System.Drawing.Color.White
        Me.btnPrecNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrecNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnPrecNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrecNum.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnPrecNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecNum.Image = CType(resources.GetObject("btnPrecNum.Image"),System.Drawing.Image)
        Me.btnPrecNum.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPrecNum.Location = New System.Drawing.Point(5, 10)
        Me.btnPrecNum.Name = "btnPrecNum"
        Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrecNum.Size = New System.Drawing.Size(74, 35)
        Me.btnPrecNum.TabIndex = 41
        Me.btnPrecNum.TabStop = false
        Me.btnPrecNum.Text = "<"
        Me.btnPrecNum.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrecNum.UseVisualStyleBackColor = false
        '
        'btnNextNum
        '
        Me.btnNextNum.BackColor = System.Drawing.Color.White
        Me.btnNextNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNextNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnNextNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNextNum.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnNextNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNextNum.Image = CType(resources.GetObject("btnNextNum.Image"),System.Drawing.Image)
        Me.btnNextNum.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnNextNum.Location = New System.Drawing.Point(5, 49)
        Me.btnNextNum.Name = "btnNextNum"
        Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNextNum.Size = New System.Drawing.Size(74, 35)
        Me.btnNextNum.TabIndex = 42
        Me.btnNextNum.TabStop = false
        Me.btnNextNum.Text = "<"
        Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNextNum.UseVisualStyleBackColor = false
        '
        'btnAddRighe
        '
        Me.btnAddRighe.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.btnAddRighe.BackColor = System.Drawing.Color.White
        Me.btnAddRighe.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddRighe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddRighe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddRighe.Location = New System.Drawing.Point(937, 239)
        Me.btnAddRighe.Name = "btnAddRighe"
        Me.btnAddRighe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddRighe.Size = New System.Drawing.Size(61, 26)
        Me.btnAddRighe.TabIndex = 403
        Me.btnAddRighe.TabStop = false
        Me.btnAddRighe.Text = "+"
        Me.btnAddRighe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAddRighe.UseVisualStyleBackColor = false
        '
        'btnSblocca
        '
        Me.btnSblocca.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.btnSblocca.BackColor = System.Drawing.Color.White
        Me.btnSblocca.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSblocca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSblocca.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSblocca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSblocca.Location = New System.Drawing.Point(937, 179)
        Me.btnSblocca.Name = "btnSblocca"
        Me.btnSblocca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSblocca.Size = New System.Drawing.Size(61, 44)
        Me.btnSblocca.TabIndex = 404
        Me.btnSblocca.TabStop = false
        Me.btnSblocca.Text = "Sblocca" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Validazione"
        Me.btnSblocca.UseVisualStyleBackColor = false
        '
        'DeferredVatForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(210,Byte),Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1004, 576)
        Me.Controls.Add(Me.btnSblocca)
        Me.Controls.Add(Me.btnAddRighe)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.FrameData)
        Me.Controls.Add(Me.frameListaFT)
        Me.Controls.Add(Me.frameAvantiDietro)
        Me.Controls.Add(Me.frameAllegati)
        Me.Controls.Add(Me.frameIVADIFF)
        Me.Controls.Add(Me.FrameHelp)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LabelIVADIFFERITA2)
        Me.Controls.Add(Me.LabelIVADIFFERITA)
        Me.Controls.Add(Me.FrameNumProg)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.FrameDescrizione)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = true
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "DeferredVatForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Movimento di Prima Nota"
        Me.frameAllegati.ResumeLayout(false)
        Me.Frame3.ResumeLayout(false)
        Me.FrameNumProg.ResumeLayout(false)
        Me.FrameData.ResumeLayout(false)
        Me.FrameData.PerformLayout
        Me.Frame5.ResumeLayout(false)
        Me.frameListaFT.ResumeLayout(false)
        Me.FrameDescrizione.ResumeLayout(false)
        Me.FrameDescrizione.PerformLayout
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameTop.ResumeLayout(false)
        Me.TabPage2.ResumeLayout(false)
        Me.frameRatei.ResumeLayout(false)
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameIVADIFF.ResumeLayout(false)
        Me.FrameHelp.ResumeLayout(false)
        Me.StatusBar1.ResumeLayout(false)
        Me.StatusBar1.PerformLayout
        Me.frameAvantiDietro.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
#End Region 
End Class
End Namespace
