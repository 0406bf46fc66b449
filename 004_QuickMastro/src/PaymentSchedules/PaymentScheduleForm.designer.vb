Namespace PaymentSchedules
Partial Friend Class PaymentScheduleForm
	Inherits System.Windows.Forms.Form

#Region "Component Designer generated code"
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaymentScheduleForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.ToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdApplica = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdExit = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.chkRate2 = New System.Windows.Forms.CheckBox
		Me.chkRate3 = New System.Windows.Forms.CheckBox
		Me.chkRate4 = New System.Windows.Forms.CheckBox
		Me.txtRateUguali = New mrTextbox.mrTextbox
		Me.Label3 = New System.Windows.Forms.Label
		Me.chkFatNC = New System.Windows.Forms.CheckBox
		Me.txtDescrizione = New mrTextbox.mrTextbox
		Me.txtDeskCassa = New mrTextbox.mrTextbox
		Me.txtCodCassa = New mrTextbox.mrTextbox
		Me.txtDeskCliForni = New mrTextbox.mrTextbox
		Me.txtCodCliForni = New mrTextbox.mrTextbox
		Me.txtNumOp = New mrTextbox.mrTextbox
		Me.txtDatReg = New mrTextbox.mrTextbox
		Me.txtNumFatt = New mrTextbox.mrTextbox
		Me.flexScadenze = New UC_FLEXGRID.UC_DataGridView
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblNumOp = New System.Windows.Forms.Label
		Me.lblPagInc = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.lblForCli = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.chkTotale = New System.Windows.Forms.CheckBox
		Me.txtTotale = New mrTextbox.mrTextbox
		Me.lblResiduo = New System.Windows.Forms.Label
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.Frame1.SuspendLayout()
		Me.Frame3.SuspendLayout()
		CType(Me.flexScadenze, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdApplica
		'
		Me.cmdApplica.BackColor = System.Drawing.Color.White
		Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdApplica.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
		Me.cmdApplica.Location = New System.Drawing.Point(25, 128)
		Me.cmdApplica.Name = "cmdApplica"
		Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApplica.Size = New System.Drawing.Size(82, 38)
		Me.cmdApplica.TabIndex = 26
		Me.cmdApplica.Text = "Appli&ca"
		Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip.SetToolTip(Me.cmdApplica, "Esci Confermando le Modifiche")
		Me.cmdApplica.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdOK.Location = New System.Drawing.Point(399, 432)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(87, 43)
		Me.cmdOK.TabIndex = 12
		Me.cmdOK.Text = "OK"
		Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip.SetToolTip(Me.cmdOK, "Esci Confermando le Modifiche")
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.Location = New System.Drawing.Point(499, 432)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(56, 43)
		Me.cmdExit.TabIndex = 13
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Frame3)
		Me.Frame1.Controls.Add(Me.chkFatNC)
		Me.Frame1.Controls.Add(Me.txtDescrizione)
		Me.Frame1.Controls.Add(Me.txtDeskCassa)
		Me.Frame1.Controls.Add(Me.txtCodCassa)
		Me.Frame1.Controls.Add(Me.txtDeskCliForni)
		Me.Frame1.Controls.Add(Me.txtCodCliForni)
		Me.Frame1.Controls.Add(Me.txtNumOp)
		Me.Frame1.Controls.Add(Me.txtDatReg)
		Me.Frame1.Controls.Add(Me.txtNumFatt)
		Me.Frame1.Controls.Add(Me.flexScadenze)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.lblNumOp)
		Me.Frame1.Controls.Add(Me.lblPagInc)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label13)
		Me.Frame1.Controls.Add(Me.Label9)
		Me.Frame1.Controls.Add(Me.lblForCli)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(569, 409)
		Me.Frame1.TabIndex = 15
		Me.Frame1.TabStop = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.chkRate2)
		Me.Frame3.Controls.Add(Me.chkRate3)
		Me.Frame3.Controls.Add(Me.chkRate4)
		Me.Frame3.Controls.Add(Me.cmdApplica)
		Me.Frame3.Controls.Add(Me.txtRateUguali)
		Me.Frame3.Controls.Add(Me.Label3)
		Me.Frame3.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(440, 168)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(129, 177)
		Me.Frame3.TabIndex = 25
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Applica Merci e Imponibile a:"
		'
		'chkRate2
		'
		Me.chkRate2.BackColor = System.Drawing.Color.Transparent
		Me.chkRate2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRate2.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRate2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRate2.Location = New System.Drawing.Point(8, 16)
		Me.chkRate2.Name = "chkRate2"
		Me.chkRate2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRate2.Size = New System.Drawing.Size(113, 18)
		Me.chkRate2.TabIndex = 31
		Me.chkRate2.Text = "Rata 2"
		Me.chkRate2.UseVisualStyleBackColor = False
		'
		'chkRate3
		'
		Me.chkRate3.BackColor = System.Drawing.Color.Transparent
		Me.chkRate3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRate3.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRate3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRate3.Location = New System.Drawing.Point(8, 40)
		Me.chkRate3.Name = "chkRate3"
		Me.chkRate3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRate3.Size = New System.Drawing.Size(113, 18)
		Me.chkRate3.TabIndex = 30
		Me.chkRate3.Text = "Rata 3"
		Me.chkRate3.UseVisualStyleBackColor = False
		'
		'chkRate4
		'
		Me.chkRate4.BackColor = System.Drawing.Color.Transparent
		Me.chkRate4.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRate4.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRate4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRate4.Location = New System.Drawing.Point(8, 64)
		Me.chkRate4.Name = "chkRate4"
		Me.chkRate4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRate4.Size = New System.Drawing.Size(113, 18)
		Me.chkRate4.TabIndex = 29
		Me.chkRate4.Text = "Rata 4"
		Me.chkRate4.UseVisualStyleBackColor = False
		'
		'txtRateUguali
		'
		Me.txtRateUguali.AllowEmptyDateTextValue = False
		Me.txtRateUguali.AllowNegative = False
		Me.txtRateUguali.AutoTab = False
		Me.txtRateUguali.BorderColor = System.Drawing.Color.Black
		Me.txtRateUguali.BP = False
		Me.txtRateUguali.CMcopy = ""
		Me.txtRateUguali.CMcut = ""
		Me.txtRateUguali.CMdel = ""
		Me.txtRateUguali.CMpaste = ""
		Me.txtRateUguali.CtlEnabled = True
		Me.txtRateUguali.DecimalPlaces = 0
		Me.txtRateUguali.DecimalSign = ","
		Me.txtRateUguali.ErrorBeep = False
		Me.txtRateUguali.Flash = False
		Me.txtRateUguali.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtRateUguali.IsTextToBeSelected = False
		Me.txtRateUguali.Location = New System.Drawing.Point(8, 88)
		Me.txtRateUguali.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtRateUguali.MaxLength = 50
		Me.txtRateUguali.MaxNumber = CType(0, Long)
		Me.txtRateUguali.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtRateUguali.MinNumber = CType(0, Long)
		Me.txtRateUguali.mrAlignment = 0
		Me.txtRateUguali.mrAppearance = 0
		Me.txtRateUguali.mrBorderStyle = 2
		Me.txtRateUguali.mrTextType = 0
		Me.txtRateUguali.Name = "txtRateUguali"
		Me.txtRateUguali.NegativeAllowed = False
		Me.txtRateUguali.NumericEmptyIsNotZero = False
		Me.txtRateUguali.Range = False
		Me.txtRateUguali.RangeMax = 0
		Me.txtRateUguali.RangeMin = 0
		Me.txtRateUguali.ShortcutsEnabled = False
		Me.txtRateUguali.ShowCalendar = False
		Me.txtRateUguali.Size = New System.Drawing.Size(28, 20)
		Me.txtRateUguali.TabIndex = 27
		Me.txtRateUguali.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtRateUguali.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtRateUguali.ValidCharaters = ""
		Me.txtRateUguali.Value = New Date(2024, 7, 10, 17, 1, 44, 408)
		Me.txtRateUguali.WhatType = 0
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(40, 91)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(81, 18)
		Me.Label3.TabIndex = 28
		Me.Label3.Text = "Rate Uguali"
		'
		'chkFatNC
		'
		Me.chkFatNC.BackColor = System.Drawing.Color.Transparent
		Me.chkFatNC.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFatNC.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFatNC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkFatNC.Location = New System.Drawing.Point(123, 43)
		Me.chkFatNC.Name = "chkFatNC"
		Me.chkFatNC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFatNC.Size = New System.Drawing.Size(170, 18)
		Me.chkFatNC.TabIndex = 16
		Me.chkFatNC.TabStop = False
		Me.chkFatNC.Text = "Nota di Credito"
		Me.chkFatNC.UseVisualStyleBackColor = False
		'
		'txtDescrizione
		'
		Me.txtDescrizione.AllowEmptyDateTextValue = False
		Me.txtDescrizione.AllowNegative = False
		Me.txtDescrizione.AutoTab = False
		Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
		Me.txtDescrizione.BP = False
		Me.txtDescrizione.CMcopy = ""
		Me.txtDescrizione.CMcut = ""
		Me.txtDescrizione.CMdel = ""
		Me.txtDescrizione.CMpaste = ""
		Me.txtDescrizione.CtlEnabled = True
		Me.txtDescrizione.DecimalPlaces = 0
		Me.txtDescrizione.DecimalSign = ","
		Me.txtDescrizione.ErrorBeep = False
		Me.txtDescrizione.Flash = False
		Me.txtDescrizione.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtDescrizione.IsTextToBeSelected = False
		Me.txtDescrizione.Location = New System.Drawing.Point(120, 137)
		Me.txtDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDescrizione.MaxLength = 50
		Me.txtDescrizione.MaxNumber = CType(0, Long)
		Me.txtDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDescrizione.MinNumber = CType(0, Long)
		Me.txtDescrizione.mrAlignment = 0
		Me.txtDescrizione.mrAppearance = 0
		Me.txtDescrizione.mrBorderStyle = 2
		Me.txtDescrizione.mrTextType = 0
		Me.txtDescrizione.Name = "txtDescrizione"
		Me.txtDescrizione.NegativeAllowed = False
		Me.txtDescrizione.NumericEmptyIsNotZero = False
		Me.txtDescrizione.Range = False
		Me.txtDescrizione.RangeMax = 0
		Me.txtDescrizione.RangeMin = 0
		Me.txtDescrizione.ShortcutsEnabled = False
		Me.txtDescrizione.ShowCalendar = False
		Me.txtDescrizione.Size = New System.Drawing.Size(439, 20)
		Me.txtDescrizione.TabIndex = 7
		Me.txtDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtDescrizione.ValidCharaters = ""
		Me.txtDescrizione.Value = New Date(2024, 7, 10, 17, 1, 44, 417)
		Me.txtDescrizione.WhatType = 0
		'
		'txtDeskCassa
		'
		Me.txtDeskCassa.AllowEmptyDateTextValue = False
		Me.txtDeskCassa.AllowNegative = False
		Me.txtDeskCassa.AutoTab = False
		Me.txtDeskCassa.BorderColor = System.Drawing.Color.Black
		Me.txtDeskCassa.BP = False
		Me.txtDeskCassa.CMcopy = ""
		Me.txtDeskCassa.CMcut = ""
		Me.txtDeskCassa.CMdel = ""
		Me.txtDeskCassa.CMpaste = ""
		Me.txtDeskCassa.CtlEnabled = True
		Me.txtDeskCassa.DecimalPlaces = 0
		Me.txtDeskCassa.DecimalSign = ","
		Me.txtDeskCassa.ErrorBeep = False
		Me.txtDeskCassa.Flash = False
		Me.txtDeskCassa.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtDeskCassa.IsTextToBeSelected = False
		Me.txtDeskCassa.Location = New System.Drawing.Point(200, 113)
		Me.txtDeskCassa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCassa.MaxLength = 50
		Me.txtDeskCassa.MaxNumber = CType(0, Long)
		Me.txtDeskCassa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCassa.MinNumber = CType(0, Long)
		Me.txtDeskCassa.mrAlignment = 0
		Me.txtDeskCassa.mrAppearance = 0
		Me.txtDeskCassa.mrBorderStyle = 2
		Me.txtDeskCassa.mrTextType = 0
		Me.txtDeskCassa.Name = "txtDeskCassa"
		Me.txtDeskCassa.NegativeAllowed = False
		Me.txtDeskCassa.NumericEmptyIsNotZero = False
		Me.txtDeskCassa.Range = False
		Me.txtDeskCassa.RangeMax = 0
		Me.txtDeskCassa.RangeMin = 0
		Me.txtDeskCassa.ReadOnly = True
		Me.txtDeskCassa.ShortcutsEnabled = False
		Me.txtDeskCassa.ShowCalendar = False
		Me.txtDeskCassa.Size = New System.Drawing.Size(290, 20)
		Me.txtDeskCassa.TabIndex = 6
		Me.txtDeskCassa.TabStop = False
		Me.txtDeskCassa.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtDeskCassa.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtDeskCassa.ValidCharaters = ""
		Me.txtDeskCassa.Value = New Date(2024, 7, 10, 17, 1, 44, 421)
		Me.txtDeskCassa.WhatType = 0
		'
		'txtCodCassa
		'
		Me.txtCodCassa.AllowEmptyDateTextValue = False
		Me.txtCodCassa.AllowNegative = False
		Me.txtCodCassa.AutoTab = False
		Me.txtCodCassa.BorderColor = System.Drawing.Color.Black
		Me.txtCodCassa.BP = False
		Me.txtCodCassa.CMcopy = ""
		Me.txtCodCassa.CMcut = ""
		Me.txtCodCassa.CMdel = ""
		Me.txtCodCassa.CMpaste = ""
		Me.txtCodCassa.CtlEnabled = True
		Me.txtCodCassa.DecimalPlaces = 0
		Me.txtCodCassa.DecimalSign = ","
		Me.txtCodCassa.ErrorBeep = False
		Me.txtCodCassa.Flash = False
		Me.txtCodCassa.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtCodCassa.IsTextToBeSelected = False
		Me.txtCodCassa.Location = New System.Drawing.Point(120, 113)
		Me.txtCodCassa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodCassa.MaxLength = 50
		Me.txtCodCassa.MaxNumber = CType(0, Long)
		Me.txtCodCassa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodCassa.MinNumber = CType(0, Long)
		Me.txtCodCassa.mrAlignment = 0
		Me.txtCodCassa.mrAppearance = 0
		Me.txtCodCassa.mrBorderStyle = 2
		Me.txtCodCassa.mrTextType = 0
		Me.txtCodCassa.Name = "txtCodCassa"
		Me.txtCodCassa.NegativeAllowed = False
		Me.txtCodCassa.NumericEmptyIsNotZero = False
		Me.txtCodCassa.Range = False
		Me.txtCodCassa.RangeMax = 0
		Me.txtCodCassa.RangeMin = 0
		Me.txtCodCassa.ShortcutsEnabled = False
		Me.txtCodCassa.ShowCalendar = False
		Me.txtCodCassa.Size = New System.Drawing.Size(66, 20)
		Me.txtCodCassa.TabIndex = 5
		Me.txtCodCassa.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtCodCassa.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtCodCassa.ValidCharaters = ""
		Me.txtCodCassa.Value = New Date(2024, 7, 10, 17, 1, 44, 424)
		Me.txtCodCassa.WhatType = 0
		'
		'txtDeskCliForni
		'
		Me.txtDeskCliForni.AllowEmptyDateTextValue = False
		Me.txtDeskCliForni.AllowNegative = False
		Me.txtDeskCliForni.AutoTab = False
		Me.txtDeskCliForni.BorderColor = System.Drawing.Color.Black
		Me.txtDeskCliForni.BP = False
		Me.txtDeskCliForni.CMcopy = ""
		Me.txtDeskCliForni.CMcut = ""
		Me.txtDeskCliForni.CMdel = ""
		Me.txtDeskCliForni.CMpaste = ""
		Me.txtDeskCliForni.CtlEnabled = True
		Me.txtDeskCliForni.DecimalPlaces = 0
		Me.txtDeskCliForni.DecimalSign = ","
		Me.txtDeskCliForni.ErrorBeep = False
		Me.txtDeskCliForni.Flash = False
		Me.txtDeskCliForni.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtDeskCliForni.IsTextToBeSelected = False
		Me.txtDeskCliForni.Location = New System.Drawing.Point(200, 89)
		Me.txtDeskCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCliForni.MaxLength = 50
		Me.txtDeskCliForni.MaxNumber = CType(0, Long)
		Me.txtDeskCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCliForni.MinNumber = CType(0, Long)
		Me.txtDeskCliForni.mrAlignment = 0
		Me.txtDeskCliForni.mrAppearance = 0
		Me.txtDeskCliForni.mrBorderStyle = 2
		Me.txtDeskCliForni.mrTextType = 0
		Me.txtDeskCliForni.Name = "txtDeskCliForni"
		Me.txtDeskCliForni.NegativeAllowed = False
		Me.txtDeskCliForni.NumericEmptyIsNotZero = False
		Me.txtDeskCliForni.Range = False
		Me.txtDeskCliForni.RangeMax = 0
		Me.txtDeskCliForni.RangeMin = 0
		Me.txtDeskCliForni.ReadOnly = True
		Me.txtDeskCliForni.ShortcutsEnabled = False
		Me.txtDeskCliForni.ShowCalendar = False
		Me.txtDeskCliForni.Size = New System.Drawing.Size(290, 20)
		Me.txtDeskCliForni.TabIndex = 4
		Me.txtDeskCliForni.TabStop = False
		Me.txtDeskCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtDeskCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtDeskCliForni.ValidCharaters = ""
		Me.txtDeskCliForni.Value = New Date(2024, 7, 10, 17, 1, 44, 429)
		Me.txtDeskCliForni.WhatType = 0
		'
		'txtCodCliForni
		'
		Me.txtCodCliForni.AllowEmptyDateTextValue = False
		Me.txtCodCliForni.AllowNegative = False
		Me.txtCodCliForni.AutoTab = False
		Me.txtCodCliForni.BorderColor = System.Drawing.Color.Black
		Me.txtCodCliForni.BP = False
		Me.txtCodCliForni.CMcopy = ""
		Me.txtCodCliForni.CMcut = ""
		Me.txtCodCliForni.CMdel = ""
		Me.txtCodCliForni.CMpaste = ""
		Me.txtCodCliForni.CtlEnabled = True
		Me.txtCodCliForni.DecimalPlaces = 0
		Me.txtCodCliForni.DecimalSign = ","
		Me.txtCodCliForni.ErrorBeep = False
		Me.txtCodCliForni.Flash = False
		Me.txtCodCliForni.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtCodCliForni.IsTextToBeSelected = False
		Me.txtCodCliForni.Location = New System.Drawing.Point(120, 89)
		Me.txtCodCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodCliForni.MaxLength = 50
		Me.txtCodCliForni.MaxNumber = CType(0, Long)
		Me.txtCodCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodCliForni.MinNumber = CType(0, Long)
		Me.txtCodCliForni.mrAlignment = 0
		Me.txtCodCliForni.mrAppearance = 0
		Me.txtCodCliForni.mrBorderStyle = 2
		Me.txtCodCliForni.mrTextType = 0
		Me.txtCodCliForni.Name = "txtCodCliForni"
		Me.txtCodCliForni.NegativeAllowed = False
		Me.txtCodCliForni.NumericEmptyIsNotZero = False
		Me.txtCodCliForni.Range = False
		Me.txtCodCliForni.RangeMax = 0
		Me.txtCodCliForni.RangeMin = 0
		Me.txtCodCliForni.ShortcutsEnabled = False
		Me.txtCodCliForni.ShowCalendar = False
		Me.txtCodCliForni.Size = New System.Drawing.Size(66, 20)
		Me.txtCodCliForni.TabIndex = 3
		Me.txtCodCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtCodCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtCodCliForni.ValidCharaters = ""
		Me.txtCodCliForni.Value = New Date(2024, 7, 10, 17, 1, 44, 433)
		Me.txtCodCliForni.WhatType = 0
		'
		'txtNumOp
		'
		Me.txtNumOp.AllowEmptyDateTextValue = False
		Me.txtNumOp.AllowNegative = False
		Me.txtNumOp.AutoTab = False
		Me.txtNumOp.BorderColor = System.Drawing.Color.Black
		Me.txtNumOp.BP = False
		Me.txtNumOp.CMcopy = ""
		Me.txtNumOp.CMcut = ""
		Me.txtNumOp.CMdel = ""
		Me.txtNumOp.CMpaste = ""
		Me.txtNumOp.CtlEnabled = True
		Me.txtNumOp.DecimalPlaces = 0
		Me.txtNumOp.DecimalSign = ","
		Me.txtNumOp.ErrorBeep = False
		Me.txtNumOp.Flash = False
		Me.txtNumOp.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtNumOp.IsTextToBeSelected = False
		Me.txtNumOp.Location = New System.Drawing.Point(120, 16)
		Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MaxLength = 6
		Me.txtNumOp.MaxNumber = CType(0, Long)
		Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MinNumber = CType(0, Long)
		Me.txtNumOp.mrAlignment = 0
		Me.txtNumOp.mrAppearance = 0
		Me.txtNumOp.mrBorderStyle = 2
		Me.txtNumOp.mrTextType = 0
		Me.txtNumOp.Name = "txtNumOp"
		Me.txtNumOp.NegativeAllowed = False
		Me.txtNumOp.NumericEmptyIsNotZero = False
		Me.txtNumOp.Range = False
		Me.txtNumOp.RangeMax = 0
		Me.txtNumOp.RangeMin = 0
		Me.txtNumOp.ShortcutsEnabled = False
		Me.txtNumOp.ShowCalendar = False
		Me.txtNumOp.Size = New System.Drawing.Size(74, 20)
		Me.txtNumOp.TabIndex = 0
		Me.txtNumOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtNumOp.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtNumOp.ValidCharaters = ""
		Me.txtNumOp.Value = New Date(2024, 7, 10, 17, 1, 44, 445)
		Me.txtNumOp.WhatType = 0
		'
		'txtDatReg
		'
		Me.txtDatReg.AllowEmptyDateTextValue = False
		Me.txtDatReg.AllowNegative = False
		Me.txtDatReg.AutoTab = False
		Me.txtDatReg.BorderColor = System.Drawing.Color.Black
		Me.txtDatReg.BP = True
		Me.txtDatReg.CMcopy = ""
		Me.txtDatReg.CMcut = ""
		Me.txtDatReg.CMdel = ""
		Me.txtDatReg.CMpaste = ""
		Me.txtDatReg.CtlEnabled = True
		Me.txtDatReg.DecimalPlaces = 0
		Me.txtDatReg.DecimalSign = ","
		Me.txtDatReg.ErrorBeep = True
		Me.txtDatReg.Flash = False
		Me.txtDatReg.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDatReg.InputType = CType(3, mrTextbox.mrTextbox._IType)
		Me.txtDatReg.IsTextToBeSelected = False
		Me.txtDatReg.Location = New System.Drawing.Point(427, 13)
		Me.txtDatReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDatReg.MaxLength = 10
		Me.txtDatReg.MaxNumber = CType(0, Long)
		Me.txtDatReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDatReg.MinNumber = CType(0, Long)
		Me.txtDatReg.mrAlignment = 0
		Me.txtDatReg.mrAppearance = 0
		Me.txtDatReg.mrBorderStyle = 2
		Me.txtDatReg.mrTextType = 2
		Me.txtDatReg.Name = "txtDatReg"
		Me.txtDatReg.NegativeAllowed = False
		Me.txtDatReg.NumericEmptyIsNotZero = False
		Me.txtDatReg.Range = False
		Me.txtDatReg.RangeMax = 0
		Me.txtDatReg.RangeMin = 0
		Me.txtDatReg.ShortcutsEnabled = False
		Me.txtDatReg.ShowCalendar = True
		Me.txtDatReg.Size = New System.Drawing.Size(94, 21)
		Me.txtDatReg.TabIndex = 2
		Me.txtDatReg.Text = "29-11-2022"
		Me.txtDatReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtDatReg.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtDatReg.ValidCharaters = ""
		Me.txtDatReg.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
		Me.txtDatReg.WhatType = 2
		'
		'txtNumFatt
		'
		Me.txtNumFatt.AllowEmptyDateTextValue = False
		Me.txtNumFatt.AllowNegative = False
		Me.txtNumFatt.AutoTab = False
		Me.txtNumFatt.BorderColor = System.Drawing.Color.Black
		Me.txtNumFatt.BP = False
		Me.txtNumFatt.CMcopy = ""
		Me.txtNumFatt.CMcut = ""
		Me.txtNumFatt.CMdel = ""
		Me.txtNumFatt.CMpaste = ""
		Me.txtNumFatt.CtlEnabled = True
		Me.txtNumFatt.DecimalPlaces = 0
		Me.txtNumFatt.DecimalSign = ","
		Me.txtNumFatt.ErrorBeep = False
		Me.txtNumFatt.Flash = False
		Me.txtNumFatt.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtNumFatt.IsTextToBeSelected = False
		Me.txtNumFatt.Location = New System.Drawing.Point(265, 16)
		Me.txtNumFatt.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumFatt.MaxLength = 50
		Me.txtNumFatt.MaxNumber = CType(0, Long)
		Me.txtNumFatt.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumFatt.MinNumber = CType(0, Long)
		Me.txtNumFatt.mrAlignment = 0
		Me.txtNumFatt.mrAppearance = 0
		Me.txtNumFatt.mrBorderStyle = 2
		Me.txtNumFatt.mrTextType = 0
		Me.txtNumFatt.Name = "txtNumFatt"
		Me.txtNumFatt.NegativeAllowed = False
		Me.txtNumFatt.NumericEmptyIsNotZero = False
		Me.txtNumFatt.Range = False
		Me.txtNumFatt.RangeMax = 0
		Me.txtNumFatt.RangeMin = 0
		Me.txtNumFatt.ShortcutsEnabled = False
		Me.txtNumFatt.ShowCalendar = False
		Me.txtNumFatt.Size = New System.Drawing.Size(73, 20)
		Me.txtNumFatt.TabIndex = 1
		Me.txtNumFatt.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtNumFatt.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtNumFatt.ValidCharaters = ""
		Me.txtNumFatt.Value = New Date(2024, 7, 10, 17, 1, 44, 454)
		Me.txtNumFatt.WhatType = 0
		'
		'flexScadenze
		'
		Me.flexScadenze.AllowUserToAddRows = False
		Me.flexScadenze.AllowUserToDeleteRows = False
		Me.flexScadenze.AllowUserToResizeColumns = False
		Me.flexScadenze.AllowUserToResizeRows = False
		Me.flexScadenze.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexScadenze.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexScadenze.CausesValidation = False
		Me.flexScadenze.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexScadenze.ClipSeparators = ""
		Me.flexScadenze.ColSel = 0
		Me.flexScadenze.ColumCount = 0
		Me.flexScadenze.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexScadenze.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexScadenze.DateFormat = "dd/MM/yyyy"
		Me.flexScadenze.DecimalSeparator = ","
		Me.flexScadenze.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexScadenze.EnableHeadersVisualStyles = False
		Me.flexScadenze.ExtendLastCol = False
		Me.flexScadenze.FixedCols = 0
		Me.flexScadenze.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexScadenze.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexScadenze.IsNewTable = False
		Me.flexScadenze.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexScadenze.LeftCol = 0
		Me.flexScadenze.Location = New System.Drawing.Point(8, 168)
		Me.flexScadenze.Name = "flexScadenze"
		Me.flexScadenze.NextCurrentCol = -1
		Me.flexScadenze.NextCurrentRow = -1
		Me.flexScadenze.OnEnterGoNextCol = True
		Me.flexScadenze.Row = 0
		Me.flexScadenze.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexScadenze.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.flexScadenze.RowHeadersVisible = False
		Me.flexScadenze.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexScadenze.RowSel = 0
		Me.flexScadenze.ScrollTrack = True
		Me.flexScadenze.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexScadenze.SetGridStyle = 7
		Me.flexScadenze.ShowCellToolTips = False
		Me.flexScadenze.Size = New System.Drawing.Size(428, 225)
		Me.flexScadenze.StandardTab = True
		Me.flexScadenze.StopPaint = False
		Me.flexScadenze.TabIndex = 8
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(183, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(82, 19)
		Me.Label2.TabIndex = 24
		Me.Label2.Text = "Nr. Fattura"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblNumOp
		'
		Me.lblNumOp.BackColor = System.Drawing.Color.Transparent
		Me.lblNumOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumOp.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNumOp.ForeColor = System.Drawing.Color.Black
		Me.lblNumOp.Location = New System.Drawing.Point(5, 18)
		Me.lblNumOp.Name = "lblNumOp"
		Me.lblNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumOp.Size = New System.Drawing.Size(114, 19)
		Me.lblNumOp.TabIndex = 23
		Me.lblNumOp.Text = "Nr. Operazione"
		Me.lblNumOp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblPagInc
		'
		Me.lblPagInc.BackColor = System.Drawing.Color.Transparent
		Me.lblPagInc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPagInc.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPagInc.ForeColor = System.Drawing.Color.Black
		Me.lblPagInc.Location = New System.Drawing.Point(8, 114)
		Me.lblPagInc.Name = "lblPagInc"
		Me.lblPagInc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPagInc.Size = New System.Drawing.Size(111, 17)
		Me.lblPagInc.TabIndex = 22
		Me.lblPagInc.Text = "Forma Pagam."
		Me.lblPagInc.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(8, 138)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(111, 16)
		Me.Label5.TabIndex = 21
		Me.Label5.Text = "Descrizione"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(120, 74)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(74, 12)
		Me.Label13.TabIndex = 20
		Me.Label13.Text = "Codice"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(200, 74)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(289, 12)
		Me.Label9.TabIndex = 19
		Me.Label9.Text = "Descrizione"
		'
		'lblForCli
		'
		Me.lblForCli.BackColor = System.Drawing.Color.Transparent
		Me.lblForCli.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblForCli.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblForCli.ForeColor = System.Drawing.Color.Black
		Me.lblForCli.Location = New System.Drawing.Point(8, 91)
		Me.lblForCli.Name = "lblForCli"
		Me.lblForCli.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblForCli.Size = New System.Drawing.Size(111, 16)
		Me.lblForCli.TabIndex = 18
		Me.lblForCli.Text = "Cliente"
		Me.lblForCli.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(344, 17)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(81, 19)
		Me.Label1.TabIndex = 17
		Me.Label1.Text = "Data Fatt."
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.chkTotale)
		Me.Frame2.Controls.Add(Me.txtTotale)
		Me.Frame2.Controls.Add(Me.lblResiduo)
		Me.Frame2.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 408)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(345, 81)
		Me.Frame2.TabIndex = 9
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Totale Fattura Ricevuta"
		'
		'chkTotale
		'
		Me.chkTotale.BackColor = System.Drawing.Color.Transparent
		Me.chkTotale.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTotale.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTotale.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkTotale.Location = New System.Drawing.Point(148, 24)
		Me.chkTotale.Name = "chkTotale"
		Me.chkTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTotale.Size = New System.Drawing.Size(191, 18)
		Me.chkTotale.TabIndex = 11
		Me.chkTotale.TabStop = False
		Me.chkTotale.Text = "Totale derivato da Dettaglio"
		Me.chkTotale.UseVisualStyleBackColor = False
		'
		'txtTotale
		'
		Me.txtTotale.AllowEmptyDateTextValue = False
		Me.txtTotale.AllowNegative = False
		Me.txtTotale.AutoTab = False
		Me.txtTotale.BorderColor = System.Drawing.Color.Black
		Me.txtTotale.BP = False
		Me.txtTotale.CMcopy = ""
		Me.txtTotale.CMcut = ""
		Me.txtTotale.CMdel = ""
		Me.txtTotale.CMpaste = ""
		Me.txtTotale.CtlEnabled = True
		Me.txtTotale.DecimalPlaces = 0
		Me.txtTotale.DecimalSign = ","
		Me.txtTotale.ErrorBeep = False
		Me.txtTotale.Flash = False
		Me.txtTotale.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTotale.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtTotale.IsTextToBeSelected = False
		Me.txtTotale.Location = New System.Drawing.Point(8, 20)
		Me.txtTotale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtTotale.MaxLength = 50
		Me.txtTotale.MaxNumber = CType(0, Long)
		Me.txtTotale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtTotale.MinNumber = CType(0, Long)
		Me.txtTotale.mrAlignment = 0
		Me.txtTotale.mrAppearance = 0
		Me.txtTotale.mrBorderStyle = 2
		Me.txtTotale.mrTextType = 0
		Me.txtTotale.Name = "txtTotale"
		Me.txtTotale.NegativeAllowed = False
		Me.txtTotale.NumericEmptyIsNotZero = False
		Me.txtTotale.Range = False
		Me.txtTotale.RangeMax = 0
		Me.txtTotale.RangeMin = 0
		Me.txtTotale.ShortcutsEnabled = False
		Me.txtTotale.ShowCalendar = False
		Me.txtTotale.Size = New System.Drawing.Size(121, 22)
		Me.txtTotale.TabIndex = 10
		Me.txtTotale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtTotale.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
		Me.txtTotale.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtTotale.ValidCharaters = ""
		Me.txtTotale.Value = New Date(2024, 7, 10, 17, 1, 44, 487)
		Me.txtTotale.WhatType = 0
		'
		'lblResiduo
		'
		Me.lblResiduo.BackColor = System.Drawing.Color.Transparent
		Me.lblResiduo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblResiduo.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblResiduo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblResiduo.Location = New System.Drawing.Point(8, 54)
		Me.lblResiduo.Name = "lblResiduo"
		Me.lblResiduo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblResiduo.Size = New System.Drawing.Size(178, 17)
		Me.lblResiduo.TabIndex = 32
		Me.lblResiduo.Text = "<Residuo>"
		'
		'StatusBar1
		'
		Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
		Me.StatusBar1.Font = New System.Drawing.Font(Global.My.Resources.Resources.font_mrWin, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 490)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(579, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 14
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "<INS>"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'fAddebiti
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(579, 512)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "fAddebiti"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Fatture Ricevute Dettaglio"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		CType(Me.flexScadenze, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region

End Class
End Namespace
