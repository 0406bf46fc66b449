Namespace DailyReceiptsEntry
    Partial Class InvoiceEntryForm
    	Inherits System.Windows.Forms.Form

    	<System.Diagnostics.DebuggerStepThrough()>
    	Private Sub InitializeComponent()
    		Me._components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
            Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
            Me.cmdEraseAllegato = New System.Windows.Forms.Button()
            Me.cmdShowAllegato = New System.Windows.Forms.Button()
            Me.cmdAllegaIns = New System.Windows.Forms.Button()
            Me.cmdOK = New System.Windows.Forms.Button()
            Me.cmdCancel = New System.Windows.Forms.Button()
            Me.cmdCancella = New System.Windows.Forms.Button()
            Me.cmdAnnotazioni = New System.Windows.Forms.Button()
            Me.frameTotFattura = New System.Windows.Forms.GroupBox()
            Me.chkScorporo = New System.Windows.Forms.CheckBox()
            Me.mskDeskOp = New mrTextbox.mrTextbox()
            Me.mskTotFattura = New mrTextbox.mrTextbox()
            Me.txtAliqIVAPred = New mrTextbox.mrTextbox()
            Me.lblAliqIVAPred = New System.Windows.Forms.Label()
            Me.Label6 = New System.Windows.Forms.Label()
            Me.lblTotale = New System.Windows.Forms.Label()
            Me.frameAllegati = New System.Windows.Forms.GroupBox()
            Me.frameClifornitore = New System.Windows.Forms.GroupBox()
            Me.mskDeskConto = New mrTextbox.mrTextbox()
            Me.mskConto = New mrTextbox.mrTextbox()
            Me.lblConto = New System.Windows.Forms.Label()
            Me.Frame5 = New System.Windows.Forms.GroupBox()
            Me.lblPeriodoIVA = New System.Windows.Forms.Label()
            Me.Frame2 = New System.Windows.Forms.GroupBox()
            Me.Label23 = New System.Windows.Forms.Label()
            Me.lblTipoDoc = New System.Windows.Forms.Label()
            Me.FrameNumProg = New System.Windows.Forms.GroupBox()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.mskProgress = New System.Windows.Forms.Label()
            Me.txtTypeDoc = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.FrameDataIVA = New System.Windows.Forms.GroupBox()
            Me.OptFiliale3 = New System.Windows.Forms.RadioButton()
            Me.OptFiliale1 = New System.Windows.Forms.RadioButton()
            Me.OptFiliale2 = New System.Windows.Forms.RadioButton()
            Me.OptSedePrincipale = New System.Windows.Forms.RadioButton()
            Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
            Me.frameSalva = New System.Windows.Forms.GroupBox()
            Me.FrameProtIVA = New System.Windows.Forms.GroupBox()
            Me.lblRegIVA = New System.Windows.Forms.Label()
            Me.lblReg = New System.Windows.Forms.Label()
            Me.lblProt = New System.Windows.Forms.Label()
            Me.lblProtIVA = New System.Windows.Forms.Label()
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
            Me.txtDeskIVA = New mrTextbox.mrTextbox()
            Me.txtCodIVA = New mrTextbox.mrTextbox()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.frameTotFattura.SuspendLayout()
            Me.frameAllegati.SuspendLayout()
            Me.frameClifornitore.SuspendLayout()
            Me.Frame5.SuspendLayout()
            Me.Frame2.SuspendLayout()
            Me.FrameNumProg.SuspendLayout()
            Me.FrameDataIVA.SuspendLayout()
            CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.frameSalva.SuspendLayout()
            Me.FrameProtIVA.SuspendLayout()
            Me.StatusBar1.SuspendLayout()
            Me.frameAvantiDietro.SuspendLayout()
            Me.SuspendLayout()
            '
            'cmdEraseAllegato
            '
            Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
            Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdEraseAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdEraseAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79552)), System.Drawing.Image)
            Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.cmdEraseAllegato.Location = New System.Drawing.Point(98, 58)
            Me.cmdEraseAllegato.Name = Resources2.StringTable.GetString2(79600)
            Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdEraseAllegato.Size = New System.Drawing.Size(76, 35)
            Me.cmdEraseAllegato.TabIndex = 26
            Me.cmdEraseAllegato.TabStop = False
            Me.cmdEraseAllegato.Text = Resources2.StringTable.GetString2(314646)
            Me.cmdEraseAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me._toolTip.SetToolTip(Me.cmdEraseAllegato, Resources2.StringTable.GetString2(478906))
            Me.cmdEraseAllegato.UseVisualStyleBackColor = False
            '
            'cmdShowAllegato
            '
            Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
            Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdShowAllegato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdShowAllegato.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79472)), System.Drawing.Image)
            Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdShowAllegato.Location = New System.Drawing.Point(3, 58)
            Me.cmdShowAllegato.Name = Resources2.StringTable.GetString2(79518)
            Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdShowAllegato.Size = New System.Drawing.Size(89, 35)
            Me.cmdShowAllegato.TabIndex = 25
            Me.cmdShowAllegato.TabStop = False
            Me.cmdShowAllegato.Text = Resources2.StringTable.GetString2(314630)
            Me.cmdShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me._toolTip.SetToolTip(Me.cmdShowAllegato, Resources2.StringTable.GetString2(479024))
            Me.cmdShowAllegato.UseVisualStyleBackColor = False
            '
            'cmdAllegaIns
            '
            Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
            Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdAllegaIns.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdAllegaIns.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(79404)), System.Drawing.Image)
            Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdAllegaIns.Location = New System.Drawing.Point(4, 16)
            Me.cmdAllegaIns.Name = Resources2.StringTable.GetString2(79444)
            Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdAllegaIns.Size = New System.Drawing.Size(87, 34)
            Me.cmdAllegaIns.TabIndex = 24
            Me.cmdAllegaIns.TabStop = False
            Me.cmdAllegaIns.Text = Resources2.StringTable.GetString2(42082)
            Me.cmdAllegaIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdAllegaIns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me._toolTip.SetToolTip(Me.cmdAllegaIns, Resources2.StringTable.GetString2(479108))
            Me.cmdAllegaIns.UseVisualStyleBackColor = False
            '
            'cmdOK
            '
            Me.cmdOK.BackColor = System.Drawing.Color.White
            Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
            Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdOK.Location = New System.Drawing.Point(89, 11)
            Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
            Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdOK.Size = New System.Drawing.Size(91, 44)
            Me.cmdOK.TabIndex = 501
            Me.cmdOK.TabStop = False
            Me.cmdOK.Text = Resources2.StringTable.GetString2(28018)
            Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me._toolTip.SetToolTip(Me.cmdOK, Resources2.StringTable.GetString2(49470))
            Me.cmdOK.UseVisualStyleBackColor = False
            '
            'cmdCancel
            '
            Me.cmdCancel.BackColor = System.Drawing.Color.White
            Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdCancel.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
            Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdCancel.Location = New System.Drawing.Point(3, 11)
            Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
            Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdCancel.Size = New System.Drawing.Size(81, 44)
            Me.cmdCancel.TabIndex = 502
            Me.cmdCancel.TabStop = False
            Me.cmdCancel.Text = Resources2.StringTable.GetString2(49088)
            Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me._toolTip.SetToolTip(Me.cmdCancel, Resources2.StringTable.GetString2(39746))
            Me.cmdCancel.UseVisualStyleBackColor = False
            '
            'cmdCancella
            '
            Me.cmdCancella.BackColor = System.Drawing.Color.White
            Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
            Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdCancella.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
            Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdCancella.Location = New System.Drawing.Point(189, 11)
            Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
            Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdCancella.Size = New System.Drawing.Size(83, 44)
            Me.cmdCancella.TabIndex = 503
            Me.cmdCancella.TabStop = False
            Me.cmdCancella.Text = Resources2.StringTable.GetString2(32246)
            Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me._toolTip.SetToolTip(Me.cmdCancella, Resources2.StringTable.GetString2(49470))
            Me.cmdCancella.UseVisualStyleBackColor = False
            Me.cmdCancella.Visible = False
            '
            'cmdAnnotazioni
            '
            Me.cmdAnnotazioni.BackColor = System.Drawing.Color.White
            Me.cmdAnnotazioni.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdAnnotazioni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdAnnotazioni.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdAnnotazioni.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdAnnotazioni.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(480264)), System.Drawing.Image)
            Me.cmdAnnotazioni.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.cmdAnnotazioni.Location = New System.Drawing.Point(6, 159)
            Me.cmdAnnotazioni.Name = Resources2.StringTable.GetString2(480308)
            Me.cmdAnnotazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdAnnotazioni.Size = New System.Drawing.Size(78, 44)
            Me.cmdAnnotazioni.TabIndex = 231
            Me.cmdAnnotazioni.TabStop = False
            Me.cmdAnnotazioni.Text = Resources2.StringTable.GetString2(480340)
            Me.cmdAnnotazioni.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.cmdAnnotazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.cmdAnnotazioni.UseVisualStyleBackColor = False
            '
            'frameTotFattura
            '
            Me.frameTotFattura.BackColor = System.Drawing.Color.Transparent
            Me.frameTotFattura.Controls.Add(Me.chkScorporo)
            Me.frameTotFattura.Controls.Add(Me.mskDeskOp)
            Me.frameTotFattura.Controls.Add(Me.mskTotFattura)
            Me.frameTotFattura.Controls.Add(Me.txtAliqIVAPred)
            Me.frameTotFattura.Controls.Add(Me.lblAliqIVAPred)
            Me.frameTotFattura.Controls.Add(Me.Label6)
            Me.frameTotFattura.Controls.Add(Me.lblTotale)
            Me.frameTotFattura.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frameTotFattura.Location = New System.Drawing.Point(278, 132)
            Me.frameTotFattura.Name = Resources2.StringTable.GetString2(27566)
            Me.frameTotFattura.Padding = New System.Windows.Forms.Padding(0)
            Me.frameTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameTotFattura.Size = New System.Drawing.Size(620, 72)
            Me.frameTotFattura.TabIndex = 6
            Me.frameTotFattura.TabStop = False
            '
            'chkScorporo
            '
            Me.chkScorporo.AutoSize = True
            Me.chkScorporo.Checked = True
            Me.chkScorporo.CheckState = System.Windows.Forms.CheckState.Checked
            Me.chkScorporo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkScorporo.Location = New System.Drawing.Point(9, 49)
            Me.chkScorporo.Name = Resources2.StringTable.GetString2(504388)
            Me.chkScorporo.Size = New System.Drawing.Size(220, 17)
            Me.chkScorporo.TabIndex = 235
            Me.chkScorporo.Text = Resources2.StringTable.GetString2(504414)
            Me.chkScorporo.UseVisualStyleBackColor = True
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
            Me.mskDeskOp.DecimalPlaces = (0)
            Me.mskDeskOp.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.mskDeskOp.Enabled = False
            Me.mskDeskOp.ErrorBeep = False
            Me.mskDeskOp.Flash = False
            Me.mskDeskOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.mrTesto
            Me.mskDeskOp.IsTextToBeSelected = True
            Me.mskDeskOp.Location = New System.Drawing.Point(82, 11)
            Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.mskDeskOp.MaxLength = 50
            Me.mskDeskOp.MaxNumber = CType(0, Long)
            Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.mskDeskOp.MinNumber = CType(0, Long)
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
            Me.mskDeskOp.Size = New System.Drawing.Size(461, 21)
            Me.mskDeskOp.TabIndex = 8
            Me.mskDeskOp.TabStop = False
            Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft_Bottom
            Me.mskDeskOp.ValidCharaters = ""
            Me.mskDeskOp.Value = New Date(2024, 9, 19, 14, 53, 2, 2)
            Me.mskDeskOp.WhatType = 0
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
            Me.mskTotFattura.DecimalPlaces = (2)
            Me.mskTotFattura.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.mskTotFattura.ErrorBeep = False
            Me.mskTotFattura.Flash = False
            Me.mskTotFattura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskTotFattura.InputType = mrTextbox.mrTextbox._IType.mrNumero
            Me.mskTotFattura.IsTextToBeSelected = True
            Me.mskTotFattura.Location = New System.Drawing.Point(506, 42)
            Me.mskTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.mskTotFattura.MaxLength = 50
            Me.mskTotFattura.MaxNumber = CType(0, Long)
            Me.mskTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.mskTotFattura.MinNumber = CType(0, Long)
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
            Me.mskTotFattura.ReadOnly = True
            Me.mskTotFattura.ShortcutsEnabled = False
            Me.mskTotFattura.ShowCalendar = False
            Me.mskTotFattura.Size = New System.Drawing.Size(105, 21)
            Me.mskTotFattura.TabIndex = 13
            Me.mskTotFattura.TabStop = False
            Me.mskTotFattura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            Me.mskTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.mskTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.mrRight_Bottom
            Me.mskTotFattura.ValidCharaters = ""
            Me.mskTotFattura.Value = New Date(2024, 9, 19, 14, 53, 2, 6)
            Me.mskTotFattura.WhatType = 1
            '
            'txtAliqIVAPred
            '
            Me.txtAliqIVAPred.AllowEmptyDateTextValue = False
            Me.txtAliqIVAPred.AllowNegative = False
            Me.txtAliqIVAPred.AutoTab = False
            Me.txtAliqIVAPred.BorderColor = System.Drawing.Color.Black
            Me.txtAliqIVAPred.BP = False
            Me.txtAliqIVAPred.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtAliqIVAPred.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtAliqIVAPred.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtAliqIVAPred.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtAliqIVAPred.CtlEnabled = True
            Me.txtAliqIVAPred.DecimalPlaces = (0)
            Me.txtAliqIVAPred.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtAliqIVAPred.ErrorBeep = False
            Me.txtAliqIVAPred.Flash = False
            Me.txtAliqIVAPred.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtAliqIVAPred.InputType = mrTextbox.mrTextbox._IType.mrTesto
            Me.txtAliqIVAPred.IsTextToBeSelected = True
            Me.txtAliqIVAPred.Location = New System.Drawing.Point(338, 42)
            Me.txtAliqIVAPred.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtAliqIVAPred.MaxLength = 6
            Me.txtAliqIVAPred.MaxNumber = CType(0, Long)
            Me.txtAliqIVAPred.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtAliqIVAPred.MinNumber = CType(0, Long)
            Me.txtAliqIVAPred.mrAlignment = 0
            Me.txtAliqIVAPred.mrAppearance = 0
            Me.txtAliqIVAPred.mrBorderStyle = 2
            Me.txtAliqIVAPred.mrTextType = 0
            Me.txtAliqIVAPred.Name = Resources2.StringTable.GetString2(504502)
            Me.txtAliqIVAPred.NegativeAllowed = False
            Me.txtAliqIVAPred.NumericEmptyIsNotZero = False
            Me.txtAliqIVAPred.Range = False
            Me.txtAliqIVAPred.RangeMax = 0R
            Me.txtAliqIVAPred.RangeMin = 0R
            Me.txtAliqIVAPred.ShortcutsEnabled = False
            Me.txtAliqIVAPred.ShowCalendar = False
            Me.txtAliqIVAPred.Size = New System.Drawing.Size(53, 21)
            Me.txtAliqIVAPred.TabIndex = 10
            Me.txtAliqIVAPred.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            Me.txtAliqIVAPred.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.txtAliqIVAPred.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft_Bottom
            Me.txtAliqIVAPred.ValidCharaters = ""
            Me.txtAliqIVAPred.Value = New Date(2024, 9, 19, 14, 53, 2, 10)
            Me.txtAliqIVAPred.WhatType = 0
            '
            'lblAliqIVAPred
            '
            Me.lblAliqIVAPred.BackColor = System.Drawing.Color.Transparent
            Me.lblAliqIVAPred.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblAliqIVAPred.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblAliqIVAPred.ForeColor = System.Drawing.Color.Black
            Me.lblAliqIVAPred.Location = New System.Drawing.Point(253, 38)
            Me.lblAliqIVAPred.Name = Resources2.StringTable.GetString2(504534)
            Me.lblAliqIVAPred.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblAliqIVAPred.Size = New System.Drawing.Size(79, 29)
            Me.lblAliqIVAPred.TabIndex = 234
            Me.lblAliqIVAPred.Text = Resources2.StringTable.GetString2(504566)
            Me.lblAliqIVAPred.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'Label6
            '
            Me.Label6.BackColor = System.Drawing.Color.Transparent
            Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label6.ForeColor = System.Drawing.Color.Black
            Me.Label6.Location = New System.Drawing.Point(6, 14)
            Me.Label6.Name = Resources2.StringTable.GetString2(48020)
            Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label6.Size = New System.Drawing.Size(77, 17)
            Me.Label6.TabIndex = 90
            Me.Label6.Text = Resources2.StringTable.GetString2(232066)
            Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'lblTotale
            '
            Me.lblTotale.BackColor = System.Drawing.Color.Transparent
            Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblTotale.Enabled = False
            Me.lblTotale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTotale.ForeColor = System.Drawing.Color.Black
            Me.lblTotale.Location = New System.Drawing.Point(422, 47)
            Me.lblTotale.Name = Resources2.StringTable.GetString2(27804)
            Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblTotale.Size = New System.Drawing.Size(81, 17)
            Me.lblTotale.TabIndex = 89
            Me.lblTotale.Text = Resources2.StringTable.GetString2(27826)
            Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'frameAllegati
            '
            Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
            Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
            Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
            Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
            Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frameAllegati.Location = New System.Drawing.Point(94, 58)
            Me.frameAllegati.Name = Resources2.StringTable.GetString2(82346)
            Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
            Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameAllegati.Size = New System.Drawing.Size(185, 97)
            Me.frameAllegati.TabIndex = 23
            Me.frameAllegati.TabStop = False
            Me.frameAllegati.Text = Resources2.StringTable.GetString2(82376)
            '
            'frameClifornitore
            '
            Me.frameClifornitore.BackColor = System.Drawing.Color.Transparent
            Me.frameClifornitore.Controls.Add(Me.mskDeskConto)
            Me.frameClifornitore.Controls.Add(Me.mskConto)
            Me.frameClifornitore.Controls.Add(Me.lblConto)
            Me.frameClifornitore.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.frameClifornitore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.frameClifornitore.Location = New System.Drawing.Point(278, 95)
            Me.frameClifornitore.Name = Resources2.StringTable.GetString2(57954)
            Me.frameClifornitore.Padding = New System.Windows.Forms.Padding(0)
            Me.frameClifornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameClifornitore.Size = New System.Drawing.Size(620, 44)
            Me.frameClifornitore.TabIndex = 4
            Me.frameClifornitore.TabStop = False
            Me.frameClifornitore.Text = Resources2.StringTable.GetString2(504614)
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
            Me.mskDeskConto.DecimalPlaces = (0)
            Me.mskDeskConto.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.mskDeskConto.Enabled = False
            Me.mskDeskConto.ErrorBeep = False
            Me.mskDeskConto.Flash = False
            Me.mskDeskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.mrTesto
            Me.mskDeskConto.IsTextToBeSelected = False
            Me.mskDeskConto.Location = New System.Drawing.Point(157, 15)
            Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.mskDeskConto.MaxLength = 50
            Me.mskDeskConto.MaxNumber = CType(0, Long)
            Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.mskDeskConto.MinNumber = CType(0, Long)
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
            Me.mskDeskConto.Size = New System.Drawing.Size(385, 21)
            Me.mskDeskConto.TabIndex = 78
            Me.mskDeskConto.TabStop = False
            Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft_Bottom
            Me.mskDeskConto.ValidCharaters = ""
            Me.mskDeskConto.Value = New Date(2024, 9, 19, 14, 53, 2, 27)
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
            Me.mskConto.DecimalPlaces = (0)
            Me.mskConto.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.mskConto.ErrorBeep = False
            Me.mskConto.Flash = False
            Me.mskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskConto.InputType = mrTextbox.mrTextbox._IType.mrTesto
            Me.mskConto.IsTextToBeSelected = False
            Me.mskConto.Location = New System.Drawing.Point(81, 15)
            Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.mskConto.MaxLength = 50
            Me.mskConto.MaxNumber = CType(0, Long)
            Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.mskConto.MinNumber = CType(0, Long)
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
            Me.mskConto.Size = New System.Drawing.Size(71, 21)
            Me.mskConto.TabIndex = 4
            Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft_Bottom
            Me.mskConto.ValidCharaters = ""
            Me.mskConto.Value = New Date(2024, 9, 19, 14, 53, 2, 30)
            Me.mskConto.WhatType = 0
            '
            'lblConto
            '
            Me.lblConto.BackColor = System.Drawing.Color.Transparent
            Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblConto.ForeColor = System.Drawing.Color.Black
            Me.lblConto.Location = New System.Drawing.Point(7, 18)
            Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
            Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblConto.Size = New System.Drawing.Size(75, 17)
            Me.lblConto.TabIndex = 79
            Me.lblConto.Text = Resources2.StringTable.GetString2(504632)
            Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Frame5
            '
            Me.Frame5.BackColor = System.Drawing.Color.Transparent
            Me.Frame5.Controls.Add(Me.lblPeriodoIVA)
            Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Frame5.Location = New System.Drawing.Point(598, -2)
            Me.Frame5.Name = Resources2.StringTable.GetString2(73950)
            Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
            Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Frame5.Size = New System.Drawing.Size(148, 53)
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
            Me.Frame2.Location = New System.Drawing.Point(745, -2)
            Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
            Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
            Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Frame2.Size = New System.Drawing.Size(261, 53)
            Me.Frame2.TabIndex = 96
            Me.Frame2.TabStop = False
            '
            'Label23
            '
            Me.Label23.BackColor = System.Drawing.Color.Transparent
            Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label23.ForeColor = System.Drawing.Color.DimGray
            Me.Label23.Location = New System.Drawing.Point(5, 32)
            Me.Label23.Name = Resources2.StringTable.GetString2(41268)
            Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label23.Size = New System.Drawing.Size(253, 14)
            Me.Label23.TabIndex = 219
            Me.Label23.Text = Resources2.StringTable.GetString2(504660)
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
            Me.lblTipoDoc.Size = New System.Drawing.Size(256, 17)
            Me.lblTipoDoc.TabIndex = 97
            Me.lblTipoDoc.Text = Resources2.StringTable.GetString2(294442)
            Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'FrameNumProg
            '
            Me.FrameNumProg.BackColor = System.Drawing.Color.Transparent
            Me.FrameNumProg.Controls.Add(Me.Label2)
            Me.FrameNumProg.Controls.Add(Me.mskProgress)
            Me.FrameNumProg.Controls.Add(Me.txtTypeDoc)
            Me.FrameNumProg.Controls.Add(Me.Label1)
            Me.FrameNumProg.ForeColor = System.Drawing.SystemColors.ControlText
            Me.FrameNumProg.Location = New System.Drawing.Point(278, -2)
            Me.FrameNumProg.Name = Resources2.StringTable.GetString2(314746)
            Me.FrameNumProg.Padding = New System.Windows.Forms.Padding(0)
            Me.FrameNumProg.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.FrameNumProg.Size = New System.Drawing.Size(192, 53)
            Me.FrameNumProg.TabIndex = 71
            Me.FrameNumProg.TabStop = False
            '
            'Label2
            '
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label2.ForeColor = System.Drawing.Color.Black
            Me.Label2.Location = New System.Drawing.Point(4, 29)
            Me.Label2.Name = Resources2.StringTable.GetString2(27502)
            Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label2.Size = New System.Drawing.Size(73, 19)
            Me.Label2.TabIndex = 74
            Me.Label2.Text = Resources2.StringTable.GetString2(481166)
            Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'mskProgress
            '
            Me.mskProgress.BackColor = System.Drawing.Color.Transparent
            Me.mskProgress.Cursor = System.Windows.Forms.Cursors.Default
            Me.mskProgress.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.mskProgress.Location = New System.Drawing.Point(81, 9)
            Me.mskProgress.Name = Resources2.StringTable.GetString2(314990)
            Me.mskProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.mskProgress.Size = New System.Drawing.Size(93, 17)
            Me.mskProgress.TabIndex = 93
            Me.mskProgress.Text = Resources2.StringTable.GetString2(894)
            '
            'txtTypeDoc
            '
            Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
            Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
            Me.txtTypeDoc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtTypeDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
            Me.txtTypeDoc.Location = New System.Drawing.Point(83, 30)
            Me.txtTypeDoc.Name = Resources2.StringTable.GetString2(314966)
            Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.txtTypeDoc.Size = New System.Drawing.Size(57, 18)
            Me.txtTypeDoc.TabIndex = 92
            Me.txtTypeDoc.Text = Resources2.StringTable.GetString2(132828)
            Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Label1
            '
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label1.ForeColor = System.Drawing.Color.Black
            Me.Label1.Location = New System.Drawing.Point(4, 11)
            Me.Label1.Name = Resources2.StringTable.GetString2(26440)
            Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label1.Size = New System.Drawing.Size(79, 17)
            Me.Label1.TabIndex = 75
            Me.Label1.Text = Resources2.StringTable.GetString2(314886)
            Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'FrameDataIVA
            '
            Me.FrameDataIVA.BackColor = System.Drawing.Color.Transparent
            Me.FrameDataIVA.Controls.Add(Me.OptFiliale3)
            Me.FrameDataIVA.Controls.Add(Me.OptFiliale1)
            Me.FrameDataIVA.Controls.Add(Me.OptFiliale2)
            Me.FrameDataIVA.Controls.Add(Me.OptSedePrincipale)
            Me.FrameDataIVA.ForeColor = System.Drawing.SystemColors.ControlText
            Me.FrameDataIVA.Location = New System.Drawing.Point(470, 43)
            Me.FrameDataIVA.Name = Resources2.StringTable.GetString2(481196)
            Me.FrameDataIVA.Padding = New System.Windows.Forms.Padding(0)
            Me.FrameDataIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.FrameDataIVA.Size = New System.Drawing.Size(276, 61)
            Me.FrameDataIVA.TabIndex = 2
            Me.FrameDataIVA.TabStop = False
            '
            'OptFiliale3
            '
            Me.OptFiliale3.AutoSize = True
            Me.OptFiliale3.Location = New System.Drawing.Point(154, 35)
            Me.OptFiliale3.Name = Resources2.StringTable.GetString2(504768)
            Me.OptFiliale3.Size = New System.Drawing.Size(60, 17)
            Me.OptFiliale3.TabIndex = 3
            Me.OptFiliale3.Text = Resources2.StringTable.GetString2(504794)
            Me.OptFiliale3.UseVisualStyleBackColor = True
            '
            'OptFiliale1
            '
            Me.OptFiliale1.AutoSize = True
            Me.OptFiliale1.Location = New System.Drawing.Point(154, 12)
            Me.OptFiliale1.Name = Resources2.StringTable.GetString2(504816)
            Me.OptFiliale1.Size = New System.Drawing.Size(60, 17)
            Me.OptFiliale1.TabIndex = 2
            Me.OptFiliale1.Text = Resources2.StringTable.GetString2(504842)
            Me.OptFiliale1.UseVisualStyleBackColor = True
            '
            'OptFiliale2
            '
            Me.OptFiliale2.AutoSize = True
            Me.OptFiliale2.Location = New System.Drawing.Point(18, 35)
            Me.OptFiliale2.Name = Resources2.StringTable.GetString2(504864)
            Me.OptFiliale2.Size = New System.Drawing.Size(60, 17)
            Me.OptFiliale2.TabIndex = 1
            Me.OptFiliale2.Text = Resources2.StringTable.GetString2(504890)
            Me.OptFiliale2.UseVisualStyleBackColor = True
            '
            'OptSedePrincipale
            '
            Me.OptSedePrincipale.AutoSize = True
            Me.OptSedePrincipale.Checked = True
            Me.OptSedePrincipale.Location = New System.Drawing.Point(18, 12)
            Me.OptSedePrincipale.Name = Resources2.StringTable.GetString2(504912)
            Me.OptSedePrincipale.Size = New System.Drawing.Size(98, 17)
            Me.OptSedePrincipale.TabIndex = 0
            Me.OptSedePrincipale.TabStop = True
            Me.OptSedePrincipale.Text = Resources2.StringTable.GetString2(504950)
            Me.OptSedePrincipale.UseVisualStyleBackColor = True
            '
            'FlexConti
            '
            Me.FlexConti.AllowUserToAddRows = False
            Me.FlexConti.AllowUserToDeleteRows = False
            Me.FlexConti.AllowUserToResizeColumns = False
            Me.FlexConti.AllowUserToResizeRows = False
            Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
            Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.FlexConti.CausesValidation = False
            Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Me.FlexConti.ClipSeparators = ""
            Me.FlexConti.ColSel = 0
            Me.FlexConti.ColumCount = 0
            Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
            DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.FlexConti.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
            Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.FlexConti.DateFormat = Resources2.StringTable.GetString2(1114)
            Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
            DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
            DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
            DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
            DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
            DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle2
            Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            Me.FlexConti.EnableHeadersVisualStyles = False
            Me.FlexConti.ExtendLastCol = False
            Me.FlexConti.FixedCols = 0
            Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
            Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
            Me.FlexConti.IsNewTable = False
            Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
            Me.FlexConti.LeftCol = 0
            Me.FlexConti.Location = New System.Drawing.Point(6, 210)
            Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
            Me.FlexConti.NextCurrentCol = -1
            Me.FlexConti.NextCurrentRow = -1
            Me.FlexConti.OnEnterGoNextCol = True
            Me.FlexConti.Row = 0
            Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
            Me.FlexConti.RowHeadersVisible = False
            Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.FlexConti.RowSel = 0
            Me.FlexConti.ScrollTrack = True
            Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.FlexConti.SetGridStyle = 7
            Me.FlexConti.ShowCellToolTips = False
            Me.FlexConti.Size = New System.Drawing.Size(998, 422)
            Me.FlexConti.StandardTab = True
            Me.FlexConti.StopPaint = False
            Me.FlexConti.TabIndex = 14
            '
            'frameSalva
            '
            Me.frameSalva.BackColor = System.Drawing.Color.Transparent
            Me.frameSalva.Controls.Add(Me.cmdCancel)
            Me.frameSalva.Controls.Add(Me.cmdCancella)
            Me.frameSalva.Controls.Add(Me.cmdOK)
            Me.frameSalva.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frameSalva.Location = New System.Drawing.Point(3, -2)
            Me.frameSalva.Name = Resources2.StringTable.GetString2(481738)
            Me.frameSalva.Padding = New System.Windows.Forms.Padding(0)
            Me.frameSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameSalva.Size = New System.Drawing.Size(276, 68)
            Me.frameSalva.TabIndex = 500
            Me.frameSalva.TabStop = False
            '
            'FrameProtIVA
            '
            Me.FrameProtIVA.BackColor = System.Drawing.Color.Transparent
            Me.FrameProtIVA.Controls.Add(Me.lblRegIVA)
            Me.FrameProtIVA.Controls.Add(Me.lblReg)
            Me.FrameProtIVA.Controls.Add(Me.lblProt)
            Me.FrameProtIVA.Controls.Add(Me.lblProtIVA)
            Me.FrameProtIVA.ForeColor = System.Drawing.Color.Black
            Me.FrameProtIVA.Location = New System.Drawing.Point(278, 43)
            Me.FrameProtIVA.Name = Resources2.StringTable.GetString2(482194)
            Me.FrameProtIVA.Padding = New System.Windows.Forms.Padding(0)
            Me.FrameProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.FrameProtIVA.Size = New System.Drawing.Size(193, 60)
            Me.FrameProtIVA.TabIndex = 83
            Me.FrameProtIVA.TabStop = False
            '
            'lblRegIVA
            '
            Me.lblRegIVA.BackColor = System.Drawing.Color.Transparent
            Me.lblRegIVA.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblRegIVA.ForeColor = System.Drawing.Color.Black
            Me.lblRegIVA.Location = New System.Drawing.Point(92, 11)
            Me.lblRegIVA.Name = Resources2.StringTable.GetString2(482222)
            Me.lblRegIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblRegIVA.Size = New System.Drawing.Size(79, 17)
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
            Me.lblProtIVA.Location = New System.Drawing.Point(90, 25)
            Me.lblProtIVA.Name = Resources2.StringTable.GetString2(482244)
            Me.lblProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblProtIVA.Size = New System.Drawing.Size(97, 25)
            Me.lblProtIVA.TabIndex = 84
            Me.lblProtIVA.Text = Resources2.StringTable.GetString2(103462)
            '
            'StatusBar1
            '
            Me.StatusBar1.AutoSize = False
            Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
            Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel13, Me._StatusBar1_Panel14})
            Me.StatusBar1.Location = New System.Drawing.Point(0, 635)
            Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
            Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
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
            Me.frameAvantiDietro.Location = New System.Drawing.Point(3, 58)
            Me.frameAvantiDietro.Name = Resources2.StringTable.GetString2(317176)
            Me.frameAvantiDietro.Padding = New System.Windows.Forms.Padding(0)
            Me.frameAvantiDietro.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameAvantiDietro.Size = New System.Drawing.Size(81, 97)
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
            Me.btnPrecNum.Location = New System.Drawing.Point(3, 15)
            Me.btnPrecNum.Name = Resources2.StringTable.GetString2(317250)
            Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.btnPrecNum.Size = New System.Drawing.Size(74, 35)
            Me.btnPrecNum.TabIndex = 41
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
            Me.btnNextNum.Location = New System.Drawing.Point(3, 58)
            Me.btnNextNum.Name = Resources2.StringTable.GetString2(317310)
            Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.btnNextNum.Size = New System.Drawing.Size(74, 35)
            Me.btnNextNum.TabIndex = 42
            Me.btnNextNum.Text = Resources2.StringTable.GetString2(894)
            Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
            Me.btnNextNum.UseVisualStyleBackColor = False
            '
            'txtDeskIVA
            '
            Me.txtDeskIVA.AllowEmptyDateTextValue = False
            Me.txtDeskIVA.AllowNegative = False
            Me.txtDeskIVA.AutoTab = False
            Me.txtDeskIVA.BorderColor = System.Drawing.Color.Black
            Me.txtDeskIVA.BP = False
            Me.txtDeskIVA.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtDeskIVA.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtDeskIVA.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtDeskIVA.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtDeskIVA.CtlEnabled = True
            Me.txtDeskIVA.DecimalPlaces = (0)
            Me.txtDeskIVA.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtDeskIVA.Enabled = False
            Me.txtDeskIVA.ErrorBeep = False
            Me.txtDeskIVA.Flash = False
            Me.txtDeskIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtDeskIVA.InputType = mrTextbox.mrTextbox._IType.mrTesto
            Me.txtDeskIVA.IsTextToBeSelected = False
            Me.txtDeskIVA.Location = New System.Drawing.Point(753, 75)
            Me.txtDeskIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtDeskIVA.MaxLength = 50
            Me.txtDeskIVA.MaxNumber = CType(0, Long)
            Me.txtDeskIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtDeskIVA.MinNumber = CType(0, Long)
            Me.txtDeskIVA.mrAlignment = 0
            Me.txtDeskIVA.mrAppearance = 0
            Me.txtDeskIVA.mrBorderStyle = 2
            Me.txtDeskIVA.mrTextType = 0
            Me.txtDeskIVA.Name = Resources2.StringTable.GetString2(232042)
            Me.txtDeskIVA.NegativeAllowed = False
            Me.txtDeskIVA.NumericEmptyIsNotZero = False
            Me.txtDeskIVA.Range = False
            Me.txtDeskIVA.RangeMax = 0R
            Me.txtDeskIVA.RangeMin = 0R
            Me.txtDeskIVA.ReadOnly = True
            Me.txtDeskIVA.ShortcutsEnabled = False
            Me.txtDeskIVA.ShowCalendar = False
            Me.txtDeskIVA.Size = New System.Drawing.Size(250, 21)
            Me.txtDeskIVA.TabIndex = 503
            Me.txtDeskIVA.TabStop = False
            Me.txtDeskIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.txtDeskIVA.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft_Bottom
            Me.txtDeskIVA.ValidCharaters = ""
            Me.txtDeskIVA.Value = New Date(2024, 9, 19, 14, 53, 2, 27)
            Me.txtDeskIVA.WhatType = 0
            '
            'txtCodIVA
            '
            Me.txtCodIVA.AllowEmptyDateTextValue = False
            Me.txtCodIVA.AllowNegative = False
            Me.txtCodIVA.AutoTab = False
            Me.txtCodIVA.BorderColor = System.Drawing.Color.Black
            Me.txtCodIVA.BP = False
            Me.txtCodIVA.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtCodIVA.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtCodIVA.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtCodIVA.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtCodIVA.CtlEnabled = True
            Me.txtCodIVA.DecimalPlaces = (0)
            Me.txtCodIVA.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtCodIVA.Enabled = False
            Me.txtCodIVA.ErrorBeep = False
            Me.txtCodIVA.Flash = False
            Me.txtCodIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtCodIVA.InputType = mrTextbox.mrTextbox._IType.mrTesto
            Me.txtCodIVA.IsTextToBeSelected = False
            Me.txtCodIVA.Location = New System.Drawing.Point(828, 53)
            Me.txtCodIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtCodIVA.MaxLength = 50
            Me.txtCodIVA.MaxNumber = CType(0, Long)
            Me.txtCodIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtCodIVA.MinNumber = CType(0, Long)
            Me.txtCodIVA.mrAlignment = 0
            Me.txtCodIVA.mrAppearance = 0
            Me.txtCodIVA.mrBorderStyle = 2
            Me.txtCodIVA.mrTextType = 0
            Me.txtCodIVA.Name = Resources2.StringTable.GetString2(232020)
            Me.txtCodIVA.NegativeAllowed = False
            Me.txtCodIVA.NumericEmptyIsNotZero = False
            Me.txtCodIVA.Range = False
            Me.txtCodIVA.RangeMax = 0R
            Me.txtCodIVA.RangeMin = 0R
            Me.txtCodIVA.ReadOnly = True
            Me.txtCodIVA.ShortcutsEnabled = False
            Me.txtCodIVA.ShowCalendar = False
            Me.txtCodIVA.Size = New System.Drawing.Size(71, 21)
            Me.txtCodIVA.TabIndex = 502
            Me.txtCodIVA.TabStop = False
            Me.txtCodIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBLACK
            Me.txtCodIVA.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft_Bottom
            Me.txtCodIVA.ValidCharaters = ""
            Me.txtCodIVA.Value = New Date(2024, 9, 19, 14, 53, 2, 30)
            Me.txtCodIVA.WhatType = 0
            '
            'Label3
            '
            Me.Label3.BackColor = System.Drawing.Color.Transparent
            Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label3.ForeColor = System.Drawing.Color.Black
            Me.Label3.Location = New System.Drawing.Point(754, 56)
            Me.Label3.Name = Resources2.StringTable.GetString2(40018)
            Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label3.Size = New System.Drawing.Size(75, 17)
            Me.Label3.TabIndex = 504
            Me.Label3.Text = Resources2.StringTable.GetString2(504984)
            Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'InvoiceEntryForm
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.BackColor = System.Drawing.Color.Silver
            Me.CancelButton = Me.cmdCancel
            Me.ClientSize = New System.Drawing.Size(1008, 657)
            Me.Controls.Add(Me.txtDeskIVA)
            Me.Controls.Add(Me.txtCodIVA)
            Me.Controls.Add(Me.frameAllegati)
            Me.Controls.Add(Me.frameSalva)
            Me.Controls.Add(Me.Label3)
            Me.Controls.Add(Me.frameClifornitore)
            Me.Controls.Add(Me.FrameProtIVA)
            Me.Controls.Add(Me.FlexConti)
            Me.Controls.Add(Me.Frame5)
            Me.Controls.Add(Me.frameAvantiDietro)
            Me.Controls.Add(Me.cmdAnnotazioni)
            Me.Controls.Add(Me.FrameDataIVA)
            Me.Controls.Add(Me.FrameNumProg)
            Me.Controls.Add(Me.StatusBar1)
            Me.Controls.Add(Me.Frame2)
            Me.Controls.Add(Me.frameTotFattura)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.DoubleBuffered = True
            Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Location = New System.Drawing.Point(-5, 14)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = Resources2.StringTable.GetString2(505008)
            Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = Resources2.StringTable.GetString2(272714)
            Me.frameTotFattura.ResumeLayout(False)
            Me.frameTotFattura.PerformLayout()
            Me.frameAllegati.ResumeLayout(False)
            Me.frameClifornitore.ResumeLayout(False)
            Me.frameClifornitore.PerformLayout()
            Me.Frame5.ResumeLayout(False)
            Me.Frame2.ResumeLayout(False)
            Me.FrameNumProg.ResumeLayout(False)
            Me.FrameDataIVA.ResumeLayout(False)
            Me.FrameDataIVA.PerformLayout()
            CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
            Me.frameSalva.ResumeLayout(False)
            Me.FrameProtIVA.ResumeLayout(False)
            Me.StatusBar1.ResumeLayout(False)
            Me.StatusBar1.PerformLayout()
            Me.frameAvantiDietro.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

    End Class
End Namespace
