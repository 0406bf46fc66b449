Namespace PaymentAllocation
Partial Class FlexGridForm
	Inherits System.Windows.Forms.Form
	
#Region "Codice generato da Progettazione Windows Form"
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FlexGridForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdAnnulla = New System.Windows.Forms.Button()
		Me.cmdDeselNC = New System.Windows.Forms.Button()
		Me.ShapeContainer1 = New System.Windows.Forms.Panel()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.lblTotNoteDiCredito = New System.Windows.Forms.Label()
		Me.lblTotPagato = New System.Windows.Forms.Label()
		Me.lblTotDaPagInc = New System.Windows.Forms.Label()
		Me.lblTotInIncPg = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.txtDeskCliForni = New mrTextbox.mrTextbox()
		Me.txtCodCliForni = New mrTextbox.mrTextbox()
		Me.txtNumOp = New mrTextbox.mrTextbox()
		Me.txtDatReg = New mrTextbox.mrTextbox()
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.txtDeskIncPg = New mrTextbox.mrTextbox()
		Me.txtCodPgInc = New mrTextbox.mrTextbox()
		Me.Label23 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lblForCli = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.lblNumOp = New System.Windows.Forms.Label()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me.ShapeContainer1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdAnnulla
		'
		Me.cmdAnnulla.BackColor = System.Drawing.Color.White
		Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnulla.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnulla.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnulla.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(63306)), System.Drawing.Image)
		Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdAnnulla.Location = New System.Drawing.Point(705, 16)
		Me.cmdAnnulla.Name = Resources2.StringTable.GetString2(63342)
		Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnulla.Size = New System.Drawing.Size(83, 35)
		Me.cmdAnnulla.TabIndex = 27
		Me.cmdAnnulla.Text = Resources2.StringTable.GetString2(18176)
		Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.HelpToolTip.SetToolTip(Me.cmdAnnulla, Resources2.StringTable.GetString2(39746))
		Me.cmdAnnulla.UseVisualStyleBackColor = False
		'
		'cmdDeselNC
		'
		Me.cmdDeselNC.BackColor = System.Drawing.Color.White
		Me.cmdDeselNC.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeselNC.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdDeselNC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdDeselNC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDeselNC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDeselNC.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(759910)), System.Drawing.Image)
		Me.cmdDeselNC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDeselNC.Location = New System.Drawing.Point(583, 9)
		Me.cmdDeselNC.Name = Resources2.StringTable.GetString2(759946)
		Me.cmdDeselNC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDeselNC.Size = New System.Drawing.Size(107, 32)
		Me.cmdDeselNC.TabIndex = 28
		Me.cmdDeselNC.Text = Resources2.StringTable.GetString2(759970)
		Me.cmdDeselNC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HelpToolTip.SetToolTip(Me.cmdDeselNC, Resources2.StringTable.GetString2(39746))
		Me.cmdDeselNC.UseVisualStyleBackColor = False
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.BackColor = System.Drawing.Color.Transparent
		Me.ShapeContainer1.Controls.Add(Me.cmdDeselNC)
		Me.ShapeContainer1.Location = New System.Drawing.Point(2, 0)
		Me.ShapeContainer1.Name = Resources2.StringTable.GetString2(280408)
		Me.ShapeContainer1.Size = New System.Drawing.Size(789, 122)
		Me.ShapeContainer1.TabIndex = 30
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(26300)), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdOK.Location = New System.Drawing.Point(705, 60)
		Me.cmdOK.Name = Resources2.StringTable.GetString2(26326)
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(83, 37)
		Me.cmdOK.TabIndex = 28
		Me.cmdOK.Text = Resources2.StringTable.GetString2(47590)
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.LightGray
		Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(392, 16)
		Me.Label6.Name = Resources2.StringTable.GetString2(48020)
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(302, 81)
		Me.Label6.TabIndex = 23
		Me.Label6.Text = resources.GetString(Resources2.StringTable.GetString2(760030))
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Frame2
		'
		Me.Frame2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.Label6)
		Me.Frame2.Controls.Add(Me.cmdAnnulla)
		Me.Frame2.Controls.Add(Me.cmdOK)
		Me.Frame2.Controls.Add(Me.Label8)
		Me.Frame2.Controls.Add(Me.lblTotNoteDiCredito)
		Me.Frame2.Controls.Add(Me.lblTotPagato)
		Me.Frame2.Controls.Add(Me.lblTotDaPagInc)
		Me.Frame2.Controls.Add(Me.lblTotInIncPg)
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(0, 448)
		Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(791, 105)
		Me.Frame2.TabIndex = 9
		Me.Frame2.TabStop = False
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(13, 63)
		Me.Label8.Name = Resources2.StringTable.GetString2(39408)
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(281, 18)
		Me.Label8.TabIndex = 28
		Me.Label8.Text = Resources2.StringTable.GetString2(760056)
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotNoteDiCredito
		'
		Me.lblTotNoteDiCredito.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblTotNoteDiCredito.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotNoteDiCredito.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotNoteDiCredito.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotNoteDiCredito.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotNoteDiCredito.Location = New System.Drawing.Point(296, 58)
		Me.lblTotNoteDiCredito.Name = Resources2.StringTable.GetString2(760152)
		Me.lblTotNoteDiCredito.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotNoteDiCredito.Size = New System.Drawing.Size(90, 18)
		Me.lblTotNoteDiCredito.TabIndex = 27
		Me.lblTotNoteDiCredito.Text = Resources2.StringTable.GetString2(760194)
		Me.lblTotNoteDiCredito.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotPagato
		'
		Me.lblTotPagato.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotPagato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotPagato.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotPagato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotPagato.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotPagato.Location = New System.Drawing.Point(296, 16)
		Me.lblTotPagato.Name = Resources2.StringTable.GetString2(760214)
		Me.lblTotPagato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotPagato.Size = New System.Drawing.Size(90, 18)
		Me.lblTotPagato.TabIndex = 18
		Me.lblTotPagato.Text = Resources2.StringTable.GetString2(760194)
		Me.lblTotPagato.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotDaPagInc
		'
		Me.lblTotDaPagInc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblTotDaPagInc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotDaPagInc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotDaPagInc.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotDaPagInc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotDaPagInc.Location = New System.Drawing.Point(296, 37)
		Me.lblTotDaPagInc.Name = Resources2.StringTable.GetString2(760242)
		Me.lblTotDaPagInc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotDaPagInc.Size = New System.Drawing.Size(90, 18)
		Me.lblTotDaPagInc.TabIndex = 17
		Me.lblTotDaPagInc.Text = Resources2.StringTable.GetString2(760194)
		Me.lblTotDaPagInc.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotInIncPg
		'
		Me.lblTotInIncPg.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblTotInIncPg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTotInIncPg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotInIncPg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotInIncPg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTotInIncPg.Location = New System.Drawing.Point(296, 78)
		Me.lblTotInIncPg.Name = Resources2.StringTable.GetString2(760274)
		Me.lblTotInIncPg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotInIncPg.Size = New System.Drawing.Size(90, 18)
		Me.lblTotInIncPg.TabIndex = 16
		Me.lblTotInIncPg.Text = Resources2.StringTable.GetString2(760194)
		Me.lblTotInIncPg.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(13, 20)
		Me.Label4.Name = Resources2.StringTable.GetString2(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(281, 17)
		Me.Label4.TabIndex = 15
		Me.Label4.Text = Resources2.StringTable.GetString2(760304)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(13, 43)
		Me.Label3.Name = Resources2.StringTable.GetString2(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(281, 18)
		Me.Label3.TabIndex = 14
		Me.Label3.Text = Resources2.StringTable.GetString2(760368)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(13, 83)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(281, 18)
		Me.Label2.TabIndex = 13
		Me.Label2.Text = Resources2.StringTable.GetString2(760430)
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frame1
		'
		Me.Frame1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.txtDeskCliForni)
		Me.Frame1.Controls.Add(Me.txtCodCliForni)
		Me.Frame1.Controls.Add(Me.txtNumOp)
		Me.Frame1.Controls.Add(Me.txtDatReg)
		Me.Frame1.Controls.Add(Me.FlexConti)
		Me.Frame1.Controls.Add(Me.txtDeskIncPg)
		Me.Frame1.Controls.Add(Me.txtCodPgInc)
		Me.Frame1.Controls.Add(Me.Label23)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.lblForCli)
		Me.Frame1.Controls.Add(Me.Label9)
		Me.Frame1.Controls.Add(Me.Label13)
		Me.Frame1.Controls.Add(Me.lblNumOp)
		Me.Frame1.Controls.Add(Me.ShapeContainer1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(2, 0)
		Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(792, 449)
		Me.Frame1.TabIndex = 5
		Me.Frame1.TabStop = False
		'
		'txtDeskCliForni
		'
		Me.txtDeskCliForni.AllowEmptyDateTextValue = False
		Me.txtDeskCliForni.AllowNegative = False
		Me.txtDeskCliForni.AutoTab = False
		Me.txtDeskCliForni.BorderColor = System.Drawing.Color.Black
		Me.txtDeskCliForni.BP = False
		Me.txtDeskCliForni.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDeskCliForni.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDeskCliForni.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDeskCliForni.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDeskCliForni.CtlEnabled = True
		Me.txtDeskCliForni.DecimalPlaces = 0
		Me.txtDeskCliForni.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDeskCliForni.ErrorBeep = False
		Me.txtDeskCliForni.Flash = False
		Me.txtDeskCliForni.InputType = mrTextbox.mrTextbox._IType.AlphaNumeric
		Me.txtDeskCliForni.IsTextToBeSelected = False
		Me.txtDeskCliForni.Location = New System.Drawing.Point(184, 56)
		Me.txtDeskCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCliForni.MaxLength = 50
		Me.txtDeskCliForni.MaxNumber = CType(0, Long)
		Me.txtDeskCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCliForni.MinNumber = CType(0, Long)
		Me.txtDeskCliForni.mrAlignment = 0
		Me.txtDeskCliForni.mrAppearance = 0
		Me.txtDeskCliForni.mrBorderStyle = 2
		Me.txtDeskCliForni.mrTextType = 0
		Me.txtDeskCliForni.Name = Resources2.StringTable.GetString2(417020)
		Me.txtDeskCliForni.NegativeAllowed = False
		Me.txtDeskCliForni.NumericEmptyIsNotZero = False
		Me.txtDeskCliForni.Range = False
		Me.txtDeskCliForni.RangeMax = 0R
		Me.txtDeskCliForni.RangeMin = 0R
		Me.txtDeskCliForni.ShortcutsEnabled = False
		Me.txtDeskCliForni.ShowCalendar = False
		Me.txtDeskCliForni.Size = New System.Drawing.Size(290, 20)
		Me.txtDeskCliForni.TabIndex = 4
		Me.txtDeskCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.Both
		Me.txtDeskCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
		Me.txtDeskCliForni.ValidCharaters = ""
		Me.txtDeskCliForni.Value = New Date(2024, 7, 10, 17, 52, 52, 773)
		Me.txtDeskCliForni.WhatType = 0
		'
		'txtCodCliForni
		'
		Me.txtCodCliForni.AllowEmptyDateTextValue = False
		Me.txtCodCliForni.AllowNegative = False
		Me.txtCodCliForni.AutoTab = False
		Me.txtCodCliForni.BorderColor = System.Drawing.Color.Black
		Me.txtCodCliForni.BP = False
		Me.txtCodCliForni.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtCodCliForni.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtCodCliForni.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtCodCliForni.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtCodCliForni.CtlEnabled = True
		Me.txtCodCliForni.DecimalPlaces = 0
		Me.txtCodCliForni.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtCodCliForni.ErrorBeep = False
		Me.txtCodCliForni.Flash = False
		Me.txtCodCliForni.InputType = mrTextbox.mrTextbox._IType.AlphaNumeric
		Me.txtCodCliForni.IsTextToBeSelected = False
		Me.txtCodCliForni.Location = New System.Drawing.Point(104, 56)
		Me.txtCodCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodCliForni.MaxLength = 50
		Me.txtCodCliForni.MaxNumber = CType(0, Long)
		Me.txtCodCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodCliForni.MinNumber = CType(0, Long)
		Me.txtCodCliForni.mrAlignment = 0
		Me.txtCodCliForni.mrAppearance = 0
		Me.txtCodCliForni.mrBorderStyle = 2
		Me.txtCodCliForni.mrTextType = 0
		Me.txtCodCliForni.Name = Resources2.StringTable.GetString2(417054)
		Me.txtCodCliForni.NegativeAllowed = False
		Me.txtCodCliForni.NumericEmptyIsNotZero = False
		Me.txtCodCliForni.Range = False
		Me.txtCodCliForni.RangeMax = 0R
		Me.txtCodCliForni.RangeMin = 0R
		Me.txtCodCliForni.ShortcutsEnabled = False
		Me.txtCodCliForni.ShowCalendar = False
		Me.txtCodCliForni.Size = New System.Drawing.Size(66, 20)
		Me.txtCodCliForni.TabIndex = 3
		Me.txtCodCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.Both
		Me.txtCodCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
		Me.txtCodCliForni.ValidCharaters = ""
		Me.txtCodCliForni.Value = New Date(2024, 7, 10, 17, 52, 52, 780)
		Me.txtCodCliForni.WhatType = 0
		'
		'txtNumOp
		'
		Me.txtNumOp.AllowEmptyDateTextValue = False
		Me.txtNumOp.AllowNegative = False
		Me.txtNumOp.AutoTab = False
		Me.txtNumOp.BorderColor = System.Drawing.Color.Black
		Me.txtNumOp.BP = False
		Me.txtNumOp.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtNumOp.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtNumOp.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtNumOp.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtNumOp.CtlEnabled = True
		Me.txtNumOp.DecimalPlaces = 0
		Me.txtNumOp.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtNumOp.ErrorBeep = False
		Me.txtNumOp.Flash = False
		Me.txtNumOp.InputType = mrTextbox.mrTextbox._IType.AlphaNumeric
		Me.txtNumOp.IsTextToBeSelected = False
		Me.txtNumOp.Location = New System.Drawing.Point(107, 12)
		Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MaxLength = 50
		Me.txtNumOp.MaxNumber = CType(0, Long)
		Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MinNumber = CType(0, Long)
		Me.txtNumOp.mrAlignment = 0
		Me.txtNumOp.mrAppearance = 0
		Me.txtNumOp.mrBorderStyle = 2
		Me.txtNumOp.mrTextType = 0
		Me.txtNumOp.Name = Resources2.StringTable.GetString2(53526)
		Me.txtNumOp.NegativeAllowed = False
		Me.txtNumOp.NumericEmptyIsNotZero = False
		Me.txtNumOp.Range = False
		Me.txtNumOp.RangeMax = 0R
		Me.txtNumOp.RangeMin = 0R
		Me.txtNumOp.ShortcutsEnabled = False
		Me.txtNumOp.ShowCalendar = False
		Me.txtNumOp.Size = New System.Drawing.Size(50, 20)
		Me.txtNumOp.TabIndex = 1
		Me.txtNumOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Both
		Me.txtNumOp.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
		Me.txtNumOp.ValidCharaters = ""
		Me.txtNumOp.Value = New Date(2024, 7, 10, 17, 52, 52, 784)
		Me.txtNumOp.WhatType = 0
		'
		'txtDatReg
		'
		Me.txtDatReg.AllowEmptyDateTextValue = False
		Me.txtDatReg.AllowNegative = True
		Me.txtDatReg.AutoTab = False
		Me.txtDatReg.BorderColor = System.Drawing.Color.Black
		Me.txtDatReg.BP = True
		Me.txtDatReg.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDatReg.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDatReg.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDatReg.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDatReg.CtlEnabled = True
		Me.txtDatReg.DecimalPlaces = 2
		Me.txtDatReg.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDatReg.ErrorBeep = True
		Me.txtDatReg.Flash = False
		Me.txtDatReg.InputType = mrTextbox.mrTextbox._IType.DateDDMMYYY
		Me.txtDatReg.IsTextToBeSelected = False
		Me.txtDatReg.Location = New System.Drawing.Point(280, 12)
		Me.txtDatReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDatReg.MaxLength = 10
		Me.txtDatReg.MaxNumber = CType(0, Long)
		Me.txtDatReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDatReg.MinNumber = CType(0, Long)
		Me.txtDatReg.mrAlignment = 0
		Me.txtDatReg.mrAppearance = 0
		Me.txtDatReg.mrBorderStyle = 2
		Me.txtDatReg.mrTextType = 2
		Me.txtDatReg.Name = Resources2.StringTable.GetString2(681162)
		Me.txtDatReg.NegativeAllowed = True
		Me.txtDatReg.NumericEmptyIsNotZero = False
		Me.txtDatReg.Range = False
		Me.txtDatReg.RangeMax = 0R
		Me.txtDatReg.RangeMin = 0R
		Me.txtDatReg.ShortcutsEnabled = False
		Me.txtDatReg.ShowCalendar = True
		Me.txtDatReg.Size = New System.Drawing.Size(91, 20)
		Me.txtDatReg.TabIndex = 2
		Me.txtDatReg.Text = Resources2.StringTable.GetString2(462138)
		Me.txtDatReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Both
		Me.txtDatReg.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
		Me.txtDatReg.ValidCharaters = ""
		Me.txtDatReg.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
		Me.txtDatReg.WhatType = 2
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
		Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexConti.EnableHeadersVisualStyles = False
		Me.FlexConti.ExtendLastCol = False
		Me.FlexConti.FixedCols = 0
		Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexConti.IsNewTable = False
		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexConti.LeftCol = 0
		Me.FlexConti.Location = New System.Drawing.Point(1, 128)
		Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = False
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(788, 313)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 0
		'
		'txtDeskIncPg
		'
		Me.txtDeskIncPg.AllowEmptyDateTextValue = False
		Me.txtDeskIncPg.AllowNegative = False
		Me.txtDeskIncPg.AutoTab = False
		Me.txtDeskIncPg.BorderColor = System.Drawing.Color.Black
		Me.txtDeskIncPg.BP = False
		Me.txtDeskIncPg.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtDeskIncPg.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtDeskIncPg.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtDeskIncPg.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtDeskIncPg.CtlEnabled = True
		Me.txtDeskIncPg.DecimalPlaces = 0
		Me.txtDeskIncPg.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtDeskIncPg.ErrorBeep = False
		Me.txtDeskIncPg.Flash = False
		Me.txtDeskIncPg.InputType = mrTextbox.mrTextbox._IType.AlphaNumeric
		Me.txtDeskIncPg.IsTextToBeSelected = False
		Me.txtDeskIncPg.Location = New System.Drawing.Point(184, 88)
		Me.txtDeskIncPg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskIncPg.MaxLength = 50
		Me.txtDeskIncPg.MaxNumber = CType(0, Long)
		Me.txtDeskIncPg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskIncPg.MinNumber = CType(0, Long)
		Me.txtDeskIncPg.mrAlignment = 0
		Me.txtDeskIncPg.mrAppearance = 0
		Me.txtDeskIncPg.mrBorderStyle = 2
		Me.txtDeskIncPg.mrTextType = 0
		Me.txtDeskIncPg.Name = Resources2.StringTable.GetString2(760494)
		Me.txtDeskIncPg.NegativeAllowed = False
		Me.txtDeskIncPg.NumericEmptyIsNotZero = False
		Me.txtDeskIncPg.Range = False
		Me.txtDeskIncPg.RangeMax = 0R
		Me.txtDeskIncPg.RangeMin = 0R
		Me.txtDeskIncPg.ShortcutsEnabled = False
		Me.txtDeskIncPg.ShowCalendar = False
		Me.txtDeskIncPg.Size = New System.Drawing.Size(290, 20)
		Me.txtDeskIncPg.TabIndex = 19
		Me.txtDeskIncPg.TriangleColor = mrTextbox.mrTextbox._TriColor.Both
		Me.txtDeskIncPg.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
		Me.txtDeskIncPg.ValidCharaters = ""
		Me.txtDeskIncPg.Value = New Date(2024, 7, 10, 17, 52, 52, 800)
		Me.txtDeskIncPg.WhatType = 0
		'
		'txtCodPgInc
		'
		Me.txtCodPgInc.AllowEmptyDateTextValue = False
		Me.txtCodPgInc.AllowNegative = False
		Me.txtCodPgInc.AutoTab = False
		Me.txtCodPgInc.BorderColor = System.Drawing.Color.Black
		Me.txtCodPgInc.BP = False
		Me.txtCodPgInc.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtCodPgInc.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtCodPgInc.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtCodPgInc.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtCodPgInc.CtlEnabled = True
		Me.txtCodPgInc.DecimalPlaces = 0
		Me.txtCodPgInc.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtCodPgInc.ErrorBeep = False
		Me.txtCodPgInc.Flash = False
		Me.txtCodPgInc.InputType = mrTextbox.mrTextbox._IType.AlphaNumeric
		Me.txtCodPgInc.IsTextToBeSelected = False
		Me.txtCodPgInc.Location = New System.Drawing.Point(104, 88)
		Me.txtCodPgInc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodPgInc.MaxLength = 50
		Me.txtCodPgInc.MaxNumber = CType(0, Long)
		Me.txtCodPgInc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodPgInc.MinNumber = CType(0, Long)
		Me.txtCodPgInc.mrAlignment = 0
		Me.txtCodPgInc.mrAppearance = 0
		Me.txtCodPgInc.mrBorderStyle = 2
		Me.txtCodPgInc.mrTextType = 0
		Me.txtCodPgInc.Name = Resources2.StringTable.GetString2(760522)
		Me.txtCodPgInc.NegativeAllowed = False
		Me.txtCodPgInc.NumericEmptyIsNotZero = False
		Me.txtCodPgInc.Range = False
		Me.txtCodPgInc.RangeMax = 0R
		Me.txtCodPgInc.RangeMin = 0R
		Me.txtCodPgInc.ShortcutsEnabled = False
		Me.txtCodPgInc.ShowCalendar = False
		Me.txtCodPgInc.Size = New System.Drawing.Size(66, 20)
		Me.txtCodPgInc.TabIndex = 20
		Me.txtCodPgInc.TriangleColor = mrTextbox.mrTextbox._TriColor.Both
		Me.txtCodPgInc.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
		Me.txtCodPgInc.ValidCharaters = ""
		Me.txtCodPgInc.Value = New Date(2024, 7, 10, 17, 52, 52, 804)
		Me.txtCodPgInc.WhatType = 0
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.Color.Transparent
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label23.Location = New System.Drawing.Point(488, 72)
		Me.Label23.Name = Resources2.StringTable.GetString2(41268)
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(297, 41)
		Me.Label23.TabIndex = 29
		Me.Label23.Text = Resources2.StringTable.GetString2(760548)
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(8, 92)
		Me.Label5.Name = Resources2.StringTable.GetString2(48104)
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(97, 18)
		Me.Label5.TabIndex = 21
		Me.Label5.Text = Resources2.StringTable.GetString2(760812)
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(168, 15)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(109, 15)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = Resources2.StringTable.GetString2(258342)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblForCli
		'
		Me.lblForCli.BackColor = System.Drawing.Color.Transparent
		Me.lblForCli.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblForCli.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblForCli.ForeColor = System.Drawing.Color.Black
		Me.lblForCli.Location = New System.Drawing.Point(8, 60)
		Me.lblForCli.Name = Resources2.StringTable.GetString2(417110)
		Me.lblForCli.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblForCli.Size = New System.Drawing.Size(97, 17)
		Me.lblForCli.TabIndex = 10
		Me.lblForCli.Text = Resources2.StringTable.GetString2(681290)
		Me.lblForCli.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(184, 40)
		Me.Label9.Name = Resources2.StringTable.GetString2(39558)
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(178, 18)
		Me.Label9.TabIndex = 8
		Me.Label9.Text = Resources2.StringTable.GetString2(330870)
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(104, 40)
		Me.Label13.Name = Resources2.StringTable.GetString2(27412)
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(74, 18)
		Me.Label13.TabIndex = 7
		Me.Label13.Text = Resources2.StringTable.GetString2(330908)
		'
		'lblNumOp
		'
		Me.lblNumOp.BackColor = System.Drawing.Color.Transparent
		Me.lblNumOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNumOp.ForeColor = System.Drawing.Color.Black
		Me.lblNumOp.Location = New System.Drawing.Point(8, 17)
		Me.lblNumOp.Name = Resources2.StringTable.GetString2(551962)
		Me.lblNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumOp.Size = New System.Drawing.Size(97, 14)
		Me.lblNumOp.TabIndex = 6
		Me.lblNumOp.Text = Resources2.StringTable.GetString2(681234)
		Me.lblNumOp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(61, 22)
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(36248)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		Me._StatusBar1_Panel2.AutoSize = False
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
		Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(54, 22)
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel4
		'
		Me._StatusBar1_Panel4.AutoSize = False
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
		Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(54, 22)
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel8
		'
		Me._StatusBar1_Panel8.AutoSize = False
		Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel8.Name = Resources2.StringTable.GetString2(58620)
		Me._StatusBar1_Panel8.Size = New System.Drawing.Size(54, 22)
		Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel9
		'
		Me._StatusBar1_Panel9.AutoSize = False
		Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel9.Name = Resources2.StringTable.GetString2(58660)
		Me._StatusBar1_Panel9.Size = New System.Drawing.Size(76, 22)
		Me._StatusBar1_Panel9.Text = Resources2.StringTable.GetString2(328852)
		Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 553)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(797, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.Stretch = False
		Me.StatusBar1.TabIndex = 12
		'
		'FlexGridForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.LightGray
		Me.ClientSize = New System.Drawing.Size(797, 575)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(11, 37)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(760846)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(760880)
		Me.ShapeContainer1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
	
End Class
End Namespace
