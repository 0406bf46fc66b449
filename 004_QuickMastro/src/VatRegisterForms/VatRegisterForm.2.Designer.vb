Namespace VatRegisterForms
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ExportPdfButton = New System.Windows.Forms.Button
        Me.cmdAnnulla = New System.Windows.Forms.Button
        Me.cmdCancella = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.ExportXlsButton = New System.Windows.Forms.Button
        Me.cmdGenera = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.CheckAll = New System.Windows.Forms.CheckBox
        Me.cmdAddOrdine = New System.Windows.Forms.Button
        Me.SaveOutputDialog = New System.Windows.Forms.SaveFileDialog
        Me.FrameOption = New System.Windows.Forms.GroupBox
        Me.chkTuttiRegistri = New System.Windows.Forms.CheckBox
        Me.FrameDate = New System.Windows.Forms.Panel
        Me.OptDataContratto = New System.Windows.Forms.RadioButton
        Me.OptDataIni = New System.Windows.Forms.RadioButton
        Me.OptDataEnd = New System.Windows.Forms.RadioButton
        Me.cmbRicorrenza = New System.Windows.Forms.ComboBox
        Me.chkSoloRinnovoTacito = New System.Windows.Forms.CheckBox
        Me.chkNonConvertiti = New System.Windows.Forms.CheckBox
        Me.cmdApplica = New System.Windows.Forms.Button
        Me.chkConvertiti = New System.Windows.Forms.CheckBox
        Me.chkOrdinaData = New System.Windows.Forms.CheckBox
        Me._OptRegNum_3 = New System.Windows.Forms.RadioButton
        Me._OptRegNum_2 = New System.Windows.Forms.RadioButton
        Me._OptRegNum_1 = New System.Windows.Forms.RadioButton
        Me._OptRegNum_0 = New System.Windows.Forms.RadioButton
        Me.mskData2 = New mrTextbox.mrTextbox
        Me.mskData1 = New mrTextbox.mrTextbox
        Me.txtCodArticolo = New mrTextbox.mrTextbox
        Me.txtDeskArticolo = New mrTextbox.mrTextbox
        Me.txtCliente = New mrTextbox.mrTextbox
        Me.mskDeskConto = New mrTextbox.mrTextbox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblConto = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel

        Me.SetOptionRegister(New FormControls.ControlCollections.RadioButtonCollection(Me._components))

        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.FrameOption.SuspendLayout()
        Me.FrameDate.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExportPdfButton
        '
        Me.ExportPdfButton.BackColor = System.Drawing.Color.White
        Me.ExportPdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportPdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportPdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportPdfButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(216636)), System.Drawing.Image)
        Me.ExportPdfButton.Location = New System.Drawing.Point(61, 15)
        Me.ExportPdfButton.Name = Resources2.StringTable.GetString2(216664)
        Me.ExportPdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportPdfButton.Size = New System.Drawing.Size(45, 42)
        Me.ExportPdfButton.TabIndex = 30
        Me.ExportPdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.ExportPdfButton, Resources2.StringTable.GetString2(53262))
        Me.ExportPdfButton.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(63306)), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(136, 15)
        Me.cmdAnnulla.Name = Resources2.StringTable.GetString2(63342)
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(74, 42)
        Me.cmdAnnulla.TabIndex = 29
        Me.cmdAnnulla.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdAnnulla, Resources2.StringTable.GetString2(39746))
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.Location = New System.Drawing.Point(8, 99)
        Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(126, 38)
        Me.cmdCancella.TabIndex = 24
        Me.cmdCancella.Text = Resources2.StringTable.GetString2(216680)
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdCancella, Resources2.StringTable.GetString2(39746))
        Me.cmdCancella.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.ExportXlsButton)
        Me.Frame1.Controls.Add(Me.ExportPdfButton)
        Me.Frame1.Controls.Add(Me.cmdAnnulla)
        Me.Frame1.Controls.Add(Me.cmdGenera)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 0)
        Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(216, 169)
        Me.Frame1.TabIndex = 27
        Me.Frame1.TabStop = False
        '
        'ExportXlsButton
        '
        Me.ExportXlsButton.BackColor = System.Drawing.Color.White
        Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportXlsButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.ExportXlsButton.Location = New System.Drawing.Point(8, 15)
        Me.ExportXlsButton.Name = Resources2.StringTable.GetString2(32360)
        Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportXlsButton.Size = New System.Drawing.Size(45, 42)
        Me.ExportXlsButton.TabIndex = 31
        Me.ExportXlsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportXlsButton.UseVisualStyleBackColor = False
        '
        'cmdGenera
        '
        Me.cmdGenera.BackColor = System.Drawing.Color.White
        Me.cmdGenera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGenera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGenera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGenera.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(216746)), System.Drawing.Image)
        Me.cmdGenera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGenera.Location = New System.Drawing.Point(8, 70)
        Me.cmdGenera.Name = Resources2.StringTable.GetString2(216780)
        Me.cmdGenera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGenera.Size = New System.Drawing.Size(202, 44)
        Me.cmdGenera.TabIndex = 28
        Me.cmdGenera.Text = Resources2.StringTable.GetString2(216802)
        Me.cmdGenera.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGenera.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.CheckAll)
        Me.Frame2.Controls.Add(Me.cmdCancella)
        Me.Frame2.Controls.Add(Me.cmdAddOrdine)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(224, 0)
        Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(139, 169)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        '
        'CheckAll
        '
        Me.CheckAll.BackColor = System.Drawing.Color.Transparent
        Me.CheckAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckAll.Location = New System.Drawing.Point(8, 8)
        Me.CheckAll.Name = Resources2.StringTable.GetString2(216918)
        Me.CheckAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAll.Size = New System.Drawing.Size(97, 17)
        Me.CheckAll.TabIndex = 32
        Me.CheckAll.Text = Resources2.StringTable.GetString2(216938)
        Me.CheckAll.UseVisualStyleBackColor = False
        '
        'cmdAddOrdine
        '
        Me.cmdAddOrdine.BackColor = System.Drawing.Color.White
        Me.cmdAddOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddOrdine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddOrdine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddOrdine.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(216964)), System.Drawing.Image)
        Me.cmdAddOrdine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddOrdine.Location = New System.Drawing.Point(8, 32)
        Me.cmdAddOrdine.Name = Resources2.StringTable.GetString2(217004)
        Me.cmdAddOrdine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddOrdine.Size = New System.Drawing.Size(126, 50)
        Me.cmdAddOrdine.TabIndex = 23
        Me.cmdAddOrdine.Text = Resources2.StringTable.GetString2(217032)
        Me.cmdAddOrdine.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddOrdine.UseVisualStyleBackColor = False
        '
        'FrameOption
        '
        Me.FrameOption.BackColor = System.Drawing.Color.Transparent
        Me.FrameOption.Controls.Add(Me.chkTuttiRegistri)
        Me.FrameOption.Controls.Add(Me.FrameDate)
        Me.FrameOption.Controls.Add(Me.cmbRicorrenza)
        Me.FrameOption.Controls.Add(Me.chkSoloRinnovoTacito)
        Me.FrameOption.Controls.Add(Me.chkNonConvertiti)
        Me.FrameOption.Controls.Add(Me.cmdApplica)
        Me.FrameOption.Controls.Add(Me.chkConvertiti)
        Me.FrameOption.Controls.Add(Me.chkOrdinaData)
        Me.FrameOption.Controls.Add(Me._OptRegNum_3)
        Me.FrameOption.Controls.Add(Me._OptRegNum_2)
        Me.FrameOption.Controls.Add(Me._OptRegNum_1)
        Me.FrameOption.Controls.Add(Me._OptRegNum_0)
        Me.FrameOption.Controls.Add(Me.mskData2)
        Me.FrameOption.Controls.Add(Me.mskData1)
        Me.FrameOption.Controls.Add(Me.txtCodArticolo)
        Me.FrameOption.Controls.Add(Me.txtDeskArticolo)
        Me.FrameOption.Controls.Add(Me.txtCliente)
        Me.FrameOption.Controls.Add(Me.mskDeskConto)
        Me.FrameOption.Controls.Add(Me.Label3)
        Me.FrameOption.Controls.Add(Me.Label4)
        Me.FrameOption.Controls.Add(Me.lblConto)
        Me.FrameOption.Controls.Add(Me.Label2)
        Me.FrameOption.Controls.Add(Me.Label1)
        Me.FrameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOption.Location = New System.Drawing.Point(368, 0)
        Me.FrameOption.Name = Resources2.StringTable.GetString2(114186)
        Me.FrameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOption.Size = New System.Drawing.Size(633, 169)
        Me.FrameOption.TabIndex = 12
        Me.FrameOption.TabStop = False
        Me.FrameOption.Text = Resources2.StringTable.GetString2(217114)
        '
        'chkTuttiRegistri
        '
        Me.chkTuttiRegistri.BackColor = System.Drawing.Color.Transparent
        Me.chkTuttiRegistri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTuttiRegistri.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTuttiRegistri.Location = New System.Drawing.Point(8, 93)
        Me.chkTuttiRegistri.Name = Resources2.StringTable.GetString2(40598)
        Me.chkTuttiRegistri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTuttiRegistri.Size = New System.Drawing.Size(105, 17)
        Me.chkTuttiRegistri.TabIndex = 19
        Me.chkTuttiRegistri.Text = Resources2.StringTable.GetString2(114328)
        Me.chkTuttiRegistri.UseVisualStyleBackColor = False
        '
        'FrameDate
        '
        Me.FrameDate.BackColor = System.Drawing.Color.Transparent
        Me.FrameDate.Controls.Add(Me.OptDataContratto)
        Me.FrameDate.Controls.Add(Me.OptDataIni)
        Me.FrameDate.Controls.Add(Me.OptDataEnd)
        Me.FrameDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FrameDate.Location = New System.Drawing.Point(272, 8)
        Me.FrameDate.Name = Resources2.StringTable.GetString2(217152)
        Me.FrameDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDate.Size = New System.Drawing.Size(184, 57)
        Me.FrameDate.TabIndex = 34
        Me.FrameDate.Text = Resources2.StringTable.GetString2(52892)
        '
        'OptDataContratto
        '
        Me.OptDataContratto.BackColor = System.Drawing.Color.Transparent
        Me.OptDataContratto.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptDataContratto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptDataContratto.Location = New System.Drawing.Point(8, 2)
        Me.OptDataContratto.Name = Resources2.StringTable.GetString2(217174)
        Me.OptDataContratto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptDataContratto.Size = New System.Drawing.Size(145, 17)
        Me.OptDataContratto.TabIndex = 37
        Me.OptDataContratto.TabStop = True
        Me.OptDataContratto.Text = Resources2.StringTable.GetString2(217210)
        Me.OptDataContratto.UseVisualStyleBackColor = False
        '
        'OptDataIni
        '
        Me.OptDataIni.BackColor = System.Drawing.Color.Transparent
        Me.OptDataIni.Checked = True
        Me.OptDataIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptDataIni.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptDataIni.Location = New System.Drawing.Point(8, 20)
        Me.OptDataIni.Name = Resources2.StringTable.GetString2(217258)
        Me.OptDataIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptDataIni.Size = New System.Drawing.Size(153, 17)
        Me.OptDataIni.TabIndex = 36
        Me.OptDataIni.TabStop = True
        Me.OptDataIni.Text = Resources2.StringTable.GetString2(217282)
        Me.OptDataIni.UseVisualStyleBackColor = False
        '
        'OptDataEnd
        '
        Me.OptDataEnd.BackColor = System.Drawing.Color.Transparent
        Me.OptDataEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptDataEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptDataEnd.Location = New System.Drawing.Point(8, 37)
        Me.OptDataEnd.Name = Resources2.StringTable.GetString2(217328)
        Me.OptDataEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptDataEnd.Size = New System.Drawing.Size(169, 17)
        Me.OptDataEnd.TabIndex = 35
        Me.OptDataEnd.TabStop = True
        Me.OptDataEnd.Text = Resources2.StringTable.GetString2(217352)
        Me.OptDataEnd.UseVisualStyleBackColor = False
        '
        'cmbRicorrenza
        '
        Me.cmbRicorrenza.BackColor = System.Drawing.SystemColors.Window
        Me.cmbRicorrenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRicorrenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRicorrenza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbRicorrenza.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRicorrenza.Location = New System.Drawing.Point(484, 32)
        Me.cmbRicorrenza.Name = Resources2.StringTable.GetString2(217402)
        Me.cmbRicorrenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRicorrenza.Size = New System.Drawing.Size(125, 21)
        Me.cmbRicorrenza.TabIndex = 33
        '
        'chkSoloRinnovoTacito
        '
        Me.chkSoloRinnovoTacito.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloRinnovoTacito.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloRinnovoTacito.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSoloRinnovoTacito.Location = New System.Drawing.Point(280, 144)
        Me.chkSoloRinnovoTacito.Name = Resources2.StringTable.GetString2(217432)
        Me.chkSoloRinnovoTacito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloRinnovoTacito.Size = New System.Drawing.Size(177, 17)
        Me.chkSoloRinnovoTacito.TabIndex = 26
        Me.chkSoloRinnovoTacito.Text = Resources2.StringTable.GetString2(217476)
        Me.chkSoloRinnovoTacito.UseVisualStyleBackColor = False
        '
        'chkNonConvertiti
        '
        Me.chkNonConvertiti.BackColor = System.Drawing.Color.Transparent
        Me.chkNonConvertiti.Checked = True
        Me.chkNonConvertiti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNonConvertiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNonConvertiti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNonConvertiti.Location = New System.Drawing.Point(8, 124)
        Me.chkNonConvertiti.Name = Resources2.StringTable.GetString2(217546)
        Me.chkNonConvertiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNonConvertiti.Size = New System.Drawing.Size(249, 15)
        Me.chkNonConvertiti.TabIndex = 25
        Me.chkNonConvertiti.Text = Resources2.StringTable.GetString2(217582)
        Me.chkNonConvertiti.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(114268)), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.Location = New System.Drawing.Point(543, 122)
        Me.cmdApplica.Name = Resources2.StringTable.GetString2(114304)
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(82, 35)
        Me.cmdApplica.TabIndex = 5
        Me.cmdApplica.Text = Resources2.StringTable.GetString2(47590)
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'chkConvertiti
        '
        Me.chkConvertiti.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertiti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkConvertiti.Location = New System.Drawing.Point(8, 144)
        Me.chkConvertiti.Name = Resources2.StringTable.GetString2(217678)
        Me.chkConvertiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertiti.Size = New System.Drawing.Size(249, 17)
        Me.chkConvertiti.TabIndex = 18
        Me.chkConvertiti.Text = Resources2.StringTable.GetString2(217708)
        Me.chkConvertiti.UseVisualStyleBackColor = False
        '
        'chkOrdinaData
        '
        Me.chkOrdinaData.BackColor = System.Drawing.Color.Transparent
        Me.chkOrdinaData.Checked = True
        Me.chkOrdinaData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOrdinaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOrdinaData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkOrdinaData.Location = New System.Drawing.Point(280, 124)
        Me.chkOrdinaData.Name = Resources2.StringTable.GetString2(217796)
        Me.chkOrdinaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOrdinaData.Size = New System.Drawing.Size(113, 19)
        Me.chkOrdinaData.TabIndex = 17
        Me.chkOrdinaData.Text = Resources2.StringTable.GetString2(217826)
        Me.chkOrdinaData.UseVisualStyleBackColor = False
        '
        '_OptRegNum_0
        '
        Me._OptRegNum_0.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_0.Checked = True
        Me._OptRegNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetOptionRegister().SetOrAppend(Me._OptRegNum_0, 0)
        Me._OptRegNum_0.Location = New System.Drawing.Point(8, 15)
        Me._OptRegNum_0.Name = Resources2.StringTable.GetString2(114464)
        Me._OptRegNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_0.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_0.TabIndex = 6
        Me._OptRegNum_0.TabStop = True
        Me._OptRegNum_0.Text = Resources2.StringTable.GetString2(114492)
        Me._OptRegNum_0.UseVisualStyleBackColor = False
        '
        '_OptRegNum_1
        '
        Me._OptRegNum_1.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetOptionRegister().SetOrAppend(Me._OptRegNum_1, 1)
        Me._OptRegNum_1.Location = New System.Drawing.Point(8, 34)
        Me._OptRegNum_1.Name = Resources2.StringTable.GetString2(114516)
        Me._OptRegNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_1.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_1.TabIndex = 7
        Me._OptRegNum_1.TabStop = True
        Me._OptRegNum_1.Text = Resources2.StringTable.GetString2(114544)
        Me._OptRegNum_1.UseVisualStyleBackColor = False
        '
        '_OptRegNum_2
        '
        Me._OptRegNum_2.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetOptionRegister().SetOrAppend(Me._OptRegNum_2, 2)
        Me._OptRegNum_2.Location = New System.Drawing.Point(8, 53)
        Me._OptRegNum_2.Name = Resources2.StringTable.GetString2(114568)
        Me._OptRegNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_2.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_2.TabIndex = 8
        Me._OptRegNum_2.TabStop = True
        Me._OptRegNum_2.Text = Resources2.StringTable.GetString2(114596)
        Me._OptRegNum_2.UseVisualStyleBackColor = False
        '
        '_OptRegNum_3
        '
        Me._OptRegNum_3.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetOptionRegister().SetOrAppend(Me._OptRegNum_3, 3)
        Me._OptRegNum_3.Location = New System.Drawing.Point(8, 72)
        Me._OptRegNum_3.Name = Resources2.StringTable.GetString2(114620)
        Me._OptRegNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_3.Size = New System.Drawing.Size(81, 19)
        Me._OptRegNum_3.TabIndex = 9
        Me._OptRegNum_3.TabStop = True
        Me._OptRegNum_3.Text = Resources2.StringTable.GetString2(114648)
        Me._OptRegNum_3.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.Date
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(192, 32)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0
        Me.mskData2.MinNumber = 0
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.Size = New System.Drawing.Size(73, 20)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = Resources2.StringTable.GetString2(217860)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.Date
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(192, 9)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0
        Me.mskData1.MinNumber = 0
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.Size = New System.Drawing.Size(73, 20)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = Resources2.StringTable.GetString2(217860)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.WhatType = 2
        '
        'txtCodArticolo
        '
        Me.txtCodArticolo.AllowNegative = False
        Me.txtCodArticolo.AutoTab = False
        Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtCodArticolo.BP = False
        Me.txtCodArticolo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodArticolo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodArticolo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodArticolo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodArticolo.CtlEnabled = True
        Me.txtCodArticolo.DecimalPlaces = 0
        Me.txtCodArticolo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodArticolo.ErrorBeep = False
        Me.txtCodArticolo.Flash = False
        Me.txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.Alphanumeric
        Me.txtCodArticolo.IsTextToBeSelected = False
        Me.txtCodArticolo.Location = New System.Drawing.Point(192, 91)
        Me.txtCodArticolo.MaxLength = 50
        Me.txtCodArticolo.MaxNumber = 0
        Me.txtCodArticolo.MinNumber = 0
        Me.txtCodArticolo.mrAlignment = 0
        Me.txtCodArticolo.mrAppearance = 0
        Me.txtCodArticolo.mrBorderStyle = 2
        Me.txtCodArticolo.mrTextType = 0
        Me.txtCodArticolo.Name = Resources2.StringTable.GetString2(39838)
        Me.txtCodArticolo.NegativeAllowed = False
        Me.txtCodArticolo.NumericEmptyIsNotZero = False
        Me.txtCodArticolo.Range = False
        Me.txtCodArticolo.RangeMax = 0R
        Me.txtCodArticolo.RangeMin = 0R
        Me.txtCodArticolo.ShortcutsEnabled = False
        Me.txtCodArticolo.Size = New System.Drawing.Size(97, 20)
        Me.txtCodArticolo.TabIndex = 3
        Me.txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.txtCodArticolo.ValidCharaters = ""
        Me.txtCodArticolo.WhatType = 0
        '
        'txtDeskArticolo
        '
        Me.txtDeskArticolo.AllowNegative = False
        Me.txtDeskArticolo.AutoTab = False
        Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtDeskArticolo.BP = False
        Me.txtDeskArticolo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDeskArticolo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDeskArticolo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDeskArticolo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDeskArticolo.CtlEnabled = True
        Me.txtDeskArticolo.DecimalPlaces = 0
        Me.txtDeskArticolo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDeskArticolo.ErrorBeep = False
        Me.txtDeskArticolo.Flash = False
        Me.txtDeskArticolo.InputType = mrTextbox.mrTextbox._IType.Alphanumeric
        Me.txtDeskArticolo.IsTextToBeSelected = False
        Me.txtDeskArticolo.Location = New System.Drawing.Point(296, 91)
        Me.txtDeskArticolo.MaxLength = 50
        Me.txtDeskArticolo.MaxNumber = 0
        Me.txtDeskArticolo.MinNumber = 0
        Me.txtDeskArticolo.mrAlignment = 0
        Me.txtDeskArticolo.mrAppearance = 0
        Me.txtDeskArticolo.mrBorderStyle = 2
        Me.txtDeskArticolo.mrTextType = 0
        Me.txtDeskArticolo.Name = Resources2.StringTable.GetString2(65588)
        Me.txtDeskArticolo.NegativeAllowed = False
        Me.txtDeskArticolo.NumericEmptyIsNotZero = False
        Me.txtDeskArticolo.Range = False
        Me.txtDeskArticolo.RangeMax = 0R
        Me.txtDeskArticolo.RangeMin = 0R
        Me.txtDeskArticolo.ShortcutsEnabled = False
        Me.txtDeskArticolo.Size = New System.Drawing.Size(313, 20)
        Me.txtDeskArticolo.TabIndex = 4
        Me.txtDeskArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.txtDeskArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.txtDeskArticolo.ValidCharaters = ""
        Me.txtDeskArticolo.WhatType = 0
        '
        'txtCliente
        '
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCliente.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCliente.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCliente.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.Alphanumeric
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(192, 69)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = 0
        Me.txtCliente.MinNumber = 0
        Me.txtCliente.mrAlignment = 0
        Me.txtCliente.mrAppearance = 0
        Me.txtCliente.mrBorderStyle = 2
        Me.txtCliente.mrTextType = 0
        Me.txtCliente.Name = Resources2.StringTable.GetString2(27152)
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0R
        Me.txtCliente.RangeMin = 0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.Size = New System.Drawing.Size(65, 20)
        Me.txtCliente.TabIndex = 20
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.WhatType = 0
        '
        'mskDeskConto
        '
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
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.Alphanumeric
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(264, 69)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = 0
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
        Me.mskDeskConto.ShortcutsEnabled = False
        Me.mskDeskConto.Size = New System.Drawing.Size(345, 20)
        Me.mskDeskConto.TabIndex = 21
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(484, 16)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = Resources2.StringTable.GetString2(217884)
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(113, 94)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(77, 17)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = Resources2.StringTable.GetString2(122036)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(124, 74)
        Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(65, 17)
        Me.lblConto.TabIndex = 22
        Me.lblConto.Text = Resources2.StringTable.GetString2(27392)
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(170, 36)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = Resources2.StringTable.GetString2(115124)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(125, 12)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = Resources2.StringTable.GetString2(115134)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 24)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 177)
        Me.ssTabRegIVA.Name = Resources2.StringTable.GetString2(115160)
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(1001, 457)
        Me.ssTabRegIVA.TabIndex = 10
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridRegIVA)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._ssTabRegIVA_TabPage0.Name = Resources2.StringTable.GetString2(115186)
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(993, 425)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = Resources2.StringTable.GetString2(217910)
        '
        'gridRegIVA
        '
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(0, 0)
        Me.gridRegIVA.Name = Resources2.StringTable.GetString2(122164)
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = False
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(993, 425)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 11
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
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(75, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(81, 22)
        Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(115406)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FrameOption)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(217934)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(217984)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.FrameOption.ResumeLayout(False)
        Me.FrameOption.PerformLayout()
        Me.FrameDate.ResumeLayout(False)
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.GetOptionRegister(), System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


#End Region

End Class
End Namespace
