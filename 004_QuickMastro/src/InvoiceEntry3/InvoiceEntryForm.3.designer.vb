Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub BuildControls()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdShowFTE = New System.Windows.Forms.Button()
        Me.ToolTipHint = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdEraseAllegato = New System.Windows.Forms.Button()
        Me.cmdShowAllegato = New System.Windows.Forms.Button()
        Me.cmdAllegaIns = New System.Windows.Forms.Button()
        Me.cmdNewCliente = New System.Windows.Forms.Button()
        Me.cmdAddRecord = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.cmdIOSS = New System.Windows.Forms.Button()
        Me.cmdExtra = New System.Windows.Forms.Button()
        Me.cmdAnnotazioni = New System.Windows.Forms.Button()
        Me.frameTotFattura = New System.Windows.Forms.GroupBox()
        Me.chkSplitPayment = New System.Windows.Forms.CheckBox()
        Me.mskDeskOp = New mrTextbox.mrTextbox()
        Me.chkIVADifferita = New System.Windows.Forms.CheckBox()
        Me.mskTotFattura = New mrTextbox.mrTextbox()
        Me.mskNumFT = New mrTextbox.mrTextbox()
        Me.txtRitAcconto = New mrTextbox.mrTextbox()
        Me.txtAltreRitenute = New mrTextbox.mrTextbox()
        Me.txtCompensoRitAccto = New mrTextbox.mrTextbox()
        Me.lblCompensoRitAccto = New System.Windows.Forms.Label()
        Me.lblAltreRitenute = New System.Windows.Forms.Label()
        Me.lblRitAcconto = New System.Windows.Forms.Label()
        Me.lblNFat = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTotale = New System.Windows.Forms.Label()
        Me.CeeLabel = New System.Windows.Forms.Label()
        Me.CeeMask = New mrTextbox.mrTextbox()
        Me.frameAllegati = New System.Windows.Forms.GroupBox()
        Me.frameClifornitore = New System.Windows.Forms.GroupBox()
        Me.lblPartitaIVA = New System.Windows.Forms.Label()
        Me.lblPrecFT = New System.Windows.Forms.Label()
        Me.mskDeskConto = New mrTextbox.mrTextbox()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.FrameData = New System.Windows.Forms.GroupBox()
        Me.mskDataDoc = New mrTextbox.mrTextbox()
        Me.mskDataReg = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lblPeriodoIVA = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblTipoDoc = New System.Windows.Forms.Label()
        Me.FrameNumProg = New System.Windows.Forms.GroupBox()
        Me.mskProgress = New System.Windows.Forms.Label()
        Me.txtTypeDoc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FrameDataIVA = New System.Windows.Forms.GroupBox()
        Me.txtDataIVA = New mrTextbox.mrTextbox()
        Me.lblIVA = New System.Windows.Forms.Label()
        Me.SSTabExtra = New System.Windows.Forms.TabControl()
        Me._SSTabExtra_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.frameContoIVA = New System.Windows.Forms.GroupBox()
        Me.txtCodiceIVA = New mrTextbox.mrTextbox()
        Me.txtDescrizioneIVA = New mrTextbox.mrTextbox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblTotImposta = New System.Windows.Forms.Label()
        Me.lblTotProg = New System.Windows.Forms.Label()
        Me.lblTotImponibile = New System.Windows.Forms.Label()
        Me._SSTabExtra_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame8 = New System.Windows.Forms.Panel()
        Me.chkRatei = New System.Windows.Forms.CheckBox()
        Me.frameRatei = New System.Windows.Forms.GroupBox()
        Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView()
        Me.lblHelpRateo = New System.Windows.Forms.Label()
        Me.frameSalva = New System.Windows.Forms.GroupBox()
        Me.FrameLato = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.frameElenchi = New System.Windows.Forms.GroupBox()
        Me.txtAnnoFatRif = New mrTextbox.mrTextbox()
        Me.lable13 = New System.Windows.Forms.Label()
        Me.FrameProtIVA = New System.Windows.Forms.GroupBox()
        Me.lblProt = New System.Windows.Forms.Label()
        Me.lblProtIVA = New System.Windows.Forms.Label()
        Me.lblRegIVA = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.LabelMESSAGGIO = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.frameAvantiDietro = New System.Windows.Forms.GroupBox()
        Me.btnPrecNum = New System.Windows.Forms.Button()
        Me.btnNextNum = New System.Windows.Forms.Button()
        Me.LabelMaxLimite = New System.Windows.Forms.Label()
        Me.frameTotFattura.SuspendLayout()
        Me.frameAllegati.SuspendLayout()
        Me.frameClifornitore.SuspendLayout()
        Me.FrameData.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.FrameNumProg.SuspendLayout()
        Me.FrameDataIVA.SuspendLayout()
        Me.SSTabExtra.SuspendLayout()
        Me._SSTabExtra_TabPage0.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameContoIVA.SuspendLayout()
        Me._SSTabExtra_TabPage1.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.frameRatei.SuspendLayout()
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameSalva.SuspendLayout()
        Me.FrameLato.SuspendLayout()
        Me.frameElenchi.SuspendLayout()
        Me.FrameProtIVA.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.frameAvantiDietro.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdShowFTE
        '
        Me.cmdShowFTE.BackColor = System.Drawing.Color.White
        Me.cmdShowFTE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowFTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowFTE.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowFTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowFTE.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(478730)), System.Drawing.Image)
        Me.cmdShowFTE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdShowFTE.Location = New System.Drawing.Point(61, 11)
        Me.cmdShowFTE.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdShowFTE.Name = Resources2.StringTable.GetString2(478766)
        Me.cmdShowFTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowFTE.Size = New System.Drawing.Size(112, 44)
        Me.cmdShowFTE.TabIndex = 232
        Me.cmdShowFTE.TabStop = False
        Me.cmdShowFTE.Text = Resources2.StringTable.GetString2(509130)
        Me.cmdShowFTE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdShowFTE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHint.SetToolTip(Me.cmdShowFTE, Resources2.StringTable.GetString2(478842))
        Me.cmdShowFTE.UseVisualStyleBackColor = False
        Me.cmdShowFTE.Visible = False
        '
        'cmdEraseAllegato
        '
        Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
        Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEraseAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEraseAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79552)), System.Drawing.Image)
        Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdEraseAllegato.Location = New System.Drawing.Point(10, 108)
        Me.cmdEraseAllegato.Name = Resources2.StringTable.GetString2(79600)
        Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEraseAllegato.Size = New System.Drawing.Size(59, 45)
        Me.cmdEraseAllegato.TabIndex = 26
        Me.cmdEraseAllegato.TabStop = False
        Me.cmdEraseAllegato.Text = Resources2.StringTable.GetString2(314646)
        Me.cmdEraseAllegato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdEraseAllegato, Resources2.StringTable.GetString2(478906))
        Me.cmdEraseAllegato.UseVisualStyleBackColor = False
        '
        'cmdShowAllegato
        '
        Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
        Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79472)), System.Drawing.Image)
        Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdShowAllegato.Location = New System.Drawing.Point(10, 62)
        Me.cmdShowAllegato.Name = Resources2.StringTable.GetString2(79518)
        Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowAllegato.Size = New System.Drawing.Size(59, 45)
        Me.cmdShowAllegato.TabIndex = 25
        Me.cmdShowAllegato.TabStop = False
        Me.cmdShowAllegato.Text = Resources2.StringTable.GetString2(314630)
        Me.cmdShowAllegato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdShowAllegato, Resources2.StringTable.GetString2(479024))
        Me.cmdShowAllegato.UseVisualStyleBackColor = False
        '
        'cmdAllegaIns
        '
        Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
        Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAllegaIns.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllegaIns.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79404)), System.Drawing.Image)
        Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAllegaIns.Location = New System.Drawing.Point(10, 16)
        Me.cmdAllegaIns.Name = Resources2.StringTable.GetString2(79444)
        Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllegaIns.Size = New System.Drawing.Size(59, 45)
        Me.cmdAllegaIns.TabIndex = 24
        Me.cmdAllegaIns.TabStop = False
        Me.cmdAllegaIns.Text = Resources2.StringTable.GetString2(42082)
        Me.cmdAllegaIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdAllegaIns, Resources2.StringTable.GetString2(479108))
        Me.cmdAllegaIns.UseVisualStyleBackColor = False
        '
        'cmdNewCliente
        '
        Me.cmdNewCliente.BackColor = System.Drawing.Color.White
        Me.cmdNewCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewCliente.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(27080)), System.Drawing.Image)
        Me.cmdNewCliente.Location = New System.Drawing.Point(12, 14)
        Me.cmdNewCliente.Name = Resources2.StringTable.GetString2(27122)
        Me.cmdNewCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewCliente.Size = New System.Drawing.Size(25, 25)
        Me.cmdNewCliente.TabIndex = 215
        Me.cmdNewCliente.TabStop = False
        Me.cmdNewCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdNewCliente, Resources2.StringTable.GetString2(509172))
        Me.cmdNewCliente.UseVisualStyleBackColor = False
        '
        'cmdAddRecord
        '
        Me.cmdAddRecord.BackColor = System.Drawing.Color.White
        Me.cmdAddRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddRecord.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddRecord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddRecord.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(314664)), System.Drawing.Image)
        Me.cmdAddRecord.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAddRecord.Location = New System.Drawing.Point(147, 10)
        Me.cmdAddRecord.Name = Resources2.StringTable.GetString2(314704)
        Me.cmdAddRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddRecord.Size = New System.Drawing.Size(44, 39)
        Me.cmdAddRecord.TabIndex = 232
        Me.cmdAddRecord.TabStop = False
        Me.cmdAddRecord.Text = Resources2.StringTable.GetString2(387564)
        Me.cmdAddRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdAddRecord, Resources2.StringTable.GetString2(479304))
        Me.cmdAddRecord.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOK.Location = New System.Drawing.Point(175, 11)
        Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(64, 44)
        Me.cmdOK.TabIndex = 501
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancel.Location = New System.Drawing.Point(5, 11)
        Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(53, 44)
        Me.cmdCancel.TabIndex = 502
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = Resources2.StringTable.GetString2(49088)
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancella.Location = New System.Drawing.Point(241, 11)
        Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(51, 44)
        Me.cmdCancella.TabIndex = 503
        Me.cmdCancella.TabStop = False
        Me.cmdCancella.Text = Resources2.StringTable.GetString2(32246)
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipHint.SetToolTip(Me.cmdCancella, Resources2.StringTable.GetString2(49470))
        Me.cmdCancella.UseVisualStyleBackColor = False
        Me.cmdCancella.Visible = False
        '
        'cmdIOSS
        '
        Me.cmdIOSS.BackColor = System.Drawing.Color.White
        Me.cmdIOSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIOSS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIOSS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIOSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIOSS.Location = New System.Drawing.Point(575, 14)
        Me.cmdIOSS.Name = Resources2.StringTable.GetString2(82710)
        Me.cmdIOSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIOSS.Size = New System.Drawing.Size(73, 34)
        Me.cmdIOSS.TabIndex = 236
        Me.cmdIOSS.TabStop = False
        Me.cmdIOSS.Text = Resources2.StringTable.GetString2(509238)
        Me.ToolTipHint.SetToolTip(Me.cmdIOSS, Resources2.StringTable.GetString2(49470))
        Me.cmdIOSS.UseVisualStyleBackColor = False
        Me.cmdIOSS.Visible = False
        '
        'cmdExtra
        '
        Me.cmdExtra.BackColor = System.Drawing.Color.White
        Me.cmdExtra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExtra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExtra.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExtra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExtra.Location = New System.Drawing.Point(652, 14)
        Me.cmdExtra.Name = Resources2.StringTable.GetString2(509300)
        Me.cmdExtra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExtra.Size = New System.Drawing.Size(56, 34)
        Me.cmdExtra.TabIndex = 235
        Me.cmdExtra.TabStop = False
        Me.cmdExtra.Text = Resources2.StringTable.GetString2(509320)
        Me.ToolTipHint.SetToolTip(Me.cmdExtra, Resources2.StringTable.GetString2(49470))
        Me.cmdExtra.UseVisualStyleBackColor = False
        '
        'cmdAnnotazioni
        '
        Me.cmdAnnotazioni.BackColor = System.Drawing.Color.White
        Me.cmdAnnotazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnotazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnotazioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnotazioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnotazioni.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(480264)), System.Drawing.Image)
        Me.cmdAnnotazioni.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnotazioni.Location = New System.Drawing.Point(10, 173)
        Me.cmdAnnotazioni.Name = Resources2.StringTable.GetString2(480308)
        Me.cmdAnnotazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnotazioni.Size = New System.Drawing.Size(59, 59)
        Me.cmdAnnotazioni.TabIndex = 231
        Me.cmdAnnotazioni.TabStop = False
        Me.cmdAnnotazioni.Text = Resources2.StringTable.GetString2(480340)
        Me.cmdAnnotazioni.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAnnotazioni.UseVisualStyleBackColor = False
        '
        'frameTotFattura
        '
        Me.frameTotFattura.BackColor = System.Drawing.Color.Transparent
        Me.frameTotFattura.Controls.Add(Me.chkSplitPayment)
        Me.frameTotFattura.Controls.Add(Me.mskDeskOp)
        Me.frameTotFattura.Controls.Add(Me.chkIVADifferita)
        Me.frameTotFattura.Controls.Add(Me.mskTotFattura)
        Me.frameTotFattura.Controls.Add(Me.mskNumFT)
        Me.frameTotFattura.Controls.Add(Me.txtRitAcconto)
        Me.frameTotFattura.Controls.Add(Me.txtAltreRitenute)
        Me.frameTotFattura.Controls.Add(Me.txtCompensoRitAccto)
        Me.frameTotFattura.Controls.Add(Me.lblCompensoRitAccto)
        Me.frameTotFattura.Controls.Add(Me.lblAltreRitenute)
        Me.frameTotFattura.Controls.Add(Me.lblRitAcconto)
        Me.frameTotFattura.Controls.Add(Me.lblNFat)
        Me.frameTotFattura.Controls.Add(Me.Label6)
        Me.frameTotFattura.Controls.Add(Me.lblTotale)
        Me.frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTotFattura.Location = New System.Drawing.Point(76, 145)
        Me.frameTotFattura.Name = Resources2.StringTable.GetString2(27566)
        Me.frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTotFattura.Size = New System.Drawing.Size(931, 80)
        Me.frameTotFattura.TabIndex = 6
        Me.frameTotFattura.TabStop = False
        '
        'chkSplitPayment
        '
        Me.chkSplitPayment.BackColor = System.Drawing.Color.Transparent
        Me.chkSplitPayment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSplitPayment.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSplitPayment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSplitPayment.Location = New System.Drawing.Point(690, 10)
        Me.chkSplitPayment.Name = Resources2.StringTable.GetString2(73320)
        Me.chkSplitPayment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSplitPayment.Size = New System.Drawing.Size(225, 17)
        Me.chkSplitPayment.TabIndex = 236
        Me.chkSplitPayment.TabStop = False
        Me.chkSplitPayment.Text = Resources2.StringTable.GetString2(82180)
        Me.chkSplitPayment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSplitPayment.UseVisualStyleBackColor = False
        '
        'mskDeskOp
        '
        Me.mskDeskOp.AllowEmptyDateTextValue = False
        Me.mskDeskOp.AllowNegative = False
        Me.mskDeskOp.AutoTab = False
        Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
        Me.mskDeskOp.BP = False
        Me.mskDeskOp.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskDeskOp.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskDeskOp.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskDeskOp.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskDeskOp.CtlEnabled = True
        Me.mskDeskOp.DecimalPlaces = 0
        Me.mskDeskOp.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskDeskOp.Enabled = False
        Me.mskDeskOp.ErrorBeep = False
        Me.mskDeskOp.Flash = False
        Me.mskDeskOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.writable
        Me.mskDeskOp.IsTextToBeSelected = False
        Me.mskDeskOp.Location = New System.Drawing.Point(258, 11)
        Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MaxLength = 50
        Me.mskDeskOp.MaxNumber = 0
        Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MinNumber = 0
        Me.mskDeskOp.mrAlignment = 0
        Me.mskDeskOp.mrAppearance = 0
        Me.mskDeskOp.mrBorderStyle = 2
        Me.mskDeskOp.mrTextType = 0
        Me.mskDeskOp.Name = Resources2.StringTable.GetString2(315730)
        Me.mskDeskOp.NegativeAllowed = False
        Me.mskDeskOp.NumericEmptyIsNotZero = False
        Me.mskDeskOp.Range = False
        Me.mskDeskOp.RangeMax = 0R
        Me.mskDeskOp.RangeMin = 0R
        Me.mskDeskOp.ReadOnly = True
        Me.mskDeskOp.ShortcutsEnabled = False
        Me.mskDeskOp.ShowCalendar = False
        Me.mskDeskOp.Size = New System.Drawing.Size(430, 22)
        Me.mskDeskOp.TabIndex = 8
        Me.mskDeskOp.TabStop = False
        Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.mskDeskOp.ValidCharaters = ""
        Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 45, 6, 900)
        Me.mskDeskOp.WhatType = 0
        '
        'chkIVADifferita
        '
        Me.chkIVADifferita.BackColor = System.Drawing.Color.Transparent
        Me.chkIVADifferita.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIVADifferita.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIVADifferita.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIVADifferita.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIVADifferita.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIVADifferita.Location = New System.Drawing.Point(715, 29)
        Me.chkIVADifferita.Name = Resources2.StringTable.GetString2(494806)
        Me.chkIVADifferita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIVADifferita.Size = New System.Drawing.Size(200, 18)
        Me.chkIVADifferita.TabIndex = 213
        Me.chkIVADifferita.TabStop = False
        Me.chkIVADifferita.Text = Resources2.StringTable.GetString2(480400)
        Me.chkIVADifferita.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIVADifferita.UseVisualStyleBackColor = False
        '
        'mskTotFattura
        '
        Me.mskTotFattura.AllowEmptyDateTextValue = False
        Me.mskTotFattura.AllowNegative = True
        Me.mskTotFattura.AutoTab = False
        Me.mskTotFattura.BorderColor = System.Drawing.Color.Black
        Me.mskTotFattura.BP = False
        Me.mskTotFattura.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskTotFattura.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskTotFattura.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskTotFattura.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskTotFattura.CtlEnabled = True
        Me.mskTotFattura.DecimalPlaces = 2
        Me.mskTotFattura.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskTotFattura.ErrorBeep = False
        Me.mskTotFattura.Flash = False
        Me.mskTotFattura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTotFattura.InputType = mrTextbox.mrTextbox._IType.moneyPositive
        Me.mskTotFattura.IsTextToBeSelected = True
        Me.mskTotFattura.Location = New System.Drawing.Point(796, 47)
        Me.mskTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskTotFattura.MaxLength = 50
        Me.mskTotFattura.MaxNumber = 0
        Me.mskTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskTotFattura.MinNumber = 0
        Me.mskTotFattura.mrAlignment = 0
        Me.mskTotFattura.mrAppearance = 0
        Me.mskTotFattura.mrBorderStyle = 2
        Me.mskTotFattura.mrTextType = 1
        Me.mskTotFattura.Name = Resources2.StringTable.GetString2(480448)
        Me.mskTotFattura.NegativeAllowed = True
        Me.mskTotFattura.NumericEmptyIsNotZero = False
        Me.mskTotFattura.Range = False
        Me.mskTotFattura.RangeMax = 0R
        Me.mskTotFattura.RangeMin = 0R
        Me.mskTotFattura.ShortcutsEnabled = False
        Me.mskTotFattura.ShowCalendar = False
        Me.mskTotFattura.Size = New System.Drawing.Size(120, 25)
        Me.mskTotFattura.TabIndex = 13
        Me.mskTotFattura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.mskTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.none2
        Me.mskTotFattura.ValidCharaters = ""
        Me.mskTotFattura.Value = New Date(2024, 7, 10, 17, 45, 6, 910)
        Me.mskTotFattura.WhatType = 1
        '
        'mskNumFT
        '
        Me.mskNumFT.AllowEmptyDateTextValue = False
        Me.mskNumFT.AllowNegative = False
        Me.mskNumFT.AutoTab = False
        Me.mskNumFT.BorderColor = System.Drawing.Color.Black
        Me.mskNumFT.BP = False
        Me.mskNumFT.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskNumFT.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskNumFT.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskNumFT.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskNumFT.CtlEnabled = True
        Me.mskNumFT.DecimalPlaces = 0
        Me.mskNumFT.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskNumFT.ErrorBeep = False
        Me.mskNumFT.Flash = False
        Me.mskNumFT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumFT.InputType = mrTextbox.mrTextbox._IType.writable
        Me.mskNumFT.IsTextToBeSelected = True
        Me.mskNumFT.Location = New System.Drawing.Point(82, 11)
        Me.mskNumFT.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskNumFT.MaxLength = 50
        Me.mskNumFT.MaxNumber = 0
        Me.mskNumFT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskNumFT.MinNumber = 0
        Me.mskNumFT.mrAlignment = 0
        Me.mskNumFT.mrAppearance = 0
        Me.mskNumFT.mrBorderStyle = 2
        Me.mskNumFT.mrTextType = 0
        Me.mskNumFT.Name = Resources2.StringTable.GetString2(480478)
        Me.mskNumFT.NegativeAllowed = False
        Me.mskNumFT.NumericEmptyIsNotZero = False
        Me.mskNumFT.Range = False
        Me.mskNumFT.RangeMax = 0R
        Me.mskNumFT.RangeMin = 0R
        Me.mskNumFT.ShortcutsEnabled = False
        Me.mskNumFT.ShowCalendar = False
        Me.mskNumFT.Size = New System.Drawing.Size(103, 22)
        Me.mskNumFT.TabIndex = 6
        Me.mskNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.mskNumFT.ValidCharaters = ""
        Me.mskNumFT.Value = New Date(2024, 7, 10, 17, 45, 6, 915)
        Me.mskNumFT.WhatType = 0
        '
        'txtRitAcconto
        '
        Me.txtRitAcconto.AllowEmptyDateTextValue = False
        Me.txtRitAcconto.AllowNegative = False
        Me.txtRitAcconto.AutoTab = False
        Me.txtRitAcconto.BorderColor = System.Drawing.Color.Black
        Me.txtRitAcconto.BP = False
        Me.txtRitAcconto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtRitAcconto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtRitAcconto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtRitAcconto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtRitAcconto.CtlEnabled = True
        Me.txtRitAcconto.DecimalPlaces = 0
        Me.txtRitAcconto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtRitAcconto.ErrorBeep = False
        Me.txtRitAcconto.Flash = False
        Me.txtRitAcconto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRitAcconto.InputType = mrTextbox.mrTextbox._IType.writable
        Me.txtRitAcconto.IsTextToBeSelected = True
        Me.txtRitAcconto.Location = New System.Drawing.Point(250, 47)
        Me.txtRitAcconto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRitAcconto.MaxLength = 50
        Me.txtRitAcconto.MaxNumber = 0
        Me.txtRitAcconto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRitAcconto.MinNumber = 0
        Me.txtRitAcconto.mrAlignment = 0
        Me.txtRitAcconto.mrAppearance = 0
        Me.txtRitAcconto.mrBorderStyle = 2
        Me.txtRitAcconto.mrTextType = 0
        Me.txtRitAcconto.Name = Resources2.StringTable.GetString2(480498)
        Me.txtRitAcconto.NegativeAllowed = False
        Me.txtRitAcconto.NumericEmptyIsNotZero = False
        Me.txtRitAcconto.Range = False
        Me.txtRitAcconto.RangeMax = 0R
        Me.txtRitAcconto.RangeMin = 0R
        Me.txtRitAcconto.ShortcutsEnabled = False
        Me.txtRitAcconto.ShowCalendar = False
        Me.txtRitAcconto.Size = New System.Drawing.Size(92, 25)
        Me.txtRitAcconto.TabIndex = 11
        Me.txtRitAcconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRitAcconto.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtRitAcconto.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtRitAcconto.ValidCharaters = ""
        Me.txtRitAcconto.Value = New Date(2024, 7, 10, 17, 45, 6, 921)
        Me.txtRitAcconto.Visible = False
        Me.txtRitAcconto.WhatType = 0
        '
        'txtAltreRitenute
        '
        Me.txtAltreRitenute.AllowEmptyDateTextValue = False
        Me.txtAltreRitenute.AllowNegative = False
        Me.txtAltreRitenute.AutoTab = False
        Me.txtAltreRitenute.BorderColor = System.Drawing.Color.Black
        Me.txtAltreRitenute.BP = False
        Me.txtAltreRitenute.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtAltreRitenute.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtAltreRitenute.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtAltreRitenute.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtAltreRitenute.CtlEnabled = True
        Me.txtAltreRitenute.DecimalPlaces = 0
        Me.txtAltreRitenute.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtAltreRitenute.ErrorBeep = False
        Me.txtAltreRitenute.Flash = False
        Me.txtAltreRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltreRitenute.InputType = mrTextbox.mrTextbox._IType.writable
        Me.txtAltreRitenute.IsTextToBeSelected = True
        Me.txtAltreRitenute.Location = New System.Drawing.Point(441, 47)
        Me.txtAltreRitenute.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAltreRitenute.MaxLength = 50
        Me.txtAltreRitenute.MaxNumber = 0
        Me.txtAltreRitenute.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAltreRitenute.MinNumber = 0
        Me.txtAltreRitenute.mrAlignment = 0
        Me.txtAltreRitenute.mrAppearance = 0
        Me.txtAltreRitenute.mrBorderStyle = 2
        Me.txtAltreRitenute.mrTextType = 0
        Me.txtAltreRitenute.Name = Resources2.StringTable.GetString2(480528)
        Me.txtAltreRitenute.NegativeAllowed = False
        Me.txtAltreRitenute.NumericEmptyIsNotZero = False
        Me.txtAltreRitenute.Range = False
        Me.txtAltreRitenute.RangeMax = 0R
        Me.txtAltreRitenute.RangeMin = 0R
        Me.txtAltreRitenute.ShortcutsEnabled = False
        Me.txtAltreRitenute.ShowCalendar = False
        Me.txtAltreRitenute.Size = New System.Drawing.Size(84, 25)
        Me.txtAltreRitenute.TabIndex = 12
        Me.txtAltreRitenute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAltreRitenute.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtAltreRitenute.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtAltreRitenute.ValidCharaters = ""
        Me.txtAltreRitenute.Value = New Date(2024, 7, 10, 17, 45, 6, 926)
        Me.txtAltreRitenute.Visible = False
        Me.txtAltreRitenute.WhatType = 0
        '
        'txtCompensoRitAccto
        '
        Me.txtCompensoRitAccto.AllowEmptyDateTextValue = False
        Me.txtCompensoRitAccto.AllowNegative = False
        Me.txtCompensoRitAccto.AutoTab = False
        Me.txtCompensoRitAccto.BorderColor = System.Drawing.Color.Black
        Me.txtCompensoRitAccto.BP = False
        Me.txtCompensoRitAccto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCompensoRitAccto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCompensoRitAccto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCompensoRitAccto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCompensoRitAccto.CtlEnabled = True
        Me.txtCompensoRitAccto.DecimalPlaces = 0
        Me.txtCompensoRitAccto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCompensoRitAccto.ErrorBeep = False
        Me.txtCompensoRitAccto.Flash = False
        Me.txtCompensoRitAccto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompensoRitAccto.InputType = mrTextbox.mrTextbox._IType.writable
        Me.txtCompensoRitAccto.IsTextToBeSelected = True
        Me.txtCompensoRitAccto.Location = New System.Drawing.Point(86, 47)
        Me.txtCompensoRitAccto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCompensoRitAccto.MaxLength = 50
        Me.txtCompensoRitAccto.MaxNumber = 0
        Me.txtCompensoRitAccto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCompensoRitAccto.MinNumber = 0
        Me.txtCompensoRitAccto.mrAlignment = 0
        Me.txtCompensoRitAccto.mrAppearance = 0
        Me.txtCompensoRitAccto.mrBorderStyle = 2
        Me.txtCompensoRitAccto.mrTextType = 0
        Me.txtCompensoRitAccto.Name = Resources2.StringTable.GetString2(509354)
        Me.txtCompensoRitAccto.NegativeAllowed = False
        Me.txtCompensoRitAccto.NumericEmptyIsNotZero = False
        Me.txtCompensoRitAccto.Range = False
        Me.txtCompensoRitAccto.RangeMax = 0R
        Me.txtCompensoRitAccto.RangeMin = 0R
        Me.txtCompensoRitAccto.ShortcutsEnabled = False
        Me.txtCompensoRitAccto.ShowCalendar = False
        Me.txtCompensoRitAccto.Size = New System.Drawing.Size(90, 25)
        Me.txtCompensoRitAccto.TabIndex = 10
        Me.txtCompensoRitAccto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCompensoRitAccto.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtCompensoRitAccto.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtCompensoRitAccto.ValidCharaters = ""
        Me.txtCompensoRitAccto.Value = New Date(2024, 7, 10, 17, 45, 6, 944)
        Me.txtCompensoRitAccto.Visible = False
        Me.txtCompensoRitAccto.WhatType = 0
        '
        'lblCompensoRitAccto
        '
        Me.lblCompensoRitAccto.BackColor = System.Drawing.Color.Transparent
        Me.lblCompensoRitAccto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompensoRitAccto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompensoRitAccto.ForeColor = System.Drawing.Color.Black
        Me.lblCompensoRitAccto.Location = New System.Drawing.Point(4, 45)
        Me.lblCompensoRitAccto.Name = Resources2.StringTable.GetString2(509396)
        Me.lblCompensoRitAccto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompensoRitAccto.Size = New System.Drawing.Size(79, 29)
        Me.lblCompensoRitAccto.TabIndex = 234
        Me.lblCompensoRitAccto.Text = Resources2.StringTable.GetString2(480634)
        Me.lblCompensoRitAccto.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCompensoRitAccto.Visible = False
        '
        'lblAltreRitenute
        '
        Me.lblAltreRitenute.BackColor = System.Drawing.Color.Transparent
        Me.lblAltreRitenute.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAltreRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAltreRitenute.ForeColor = System.Drawing.Color.Black
        Me.lblAltreRitenute.Location = New System.Drawing.Point(348, 45)
        Me.lblAltreRitenute.Name = Resources2.StringTable.GetString2(480688)
        Me.lblAltreRitenute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAltreRitenute.Size = New System.Drawing.Size(90, 26)
        Me.lblAltreRitenute.TabIndex = 209
        Me.lblAltreRitenute.Text = Resources2.StringTable.GetString2(480724)
        Me.lblAltreRitenute.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAltreRitenute.Visible = False
        '
        'lblRitAcconto
        '
        Me.lblRitAcconto.BackColor = System.Drawing.Color.Transparent
        Me.lblRitAcconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRitAcconto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRitAcconto.ForeColor = System.Drawing.Color.Black
        Me.lblRitAcconto.Location = New System.Drawing.Point(184, 45)
        Me.lblRitAcconto.Name = Resources2.StringTable.GetString2(480784)
        Me.lblRitAcconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRitAcconto.Size = New System.Drawing.Size(64, 28)
        Me.lblRitAcconto.TabIndex = 106
        Me.lblRitAcconto.Text = Resources2.StringTable.GetString2(480814)
        Me.lblRitAcconto.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblRitAcconto.Visible = False
        '
        'lblNFat
        '
        Me.lblNFat.BackColor = System.Drawing.Color.Transparent
        Me.lblNFat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNFat.ForeColor = System.Drawing.Color.Black
        Me.lblNFat.Location = New System.Drawing.Point(8, 16)
        Me.lblNFat.Name = Resources2.StringTable.GetString2(480856)
        Me.lblNFat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNFat.Size = New System.Drawing.Size(74, 17)
        Me.lblNFat.TabIndex = 91
        Me.lblNFat.Text = Resources2.StringTable.GetString2(480874)
        Me.lblNFat.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(188, 16)
        Me.Label6.Name = Resources2.StringTable.GetString2(48020)
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(71, 17)
        Me.Label6.TabIndex = 90
        Me.Label6.Text = Resources2.StringTable.GetString2(232066)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotale
        '
        Me.lblTotale.BackColor = System.Drawing.Color.Transparent
        Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.Black
        Me.lblTotale.Location = New System.Drawing.Point(712, 55)
        Me.lblTotale.Name = Resources2.StringTable.GetString2(27804)
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(81, 17)
        Me.lblTotale.TabIndex = 89
        Me.lblTotale.Text = Resources2.StringTable.GetString2(27826)
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CeeLabel
        '
        Me.CeeLabel.BackColor = System.Drawing.Color.Transparent
        Me.CeeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CeeLabel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CeeLabel.ForeColor = System.Drawing.Color.Black
        Me.CeeLabel.Location = New System.Drawing.Point(712, 21)
        Me.CeeLabel.Name = Resources2.StringTable.GetString2(27268)
        Me.CeeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CeeLabel.Size = New System.Drawing.Size(114, 26)
        Me.CeeLabel.TabIndex = 95
        Me.CeeLabel.Text = Resources2.StringTable.GetString2(27284)
        Me.CeeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CeeMask
        '
        Me.CeeMask.AllowEmptyDateTextValue = False
        Me.CeeMask.AllowNegative = False
        Me.CeeMask.AutoTab = True
        Me.CeeMask.BorderColor = System.Drawing.Color.Black
        Me.CeeMask.BP = False
        Me.CeeMask.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CeeMask.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.CeeMask.CMcut = Resources2.StringTable.GetString2(17832)
        Me.CeeMask.CMdel = Resources2.StringTable.GetString2(17842)
        Me.CeeMask.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.CeeMask.CtlEnabled = True
        Me.CeeMask.DecimalPlaces = 0
        Me.CeeMask.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.CeeMask.ErrorBeep = False
        Me.CeeMask.Flash = False
        Me.CeeMask.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CeeMask.InputType = mrTextbox.mrTextbox._IType.writable
        Me.CeeMask.IsTextToBeSelected = False
        Me.CeeMask.Location = New System.Drawing.Point(832, 23)
        Me.CeeMask.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.CeeMask.MaxLength = 1
        Me.CeeMask.MaxNumber = 0
        Me.CeeMask.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.CeeMask.MinNumber = 0
        Me.CeeMask.mrAlignment = 0
        Me.CeeMask.mrAppearance = 0
        Me.CeeMask.mrBorderStyle = 2
        Me.CeeMask.mrTextType = 0
        Me.CeeMask.Name = Resources2.StringTable.GetString2(27252)
        Me.CeeMask.NegativeAllowed = False
        Me.CeeMask.NumericEmptyIsNotZero = False
        Me.CeeMask.Range = False
        Me.CeeMask.RangeMax = 0R
        Me.CeeMask.RangeMin = 0R
        Me.CeeMask.ShortcutsEnabled = False
        Me.CeeMask.ShowCalendar = False
        Me.CeeMask.Size = New System.Drawing.Size(17, 22)
        Me.CeeMask.TabIndex = 5
        Me.CeeMask.TabStop = False
        Me.CeeMask.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.CeeMask.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.CeeMask.ValidCharaters = ""
        Me.CeeMask.Value = New Date(2024, 7, 10, 17, 45, 6, 963)
        Me.CeeMask.WhatType = 0
        '
        'frameAllegati
        '
        Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
        Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
        Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
        Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
        Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAllegati.Location = New System.Drawing.Point(-1, 217)
        Me.frameAllegati.Name = Resources2.StringTable.GetString2(82346)
        Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAllegati.Size = New System.Drawing.Size(75, 157)
        Me.frameAllegati.TabIndex = 23
        Me.frameAllegati.TabStop = False
        Me.frameAllegati.Text = Resources2.StringTable.GetString2(82376)
        '
        'frameClifornitore
        '
        Me.frameClifornitore.BackColor = System.Drawing.Color.Transparent
        Me.frameClifornitore.Controls.Add(Me.CeeLabel)
        Me.frameClifornitore.Controls.Add(Me.lblPartitaIVA)
        Me.frameClifornitore.Controls.Add(Me.lblPrecFT)
        Me.frameClifornitore.Controls.Add(Me.cmdIOSS)
        Me.frameClifornitore.Controls.Add(Me.cmdExtra)
        Me.frameClifornitore.Controls.Add(Me.cmdNewCliente)
        Me.frameClifornitore.Controls.Add(Me.CeeMask)
        Me.frameClifornitore.Controls.Add(Me.mskDeskConto)
        Me.frameClifornitore.Controls.Add(Me.mskConto)
        Me.frameClifornitore.Controls.Add(Me.lblConto)
        Me.frameClifornitore.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameClifornitore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.frameClifornitore.Location = New System.Drawing.Point(77, 95)
        Me.frameClifornitore.Name = Resources2.StringTable.GetString2(57954)
        Me.frameClifornitore.Padding = New System.Windows.Forms.Padding(0)
        Me.frameClifornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameClifornitore.Size = New System.Drawing.Size(856, 58)
        Me.frameClifornitore.TabIndex = 4
        Me.frameClifornitore.TabStop = False
        Me.frameClifornitore.Text = Resources2.StringTable.GetString2(191476)
        '
        'lblPartitaIVA
        '
        Me.lblPartitaIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPartitaIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPartitaIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartitaIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPartitaIVA.Location = New System.Drawing.Point(264, 40)
        Me.lblPartitaIVA.Name = Resources2.StringTable.GetString2(480902)
        Me.lblPartitaIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPartitaIVA.Size = New System.Drawing.Size(310, 13)
        Me.lblPartitaIVA.TabIndex = 197
        Me.lblPartitaIVA.Text = Resources2.StringTable.GetString2(27430)
        '
        'lblPrecFT
        '
        Me.lblPrecFT.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecFT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrecFT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecFT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPrecFT.Location = New System.Drawing.Point(4, 41)
        Me.lblPrecFT.Name = Resources2.StringTable.GetString2(480932)
        Me.lblPrecFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrecFT.Size = New System.Drawing.Size(254, 12)
        Me.lblPrecFT.TabIndex = 230
        Me.lblPrecFT.Text = Resources2.StringTable.GetString2(90112)
        '
        'mskDeskConto
        '
        Me.mskDeskConto.AllowEmptyDateTextValue = False
        Me.mskDeskConto.AllowNegative = False
        Me.mskDeskConto.AutoTab = False
        Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
        Me.mskDeskConto.BP = False
        Me.mskDeskConto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskDeskConto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskDeskConto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskDeskConto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskDeskConto.CtlEnabled = True
        Me.mskDeskConto.DecimalPlaces = 0
        Me.mskDeskConto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskDeskConto.Enabled = False
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.writable
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(173, 15)
        Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = 0
        Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MinNumber = 0
        Me.mskDeskConto.mrAlignment = 0
        Me.mskDeskConto.mrAppearance = 0
        Me.mskDeskConto.mrBorderStyle = 2
        Me.mskDeskConto.mrTextType = 0
        Me.mskDeskConto.Name = Resources2.StringTable.GetString2(27224)
        Me.mskDeskConto.NegativeAllowed = False
        Me.mskDeskConto.NumericEmptyIsNotZero = False
        Me.mskDeskConto.Range = False
        Me.mskDeskConto.RangeMax = 0R
        Me.mskDeskConto.RangeMin = 0R
        Me.mskDeskConto.ReadOnly = True
        Me.mskDeskConto.ShortcutsEnabled = False
        Me.mskDeskConto.ShowCalendar = False
        Me.mskDeskConto.Size = New System.Drawing.Size(385, 22)
        Me.mskDeskConto.TabIndex = 78
        Me.mskDeskConto.TabStop = False
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.Value = New Date(2024, 7, 10, 17, 45, 6, 976)
        Me.mskDeskConto.WhatType = 0
        '
        'mskConto
        '
        Me.mskConto.AllowEmptyDateTextValue = False
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskConto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskConto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskConto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.writable
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(99, 15)
        Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MaxLength = 50
        Me.mskConto.MaxNumber = 0
        Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MinNumber = 0
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = 2
        Me.mskConto.mrTextType = 0
        Me.mskConto.Name = Resources2.StringTable.GetString2(203246)
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0R
        Me.mskConto.RangeMin = 0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.ShowCalendar = False
        Me.mskConto.Size = New System.Drawing.Size(68, 22)
        Me.mskConto.TabIndex = 4
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 10, 17, 45, 6, 980)
        Me.mskConto.WhatType = 0
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(39, 18)
        Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(57, 17)
        Me.lblConto.TabIndex = 79
        Me.lblConto.Text = Resources2.StringTable.GetString2(101536)
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameData
        '
        Me.FrameData.BackColor = System.Drawing.Color.Transparent
        Me.FrameData.Controls.Add(Me.mskDataDoc)
        Me.FrameData.Controls.Add(Me.mskDataReg)
        Me.FrameData.Controls.Add(Me.Label3)
        Me.FrameData.Controls.Add(Me.Label4)
        Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameData.Location = New System.Drawing.Point(632, 0)
        Me.FrameData.Name = Resources2.StringTable.GetString2(295410)
        Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameData.Size = New System.Drawing.Size(375, 46)
        Me.FrameData.TabIndex = 80
        Me.FrameData.TabStop = False
        '
        'mskDataDoc
        '
        Me.mskDataDoc.AllowEmptyDateTextValue = False
        Me.mskDataDoc.AllowNegative = False
        Me.mskDataDoc.AutoTab = False
        Me.mskDataDoc.BorderColor = System.Drawing.Color.Black
        Me.mskDataDoc.BP = True
        Me.mskDataDoc.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskDataDoc.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskDataDoc.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskDataDoc.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskDataDoc.CtlEnabled = True
        Me.mskDataDoc.DecimalPlaces = 0
        Me.mskDataDoc.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskDataDoc.ErrorBeep = True
        Me.mskDataDoc.Flash = False
        Me.mskDataDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.data
        Me.mskDataDoc.IsTextToBeSelected = True
        Me.mskDataDoc.Location = New System.Drawing.Point(282, 14)
        Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MaxLength = 10
        Me.mskDataDoc.MaxNumber = 0
        Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MinNumber = 0
        Me.mskDataDoc.mrAlignment = 0
        Me.mskDataDoc.mrAppearance = 0
        Me.mskDataDoc.mrBorderStyle = 2
        Me.mskDataDoc.mrTextType = 2
        Me.mskDataDoc.Name = Resources2.StringTable.GetString2(315016)
        Me.mskDataDoc.NegativeAllowed = False
        Me.mskDataDoc.NumericEmptyIsNotZero = False
        Me.mskDataDoc.Range = False
        Me.mskDataDoc.RangeMax = 0R
        Me.mskDataDoc.RangeMin = 0R
        Me.mskDataDoc.ShortcutsEnabled = False
        Me.mskDataDoc.ShowCalendar = True
        Me.mskDataDoc.Size = New System.Drawing.Size(92, 22)
        Me.mskDataDoc.TabIndex = 1
        Me.mskDataDoc.Text = Resources2.StringTable.GetString2(315040)
        Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.mskDataDoc.ValidCharaters = ""
        Me.mskDataDoc.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.mskDataDoc.WhatType = 2
        '
        'mskDataReg
        '
        Me.mskDataReg.AllowEmptyDateTextValue = False
        Me.mskDataReg.AllowNegative = False
        Me.mskDataReg.AutoTab = False
        Me.mskDataReg.BorderColor = System.Drawing.Color.Black
        Me.mskDataReg.BP = True
        Me.mskDataReg.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskDataReg.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskDataReg.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskDataReg.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskDataReg.CtlEnabled = True
        Me.mskDataReg.DecimalPlaces = 0
        Me.mskDataReg.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskDataReg.ErrorBeep = True
        Me.mskDataReg.Flash = False
        Me.mskDataReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.data
        Me.mskDataReg.IsTextToBeSelected = True
        Me.mskDataReg.Location = New System.Drawing.Point(94, 14)
        Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MaxLength = 10
        Me.mskDataReg.MaxNumber = 0
        Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MinNumber = 0
        Me.mskDataReg.mrAlignment = 0
        Me.mskDataReg.mrAppearance = 0
        Me.mskDataReg.mrBorderStyle = 2
        Me.mskDataReg.mrTextType = 2
        Me.mskDataReg.Name = Resources2.StringTable.GetString2(285560)
        Me.mskDataReg.NegativeAllowed = False
        Me.mskDataReg.NumericEmptyIsNotZero = False
        Me.mskDataReg.Range = False
        Me.mskDataReg.RangeMax = 0R
        Me.mskDataReg.RangeMin = 0R
        Me.mskDataReg.ShortcutsEnabled = False
        Me.mskDataReg.ShowCalendar = True
        Me.mskDataReg.Size = New System.Drawing.Size(92, 22)
        Me.mskDataReg.TabIndex = 0
        Me.mskDataReg.Text = Resources2.StringTable.GetString2(315040)
        Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.mskDataReg.ValidCharaters = ""
        Me.mskDataReg.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.mskDataReg.WhatType = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Label3.Location = New System.Drawing.Point(-1, 17)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(98, 17)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = Resources2.StringTable.GetString2(258342)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Label4.Location = New System.Drawing.Point(185, 17)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(97, 17)
        Me.Label4.TabIndex = 81
        Me.Label4.Text = Resources2.StringTable.GetString2(315064)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.lblPeriodoIVA)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(488, 0)
        Me.Frame5.Name = Resources2.StringTable.GetString2(73950)
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(145, 46)
        Me.Frame5.TabIndex = 98
        Me.Frame5.TabStop = False
        Me.Frame5.Text = Resources2.StringTable.GetString2(480954)
        '
        'lblPeriodoIVA
        '
        Me.lblPeriodoIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodoIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPeriodoIVA.Location = New System.Drawing.Point(8, 19)
        Me.lblPeriodoIVA.Name = Resources2.StringTable.GetString2(480980)
        Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodoIVA.Size = New System.Drawing.Size(132, 17)
        Me.lblPeriodoIVA.TabIndex = 99
        Me.lblPeriodoIVA.Text = Resources2.StringTable.GetString2(421288)
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.Label23)
        Me.Frame2.Controls.Add(Me.lblTipoDoc)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(488, 38)
        Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(256, 66)
        Me.Frame2.TabIndex = 96
        Me.Frame2.TabStop = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(5, 29)
        Me.Label23.Name = Resources2.StringTable.GetString2(41268)
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(244, 27)
        Me.Label23.TabIndex = 219
        Me.Label23.Text = Resources2.StringTable.GetString2(481010)
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipoDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTipoDoc.Location = New System.Drawing.Point(8, 10)
        Me.lblTipoDoc.Name = Resources2.StringTable.GetString2(315098)
        Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipoDoc.Size = New System.Drawing.Size(242, 17)
        Me.lblTipoDoc.TabIndex = 97
        Me.lblTipoDoc.Text = Resources2.StringTable.GetString2(509438)
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameNumProg
        '
        Me.FrameNumProg.BackColor = System.Drawing.Color.Transparent
        Me.FrameNumProg.Controls.Add(Me.cmdAddRecord)
        Me.FrameNumProg.Controls.Add(Me.mskProgress)
        Me.FrameNumProg.Controls.Add(Me.txtTypeDoc)
        Me.FrameNumProg.Controls.Add(Me.Label1)
        Me.FrameNumProg.Controls.Add(Me.Label2)
        Me.FrameNumProg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameNumProg.Location = New System.Drawing.Point(295, 0)
        Me.FrameNumProg.Name = Resources2.StringTable.GetString2(314746)
        Me.FrameNumProg.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameNumProg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameNumProg.Size = New System.Drawing.Size(194, 57)
        Me.FrameNumProg.TabIndex = 71
        Me.FrameNumProg.TabStop = False
        '
        'mskProgress
        '
        Me.mskProgress.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.mskProgress.Location = New System.Drawing.Point(76, 11)
        Me.mskProgress.Name = Resources2.StringTable.GetString2(314990)
        Me.mskProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress.Size = New System.Drawing.Size(69, 17)
        Me.mskProgress.TabIndex = 93
        Me.mskProgress.Text = Resources2.StringTable.GetString2(103462)
        '
        'txtTypeDoc
        '
        Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTypeDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTypeDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtTypeDoc.Location = New System.Drawing.Point(83, 32)
        Me.txtTypeDoc.Name = Resources2.StringTable.GetString2(314966)
        Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTypeDoc.Size = New System.Drawing.Size(57, 17)
        Me.txtTypeDoc.TabIndex = 92
        Me.txtTypeDoc.Text = Resources2.StringTable.GetString2(132828)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(4, 13)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(79, 17)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = Resources2.StringTable.GetString2(314886)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(4, 33)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 16)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = Resources2.StringTable.GetString2(481166)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameDataIVA
        '
        Me.FrameDataIVA.BackColor = System.Drawing.Color.Transparent
        Me.FrameDataIVA.Controls.Add(Me.txtDataIVA)
        Me.FrameDataIVA.Controls.Add(Me.lblIVA)
        Me.FrameDataIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDataIVA.Location = New System.Drawing.Point(743, 39)
        Me.FrameDataIVA.Name = Resources2.StringTable.GetString2(481196)
        Me.FrameDataIVA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDataIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDataIVA.Size = New System.Drawing.Size(264, 64)
        Me.FrameDataIVA.TabIndex = 2
        Me.FrameDataIVA.TabStop = False
        '
        'txtDataIVA
        '
        Me.txtDataIVA.AllowEmptyDateTextValue = False
        Me.txtDataIVA.AllowNegative = False
        Me.txtDataIVA.AutoTab = False
        Me.txtDataIVA.BorderColor = System.Drawing.Color.Black
        Me.txtDataIVA.BP = True
        Me.txtDataIVA.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDataIVA.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDataIVA.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDataIVA.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDataIVA.CtlEnabled = True
        Me.txtDataIVA.DecimalPlaces = 0
        Me.txtDataIVA.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDataIVA.ErrorBeep = True
        Me.txtDataIVA.Flash = False
        Me.txtDataIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataIVA.InputType = mrTextbox.mrTextbox._IType.data
        Me.txtDataIVA.IsTextToBeSelected = True
        Me.txtDataIVA.Location = New System.Drawing.Point(170, 14)
        Me.txtDataIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataIVA.MaxLength = 10
        Me.txtDataIVA.MaxNumber = 0
        Me.txtDataIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataIVA.MinNumber = 0
        Me.txtDataIVA.mrAlignment = 0
        Me.txtDataIVA.mrAppearance = 0
        Me.txtDataIVA.mrBorderStyle = 2
        Me.txtDataIVA.mrTextType = 2
        Me.txtDataIVA.Name = Resources2.StringTable.GetString2(481224)
        Me.txtDataIVA.NegativeAllowed = False
        Me.txtDataIVA.NumericEmptyIsNotZero = False
        Me.txtDataIVA.Range = False
        Me.txtDataIVA.RangeMax = 0R
        Me.txtDataIVA.RangeMin = 0R
        Me.txtDataIVA.ShortcutsEnabled = False
        Me.txtDataIVA.ShowCalendar = True
        Me.txtDataIVA.Size = New System.Drawing.Size(92, 22)
        Me.txtDataIVA.TabIndex = 2
        Me.txtDataIVA.Text = Resources2.StringTable.GetString2(315040)
        Me.txtDataIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtDataIVA.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtDataIVA.ValidCharaters = ""
        Me.txtDataIVA.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.txtDataIVA.WhatType = 2
        '
        'lblIVA
        '
        Me.lblIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVA.ForeColor = System.Drawing.Color.Black
        Me.lblIVA.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblIVA.Location = New System.Drawing.Point(56, 19)
        Me.lblIVA.Name = Resources2.StringTable.GetString2(27860)
        Me.lblIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVA.Size = New System.Drawing.Size(112, 15)
        Me.lblIVA.TabIndex = 94
        Me.lblIVA.Text = Resources2.StringTable.GetString2(481362)
        Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SSTabExtra
        '
        Me.SSTabExtra.Controls.Add(Me._SSTabExtra_TabPage0)
        Me.SSTabExtra.Controls.Add(Me._SSTabExtra_TabPage1)
        Me.SSTabExtra.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabExtra.ItemSize = New System.Drawing.Size(100, 24)
        Me.SSTabExtra.Location = New System.Drawing.Point(76, 227)
        Me.SSTabExtra.Name = Resources2.StringTable.GetString2(481396)
        Me.SSTabExtra.SelectedIndex = 0
        Me.SSTabExtra.Size = New System.Drawing.Size(930, 341)
        Me.SSTabExtra.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SSTabExtra.TabIndex = 14
        Me.SSTabExtra.TabStop = False
        '
        '_SSTabExtra_TabPage0
        '
        Me._SSTabExtra_TabPage0.Controls.Add(Me.FlexConti)
        Me._SSTabExtra_TabPage0.Controls.Add(Me.frameContoIVA)
        Me._SSTabExtra_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._SSTabExtra_TabPage0.Name = Resources2.StringTable.GetString2(481420)
        Me._SSTabExtra_TabPage0.Size = New System.Drawing.Size(922, 309)
        Me._SSTabExtra_TabPage0.TabIndex = 0
        Me._SSTabExtra_TabPage0.Text = Resources2.StringTable.GetString2(481464)
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DateFormat = Resources2.StringTable.GetString2(99166)
        Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle1
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(3, 5)
        Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(917, 256)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 15
        '
        'frameContoIVA
        '
        Me.frameContoIVA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameContoIVA.Controls.Add(Me.txtCodiceIVA)
        Me.frameContoIVA.Controls.Add(Me.txtDescrizioneIVA)
        Me.frameContoIVA.Controls.Add(Me.Label22)
        Me.frameContoIVA.Controls.Add(Me.lblTotImposta)
        Me.frameContoIVA.Controls.Add(Me.lblTotProg)
        Me.frameContoIVA.Controls.Add(Me.lblTotImponibile)
        Me.frameContoIVA.Location = New System.Drawing.Point(4, 255)
        Me.frameContoIVA.Name = Resources2.StringTable.GetString2(481496)
        Me.frameContoIVA.Size = New System.Drawing.Size(900, 47)
        Me.frameContoIVA.TabIndex = 20
        Me.frameContoIVA.TabStop = False
        '
        'txtCodiceIVA
        '
        Me.txtCodiceIVA.AllowEmptyDateTextValue = False
        Me.txtCodiceIVA.AllowNegative = False
        Me.txtCodiceIVA.AutoTab = False
        Me.txtCodiceIVA.BorderColor = System.Drawing.Color.Black
        Me.txtCodiceIVA.BP = False
        Me.txtCodiceIVA.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodiceIVA.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodiceIVA.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodiceIVA.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodiceIVA.CtlEnabled = True
        Me.txtCodiceIVA.DecimalPlaces = 0
        Me.txtCodiceIVA.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodiceIVA.ErrorBeep = False
        Me.txtCodiceIVA.Flash = False
        Me.txtCodiceIVA.InputType = mrTextbox.mrTextbox._IType.writable
        Me.txtCodiceIVA.IsTextToBeSelected = False
        Me.txtCodiceIVA.Location = New System.Drawing.Point(7, 23)
        Me.txtCodiceIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceIVA.MaxLength = 50
        Me.txtCodiceIVA.MaxNumber = 0
        Me.txtCodiceIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceIVA.MinNumber = 0
        Me.txtCodiceIVA.mrAlignment = 0
        Me.txtCodiceIVA.mrAppearance = 0
        Me.txtCodiceIVA.mrBorderStyle = 2
        Me.txtCodiceIVA.mrTextType = 0
        Me.txtCodiceIVA.Name = Resources2.StringTable.GetString2(481526)
        Me.txtCodiceIVA.NegativeAllowed = False
        Me.txtCodiceIVA.NumericEmptyIsNotZero = False
        Me.txtCodiceIVA.Range = False
        Me.txtCodiceIVA.RangeMax = 0R
        Me.txtCodiceIVA.RangeMin = 0R
        Me.txtCodiceIVA.ShortcutsEnabled = False
        Me.txtCodiceIVA.ShowCalendar = False
        Me.txtCodiceIVA.Size = New System.Drawing.Size(66, 21)
        Me.txtCodiceIVA.TabIndex = 21
        Me.txtCodiceIVA.TabStop = False
        Me.txtCodiceIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtCodiceIVA.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtCodiceIVA.ValidCharaters = ""
        Me.txtCodiceIVA.Value = New Date(2024, 7, 10, 17, 45, 7, 78)
        Me.txtCodiceIVA.WhatType = 0
        '
        'txtDescrizioneIVA
        '
        Me.txtDescrizioneIVA.AllowEmptyDateTextValue = False
        Me.txtDescrizioneIVA.AllowNegative = False
        Me.txtDescrizioneIVA.AutoTab = False
        Me.txtDescrizioneIVA.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneIVA.BP = False
        Me.txtDescrizioneIVA.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDescrizioneIVA.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDescrizioneIVA.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDescrizioneIVA.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDescrizioneIVA.CtlEnabled = True
        Me.txtDescrizioneIVA.DecimalPlaces = 0
        Me.txtDescrizioneIVA.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDescrizioneIVA.Enabled = False
        Me.txtDescrizioneIVA.ErrorBeep = False
        Me.txtDescrizioneIVA.Flash = False
        Me.txtDescrizioneIVA.InputType = mrTextbox.mrTextbox._IType.writable
        Me.txtDescrizioneIVA.IsTextToBeSelected = False
        Me.txtDescrizioneIVA.Location = New System.Drawing.Point(79, 23)
        Me.txtDescrizioneIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneIVA.MaxLength = 50
        Me.txtDescrizioneIVA.MaxNumber = 0
        Me.txtDescrizioneIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneIVA.MinNumber = 0
        Me.txtDescrizioneIVA.mrAlignment = 0
        Me.txtDescrizioneIVA.mrAppearance = 0
        Me.txtDescrizioneIVA.mrBorderStyle = 2
        Me.txtDescrizioneIVA.mrTextType = 0
        Me.txtDescrizioneIVA.Name = Resources2.StringTable.GetString2(481554)
        Me.txtDescrizioneIVA.NegativeAllowed = False
        Me.txtDescrizioneIVA.NumericEmptyIsNotZero = False
        Me.txtDescrizioneIVA.Range = False
        Me.txtDescrizioneIVA.RangeMax = 0R
        Me.txtDescrizioneIVA.RangeMin = 0R
        Me.txtDescrizioneIVA.ShortcutsEnabled = False
        Me.txtDescrizioneIVA.ShowCalendar = False
        Me.txtDescrizioneIVA.Size = New System.Drawing.Size(282, 21)
        Me.txtDescrizioneIVA.TabIndex = 22
        Me.txtDescrizioneIVA.TabStop = False
        Me.txtDescrizioneIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtDescrizioneIVA.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtDescrizioneIVA.ValidCharaters = ""
        Me.txtDescrizioneIVA.Value = New Date(2024, 7, 10, 17, 45, 7, 84)
        Me.txtDescrizioneIVA.WhatType = 0
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(2, 7)
        Me.Label22.Name = Resources2.StringTable.GetString2(41156)
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(72, 14)
        Me.Label22.TabIndex = 221
        Me.Label22.Text = Resources2.StringTable.GetString2(481592)
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotImposta
        '
        Me.lblTotImposta.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotImposta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotImposta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotImposta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotImposta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotImposta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotImposta.Location = New System.Drawing.Point(572, 11)
        Me.lblTotImposta.Name = Resources2.StringTable.GetString2(316416)
        Me.lblTotImposta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotImposta.Size = New System.Drawing.Size(89, 17)
        Me.lblTotImposta.TabIndex = 222
        Me.lblTotImposta.Text = Resources2.StringTable.GetString2(31134)
        Me.lblTotImposta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotProg
        '
        Me.lblTotProg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotProg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotProg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotProg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotProg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotProg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotProg.Location = New System.Drawing.Point(774, 11)
        Me.lblTotProg.Name = Resources2.StringTable.GetString2(481614)
        Me.lblTotProg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotProg.Size = New System.Drawing.Size(110, 17)
        Me.lblTotProg.TabIndex = 224
        Me.lblTotProg.Text = Resources2.StringTable.GetString2(31134)
        Me.lblTotProg.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotImponibile
        '
        Me.lblTotImponibile.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotImponibile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotImponibile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotImponibile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotImponibile.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotImponibile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotImponibile.Location = New System.Drawing.Point(401, 11)
        Me.lblTotImponibile.Name = Resources2.StringTable.GetString2(481638)
        Me.lblTotImponibile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotImponibile.Size = New System.Drawing.Size(105, 17)
        Me.lblTotImponibile.TabIndex = 223
        Me.lblTotImponibile.Text = Resources2.StringTable.GetString2(31134)
        Me.lblTotImponibile.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_SSTabExtra_TabPage1
        '
        Me._SSTabExtra_TabPage1.Controls.Add(Me.Frame8)
        Me._SSTabExtra_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._SSTabExtra_TabPage1.Name = Resources2.StringTable.GetString2(481674)
        Me._SSTabExtra_TabPage1.Size = New System.Drawing.Size(922, 309)
        Me._SSTabExtra_TabPage1.TabIndex = 1
        Me._SSTabExtra_TabPage1.Text = Resources2.StringTable.GetString2(316162)
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.Transparent
        Me.Frame8.Controls.Add(Me.chkRatei)
        Me.Frame8.Controls.Add(Me.frameRatei)
        Me.Frame8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(0, 0)
        Me.Frame8.Name = Resources2.StringTable.GetString2(74580)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(922, 309)
        Me.Frame8.TabIndex = 124
        '
        'chkRatei
        '
        Me.chkRatei.BackColor = System.Drawing.Color.Transparent
        Me.chkRatei.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRatei.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRatei.Location = New System.Drawing.Point(8, 5)
        Me.chkRatei.Name = Resources2.StringTable.GetString2(481718)
        Me.chkRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRatei.Size = New System.Drawing.Size(177, 17)
        Me.chkRatei.TabIndex = 196
        Me.chkRatei.Text = Resources2.StringTable.GetString2(509472)
        Me.chkRatei.UseVisualStyleBackColor = False
        '
        'frameRatei
        '
        Me.frameRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameRatei.BackColor = System.Drawing.Color.Transparent
        Me.frameRatei.Controls.Add(Me.FlexRatei)
        Me.frameRatei.Controls.Add(Me.lblHelpRateo)
        Me.frameRatei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameRatei.Location = New System.Drawing.Point(2, 16)
        Me.frameRatei.Name = Resources2.StringTable.GetString2(316182)
        Me.frameRatei.Padding = New System.Windows.Forms.Padding(0)
        Me.frameRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRatei.Size = New System.Drawing.Size(918, 292)
        Me.frameRatei.TabIndex = 125
        Me.frameRatei.TabStop = False
        '
        'FlexRatei
        '
        Me.FlexRatei.AllowUserToAddRows = False
        Me.FlexRatei.AllowUserToDeleteRows = False
        Me.FlexRatei.AllowUserToResizeColumns = False
        Me.FlexRatei.AllowUserToResizeRows = False
        Me.FlexRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexRatei.CausesValidation = False
        Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexRatei.ClipSeparators = ""
        Me.FlexRatei.ColSel = 0
        Me.FlexRatei.ColumCount = 0
        Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexRatei.DateFormat = Resources2.StringTable.GetString2(99166)
        Me.FlexRatei.DecimalSeparator = Resources2.StringTable.GetString2(584)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexRatei.DefaultCellStyle = DataGridViewCellStyle3
        Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexRatei.EnableHeadersVisualStyles = False
        Me.FlexRatei.ExtendLastCol = False
        Me.FlexRatei.FixedCols = 0
        Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexRatei.IsNewTable = False
        Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexRatei.LeftCol = 0
        Me.FlexRatei.Location = New System.Drawing.Point(3, 12)
        Me.FlexRatei.Name = Resources2.StringTable.GetString2(316272)
        Me.FlexRatei.NextCurrentCol = -1
        Me.FlexRatei.NextCurrentRow = -1
        Me.FlexRatei.OnEnterGoNextCol = True
        Me.FlexRatei.Row = 0
        Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FlexRatei.RowHeadersVisible = False
        Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexRatei.RowSel = 0
        Me.FlexRatei.ScrollTrack = True
        Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexRatei.SetGridStyle = 7
        Me.FlexRatei.ShowCellToolTips = False
        Me.FlexRatei.Size = New System.Drawing.Size(912, 250)
        Me.FlexRatei.StandardTab = True
        Me.FlexRatei.StopPaint = False
        Me.FlexRatei.TabIndex = 208
        '
        'lblHelpRateo
        '
        Me.lblHelpRateo.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpRateo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpRateo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHelpRateo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpRateo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblHelpRateo.Location = New System.Drawing.Point(0, 264)
        Me.lblHelpRateo.Name = Resources2.StringTable.GetString2(316206)
        Me.lblHelpRateo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpRateo.Size = New System.Drawing.Size(918, 28)
        Me.lblHelpRateo.TabIndex = 150
        Me.lblHelpRateo.Text = resources.GetString(Resources2.StringTable.GetString2(316234))
        '
        'frameSalva
        '
        Me.frameSalva.BackColor = System.Drawing.Color.Transparent
        Me.frameSalva.Controls.Add(Me.cmdCancel)
        Me.frameSalva.Controls.Add(Me.cmdShowFTE)
        Me.frameSalva.Controls.Add(Me.cmdCancella)
        Me.frameSalva.Controls.Add(Me.cmdOK)
        Me.frameSalva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSalva.Location = New System.Drawing.Point(0, 0)
        Me.frameSalva.Name = Resources2.StringTable.GetString2(481738)
        Me.frameSalva.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSalva.Size = New System.Drawing.Size(296, 66)
        Me.frameSalva.TabIndex = 500
        Me.frameSalva.TabStop = False
        '
        'FrameLato
        '
        Me.FrameLato.BackColor = System.Drawing.Color.Transparent
        Me.FrameLato.Controls.Add(Me.cmdAnnotazioni)
        Me.FrameLato.Controls.Add(Me.Label14)
        Me.FrameLato.Controls.Add(Me.Label13)
        Me.FrameLato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameLato.Location = New System.Drawing.Point(0, 332)
        Me.FrameLato.Name = Resources2.StringTable.GetString2(481762)
        Me.FrameLato.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameLato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLato.Size = New System.Drawing.Size(75, 237)
        Me.FrameLato.TabIndex = 103
        Me.FrameLato.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(1, 92)
        Me.Label14.Name = Resources2.StringTable.GetString2(27446)
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(71, 77)
        Me.Label14.TabIndex = 105
        Me.Label14.Text = Resources2.StringTable.GetString2(509486)
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(2, 43)
        Me.Label13.Name = Resources2.StringTable.GetString2(27412)
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(71, 45)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = Resources2.StringTable.GetString2(481938)
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameElenchi
        '
        Me.frameElenchi.BackColor = System.Drawing.Color.Transparent
        Me.frameElenchi.Controls.Add(Me.txtAnnoFatRif)
        Me.frameElenchi.Controls.Add(Me.lable13)
        Me.frameElenchi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameElenchi.Location = New System.Drawing.Point(932, 96)
        Me.frameElenchi.Name = Resources2.StringTable.GetString2(482052)
        Me.frameElenchi.Padding = New System.Windows.Forms.Padding(0)
        Me.frameElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameElenchi.Size = New System.Drawing.Size(75, 57)
        Me.frameElenchi.TabIndex = 100
        Me.frameElenchi.TabStop = False
        '
        'txtAnnoFatRif
        '
        Me.txtAnnoFatRif.AllowEmptyDateTextValue = False
        Me.txtAnnoFatRif.AllowNegative = False
        Me.txtAnnoFatRif.AutoTab = False
        Me.txtAnnoFatRif.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoFatRif.BP = False
        Me.txtAnnoFatRif.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtAnnoFatRif.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtAnnoFatRif.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtAnnoFatRif.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtAnnoFatRif.CtlEnabled = True
        Me.txtAnnoFatRif.DecimalPlaces = 0
        Me.txtAnnoFatRif.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtAnnoFatRif.Enabled = False
        Me.txtAnnoFatRif.ErrorBeep = False
        Me.txtAnnoFatRif.Flash = False
        Me.txtAnnoFatRif.InputType = mrTextbox.mrTextbox._IType.writable
        Me.txtAnnoFatRif.IsTextToBeSelected = False
        Me.txtAnnoFatRif.Location = New System.Drawing.Point(19, 34)
        Me.txtAnnoFatRif.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFatRif.MaxLength = 4
        Me.txtAnnoFatRif.MaxNumber = 0
        Me.txtAnnoFatRif.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFatRif.MinNumber = 0
        Me.txtAnnoFatRif.mrAlignment = 0
        Me.txtAnnoFatRif.mrAppearance = 0
        Me.txtAnnoFatRif.mrBorderStyle = 2
        Me.txtAnnoFatRif.mrTextType = 0
        Me.txtAnnoFatRif.Name = Resources2.StringTable.GetString2(482080)
        Me.txtAnnoFatRif.NegativeAllowed = False
        Me.txtAnnoFatRif.NumericEmptyIsNotZero = False
        Me.txtAnnoFatRif.Range = False
        Me.txtAnnoFatRif.RangeMax = 0R
        Me.txtAnnoFatRif.RangeMin = 0R
        Me.txtAnnoFatRif.ShortcutsEnabled = False
        Me.txtAnnoFatRif.ShowCalendar = False
        Me.txtAnnoFatRif.Size = New System.Drawing.Size(43, 20)
        Me.txtAnnoFatRif.TabIndex = 102
        Me.txtAnnoFatRif.TabStop = False
        Me.txtAnnoFatRif.TriangleColor = mrTextbox.mrTextbox._TriColor.none
        Me.txtAnnoFatRif.TriPosition = mrTextbox.mrTextbox._TriPos.none
        Me.txtAnnoFatRif.ValidCharaters = ""
        Me.txtAnnoFatRif.Value = New Date(2024, 7, 10, 17, 45, 7, 149)
        Me.txtAnnoFatRif.WhatType = 0
        '
        'lable13
        '
        Me.lable13.BackColor = System.Drawing.Color.Transparent
        Me.lable13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lable13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lable13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lable13.Location = New System.Drawing.Point(4, 7)
        Me.lable13.Name = Resources2.StringTable.GetString2(482110)
        Me.lable13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lable13.Size = New System.Drawing.Size(71, 30)
        Me.lable13.TabIndex = 101
        Me.lable13.Text = Resources2.StringTable.GetString2(482128)
        Me.lable13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameProtIVA
        '
        Me.FrameProtIVA.BackColor = System.Drawing.Color.Transparent
        Me.FrameProtIVA.Controls.Add(Me.lblProt)
        Me.FrameProtIVA.Controls.Add(Me.lblProtIVA)
        Me.FrameProtIVA.Controls.Add(Me.lblRegIVA)
        Me.FrameProtIVA.Controls.Add(Me.lblReg)
        Me.FrameProtIVA.ForeColor = System.Drawing.Color.Black
        Me.FrameProtIVA.Location = New System.Drawing.Point(295, 47)
        Me.FrameProtIVA.Name = Resources2.StringTable.GetString2(482194)
        Me.FrameProtIVA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProtIVA.Size = New System.Drawing.Size(194, 57)
        Me.FrameProtIVA.TabIndex = 83
        Me.FrameProtIVA.TabStop = False
        '
        'lblProt
        '
        Me.lblProt.BackColor = System.Drawing.Color.Transparent
        Me.lblProt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProt.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProt.ForeColor = System.Drawing.Color.Black
        Me.lblProt.Location = New System.Drawing.Point(8, 33)
        Me.lblProt.Name = Resources2.StringTable.GetString2(482320)
        Me.lblProt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProt.Size = New System.Drawing.Size(81, 17)
        Me.lblProt.TabIndex = 85
        Me.lblProt.Text = Resources2.StringTable.GetString2(482338)
        Me.lblProt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProtIVA
        '
        Me.lblProtIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblProtIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProtIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProtIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblProtIVA.Location = New System.Drawing.Point(89, 25)
        Me.lblProtIVA.Name = Resources2.StringTable.GetString2(482244)
        Me.lblProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProtIVA.Size = New System.Drawing.Size(98, 25)
        Me.lblProtIVA.TabIndex = 84
        Me.lblProtIVA.Text = Resources2.StringTable.GetString2(103462)
        '
        'lblRegIVA
        '
        Me.lblRegIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblRegIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegIVA.ForeColor = System.Drawing.Color.Black
        Me.lblRegIVA.Location = New System.Drawing.Point(91, 11)
        Me.lblRegIVA.Name = Resources2.StringTable.GetString2(482222)
        Me.lblRegIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegIVA.Size = New System.Drawing.Size(78, 17)
        Me.lblRegIVA.TabIndex = 87
        Me.lblRegIVA.Text = Resources2.StringTable.GetString2(486)
        Me.lblRegIVA.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BackColor = System.Drawing.Color.Transparent
        Me.lblReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReg.ForeColor = System.Drawing.Color.Black
        Me.lblReg.Location = New System.Drawing.Point(8, 12)
        Me.lblReg.Name = Resources2.StringTable.GetString2(482268)
        Me.lblReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReg.Size = New System.Drawing.Size(81, 17)
        Me.lblReg.TabIndex = 86
        Me.lblReg.Text = Resources2.StringTable.GetString2(482284)
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReg.Visible = False
        '
        'LabelMESSAGGIO
        '
        Me.LabelMESSAGGIO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelMESSAGGIO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelMESSAGGIO.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelMESSAGGIO.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMESSAGGIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelMESSAGGIO.Location = New System.Drawing.Point(76, 568)
        Me.LabelMESSAGGIO.Name = Resources2.StringTable.GetString2(482372)
        Me.LabelMESSAGGIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelMESSAGGIO.Size = New System.Drawing.Size(931, 20)
        Me.LabelMESSAGGIO.TabIndex = 237
        Me.LabelMESSAGGIO.Text = Resources2.StringTable.GetString2(53912)
        Me.LabelMESSAGGIO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelMESSAGGIO.Visible = False
        '
        'StatusBar1
        '
        Me.StatusBar1.AutoSize = False
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel13, Me._StatusBar1_Panel14})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1009, 22)
        Me.StatusBar1.TabIndex = 238
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(77, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(317038)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(480)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel4.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(38, 22)
        Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(317070)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel8.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel10
        '
        Me._StatusBar1_Panel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel10.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel10.Name = Resources2.StringTable.GetString2(58728)
        Me._StatusBar1_Panel10.Size = New System.Drawing.Size(38, 22)
        Me._StatusBar1_Panel10.Text = Resources2.StringTable.GetString2(317070)
        Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel11
        '
        Me._StatusBar1_Panel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel11.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel11.Name = Resources2.StringTable.GetString2(58770)
        Me._StatusBar1_Panel11.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel11.Text = Resources2.StringTable.GetString2(226520)
        Me._StatusBar1_Panel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel12
        '
        Me._StatusBar1_Panel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel12.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel12.Name = Resources2.StringTable.GetString2(58812)
        Me._StatusBar1_Panel12.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel12.Text = Resources2.StringTable.GetString2(226520)
        '
        '_StatusBar1_Panel13
        '
        Me._StatusBar1_Panel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel13.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel13.Name = Resources2.StringTable.GetString2(317092)
        Me._StatusBar1_Panel13.Size = New System.Drawing.Size(4, 22)
        '
        '_StatusBar1_Panel14
        '
        Me._StatusBar1_Panel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel14.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel14.Name = Resources2.StringTable.GetString2(317134)
        Me._StatusBar1_Panel14.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel14.Text = Resources2.StringTable.GetString2(480)
        '
        'frameAvantiDietro
        '
        Me.frameAvantiDietro.BackColor = System.Drawing.Color.Transparent
        Me.frameAvantiDietro.Controls.Add(Me.btnPrecNum)
        Me.frameAvantiDietro.Controls.Add(Me.btnNextNum)
        Me.frameAvantiDietro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAvantiDietro.Location = New System.Drawing.Point(1, 58)
        Me.frameAvantiDietro.Name = Resources2.StringTable.GetString2(317176)
        Me.frameAvantiDietro.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAvantiDietro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAvantiDietro.Size = New System.Drawing.Size(77, 95)
        Me.frameAvantiDietro.TabIndex = 501
        Me.frameAvantiDietro.TabStop = False
        Me.frameAvantiDietro.Visible = False
        '
        'btnPrecNum
        '
        Me.btnPrecNum.BackColor = System.Drawing.Color.White
        Me.btnPrecNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrecNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPrecNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrecNum.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecNum.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(317214)), System.Drawing.Image)
        Me.btnPrecNum.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPrecNum.Location = New System.Drawing.Point(4, 11)
        Me.btnPrecNum.Name = Resources2.StringTable.GetString2(317250)
        Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrecNum.Size = New System.Drawing.Size(70, 35)
        Me.btnPrecNum.TabIndex = 41
        Me.btnPrecNum.TabStop = False
        Me.btnPrecNum.Text = Resources2.StringTable.GetString2(894)
        Me.btnPrecNum.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrecNum.UseVisualStyleBackColor = False
        '
        'btnNextNum
        '
        Me.btnNextNum.BackColor = System.Drawing.Color.White
        Me.btnNextNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNextNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnNextNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNextNum.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNextNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNextNum.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(317274)), System.Drawing.Image)
        Me.btnNextNum.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnNextNum.Location = New System.Drawing.Point(4, 53)
        Me.btnNextNum.Name = Resources2.StringTable.GetString2(317310)
        Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNextNum.Size = New System.Drawing.Size(70, 35)
        Me.btnNextNum.TabIndex = 42
        Me.btnNextNum.TabStop = False
        Me.btnNextNum.Text = Resources2.StringTable.GetString2(894)
        Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNextNum.UseVisualStyleBackColor = False
        '
        'LabelMaxLimite
        '
        Me.LabelMaxLimite.BackColor = System.Drawing.Color.Transparent
        Me.LabelMaxLimite.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelMaxLimite.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMaxLimite.ForeColor = System.Drawing.Color.Black
        Me.LabelMaxLimite.Location = New System.Drawing.Point(609, 234)
        Me.LabelMaxLimite.Name = Resources2.StringTable.GetString2(482404)
        Me.LabelMaxLimite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelMaxLimite.Size = New System.Drawing.Size(385, 15)
        Me.LabelMaxLimite.TabIndex = 504
        Me.LabelMaxLimite.Text = Resources2.StringTable.GetString2(482436)
        Me.LabelMaxLimite.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InvoiceEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1009, 661)
        Me.Controls.Add(Me.LabelMaxLimite)
        Me.Controls.Add(Me.frameClifornitore)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.frameElenchi)
        Me.Controls.Add(Me.frameAvantiDietro)
        Me.Controls.Add(Me.frameAllegati)
        Me.Controls.Add(Me.frameTotFattura)
        Me.Controls.Add(Me.FrameNumProg)
        Me.Controls.Add(Me.FrameProtIVA)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FrameData)
        Me.Controls.Add(Me.FrameDataIVA)
        Me.Controls.Add(Me.frameSalva)
        Me.Controls.Add(Me.SSTabExtra)
        Me.Controls.Add(Me.FrameLato)
        Me.Controls.Add(Me.LabelMESSAGGIO)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-5, 14)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(509636)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(106894)
        Me.frameTotFattura.ResumeLayout(False)
        Me.frameTotFattura.PerformLayout()
        Me.frameAllegati.ResumeLayout(False)
        Me.frameClifornitore.ResumeLayout(False)
        Me.frameClifornitore.PerformLayout()
        Me.FrameData.ResumeLayout(False)
        Me.FrameData.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.FrameNumProg.ResumeLayout(False)
        Me.FrameDataIVA.ResumeLayout(False)
        Me.FrameDataIVA.PerformLayout()
        Me.SSTabExtra.ResumeLayout(False)
        Me._SSTabExtra_TabPage0.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameContoIVA.ResumeLayout(False)
        Me.frameContoIVA.PerformLayout()
        Me._SSTabExtra_TabPage1.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.frameRatei.ResumeLayout(False)
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameSalva.ResumeLayout(False)
        Me.FrameLato.ResumeLayout(False)
        Me.frameElenchi.ResumeLayout(False)
        Me.frameElenchi.PerformLayout()
        Me.FrameProtIVA.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.frameAvantiDietro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
End Namespace
