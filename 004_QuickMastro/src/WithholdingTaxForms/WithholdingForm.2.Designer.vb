Imports Resources2

Namespace WithholdingTaxForms
Partial Class WithholdingForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _Label8_9 As Label
    Friend WithEvents _Label8_10 As Label
    Friend WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel8 As ToolStripStatusLabel
    Friend WithEvents _Label8_3 As Label
    Friend WithEvents _Label8_2 As Label
    Friend WithEvents _Label8_1 As Label
    Friend WithEvents _Label8_0 As Label
    Friend WithEvents _Label8_12 As Label
    Friend WithEvents _Label8_11 As Label
    Public WithEvents _Label8_6 As Label
    Public WithEvents _Label8_30 As Label
    Public WithEvents FrameMain As GroupBox
    Public WithEvents txtAddRegRit As mrTextbox.mrTextbox
    Public WithEvents txtContrCaricoPercipiente As mrTextbox.mrTextbox
    Public WithEvents txtContrCaricoErogante As mrTextbox.mrTextbox
    Public WithEvents cmdClienteOK As Button
    Public WithEvents cmbPercipiente As ComboBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WithholdingForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAggiornaAnagrafica = New System.Windows.Forms.Button()
        Me.cmdAzzera = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdClienteOK = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtContrCaricoPercipiente = New mrTextbox.mrTextbox()
        Me.txtContrCaricoErogante = New mrTextbox.mrTextbox()
        Me.txtAddRegRit = New mrTextbox.mrTextbox()
        Me.txtAddRegImp = New mrTextbox.mrTextbox()
        Me.txtAddRegSos = New mrTextbox.mrTextbox()
        Me.txtAddComRit = New mrTextbox.mrTextbox()
        Me.txtAddComImp = New mrTextbox.mrTextbox()
        Me._Label8_14 = New System.Windows.Forms.Label()
        Me._Label8_13 = New System.Windows.Forms.Label()
        Me._Label8_7 = New System.Windows.Forms.Label()
        Me._Label8_5 = New System.Windows.Forms.Label()
        Me._Label8_4 = New System.Windows.Forms.Label()
        Me._Label8_21 = New System.Windows.Forms.Label()
        Me._Label8_20 = New System.Windows.Forms.Label()
        Me.FrameMain = New System.Windows.Forms.GroupBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.chkRegimiNoIrpef = New System.Windows.Forms.CheckBox()
        Me.comboCausale = New System.Windows.Forms.ComboBox()
        Me.txtTotFatt = New mrTextbox.mrTextbox()
        Me.txtCodTributo = New mrTextbox.mrTextbox()
        Me.txtNumDoc = New mrTextbox.mrTextbox()
        Me.txtDataDoc = New mrTextbox.mrTextbox()
        Me.txtIVA = New mrTextbox.mrTextbox()
        Me.txtSommeNonSogg = New mrTextbox.mrTextbox()
        Me.txtCompensoSoggRit = New mrTextbox.mrTextbox()
        Me.txtRitAcconto = New mrTextbox.mrTextbox()
        Me.txtImponibile = New mrTextbox.mrTextbox()
        Me.txtAmmontareLordo = New mrTextbox.mrTextbox()
        Me.txtImportoContrInt = New mrTextbox.mrTextbox()
        Me.txtRitImposta = New mrTextbox.mrTextbox()
        Me.txtNonImponibile = New mrTextbox.mrTextbox()
        Me.txtEsenti = New mrTextbox.mrTextbox()
        Me.txtCodiceP6 = New mrTextbox.mrTextbox()
        Me._txtSommeNonSoggSecond = New mrTextbox.mrTextbox()
        Me.txtCodiceP6_2 = New mrTextbox.mrTextbox()
        Me._txtSommeNonSoggThird = New mrTextbox.mrTextbox()
        Me.txtCodiceP6_3 = New mrTextbox.mrTextbox()
        Me._Label8_26 = New System.Windows.Forms.Label()
        Me._Label8_25 = New System.Windows.Forms.Label()
        Me._Label8_24 = New System.Windows.Forms.Label()
        Me._Label8_23 = New System.Windows.Forms.Label()
        Me.lblAliqRit = New System.Windows.Forms.Label()
        Me._Label8_22 = New System.Windows.Forms.Label()
        Me._Label8_18 = New System.Windows.Forms.Label()
        Me._Label8_17 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._Label8_19 = New System.Windows.Forms.Label()
        Me._Label8_15 = New System.Windows.Forms.Label()
        Me.LabelRitenuta = New System.Windows.Forms.Label()
        Me._Label8_16 = New System.Windows.Forms.Label()
        Me._Label8_6 = New System.Windows.Forms.Label()
        Me._Label8_3 = New System.Windows.Forms.Label()
        Me._Label8_2 = New System.Windows.Forms.Label()
        Me._Label8_1 = New System.Windows.Forms.Label()
        Me._Label8_0 = New System.Windows.Forms.Label()
        Me._Label8_12 = New System.Windows.Forms.Label()
        Me._Label8_11 = New System.Windows.Forms.Label()
        Me._Label8_8 = New System.Windows.Forms.Label()
        Me._Label8_9 = New System.Windows.Forms.Label()
        Me._Label8_10 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._Label8_30 = New System.Windows.Forms.Label()
        Me.cmbPercipiente = New System.Windows.Forms.ComboBox()
        Me.Frame2.SuspendLayout()
        Me.FrameMain.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAggiornaAnagrafica
        '
        Me.cmdAggiornaAnagrafica.BackColor = System.Drawing.Color.White
        Me.cmdAggiornaAnagrafica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAggiornaAnagrafica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAggiornaAnagrafica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAggiornaAnagrafica.Location = New System.Drawing.Point(752, 8)
        Me.cmdAggiornaAnagrafica.Name = StringTable.GetString2(706024)
        Me.cmdAggiornaAnagrafica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAggiornaAnagrafica.Size = New System.Drawing.Size(97, 41)
        Me.cmdAggiornaAnagrafica.TabIndex = 68
        Me.cmdAggiornaAnagrafica.TabStop = False
        Me.cmdAggiornaAnagrafica.Text = StringTable.GetString2(706070)
        Me.HelpToolTip.SetToolTip(Me.cmdAggiornaAnagrafica, StringTable.GetString2(706128))
        Me.cmdAggiornaAnagrafica.UseVisualStyleBackColor = False
        '
        'cmdAzzera
        '
        Me.cmdAzzera.BackColor = System.Drawing.Color.White
        Me.cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAzzera.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAzzera.Image = CType(resources.GetObject(StringTable.GetString2(28190)), System.Drawing.Image)
        Me.cmdAzzera.Location = New System.Drawing.Point(19, 4)
        Me.cmdAzzera.Name = StringTable.GetString2(28224)
        Me.cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAzzera.Size = New System.Drawing.Size(29, 29)
        Me.cmdAzzera.TabIndex = 67
        Me.cmdAzzera.TabStop = False
        Me.cmdAzzera.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdAzzera, StringTable.GetString2(706266))
        Me.cmdAzzera.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject(StringTable.GetString2(28038)), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(889, 8)
        Me.cmdCancel.Name = StringTable.GetString2(28072)
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(83, 41)
        Me.cmdCancel.TabIndex = 201
        Me.cmdCancel.Text = StringTable.GetString2(203610)
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdCancel, StringTable.GetString2(39746))
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject(StringTable.GetString2(26300)), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(889, 487)
        Me.cmdOK.Name = StringTable.GetString2(26326)
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(83, 39)
        Me.cmdOK.TabIndex = 200
        Me.cmdOK.Text = StringTable.GetString2(256940)
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdOK, StringTable.GetString2(49470))
        Me.cmdOK.UseVisualStyleBackColor = False
        Me.cmdOK.Visible = False
        '
        'cmdClienteOK
        '
        Me.cmdClienteOK.BackColor = System.Drawing.Color.White
        Me.cmdClienteOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClienteOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClienteOK.Font = New System.Drawing.Font(StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClienteOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClienteOK.Image = CType(resources.GetObject(StringTable.GetString2(706414)), System.Drawing.Image)
        Me.cmdClienteOK.Location = New System.Drawing.Point(567, 4)
        Me.cmdClienteOK.Name = StringTable.GetString2(706454)
        Me.cmdClienteOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClienteOK.Size = New System.Drawing.Size(40, 32)
        Me.cmdClienteOK.TabIndex = 1
        Me.cmdClienteOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdClienteOK, StringTable.GetString2(49470))
        Me.cmdClienteOK.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.txtContrCaricoPercipiente)
        Me.Frame2.Controls.Add(Me.txtContrCaricoErogante)
        Me.Frame2.Controls.Add(Me.txtAddRegRit)
        Me.Frame2.Controls.Add(Me.txtAddRegImp)
        Me.Frame2.Controls.Add(Me.txtAddRegSos)
        Me.Frame2.Controls.Add(Me.txtAddComRit)
        Me.Frame2.Controls.Add(Me.txtAddComImp)
        Me.Frame2.Controls.Add(Me._Label8_14)
        Me.Frame2.Controls.Add(Me._Label8_13)
        Me.Frame2.Controls.Add(Me._Label8_7)
        Me.Frame2.Controls.Add(Me._Label8_5)
        Me.Frame2.Controls.Add(Me._Label8_4)
        Me.Frame2.Controls.Add(Me._Label8_21)
        Me.Frame2.Controls.Add(Me._Label8_20)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 397)
        Me.Frame2.Name = StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(799, 137)
        Me.Frame2.TabIndex = 43
        Me.Frame2.TabStop = False
        Me.Frame2.Text = StringTable.GetString2(706482)
        Me.Frame2.Visible = False
        '
        'txtContrCaricoPercipiente
        '
        Me.txtContrCaricoPercipiente.AllowEmptyDateTextValue = False
        Me.txtContrCaricoPercipiente.AllowNegative = True
        Me.txtContrCaricoPercipiente.AutoTab = False
        Me.txtContrCaricoPercipiente.BorderColor = System.Drawing.Color.Black
        Me.txtContrCaricoPercipiente.BP = False
        Me.txtContrCaricoPercipiente.CMcopy = StringTable.GetString2(17820)
        Me.txtContrCaricoPercipiente.CMcut = StringTable.GetString2(17832)
        Me.txtContrCaricoPercipiente.CMdel = StringTable.GetString2(17842)
        Me.txtContrCaricoPercipiente.CMpaste = StringTable.GetString2(17852)
        Me.txtContrCaricoPercipiente.CtlEnabled = True
        Me.txtContrCaricoPercipiente.DecimalPlaces = 2
        Me.txtContrCaricoPercipiente.DecimalSign = StringTable.GetString2(584)
        Me.txtContrCaricoPercipiente.ErrorBeep = False
        Me.txtContrCaricoPercipiente.Flash = False
        Me.txtContrCaricoPercipiente.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrCaricoPercipiente.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtContrCaricoPercipiente.IsTextToBeSelected = False
        Me.txtContrCaricoPercipiente.Location = New System.Drawing.Point(322, 37)
        Me.txtContrCaricoPercipiente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtContrCaricoPercipiente.MaxLength = 50
        Me.txtContrCaricoPercipiente.MaxNumber = 0L
        Me.txtContrCaricoPercipiente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtContrCaricoPercipiente.MinNumber = 0L
        Me.txtContrCaricoPercipiente.mrAlignment = 0
        Me.txtContrCaricoPercipiente.mrAppearance = 0
        Me.txtContrCaricoPercipiente.mrBorderStyle = 2
        Me.txtContrCaricoPercipiente.mrTextType = 1
        Me.txtContrCaricoPercipiente.Name = StringTable.GetString2(706534)
        Me.txtContrCaricoPercipiente.NegativeAllowed = True
        Me.txtContrCaricoPercipiente.NumericEmptyIsNotZero = False
        Me.txtContrCaricoPercipiente.Range = False
        Me.txtContrCaricoPercipiente.RangeMax = 0R
        Me.txtContrCaricoPercipiente.RangeMin = 0R
        Me.txtContrCaricoPercipiente.ShortcutsEnabled = False
        Me.txtContrCaricoPercipiente.ShowCalendar = False
        Me.txtContrCaricoPercipiente.Size = New System.Drawing.Size(95, 22)
        Me.txtContrCaricoPercipiente.TabIndex = 45
        Me.txtContrCaricoPercipiente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtContrCaricoPercipiente.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtContrCaricoPercipiente.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtContrCaricoPercipiente.ValidCharaters = ""
        Me.txtContrCaricoPercipiente.Value = New Date(2024, 7, 10, 17, 5, 35, 450)
        Me.txtContrCaricoPercipiente.WhatType = 1
        '
        'txtContrCaricoErogante
        '
        Me.txtContrCaricoErogante.AllowEmptyDateTextValue = False
        Me.txtContrCaricoErogante.AllowNegative = True
        Me.txtContrCaricoErogante.AutoTab = False
        Me.txtContrCaricoErogante.BorderColor = System.Drawing.Color.Black
        Me.txtContrCaricoErogante.BP = False
        Me.txtContrCaricoErogante.CMcopy = StringTable.GetString2(17820)
        Me.txtContrCaricoErogante.CMcut = StringTable.GetString2(17832)
        Me.txtContrCaricoErogante.CMdel = StringTable.GetString2(17842)
        Me.txtContrCaricoErogante.CMpaste = StringTable.GetString2(17852)
        Me.txtContrCaricoErogante.CtlEnabled = True
        Me.txtContrCaricoErogante.DecimalPlaces = 2
        Me.txtContrCaricoErogante.DecimalSign = StringTable.GetString2(584)
        Me.txtContrCaricoErogante.ErrorBeep = False
        Me.txtContrCaricoErogante.Flash = False
        Me.txtContrCaricoErogante.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrCaricoErogante.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtContrCaricoErogante.IsTextToBeSelected = False
        Me.txtContrCaricoErogante.Location = New System.Drawing.Point(322, 13)
        Me.txtContrCaricoErogante.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtContrCaricoErogante.MaxLength = 50
        Me.txtContrCaricoErogante.MaxNumber = 0L
        Me.txtContrCaricoErogante.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtContrCaricoErogante.MinNumber = 0L
        Me.txtContrCaricoErogante.mrAlignment = 0
        Me.txtContrCaricoErogante.mrAppearance = 0
        Me.txtContrCaricoErogante.mrBorderStyle = 2
        Me.txtContrCaricoErogante.mrTextType = 1
        Me.txtContrCaricoErogante.Name = StringTable.GetString2(706588)
        Me.txtContrCaricoErogante.NegativeAllowed = True
        Me.txtContrCaricoErogante.NumericEmptyIsNotZero = False
        Me.txtContrCaricoErogante.Range = False
        Me.txtContrCaricoErogante.RangeMax = 0R
        Me.txtContrCaricoErogante.RangeMin = 0R
        Me.txtContrCaricoErogante.ShortcutsEnabled = False
        Me.txtContrCaricoErogante.ShowCalendar = False
        Me.txtContrCaricoErogante.Size = New System.Drawing.Size(95, 22)
        Me.txtContrCaricoErogante.TabIndex = 44
        Me.txtContrCaricoErogante.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtContrCaricoErogante.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtContrCaricoErogante.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtContrCaricoErogante.ValidCharaters = ""
        Me.txtContrCaricoErogante.Value = New Date(2024, 7, 10, 17, 5, 35, 455)
        Me.txtContrCaricoErogante.WhatType = 1
        '
        'txtAddRegRit
        '
        Me.txtAddRegRit.AllowEmptyDateTextValue = False
        Me.txtAddRegRit.AllowNegative = True
        Me.txtAddRegRit.AutoTab = False
        Me.txtAddRegRit.BorderColor = System.Drawing.Color.Black
        Me.txtAddRegRit.BP = False
        Me.txtAddRegRit.CMcopy = StringTable.GetString2(17820)
        Me.txtAddRegRit.CMcut = StringTable.GetString2(17832)
        Me.txtAddRegRit.CMdel = StringTable.GetString2(17842)
        Me.txtAddRegRit.CMpaste = StringTable.GetString2(17852)
        Me.txtAddRegRit.CtlEnabled = True
        Me.txtAddRegRit.DecimalPlaces = 2
        Me.txtAddRegRit.DecimalSign = StringTable.GetString2(584)
        Me.txtAddRegRit.ErrorBeep = False
        Me.txtAddRegRit.Flash = False
        Me.txtAddRegRit.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddRegRit.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtAddRegRit.IsTextToBeSelected = False
        Me.txtAddRegRit.Location = New System.Drawing.Point(693, 15)
        Me.txtAddRegRit.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAddRegRit.MaxLength = 50
        Me.txtAddRegRit.MaxNumber = 0L
        Me.txtAddRegRit.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAddRegRit.MinNumber = 0L
        Me.txtAddRegRit.mrAlignment = 0
        Me.txtAddRegRit.mrAppearance = 0
        Me.txtAddRegRit.mrBorderStyle = 2
        Me.txtAddRegRit.mrTextType = 1
        Me.txtAddRegRit.Name = StringTable.GetString2(706636)
        Me.txtAddRegRit.NegativeAllowed = True
        Me.txtAddRegRit.NumericEmptyIsNotZero = False
        Me.txtAddRegRit.Range = False
        Me.txtAddRegRit.RangeMax = 0R
        Me.txtAddRegRit.RangeMin = 0R
        Me.txtAddRegRit.ShortcutsEnabled = False
        Me.txtAddRegRit.ShowCalendar = False
        Me.txtAddRegRit.Size = New System.Drawing.Size(103, 22)
        Me.txtAddRegRit.TabIndex = 46
        Me.txtAddRegRit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddRegRit.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAddRegRit.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAddRegRit.ValidCharaters = ""
        Me.txtAddRegRit.Value = New Date(2024, 7, 10, 17, 5, 35, 459)
        Me.txtAddRegRit.WhatType = 1
        '
        'txtAddRegImp
        '
        Me.txtAddRegImp.AllowEmptyDateTextValue = False
        Me.txtAddRegImp.AllowNegative = True
        Me.txtAddRegImp.AutoTab = False
        Me.txtAddRegImp.BorderColor = System.Drawing.Color.Black
        Me.txtAddRegImp.BP = False
        Me.txtAddRegImp.CMcopy = StringTable.GetString2(17820)
        Me.txtAddRegImp.CMcut = StringTable.GetString2(17832)
        Me.txtAddRegImp.CMdel = StringTable.GetString2(17842)
        Me.txtAddRegImp.CMpaste = StringTable.GetString2(17852)
        Me.txtAddRegImp.CtlEnabled = True
        Me.txtAddRegImp.DecimalPlaces = 2
        Me.txtAddRegImp.DecimalSign = StringTable.GetString2(584)
        Me.txtAddRegImp.ErrorBeep = False
        Me.txtAddRegImp.Flash = False
        Me.txtAddRegImp.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddRegImp.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtAddRegImp.IsTextToBeSelected = False
        Me.txtAddRegImp.Location = New System.Drawing.Point(693, 39)
        Me.txtAddRegImp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAddRegImp.MaxLength = 50
        Me.txtAddRegImp.MaxNumber = 0L
        Me.txtAddRegImp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAddRegImp.MinNumber = 0L
        Me.txtAddRegImp.mrAlignment = 0
        Me.txtAddRegImp.mrAppearance = 0
        Me.txtAddRegImp.mrBorderStyle = 2
        Me.txtAddRegImp.mrTextType = 1
        Me.txtAddRegImp.Name = StringTable.GetString2(706664)
        Me.txtAddRegImp.NegativeAllowed = True
        Me.txtAddRegImp.NumericEmptyIsNotZero = False
        Me.txtAddRegImp.Range = False
        Me.txtAddRegImp.RangeMax = 0R
        Me.txtAddRegImp.RangeMin = 0R
        Me.txtAddRegImp.ShortcutsEnabled = False
        Me.txtAddRegImp.ShowCalendar = False
        Me.txtAddRegImp.Size = New System.Drawing.Size(103, 22)
        Me.txtAddRegImp.TabIndex = 47
        Me.txtAddRegImp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddRegImp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAddRegImp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAddRegImp.ValidCharaters = ""
        Me.txtAddRegImp.Value = New Date(2024, 7, 10, 17, 5, 35, 465)
        Me.txtAddRegImp.WhatType = 1
        '
        'txtAddRegSos
        '
        Me.txtAddRegSos.AllowEmptyDateTextValue = False
        Me.txtAddRegSos.AllowNegative = True
        Me.txtAddRegSos.AutoTab = False
        Me.txtAddRegSos.BorderColor = System.Drawing.Color.Black
        Me.txtAddRegSos.BP = False
        Me.txtAddRegSos.CMcopy = StringTable.GetString2(17820)
        Me.txtAddRegSos.CMcut = StringTable.GetString2(17832)
        Me.txtAddRegSos.CMdel = StringTable.GetString2(17842)
        Me.txtAddRegSos.CMpaste = StringTable.GetString2(17852)
        Me.txtAddRegSos.CtlEnabled = True
        Me.txtAddRegSos.DecimalPlaces = 2
        Me.txtAddRegSos.DecimalSign = StringTable.GetString2(584)
        Me.txtAddRegSos.ErrorBeep = False
        Me.txtAddRegSos.Flash = False
        Me.txtAddRegSos.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddRegSos.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtAddRegSos.IsTextToBeSelected = False
        Me.txtAddRegSos.Location = New System.Drawing.Point(693, 63)
        Me.txtAddRegSos.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAddRegSos.MaxLength = 50
        Me.txtAddRegSos.MaxNumber = 0L
        Me.txtAddRegSos.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAddRegSos.MinNumber = 0L
        Me.txtAddRegSos.mrAlignment = 0
        Me.txtAddRegSos.mrAppearance = 0
        Me.txtAddRegSos.mrBorderStyle = 2
        Me.txtAddRegSos.mrTextType = 1
        Me.txtAddRegSos.Name = StringTable.GetString2(706692)
        Me.txtAddRegSos.NegativeAllowed = True
        Me.txtAddRegSos.NumericEmptyIsNotZero = False
        Me.txtAddRegSos.Range = False
        Me.txtAddRegSos.RangeMax = 0R
        Me.txtAddRegSos.RangeMin = 0R
        Me.txtAddRegSos.ShortcutsEnabled = False
        Me.txtAddRegSos.ShowCalendar = False
        Me.txtAddRegSos.Size = New System.Drawing.Size(103, 22)
        Me.txtAddRegSos.TabIndex = 48
        Me.txtAddRegSos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddRegSos.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAddRegSos.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAddRegSos.ValidCharaters = ""
        Me.txtAddRegSos.Value = New Date(2024, 7, 10, 17, 5, 35, 470)
        Me.txtAddRegSos.WhatType = 1
        '
        'txtAddComRit
        '
        Me.txtAddComRit.AllowEmptyDateTextValue = False
        Me.txtAddComRit.AllowNegative = True
        Me.txtAddComRit.AutoTab = False
        Me.txtAddComRit.BorderColor = System.Drawing.Color.Black
        Me.txtAddComRit.BP = False
        Me.txtAddComRit.CMcopy = StringTable.GetString2(17820)
        Me.txtAddComRit.CMcut = StringTable.GetString2(17832)
        Me.txtAddComRit.CMdel = StringTable.GetString2(17842)
        Me.txtAddComRit.CMpaste = StringTable.GetString2(17852)
        Me.txtAddComRit.CtlEnabled = True
        Me.txtAddComRit.DecimalPlaces = 2
        Me.txtAddComRit.DecimalSign = StringTable.GetString2(584)
        Me.txtAddComRit.ErrorBeep = False
        Me.txtAddComRit.Flash = False
        Me.txtAddComRit.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddComRit.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtAddComRit.IsTextToBeSelected = False
        Me.txtAddComRit.Location = New System.Drawing.Point(693, 87)
        Me.txtAddComRit.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAddComRit.MaxLength = 50
        Me.txtAddComRit.MaxNumber = 0L
        Me.txtAddComRit.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAddComRit.MinNumber = 0L
        Me.txtAddComRit.mrAlignment = 0
        Me.txtAddComRit.mrAppearance = 0
        Me.txtAddComRit.mrBorderStyle = 2
        Me.txtAddComRit.mrTextType = 1
        Me.txtAddComRit.Name = StringTable.GetString2(706720)
        Me.txtAddComRit.NegativeAllowed = True
        Me.txtAddComRit.NumericEmptyIsNotZero = False
        Me.txtAddComRit.Range = False
        Me.txtAddComRit.RangeMax = 0R
        Me.txtAddComRit.RangeMin = 0R
        Me.txtAddComRit.ShortcutsEnabled = False
        Me.txtAddComRit.ShowCalendar = False
        Me.txtAddComRit.Size = New System.Drawing.Size(103, 22)
        Me.txtAddComRit.TabIndex = 49
        Me.txtAddComRit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddComRit.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAddComRit.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAddComRit.ValidCharaters = ""
        Me.txtAddComRit.Value = New Date(2024, 7, 10, 17, 5, 35, 475)
        Me.txtAddComRit.WhatType = 1
        '
        'txtAddComImp
        '
        Me.txtAddComImp.AllowEmptyDateTextValue = False
        Me.txtAddComImp.AllowNegative = True
        Me.txtAddComImp.AutoTab = False
        Me.txtAddComImp.BorderColor = System.Drawing.Color.Black
        Me.txtAddComImp.BP = False
        Me.txtAddComImp.CMcopy = StringTable.GetString2(17820)
        Me.txtAddComImp.CMcut = StringTable.GetString2(17832)
        Me.txtAddComImp.CMdel = StringTable.GetString2(17842)
        Me.txtAddComImp.CMpaste = StringTable.GetString2(17852)
        Me.txtAddComImp.CtlEnabled = True
        Me.txtAddComImp.DecimalPlaces = 2
        Me.txtAddComImp.DecimalSign = StringTable.GetString2(584)
        Me.txtAddComImp.ErrorBeep = False
        Me.txtAddComImp.Flash = False
        Me.txtAddComImp.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddComImp.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtAddComImp.IsTextToBeSelected = False
        Me.txtAddComImp.Location = New System.Drawing.Point(693, 111)
        Me.txtAddComImp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAddComImp.MaxLength = 50
        Me.txtAddComImp.MaxNumber = 0L
        Me.txtAddComImp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAddComImp.MinNumber = 0L
        Me.txtAddComImp.mrAlignment = 0
        Me.txtAddComImp.mrAppearance = 0
        Me.txtAddComImp.mrBorderStyle = 2
        Me.txtAddComImp.mrTextType = 1
        Me.txtAddComImp.Name = StringTable.GetString2(706748)
        Me.txtAddComImp.NegativeAllowed = True
        Me.txtAddComImp.NumericEmptyIsNotZero = False
        Me.txtAddComImp.Range = False
        Me.txtAddComImp.RangeMax = 0R
        Me.txtAddComImp.RangeMin = 0R
        Me.txtAddComImp.ShortcutsEnabled = False
        Me.txtAddComImp.ShowCalendar = False
        Me.txtAddComImp.Size = New System.Drawing.Size(103, 22)
        Me.txtAddComImp.TabIndex = 50
        Me.txtAddComImp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddComImp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAddComImp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAddComImp.ValidCharaters = ""
        Me.txtAddComImp.Value = New Date(2024, 7, 10, 17, 5, 35, 479)
        Me.txtAddComImp.WhatType = 1
        '
        '_Label8_14
        '
        Me._Label8_14.BackColor = System.Drawing.Color.Transparent
        Me._Label8_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_14.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_14.Location = New System.Drawing.Point(412, 117)
        Me._Label8_14.Name = StringTable.GetString2(342620)
        Me._Label8_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_14.Size = New System.Drawing.Size(276, 17)
        Me._Label8_14.TabIndex = 59
        Me._Label8_14.Text = StringTable.GetString2(706776)
        Me._Label8_14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_13
        '
        Me._Label8_13.BackColor = System.Drawing.Color.Transparent
        Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_13.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_13.Location = New System.Drawing.Point(412, 93)
        Me._Label8_13.Name = StringTable.GetString2(338920)
        Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_13.Size = New System.Drawing.Size(276, 17)
        Me._Label8_13.TabIndex = 58
        Me._Label8_13.Text = StringTable.GetString2(706864)
        Me._Label8_13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_7
        '
        Me._Label8_7.BackColor = System.Drawing.Color.Transparent
        Me._Label8_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_7.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_7.Location = New System.Drawing.Point(415, 69)
        Me._Label8_7.Name = StringTable.GetString2(342830)
        Me._Label8_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_7.Size = New System.Drawing.Size(273, 17)
        Me._Label8_7.TabIndex = 57
        Me._Label8_7.Text = StringTable.GetString2(706950)
        Me._Label8_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_5
        '
        Me._Label8_5.BackColor = System.Drawing.Color.Transparent
        Me._Label8_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_5.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_5.Location = New System.Drawing.Point(408, 45)
        Me._Label8_5.Name = StringTable.GetString2(71336)
        Me._Label8_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_5.Size = New System.Drawing.Size(280, 17)
        Me._Label8_5.TabIndex = 56
        Me._Label8_5.Text = StringTable.GetString2(706776)
        Me._Label8_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_4
        '
        Me._Label8_4.BackColor = System.Drawing.Color.Transparent
        Me._Label8_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_4.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_4.Location = New System.Drawing.Point(412, 21)
        Me._Label8_4.Name = StringTable.GetString2(76560)
        Me._Label8_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_4.Size = New System.Drawing.Size(276, 17)
        Me._Label8_4.TabIndex = 55
        Me._Label8_4.Text = StringTable.GetString2(707014)
        Me._Label8_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_21
        '
        Me._Label8_21.BackColor = System.Drawing.Color.Transparent
        Me._Label8_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_21.Font = New System.Drawing.Font(StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_21.Location = New System.Drawing.Point(12, 42)
        Me._Label8_21.Name = StringTable.GetString2(85600)
        Me._Label8_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_21.Size = New System.Drawing.Size(305, 17)
        Me._Label8_21.TabIndex = 52
        Me._Label8_21.Text = StringTable.GetString2(707102)
        Me._Label8_21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_20
        '
        Me._Label8_20.BackColor = System.Drawing.Color.Transparent
        Me._Label8_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_20.Font = New System.Drawing.Font(StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_20.Location = New System.Drawing.Point(12, 17)
        Me._Label8_20.Name = StringTable.GetString2(85340)
        Me._Label8_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_20.Size = New System.Drawing.Size(305, 17)
        Me._Label8_20.TabIndex = 51
        Me._Label8_20.Text = StringTable.GetString2(707206)
        Me._Label8_20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameMain
        '
        Me.FrameMain.BackColor = System.Drawing.Color.Transparent
        Me.FrameMain.Controls.Add(Me.cmdHelp)
        Me.FrameMain.Controls.Add(Me.chkRegimiNoIrpef)
        Me.FrameMain.Controls.Add(Me.comboCausale)
        Me.FrameMain.Controls.Add(Me.txtTotFatt)
        Me.FrameMain.Controls.Add(Me.txtCodTributo)
        Me.FrameMain.Controls.Add(Me.txtNumDoc)
        Me.FrameMain.Controls.Add(Me.txtDataDoc)
        Me.FrameMain.Controls.Add(Me.txtIVA)
        Me.FrameMain.Controls.Add(Me.txtSommeNonSogg)
        Me.FrameMain.Controls.Add(Me.txtCompensoSoggRit)
        Me.FrameMain.Controls.Add(Me.txtRitAcconto)
        Me.FrameMain.Controls.Add(Me.txtImponibile)
        Me.FrameMain.Controls.Add(Me.txtAmmontareLordo)
        Me.FrameMain.Controls.Add(Me.txtImportoContrInt)
        Me.FrameMain.Controls.Add(Me.txtRitImposta)
        Me.FrameMain.Controls.Add(Me.txtNonImponibile)
        Me.FrameMain.Controls.Add(Me.txtEsenti)
        Me.FrameMain.Controls.Add(Me.txtCodiceP6)
        Me.FrameMain.Controls.Add(Me._txtSommeNonSoggSecond)
        Me.FrameMain.Controls.Add(Me.txtCodiceP6_2)
        Me.FrameMain.Controls.Add(Me._txtSommeNonSoggThird)
        Me.FrameMain.Controls.Add(Me.txtCodiceP6_3)
        Me.FrameMain.Controls.Add(Me._Label8_26)
        Me.FrameMain.Controls.Add(Me._Label8_25)
        Me.FrameMain.Controls.Add(Me._Label8_24)
        Me.FrameMain.Controls.Add(Me._Label8_23)
        Me.FrameMain.Controls.Add(Me.lblAliqRit)
        Me.FrameMain.Controls.Add(Me._Label8_22)
        Me.FrameMain.Controls.Add(Me._Label8_18)
        Me.FrameMain.Controls.Add(Me._Label8_17)
        Me.FrameMain.Controls.Add(Me.Label2)
        Me.FrameMain.Controls.Add(Me._Label8_19)
        Me.FrameMain.Controls.Add(Me._Label8_15)
        Me.FrameMain.Controls.Add(Me.LabelRitenuta)
        Me.FrameMain.Controls.Add(Me._Label8_16)
        Me.FrameMain.Controls.Add(Me._Label8_6)
        Me.FrameMain.Controls.Add(Me._Label8_3)
        Me.FrameMain.Controls.Add(Me._Label8_2)
        Me.FrameMain.Controls.Add(Me._Label8_1)
        Me.FrameMain.Controls.Add(Me._Label8_0)
        Me.FrameMain.Controls.Add(Me._Label8_12)
        Me.FrameMain.Controls.Add(Me._Label8_11)
        Me.FrameMain.Controls.Add(Me._Label8_8)
        Me.FrameMain.Controls.Add(Me._Label8_9)
        Me.FrameMain.Controls.Add(Me._Label8_10)
        Me.FrameMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameMain.Location = New System.Drawing.Point(0, 56)
        Me.FrameMain.Name = StringTable.GetString2(707322)
        Me.FrameMain.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameMain.Size = New System.Drawing.Size(972, 337)
        Me.FrameMain.TabIndex = 1
        Me.FrameMain.TabStop = False
        Me.FrameMain.Text = StringTable.GetString2(707344)
        Me.FrameMain.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject(StringTable.GetString2(168964)), System.Drawing.Image)
        Me.cmdHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.Location = New System.Drawing.Point(319, 202)
        Me.cmdHelp.Name = StringTable.GetString2(168994)
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(25, 24)
        Me.cmdHelp.TabIndex = 54
        Me.cmdHelp.TabStop = False
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'chkRegimiNoIrpef
        '
        Me.chkRegimiNoIrpef.BackColor = System.Drawing.Color.Transparent
        Me.chkRegimiNoIrpef.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegimiNoIrpef.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegimiNoIrpef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRegimiNoIrpef.Location = New System.Drawing.Point(24, 288)
        Me.chkRegimiNoIrpef.Name = StringTable.GetString2(707438)
        Me.chkRegimiNoIrpef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegimiNoIrpef.Size = New System.Drawing.Size(481, 21)
        Me.chkRegimiNoIrpef.TabIndex = 18
        Me.chkRegimiNoIrpef.TabStop = False
        Me.chkRegimiNoIrpef.Text = StringTable.GetString2(707474)
        Me.chkRegimiNoIrpef.UseVisualStyleBackColor = False
        '
        'comboCausale
        '
        Me.comboCausale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.comboCausale.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboCausale.BackColor = System.Drawing.Color.FromArgb(224, 254, 234)
        Me.comboCausale.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboCausale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCausale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comboCausale.Font = New System.Drawing.Font(StringTable.GetString2(63258), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboCausale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboCausale.Location = New System.Drawing.Point(120, 18)
        Me.comboCausale.Name = StringTable.GetString2(707588)
        Me.comboCausale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboCausale.Size = New System.Drawing.Size(797, 22)
        Me.comboCausale.Sorted = True
        Me.comboCausale.TabIndex = 2
        '
        'txtTotFatt
        '
        Me.txtTotFatt.AllowEmptyDateTextValue = False
        Me.txtTotFatt.AllowNegative = True
        Me.txtTotFatt.AutoTab = False
        Me.txtTotFatt.BorderColor = System.Drawing.Color.Black
        Me.txtTotFatt.BP = False
        Me.txtTotFatt.CMcopy = StringTable.GetString2(17820)
        Me.txtTotFatt.CMcut = StringTable.GetString2(17832)
        Me.txtTotFatt.CMdel = StringTable.GetString2(17842)
        Me.txtTotFatt.CMpaste = StringTable.GetString2(17852)
        Me.txtTotFatt.CtlEnabled = True
        Me.txtTotFatt.DecimalPlaces = 2
        Me.txtTotFatt.DecimalSign = StringTable.GetString2(584)
        Me.txtTotFatt.ErrorBeep = False
        Me.txtTotFatt.Flash = False
        Me.txtTotFatt.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotFatt.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtTotFatt.IsTextToBeSelected = False
        Me.txtTotFatt.Location = New System.Drawing.Point(432, 77)
        Me.txtTotFatt.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotFatt.MaxLength = 50
        Me.txtTotFatt.MaxNumber = 0L
        Me.txtTotFatt.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotFatt.MinNumber = 0L
        Me.txtTotFatt.mrAlignment = 0
        Me.txtTotFatt.mrAppearance = 0
        Me.txtTotFatt.mrBorderStyle = 2
        Me.txtTotFatt.mrTextType = 1
        Me.txtTotFatt.Name = StringTable.GetString2(707616)
        Me.txtTotFatt.NegativeAllowed = True
        Me.txtTotFatt.NumericEmptyIsNotZero = False
        Me.txtTotFatt.Range = False
        Me.txtTotFatt.RangeMax = 0R
        Me.txtTotFatt.RangeMin = 0R
        Me.txtTotFatt.ShortcutsEnabled = False
        Me.txtTotFatt.ShowCalendar = False
        Me.txtTotFatt.Size = New System.Drawing.Size(97, 22)
        Me.txtTotFatt.TabIndex = 6
        Me.txtTotFatt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotFatt.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtTotFatt.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtTotFatt.ValidCharaters = ""
        Me.txtTotFatt.Value = New Date(2024, 7, 10, 17, 5, 35, 531)
        Me.txtTotFatt.WhatType = 1
        '
        'txtCodTributo
        '
        Me.txtCodTributo.AllowEmptyDateTextValue = False
        Me.txtCodTributo.AllowNegative = False
        Me.txtCodTributo.AutoTab = False
        Me.txtCodTributo.BorderColor = System.Drawing.Color.Black
        Me.txtCodTributo.BP = False
        Me.txtCodTributo.CMcopy = StringTable.GetString2(17820)
        Me.txtCodTributo.CMcut = StringTable.GetString2(17832)
        Me.txtCodTributo.CMdel = StringTable.GetString2(17842)
        Me.txtCodTributo.CMpaste = StringTable.GetString2(17852)
        Me.txtCodTributo.CtlEnabled = True
        Me.txtCodTributo.DecimalPlaces = 0
        Me.txtCodTributo.DecimalSign = StringTable.GetString2(584)
        Me.txtCodTributo.ErrorBeep = False
        Me.txtCodTributo.Flash = False
        Me.txtCodTributo.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodTributo.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodTributo.IsTextToBeSelected = False
        Me.txtCodTributo.Location = New System.Drawing.Point(120, 46)
        Me.txtCodTributo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodTributo.MaxLength = 50
        Me.txtCodTributo.MaxNumber = 0L
        Me.txtCodTributo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodTributo.MinNumber = 0L
        Me.txtCodTributo.mrAlignment = 0
        Me.txtCodTributo.mrAppearance = 0
        Me.txtCodTributo.mrBorderStyle = 2
        Me.txtCodTributo.mrTextType = 0
        Me.txtCodTributo.Name = StringTable.GetString2(707640)
        Me.txtCodTributo.NegativeAllowed = False
        Me.txtCodTributo.NumericEmptyIsNotZero = False
        Me.txtCodTributo.Range = False
        Me.txtCodTributo.RangeMax = 0R
        Me.txtCodTributo.RangeMin = 0R
        Me.txtCodTributo.ShortcutsEnabled = False
        Me.txtCodTributo.ShowCalendar = False
        Me.txtCodTributo.Size = New System.Drawing.Size(57, 22)
        Me.txtCodTributo.TabIndex = 3
        Me.txtCodTributo.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodTributo.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodTributo.ValidCharaters = ""
        Me.txtCodTributo.Value = New Date(2024, 7, 10, 17, 5, 35, 534)
        Me.txtCodTributo.WhatType = 0
        '
        'txtNumDoc
        '
        Me.txtNumDoc.AllowEmptyDateTextValue = False
        Me.txtNumDoc.AllowNegative = False
        Me.txtNumDoc.AutoTab = False
        Me.txtNumDoc.BorderColor = System.Drawing.Color.Black
        Me.txtNumDoc.BP = False
        Me.txtNumDoc.CMcopy = StringTable.GetString2(17820)
        Me.txtNumDoc.CMcut = StringTable.GetString2(17832)
        Me.txtNumDoc.CMdel = StringTable.GetString2(17842)
        Me.txtNumDoc.CMpaste = StringTable.GetString2(17852)
        Me.txtNumDoc.CtlEnabled = True
        Me.txtNumDoc.DecimalPlaces = 0
        Me.txtNumDoc.DecimalSign = StringTable.GetString2(584)
        Me.txtNumDoc.ErrorBeep = False
        Me.txtNumDoc.Flash = False
        Me.txtNumDoc.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumDoc.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtNumDoc.IsTextToBeSelected = False
        Me.txtNumDoc.Location = New System.Drawing.Point(181, 101)
        Me.txtNumDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumDoc.MaxLength = 50
        Me.txtNumDoc.MaxNumber = 0L
        Me.txtNumDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumDoc.MinNumber = 0L
        Me.txtNumDoc.mrAlignment = 0
        Me.txtNumDoc.mrAppearance = 0
        Me.txtNumDoc.mrBorderStyle = 2
        Me.txtNumDoc.mrTextType = 0
        Me.txtNumDoc.Name = StringTable.GetString2(707670)
        Me.txtNumDoc.NegativeAllowed = False
        Me.txtNumDoc.NumericEmptyIsNotZero = False
        Me.txtNumDoc.Range = False
        Me.txtNumDoc.RangeMax = 0R
        Me.txtNumDoc.RangeMin = 0R
        Me.txtNumDoc.ShortcutsEnabled = False
        Me.txtNumDoc.ShowCalendar = False
        Me.txtNumDoc.Size = New System.Drawing.Size(81, 22)
        Me.txtNumDoc.TabIndex = 5
        Me.txtNumDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumDoc.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtNumDoc.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtNumDoc.ValidCharaters = ""
        Me.txtNumDoc.Value = New Date(2024, 7, 10, 17, 5, 35, 537)
        Me.txtNumDoc.WhatType = 0
        '
        'txtDataDoc
        '
        Me.txtDataDoc.AllowEmptyDateTextValue = False
        Me.txtDataDoc.AllowNegative = False
        Me.txtDataDoc.AutoTab = False
        Me.txtDataDoc.BorderColor = System.Drawing.Color.Black
        Me.txtDataDoc.BP = True
        Me.txtDataDoc.CMcopy = StringTable.GetString2(17820)
        Me.txtDataDoc.CMcut = StringTable.GetString2(17832)
        Me.txtDataDoc.CMdel = StringTable.GetString2(17842)
        Me.txtDataDoc.CMpaste = StringTable.GetString2(17852)
        Me.txtDataDoc.CtlEnabled = True
        Me.txtDataDoc.DecimalPlaces = 0
        Me.txtDataDoc.DecimalSign = StringTable.GetString2(584)
        Me.txtDataDoc.ErrorBeep = True
        Me.txtDataDoc.Flash = False
        Me.txtDataDoc.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataDoc.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.txtDataDoc.IsTextToBeSelected = False
        Me.txtDataDoc.Location = New System.Drawing.Point(166, 77)
        Me.txtDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MaxLength = 10
        Me.txtDataDoc.MaxNumber = 0L
        Me.txtDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MinNumber = 0L
        Me.txtDataDoc.mrAlignment = 0
        Me.txtDataDoc.mrAppearance = 0
        Me.txtDataDoc.mrBorderStyle = 2
        Me.txtDataDoc.mrTextType = 2
        Me.txtDataDoc.Name = StringTable.GetString2(26832)
        Me.txtDataDoc.NegativeAllowed = False
        Me.txtDataDoc.NumericEmptyIsNotZero = False
        Me.txtDataDoc.Range = False
        Me.txtDataDoc.RangeMax = 0R
        Me.txtDataDoc.RangeMin = 0R
        Me.txtDataDoc.ShortcutsEnabled = False
        Me.txtDataDoc.ShowCalendar = True
        Me.txtDataDoc.Size = New System.Drawing.Size(96, 22)
        Me.txtDataDoc.TabIndex = 4
        Me.txtDataDoc.Text = StringTable.GetString2(302554)
        Me.txtDataDoc.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDataDoc.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDataDoc.ValidCharaters = ""
        Me.txtDataDoc.Value = New Date(2022, 10, 28, 0, 0, 0, 0)
        Me.txtDataDoc.WhatType = 2
        '
        'txtIVA
        '
        Me.txtIVA.AllowEmptyDateTextValue = False
        Me.txtIVA.AllowNegative = True
        Me.txtIVA.AutoTab = False
        Me.txtIVA.BorderColor = System.Drawing.Color.Black
        Me.txtIVA.BP = False
        Me.txtIVA.CMcopy = StringTable.GetString2(17820)
        Me.txtIVA.CMcut = StringTable.GetString2(17832)
        Me.txtIVA.CMdel = StringTable.GetString2(17842)
        Me.txtIVA.CMpaste = StringTable.GetString2(17852)
        Me.txtIVA.CtlEnabled = True
        Me.txtIVA.DecimalPlaces = 2
        Me.txtIVA.DecimalSign = StringTable.GetString2(584)
        Me.txtIVA.ErrorBeep = False
        Me.txtIVA.Flash = False
        Me.txtIVA.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIVA.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtIVA.IsTextToBeSelected = False
        Me.txtIVA.Location = New System.Drawing.Point(432, 101)
        Me.txtIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIVA.MaxLength = 50
        Me.txtIVA.MaxNumber = 0L
        Me.txtIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIVA.MinNumber = 0L
        Me.txtIVA.mrAlignment = 0
        Me.txtIVA.mrAppearance = 0
        Me.txtIVA.mrBorderStyle = 2
        Me.txtIVA.mrTextType = 1
        Me.txtIVA.Name = StringTable.GetString2(27646)
        Me.txtIVA.NegativeAllowed = True
        Me.txtIVA.NumericEmptyIsNotZero = False
        Me.txtIVA.Range = False
        Me.txtIVA.RangeMax = 0R
        Me.txtIVA.RangeMin = 0R
        Me.txtIVA.ShortcutsEnabled = False
        Me.txtIVA.ShowCalendar = False
        Me.txtIVA.Size = New System.Drawing.Size(97, 22)
        Me.txtIVA.TabIndex = 7
        Me.txtIVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIVA.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtIVA.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtIVA.ValidCharaters = ""
        Me.txtIVA.Value = New Date(2024, 7, 10, 17, 5, 35, 544)
        Me.txtIVA.WhatType = 1
        '
        'txtSommeNonSogg
        '
        Me.txtSommeNonSogg.AllowEmptyDateTextValue = False
        Me.txtSommeNonSogg.AllowNegative = True
        Me.txtSommeNonSogg.AutoTab = False
        Me.txtSommeNonSogg.BorderColor = System.Drawing.Color.Black
        Me.txtSommeNonSogg.BP = False
        Me.txtSommeNonSogg.CMcopy = StringTable.GetString2(17820)
        Me.txtSommeNonSogg.CMcut = StringTable.GetString2(17832)
        Me.txtSommeNonSogg.CMdel = StringTable.GetString2(17842)
        Me.txtSommeNonSogg.CMpaste = StringTable.GetString2(17852)
        Me.txtSommeNonSogg.CtlEnabled = True
        Me.txtSommeNonSogg.DecimalPlaces = 2
        Me.txtSommeNonSogg.DecimalSign = StringTable.GetString2(584)
        Me.txtSommeNonSogg.ErrorBeep = False
        Me.txtSommeNonSogg.Flash = False
        Me.txtSommeNonSogg.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSommeNonSogg.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtSommeNonSogg.IsTextToBeSelected = False
        Me.txtSommeNonSogg.Location = New System.Drawing.Point(809, 197)
        Me.txtSommeNonSogg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSommeNonSogg.MaxLength = 50
        Me.txtSommeNonSogg.MaxNumber = 0L
        Me.txtSommeNonSogg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSommeNonSogg.MinNumber = 0L
        Me.txtSommeNonSogg.mrAlignment = 0
        Me.txtSommeNonSogg.mrAppearance = 0
        Me.txtSommeNonSogg.mrBorderStyle = 2
        Me.txtSommeNonSogg.mrTextType = 1
        Me.txtSommeNonSogg.Name = StringTable.GetString2(707692)
        Me.txtSommeNonSogg.NegativeAllowed = True
        Me.txtSommeNonSogg.NumericEmptyIsNotZero = False
        Me.txtSommeNonSogg.Range = False
        Me.txtSommeNonSogg.RangeMax = 0R
        Me.txtSommeNonSogg.RangeMin = 0R
        Me.txtSommeNonSogg.ShortcutsEnabled = False
        Me.txtSommeNonSogg.ShowCalendar = False
        Me.txtSommeNonSogg.Size = New System.Drawing.Size(108, 22)
        Me.txtSommeNonSogg.TabIndex = 14
        Me.txtSommeNonSogg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSommeNonSogg.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtSommeNonSogg.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtSommeNonSogg.ValidCharaters = ""
        Me.txtSommeNonSogg.Value = New Date(2024, 7, 10, 17, 5, 35, 548)
        Me.txtSommeNonSogg.WhatType = 1
        '
        'txtCompensoSoggRit
        '
        Me.txtCompensoSoggRit.AllowEmptyDateTextValue = False
        Me.txtCompensoSoggRit.AllowNegative = True
        Me.txtCompensoSoggRit.AutoTab = False
        Me.txtCompensoSoggRit.BorderColor = System.Drawing.Color.Black
        Me.txtCompensoSoggRit.BP = False
        Me.txtCompensoSoggRit.CMcopy = StringTable.GetString2(17820)
        Me.txtCompensoSoggRit.CMcut = StringTable.GetString2(17832)
        Me.txtCompensoSoggRit.CMdel = StringTable.GetString2(17842)
        Me.txtCompensoSoggRit.CMpaste = StringTable.GetString2(17852)
        Me.txtCompensoSoggRit.CtlEnabled = True
        Me.txtCompensoSoggRit.DecimalPlaces = 2
        Me.txtCompensoSoggRit.DecimalSign = StringTable.GetString2(584)
        Me.txtCompensoSoggRit.ErrorBeep = False
        Me.txtCompensoSoggRit.Flash = False
        Me.txtCompensoSoggRit.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompensoSoggRit.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtCompensoSoggRit.IsTextToBeSelected = False
        Me.txtCompensoSoggRit.Location = New System.Drawing.Point(809, 285)
        Me.txtCompensoSoggRit.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCompensoSoggRit.MaxLength = 50
        Me.txtCompensoSoggRit.MaxNumber = 0L
        Me.txtCompensoSoggRit.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCompensoSoggRit.MinNumber = 0L
        Me.txtCompensoSoggRit.mrAlignment = 0
        Me.txtCompensoSoggRit.mrAppearance = 0
        Me.txtCompensoSoggRit.mrBorderStyle = 2
        Me.txtCompensoSoggRit.mrTextType = 1
        Me.txtCompensoSoggRit.Name = StringTable.GetString2(707726)
        Me.txtCompensoSoggRit.NegativeAllowed = True
        Me.txtCompensoSoggRit.NumericEmptyIsNotZero = False
        Me.txtCompensoSoggRit.Range = False
        Me.txtCompensoSoggRit.RangeMax = 0R
        Me.txtCompensoSoggRit.RangeMin = 0R
        Me.txtCompensoSoggRit.ShortcutsEnabled = False
        Me.txtCompensoSoggRit.ShowCalendar = False
        Me.txtCompensoSoggRit.Size = New System.Drawing.Size(108, 22)
        Me.txtCompensoSoggRit.TabIndex = 19
        Me.txtCompensoSoggRit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCompensoSoggRit.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCompensoSoggRit.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCompensoSoggRit.ValidCharaters = ""
        Me.txtCompensoSoggRit.Value = New Date(2024, 7, 10, 17, 5, 35, 555)
        Me.txtCompensoSoggRit.WhatType = 1
        '
        'txtRitAcconto
        '
        Me.txtRitAcconto.AllowEmptyDateTextValue = False
        Me.txtRitAcconto.AllowNegative = True
        Me.txtRitAcconto.AutoTab = False
        Me.txtRitAcconto.BorderColor = System.Drawing.Color.Black
        Me.txtRitAcconto.BP = False
        Me.txtRitAcconto.CMcopy = StringTable.GetString2(17820)
        Me.txtRitAcconto.CMcut = StringTable.GetString2(17832)
        Me.txtRitAcconto.CMdel = StringTable.GetString2(17842)
        Me.txtRitAcconto.CMpaste = StringTable.GetString2(17852)
        Me.txtRitAcconto.CtlEnabled = True
        Me.txtRitAcconto.DecimalPlaces = 2
        Me.txtRitAcconto.DecimalSign = StringTable.GetString2(584)
        Me.txtRitAcconto.ErrorBeep = False
        Me.txtRitAcconto.Flash = False
        Me.txtRitAcconto.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRitAcconto.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtRitAcconto.IsTextToBeSelected = False
        Me.txtRitAcconto.Location = New System.Drawing.Point(809, 309)
        Me.txtRitAcconto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRitAcconto.MaxLength = 50
        Me.txtRitAcconto.MaxNumber = 0L
        Me.txtRitAcconto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRitAcconto.MinNumber = 0L
        Me.txtRitAcconto.mrAlignment = 0
        Me.txtRitAcconto.mrAppearance = 0
        Me.txtRitAcconto.mrBorderStyle = 2
        Me.txtRitAcconto.mrTextType = 1
        Me.txtRitAcconto.Name = StringTable.GetString2(480498)
        Me.txtRitAcconto.NegativeAllowed = True
        Me.txtRitAcconto.NumericEmptyIsNotZero = False
        Me.txtRitAcconto.Range = False
        Me.txtRitAcconto.RangeMax = 0R
        Me.txtRitAcconto.RangeMin = 0R
        Me.txtRitAcconto.ShortcutsEnabled = False
        Me.txtRitAcconto.ShowCalendar = False
        Me.txtRitAcconto.Size = New System.Drawing.Size(108, 22)
        Me.txtRitAcconto.TabIndex = 20
        Me.txtRitAcconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRitAcconto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtRitAcconto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtRitAcconto.ValidCharaters = ""
        Me.txtRitAcconto.Value = New Date(2024, 7, 10, 17, 5, 35, 561)
        Me.txtRitAcconto.WhatType = 1
        '
        'txtImponibile
        '
        Me.txtImponibile.AllowEmptyDateTextValue = False
        Me.txtImponibile.AllowNegative = True
        Me.txtImponibile.AutoTab = False
        Me.txtImponibile.BorderColor = System.Drawing.Color.Black
        Me.txtImponibile.BP = False
        Me.txtImponibile.CMcopy = StringTable.GetString2(17820)
        Me.txtImponibile.CMcut = StringTable.GetString2(17832)
        Me.txtImponibile.CMdel = StringTable.GetString2(17842)
        Me.txtImponibile.CMpaste = StringTable.GetString2(17852)
        Me.txtImponibile.CtlEnabled = True
        Me.txtImponibile.DecimalPlaces = 2
        Me.txtImponibile.DecimalSign = StringTable.GetString2(584)
        Me.txtImponibile.ErrorBeep = False
        Me.txtImponibile.Flash = False
        Me.txtImponibile.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImponibile.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtImponibile.IsTextToBeSelected = False
        Me.txtImponibile.Location = New System.Drawing.Point(809, 77)
        Me.txtImponibile.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImponibile.MaxLength = 50
        Me.txtImponibile.MaxNumber = 0L
        Me.txtImponibile.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImponibile.MinNumber = 0L
        Me.txtImponibile.mrAlignment = 0
        Me.txtImponibile.mrAppearance = 0
        Me.txtImponibile.mrBorderStyle = 2
        Me.txtImponibile.mrTextType = 1
        Me.txtImponibile.Name = StringTable.GetString2(27698)
        Me.txtImponibile.NegativeAllowed = True
        Me.txtImponibile.NumericEmptyIsNotZero = False
        Me.txtImponibile.Range = False
        Me.txtImponibile.RangeMax = 0R
        Me.txtImponibile.RangeMin = 0R
        Me.txtImponibile.ShortcutsEnabled = False
        Me.txtImponibile.ShowCalendar = False
        Me.txtImponibile.Size = New System.Drawing.Size(108, 22)
        Me.txtImponibile.TabIndex = 8
        Me.txtImponibile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtImponibile.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtImponibile.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtImponibile.ValidCharaters = ""
        Me.txtImponibile.Value = New Date(2024, 7, 10, 17, 5, 35, 569)
        Me.txtImponibile.WhatType = 1
        '
        'txtAmmontareLordo
        '
        Me.txtAmmontareLordo.AllowEmptyDateTextValue = False
        Me.txtAmmontareLordo.AllowNegative = True
        Me.txtAmmontareLordo.AutoTab = False
        Me.txtAmmontareLordo.BorderColor = System.Drawing.Color.Black
        Me.txtAmmontareLordo.BP = False
        Me.txtAmmontareLordo.CMcopy = StringTable.GetString2(17820)
        Me.txtAmmontareLordo.CMcut = StringTable.GetString2(17832)
        Me.txtAmmontareLordo.CMdel = StringTable.GetString2(17842)
        Me.txtAmmontareLordo.CMpaste = StringTable.GetString2(17852)
        Me.txtAmmontareLordo.CtlEnabled = True
        Me.txtAmmontareLordo.DecimalPlaces = 2
        Me.txtAmmontareLordo.DecimalSign = StringTable.GetString2(584)
        Me.txtAmmontareLordo.ErrorBeep = False
        Me.txtAmmontareLordo.Flash = False
        Me.txtAmmontareLordo.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmmontareLordo.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtAmmontareLordo.IsTextToBeSelected = False
        Me.txtAmmontareLordo.Location = New System.Drawing.Point(809, 173)
        Me.txtAmmontareLordo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAmmontareLordo.MaxLength = 50
        Me.txtAmmontareLordo.MaxNumber = 0L
        Me.txtAmmontareLordo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAmmontareLordo.MinNumber = 0L
        Me.txtAmmontareLordo.mrAlignment = 0
        Me.txtAmmontareLordo.mrAppearance = 0
        Me.txtAmmontareLordo.mrBorderStyle = 2
        Me.txtAmmontareLordo.mrTextType = 1
        Me.txtAmmontareLordo.Name = StringTable.GetString2(707766)
        Me.txtAmmontareLordo.NegativeAllowed = True
        Me.txtAmmontareLordo.NumericEmptyIsNotZero = False
        Me.txtAmmontareLordo.Range = False
        Me.txtAmmontareLordo.RangeMax = 0R
        Me.txtAmmontareLordo.RangeMin = 0R
        Me.txtAmmontareLordo.ShortcutsEnabled = False
        Me.txtAmmontareLordo.ShowCalendar = False
        Me.txtAmmontareLordo.Size = New System.Drawing.Size(108, 22)
        Me.txtAmmontareLordo.TabIndex = 12
        Me.txtAmmontareLordo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmmontareLordo.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAmmontareLordo.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAmmontareLordo.ValidCharaters = ""
        Me.txtAmmontareLordo.Value = New Date(2024, 7, 10, 17, 5, 35, 582)
        Me.txtAmmontareLordo.WhatType = 1
        '
        'txtImportoContrInt
        '
        Me.txtImportoContrInt.AllowEmptyDateTextValue = False
        Me.txtImportoContrInt.AllowNegative = True
        Me.txtImportoContrInt.AutoTab = False
        Me.txtImportoContrInt.BorderColor = System.Drawing.Color.Black
        Me.txtImportoContrInt.BP = False
        Me.txtImportoContrInt.CMcopy = StringTable.GetString2(17820)
        Me.txtImportoContrInt.CMcut = StringTable.GetString2(17832)
        Me.txtImportoContrInt.CMdel = StringTable.GetString2(17842)
        Me.txtImportoContrInt.CMpaste = StringTable.GetString2(17852)
        Me.txtImportoContrInt.CtlEnabled = True
        Me.txtImportoContrInt.DecimalPlaces = 2
        Me.txtImportoContrInt.DecimalSign = StringTable.GetString2(584)
        Me.txtImportoContrInt.ErrorBeep = False
        Me.txtImportoContrInt.Flash = False
        Me.txtImportoContrInt.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportoContrInt.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtImportoContrInt.IsTextToBeSelected = False
        Me.txtImportoContrInt.Location = New System.Drawing.Point(809, 149)
        Me.txtImportoContrInt.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImportoContrInt.MaxLength = 50
        Me.txtImportoContrInt.MaxNumber = 0L
        Me.txtImportoContrInt.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImportoContrInt.MinNumber = 0L
        Me.txtImportoContrInt.mrAlignment = 0
        Me.txtImportoContrInt.mrAppearance = 0
        Me.txtImportoContrInt.mrBorderStyle = 2
        Me.txtImportoContrInt.mrTextType = 1
        Me.txtImportoContrInt.Name = StringTable.GetString2(707804)
        Me.txtImportoContrInt.NegativeAllowed = True
        Me.txtImportoContrInt.NumericEmptyIsNotZero = False
        Me.txtImportoContrInt.Range = False
        Me.txtImportoContrInt.RangeMax = 0R
        Me.txtImportoContrInt.RangeMin = 0R
        Me.txtImportoContrInt.ShortcutsEnabled = False
        Me.txtImportoContrInt.ShowCalendar = False
        Me.txtImportoContrInt.Size = New System.Drawing.Size(108, 22)
        Me.txtImportoContrInt.TabIndex = 11
        Me.txtImportoContrInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtImportoContrInt.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtImportoContrInt.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtImportoContrInt.ValidCharaters = ""
        Me.txtImportoContrInt.Value = New Date(2024, 7, 10, 17, 5, 35, 586)
        Me.txtImportoContrInt.WhatType = 1
        '
        'txtRitImposta
        '
        Me.txtRitImposta.AllowEmptyDateTextValue = False
        Me.txtRitImposta.AllowNegative = True
        Me.txtRitImposta.AutoTab = False
        Me.txtRitImposta.BorderColor = System.Drawing.Color.Black
        Me.txtRitImposta.BP = False
        Me.txtRitImposta.CMcopy = StringTable.GetString2(17820)
        Me.txtRitImposta.CMcut = StringTable.GetString2(17832)
        Me.txtRitImposta.CMdel = StringTable.GetString2(17842)
        Me.txtRitImposta.CMpaste = StringTable.GetString2(17852)
        Me.txtRitImposta.CtlEnabled = True
        Me.txtRitImposta.DecimalPlaces = 2
        Me.txtRitImposta.DecimalSign = StringTable.GetString2(584)
        Me.txtRitImposta.ErrorBeep = False
        Me.txtRitImposta.Flash = False
        Me.txtRitImposta.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRitImposta.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtRitImposta.IsTextToBeSelected = False
        Me.txtRitImposta.Location = New System.Drawing.Point(243, 309)
        Me.txtRitImposta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRitImposta.MaxLength = 50
        Me.txtRitImposta.MaxNumber = 0L
        Me.txtRitImposta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRitImposta.MinNumber = 0L
        Me.txtRitImposta.mrAlignment = 0
        Me.txtRitImposta.mrAppearance = 0
        Me.txtRitImposta.mrBorderStyle = 2
        Me.txtRitImposta.mrTextType = 1
        Me.txtRitImposta.Name = StringTable.GetString2(707844)
        Me.txtRitImposta.NegativeAllowed = True
        Me.txtRitImposta.NumericEmptyIsNotZero = False
        Me.txtRitImposta.Range = False
        Me.txtRitImposta.RangeMax = 0R
        Me.txtRitImposta.RangeMin = 0R
        Me.txtRitImposta.ShortcutsEnabled = False
        Me.txtRitImposta.ShowCalendar = False
        Me.txtRitImposta.Size = New System.Drawing.Size(100, 22)
        Me.txtRitImposta.TabIndex = 22
        Me.txtRitImposta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRitImposta.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtRitImposta.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtRitImposta.ValidCharaters = ""
        Me.txtRitImposta.Value = New Date(2024, 7, 10, 17, 5, 35, 593)
        Me.txtRitImposta.WhatType = 1
        '
        'txtNonImponibile
        '
        Me.txtNonImponibile.AllowEmptyDateTextValue = False
        Me.txtNonImponibile.AllowNegative = True
        Me.txtNonImponibile.AutoTab = False
        Me.txtNonImponibile.BorderColor = System.Drawing.Color.Black
        Me.txtNonImponibile.BP = False
        Me.txtNonImponibile.CMcopy = StringTable.GetString2(17820)
        Me.txtNonImponibile.CMcut = StringTable.GetString2(17832)
        Me.txtNonImponibile.CMdel = StringTable.GetString2(17842)
        Me.txtNonImponibile.CMpaste = StringTable.GetString2(17852)
        Me.txtNonImponibile.CtlEnabled = True
        Me.txtNonImponibile.DecimalPlaces = 2
        Me.txtNonImponibile.DecimalSign = StringTable.GetString2(584)
        Me.txtNonImponibile.ErrorBeep = False
        Me.txtNonImponibile.Flash = False
        Me.txtNonImponibile.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonImponibile.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtNonImponibile.IsTextToBeSelected = False
        Me.txtNonImponibile.Location = New System.Drawing.Point(809, 101)
        Me.txtNonImponibile.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNonImponibile.MaxLength = 50
        Me.txtNonImponibile.MaxNumber = 0L
        Me.txtNonImponibile.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNonImponibile.MinNumber = 0L
        Me.txtNonImponibile.mrAlignment = 0
        Me.txtNonImponibile.mrAppearance = 0
        Me.txtNonImponibile.mrBorderStyle = 2
        Me.txtNonImponibile.mrTextType = 1
        Me.txtNonImponibile.Name = StringTable.GetString2(27662)
        Me.txtNonImponibile.NegativeAllowed = True
        Me.txtNonImponibile.NumericEmptyIsNotZero = False
        Me.txtNonImponibile.Range = False
        Me.txtNonImponibile.RangeMax = 0R
        Me.txtNonImponibile.RangeMin = 0R
        Me.txtNonImponibile.ShortcutsEnabled = False
        Me.txtNonImponibile.ShowCalendar = False
        Me.txtNonImponibile.Size = New System.Drawing.Size(108, 22)
        Me.txtNonImponibile.TabIndex = 9
        Me.txtNonImponibile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonImponibile.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtNonImponibile.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtNonImponibile.ValidCharaters = ""
        Me.txtNonImponibile.Value = New Date(2024, 7, 10, 17, 5, 35, 600)
        Me.txtNonImponibile.WhatType = 1
        '
        'txtEsenti
        '
        Me.txtEsenti.AllowEmptyDateTextValue = False
        Me.txtEsenti.AllowNegative = True
        Me.txtEsenti.AutoTab = False
        Me.txtEsenti.BorderColor = System.Drawing.Color.Black
        Me.txtEsenti.BP = False
        Me.txtEsenti.CMcopy = StringTable.GetString2(17820)
        Me.txtEsenti.CMcut = StringTable.GetString2(17832)
        Me.txtEsenti.CMdel = StringTable.GetString2(17842)
        Me.txtEsenti.CMpaste = StringTable.GetString2(17852)
        Me.txtEsenti.CtlEnabled = True
        Me.txtEsenti.DecimalPlaces = 2
        Me.txtEsenti.DecimalSign = StringTable.GetString2(584)
        Me.txtEsenti.ErrorBeep = False
        Me.txtEsenti.Flash = False
        Me.txtEsenti.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsenti.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me.txtEsenti.IsTextToBeSelected = False
        Me.txtEsenti.Location = New System.Drawing.Point(809, 125)
        Me.txtEsenti.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtEsenti.MaxLength = 50
        Me.txtEsenti.MaxNumber = 0L
        Me.txtEsenti.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtEsenti.MinNumber = 0L
        Me.txtEsenti.mrAlignment = 0
        Me.txtEsenti.mrAppearance = 0
        Me.txtEsenti.mrBorderStyle = 2
        Me.txtEsenti.mrTextType = 1
        Me.txtEsenti.Name = StringTable.GetString2(707874)
        Me.txtEsenti.NegativeAllowed = True
        Me.txtEsenti.NumericEmptyIsNotZero = False
        Me.txtEsenti.Range = False
        Me.txtEsenti.RangeMax = 0R
        Me.txtEsenti.RangeMin = 0R
        Me.txtEsenti.ShortcutsEnabled = False
        Me.txtEsenti.ShowCalendar = False
        Me.txtEsenti.Size = New System.Drawing.Size(108, 22)
        Me.txtEsenti.TabIndex = 10
        Me.txtEsenti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEsenti.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtEsenti.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtEsenti.ValidCharaters = ""
        Me.txtEsenti.Value = New Date(2024, 7, 10, 17, 5, 35, 605)
        Me.txtEsenti.WhatType = 1
        '
        'txtCodiceP6
        '
        Me.txtCodiceP6.AllowEmptyDateTextValue = False
        Me.txtCodiceP6.AllowNegative = False
        Me.txtCodiceP6.AutoTab = False
        Me.txtCodiceP6.BorderColor = System.Drawing.Color.Black
        Me.txtCodiceP6.BP = False
        Me.txtCodiceP6.CMcopy = StringTable.GetString2(17820)
        Me.txtCodiceP6.CMcut = StringTable.GetString2(17832)
        Me.txtCodiceP6.CMdel = StringTable.GetString2(17842)
        Me.txtCodiceP6.CMpaste = StringTable.GetString2(17852)
        Me.txtCodiceP6.CtlEnabled = True
        Me.txtCodiceP6.DecimalPlaces = 0
        Me.txtCodiceP6.DecimalSign = StringTable.GetString2(584)
        Me.txtCodiceP6.ErrorBeep = False
        Me.txtCodiceP6.Flash = False
        Me.txtCodiceP6.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodiceP6.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodiceP6.IsTextToBeSelected = False
        Me.txtCodiceP6.Location = New System.Drawing.Point(456, 200)
        Me.txtCodiceP6.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceP6.MaxLength = 50
        Me.txtCodiceP6.MaxNumber = 0L
        Me.txtCodiceP6.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceP6.MinNumber = 0L
        Me.txtCodiceP6.mrAlignment = 0
        Me.txtCodiceP6.mrAppearance = 0
        Me.txtCodiceP6.mrBorderStyle = 2
        Me.txtCodiceP6.mrTextType = 0
        Me.txtCodiceP6.Name = StringTable.GetString2(707896)
        Me.txtCodiceP6.NegativeAllowed = False
        Me.txtCodiceP6.NumericEmptyIsNotZero = False
        Me.txtCodiceP6.Range = False
        Me.txtCodiceP6.RangeMax = 0R
        Me.txtCodiceP6.RangeMin = 0R
        Me.txtCodiceP6.ShortcutsEnabled = False
        Me.txtCodiceP6.ShowCalendar = False
        Me.txtCodiceP6.Size = New System.Drawing.Size(27, 22)
        Me.txtCodiceP6.TabIndex = 13
        Me.txtCodiceP6.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodiceP6.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodiceP6.ValidCharaters = ""
        Me.txtCodiceP6.Value = New Date(2024, 7, 10, 17, 5, 35, 610)
        Me.txtCodiceP6.WhatType = 0
        '
        '_txtSommeNonSoggSecond
        '
        Me._txtSommeNonSoggSecond.AllowEmptyDateTextValue = False
        Me._txtSommeNonSoggSecond.AllowNegative = True
        Me._txtSommeNonSoggSecond.AutoTab = False
        Me._txtSommeNonSoggSecond.BorderColor = System.Drawing.Color.Black
        Me._txtSommeNonSoggSecond.BP = False
        Me._txtSommeNonSoggSecond.CMcopy = StringTable.GetString2(17820)
        Me._txtSommeNonSoggSecond.CMcut = StringTable.GetString2(17832)
        Me._txtSommeNonSoggSecond.CMdel = StringTable.GetString2(17842)
        Me._txtSommeNonSoggSecond.CMpaste = StringTable.GetString2(17852)
        Me._txtSommeNonSoggSecond.CtlEnabled = True
        Me._txtSommeNonSoggSecond.DecimalPlaces = 2
        Me._txtSommeNonSoggSecond.DecimalSign = StringTable.GetString2(584)
        Me._txtSommeNonSoggSecond.ErrorBeep = False
        Me._txtSommeNonSoggSecond.Flash = False
        Me._txtSommeNonSoggSecond.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSommeNonSoggSecond.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me._txtSommeNonSoggSecond.IsTextToBeSelected = False
        Me._txtSommeNonSoggSecond.Location = New System.Drawing.Point(809, 221)
        Me._txtSommeNonSoggSecond.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtSommeNonSoggSecond.MaxLength = 50
        Me._txtSommeNonSoggSecond.MaxNumber = 0L
        Me._txtSommeNonSoggSecond.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtSommeNonSoggSecond.MinNumber = 0L
        Me._txtSommeNonSoggSecond.mrAlignment = 0
        Me._txtSommeNonSoggSecond.mrAppearance = 0
        Me._txtSommeNonSoggSecond.mrBorderStyle = 2
        Me._txtSommeNonSoggSecond.mrTextType = 1
        Me._txtSommeNonSoggSecond.Name = StringTable.GetString2(707922)
        Me._txtSommeNonSoggSecond.NegativeAllowed = True
        Me._txtSommeNonSoggSecond.NumericEmptyIsNotZero = False
        Me._txtSommeNonSoggSecond.Range = False
        Me._txtSommeNonSoggSecond.RangeMax = 0R
        Me._txtSommeNonSoggSecond.RangeMin = 0R
        Me._txtSommeNonSoggSecond.ShortcutsEnabled = False
        Me._txtSommeNonSoggSecond.ShowCalendar = False
        Me._txtSommeNonSoggSecond.Size = New System.Drawing.Size(108, 22)
        Me._txtSommeNonSoggSecond.TabIndex = 16
        Me._txtSommeNonSoggSecond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtSommeNonSoggSecond.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me._txtSommeNonSoggSecond.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me._txtSommeNonSoggSecond.ValidCharaters = ""
        Me._txtSommeNonSoggSecond.Value = New Date(2024, 7, 10, 17, 5, 35, 616)
        Me._txtSommeNonSoggSecond.WhatType = 1
        '
        'txtCodiceP6_2
        '
        Me.txtCodiceP6_2.AllowEmptyDateTextValue = False
        Me.txtCodiceP6_2.AllowNegative = False
        Me.txtCodiceP6_2.AutoTab = False
        Me.txtCodiceP6_2.BorderColor = System.Drawing.Color.Black
        Me.txtCodiceP6_2.BP = False
        Me.txtCodiceP6_2.CMcopy = StringTable.GetString2(17820)
        Me.txtCodiceP6_2.CMcut = StringTable.GetString2(17832)
        Me.txtCodiceP6_2.CMdel = StringTable.GetString2(17842)
        Me.txtCodiceP6_2.CMpaste = StringTable.GetString2(17852)
        Me.txtCodiceP6_2.CtlEnabled = True
        Me.txtCodiceP6_2.DecimalPlaces = 0
        Me.txtCodiceP6_2.DecimalSign = StringTable.GetString2(584)
        Me.txtCodiceP6_2.ErrorBeep = False
        Me.txtCodiceP6_2.Flash = False
        Me.txtCodiceP6_2.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodiceP6_2.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodiceP6_2.IsTextToBeSelected = False
        Me.txtCodiceP6_2.Location = New System.Drawing.Point(456, 224)
        Me.txtCodiceP6_2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceP6_2.MaxLength = 50
        Me.txtCodiceP6_2.MaxNumber = 0L
        Me.txtCodiceP6_2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceP6_2.MinNumber = 0L
        Me.txtCodiceP6_2.mrAlignment = 0
        Me.txtCodiceP6_2.mrAppearance = 0
        Me.txtCodiceP6_2.mrBorderStyle = 2
        Me.txtCodiceP6_2.mrTextType = 0
        Me.txtCodiceP6_2.Name = StringTable.GetString2(707960)
        Me.txtCodiceP6_2.NegativeAllowed = False
        Me.txtCodiceP6_2.NumericEmptyIsNotZero = False
        Me.txtCodiceP6_2.Range = False
        Me.txtCodiceP6_2.RangeMax = 0R
        Me.txtCodiceP6_2.RangeMin = 0R
        Me.txtCodiceP6_2.ShortcutsEnabled = False
        Me.txtCodiceP6_2.ShowCalendar = False
        Me.txtCodiceP6_2.Size = New System.Drawing.Size(27, 22)
        Me.txtCodiceP6_2.TabIndex = 15
        Me.txtCodiceP6_2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodiceP6_2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodiceP6_2.ValidCharaters = ""
        Me.txtCodiceP6_2.Value = New Date(2024, 7, 10, 17, 5, 35, 621)
        Me.txtCodiceP6_2.WhatType = 0
        '
        '_txtSommeNonSoggThird
        '
        Me._txtSommeNonSoggThird.AllowEmptyDateTextValue = False
        Me._txtSommeNonSoggThird.AllowNegative = True
        Me._txtSommeNonSoggThird.AutoTab = False
        Me._txtSommeNonSoggThird.BorderColor = System.Drawing.Color.Black
        Me._txtSommeNonSoggThird.BP = False
        Me._txtSommeNonSoggThird.CMcopy = StringTable.GetString2(17820)
        Me._txtSommeNonSoggThird.CMcut = StringTable.GetString2(17832)
        Me._txtSommeNonSoggThird.CMdel = StringTable.GetString2(17842)
        Me._txtSommeNonSoggThird.CMpaste = StringTable.GetString2(17852)
        Me._txtSommeNonSoggThird.CtlEnabled = True
        Me._txtSommeNonSoggThird.DecimalPlaces = 2
        Me._txtSommeNonSoggThird.DecimalSign = StringTable.GetString2(584)
        Me._txtSommeNonSoggThird.ErrorBeep = False
        Me._txtSommeNonSoggThird.Flash = False
        Me._txtSommeNonSoggThird.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSommeNonSoggThird.InputType = CType(2, mrTextbox.mrTextbox._IType)
        Me._txtSommeNonSoggThird.IsTextToBeSelected = False
        Me._txtSommeNonSoggThird.Location = New System.Drawing.Point(809, 245)
        Me._txtSommeNonSoggThird.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me._txtSommeNonSoggThird.MaxLength = 50
        Me._txtSommeNonSoggThird.MaxNumber = 0L
        Me._txtSommeNonSoggThird.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me._txtSommeNonSoggThird.MinNumber = 0L
        Me._txtSommeNonSoggThird.mrAlignment = 0
        Me._txtSommeNonSoggThird.mrAppearance = 0
        Me._txtSommeNonSoggThird.mrBorderStyle = 2
        Me._txtSommeNonSoggThird.mrTextType = 1
        Me._txtSommeNonSoggThird.Name = StringTable.GetString2(707990)
        Me._txtSommeNonSoggThird.NegativeAllowed = True
        Me._txtSommeNonSoggThird.NumericEmptyIsNotZero = False
        Me._txtSommeNonSoggThird.Range = False
        Me._txtSommeNonSoggThird.RangeMax = 0R
        Me._txtSommeNonSoggThird.RangeMin = 0R
        Me._txtSommeNonSoggThird.ShortcutsEnabled = False
        Me._txtSommeNonSoggThird.ShowCalendar = False
        Me._txtSommeNonSoggThird.Size = New System.Drawing.Size(108, 22)
        Me._txtSommeNonSoggThird.TabIndex = 18
        Me._txtSommeNonSoggThird.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtSommeNonSoggThird.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me._txtSommeNonSoggThird.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me._txtSommeNonSoggThird.ValidCharaters = ""
        Me._txtSommeNonSoggThird.Value = New Date(2024, 7, 10, 17, 5, 35, 626)
        Me._txtSommeNonSoggThird.WhatType = 1
        '
        'txtCodiceP6_3
        '
        Me.txtCodiceP6_3.AllowEmptyDateTextValue = False
        Me.txtCodiceP6_3.AllowNegative = False
        Me.txtCodiceP6_3.AutoTab = False
        Me.txtCodiceP6_3.BorderColor = System.Drawing.Color.Black
        Me.txtCodiceP6_3.BP = False
        Me.txtCodiceP6_3.CMcopy = StringTable.GetString2(17820)
        Me.txtCodiceP6_3.CMcut = StringTable.GetString2(17832)
        Me.txtCodiceP6_3.CMdel = StringTable.GetString2(17842)
        Me.txtCodiceP6_3.CMpaste = StringTable.GetString2(17852)
        Me.txtCodiceP6_3.CtlEnabled = True
        Me.txtCodiceP6_3.DecimalPlaces = 0
        Me.txtCodiceP6_3.DecimalSign = StringTable.GetString2(584)
        Me.txtCodiceP6_3.ErrorBeep = False
        Me.txtCodiceP6_3.Flash = False
        Me.txtCodiceP6_3.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodiceP6_3.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodiceP6_3.IsTextToBeSelected = False
        Me.txtCodiceP6_3.Location = New System.Drawing.Point(456, 248)
        Me.txtCodiceP6_3.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceP6_3.MaxLength = 50
        Me.txtCodiceP6_3.MaxNumber = 0L
        Me.txtCodiceP6_3.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceP6_3.MinNumber = 0L
        Me.txtCodiceP6_3.mrAlignment = 0
        Me.txtCodiceP6_3.mrAppearance = 0
        Me.txtCodiceP6_3.mrBorderStyle = 2
        Me.txtCodiceP6_3.mrTextType = 0
        Me.txtCodiceP6_3.Name = StringTable.GetString2(708028)
        Me.txtCodiceP6_3.NegativeAllowed = False
        Me.txtCodiceP6_3.NumericEmptyIsNotZero = False
        Me.txtCodiceP6_3.Range = False
        Me.txtCodiceP6_3.RangeMax = 0R
        Me.txtCodiceP6_3.RangeMin = 0R
        Me.txtCodiceP6_3.ShortcutsEnabled = False
        Me.txtCodiceP6_3.ShowCalendar = False
        Me.txtCodiceP6_3.Size = New System.Drawing.Size(27, 22)
        Me.txtCodiceP6_3.TabIndex = 17
        Me.txtCodiceP6_3.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodiceP6_3.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodiceP6_3.ValidCharaters = ""
        Me.txtCodiceP6_3.Value = New Date(2024, 7, 10, 17, 5, 35, 632)
        Me.txtCodiceP6_3.WhatType = 0
        '
        '_Label8_26
        '
        Me._Label8_26.BackColor = System.Drawing.Color.Transparent
        Me._Label8_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_26.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_26.Location = New System.Drawing.Point(509, 251)
        Me._Label8_26.Name = StringTable.GetString2(85564)
        Me._Label8_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_26.Size = New System.Drawing.Size(295, 17)
        Me._Label8_26.TabIndex = 64
        Me._Label8_26.Text = StringTable.GetString2(708058)
        Me._Label8_26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_25
        '
        Me._Label8_25.BackColor = System.Drawing.Color.Transparent
        Me._Label8_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_25.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_25.Location = New System.Drawing.Point(341, 253)
        Me._Label8_25.Name = StringTable.GetString2(85540)
        Me._Label8_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_25.Size = New System.Drawing.Size(112, 17)
        Me._Label8_25.TabIndex = 63
        Me._Label8_25.Text = StringTable.GetString2(708146)
        Me._Label8_25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_24
        '
        Me._Label8_24.BackColor = System.Drawing.Color.Transparent
        Me._Label8_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_24.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_24.Location = New System.Drawing.Point(509, 227)
        Me._Label8_24.Name = StringTable.GetString2(170610)
        Me._Label8_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_24.Size = New System.Drawing.Size(295, 17)
        Me._Label8_24.TabIndex = 62
        Me._Label8_24.Text = StringTable.GetString2(708058)
        Me._Label8_24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_23
        '
        Me._Label8_23.BackColor = System.Drawing.Color.Transparent
        Me._Label8_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_23.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_23.Location = New System.Drawing.Point(341, 229)
        Me._Label8_23.Name = StringTable.GetString2(85492)
        Me._Label8_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_23.Size = New System.Drawing.Size(112, 17)
        Me._Label8_23.TabIndex = 61
        Me._Label8_23.Text = StringTable.GetString2(708146)
        Me._Label8_23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAliqRit
        '
        Me.lblAliqRit.BackColor = System.Drawing.Color.Transparent
        Me.lblAliqRit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAliqRit.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAliqRit.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblAliqRit.Location = New System.Drawing.Point(922, 314)
        Me.lblAliqRit.Name = StringTable.GetString2(708176)
        Me.lblAliqRit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAliqRit.Size = New System.Drawing.Size(47, 17)
        Me.lblAliqRit.TabIndex = 60
        Me.lblAliqRit.Text = StringTable.GetString2(708200)
        Me.lblAliqRit.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_22
        '
        Me._Label8_22.BackColor = System.Drawing.Color.Transparent
        Me._Label8_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_22.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_22.Location = New System.Drawing.Point(344, 205)
        Me._Label8_22.Name = StringTable.GetString2(85468)
        Me._Label8_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_22.Size = New System.Drawing.Size(109, 17)
        Me._Label8_22.TabIndex = 53
        Me._Label8_22.Text = StringTable.GetString2(708146)
        Me._Label8_22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_18
        '
        Me._Label8_18.BackColor = System.Drawing.Color.Transparent
        Me._Label8_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_18.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_18.Location = New System.Drawing.Point(536, 131)
        Me._Label8_18.Name = StringTable.GetString2(84100)
        Me._Label8_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_18.Size = New System.Drawing.Size(268, 17)
        Me._Label8_18.TabIndex = 40
        Me._Label8_18.Text = StringTable.GetString2(708216)
        Me._Label8_18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_17
        '
        Me._Label8_17.BackColor = System.Drawing.Color.Transparent
        Me._Label8_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_17.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_17.Location = New System.Drawing.Point(533, 107)
        Me._Label8_17.Name = StringTable.GetString2(333844)
        Me._Label8_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_17.Size = New System.Drawing.Size(271, 17)
        Me._Label8_17.TabIndex = 39
        Me._Label8_17.Text = StringTable.GetString2(708274)
        Me._Label8_17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 314)
        Me.Label2.Name = StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(236, 19)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = StringTable.GetString2(708338)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_19
        '
        Me._Label8_19.BackColor = System.Drawing.Color.Transparent
        Me._Label8_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_19.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_19.Location = New System.Drawing.Point(434, 155)
        Me._Label8_19.Name = StringTable.GetString2(443212)
        Me._Label8_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_19.Size = New System.Drawing.Size(370, 17)
        Me._Label8_19.TabIndex = 37
        Me._Label8_19.Text = StringTable.GetString2(708412)
        Me._Label8_19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_15
        '
        Me._Label8_15.BackColor = System.Drawing.Color.Transparent
        Me._Label8_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_15.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_15.Location = New System.Drawing.Point(422, 177)
        Me._Label8_15.Name = StringTable.GetString2(342518)
        Me._Label8_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_15.Size = New System.Drawing.Size(382, 17)
        Me._Label8_15.TabIndex = 36
        Me._Label8_15.Text = StringTable.GetString2(708512)
        Me._Label8_15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelRitenuta
        '
        Me.LabelRitenuta.BackColor = System.Drawing.Color.Transparent
        Me.LabelRitenuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRitenuta.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRitenuta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRitenuta.Location = New System.Drawing.Point(535, 313)
        Me.LabelRitenuta.Name = StringTable.GetString2(708586)
        Me.LabelRitenuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRitenuta.Size = New System.Drawing.Size(269, 17)
        Me.LabelRitenuta.TabIndex = 34
        Me.LabelRitenuta.Text = StringTable.GetString2(708616)
        Me.LabelRitenuta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_16
        '
        Me._Label8_16.BackColor = System.Drawing.Color.Transparent
        Me._Label8_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_16.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_16.Location = New System.Drawing.Point(532, 291)
        Me._Label8_16.Name = StringTable.GetString2(333998)
        Me._Label8_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_16.Size = New System.Drawing.Size(272, 17)
        Me._Label8_16.TabIndex = 33
        Me._Label8_16.Text = StringTable.GetString2(708688)
        Me._Label8_16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_6
        '
        Me._Label8_6.BackColor = System.Drawing.Color.Transparent
        Me._Label8_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_6.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_6.Location = New System.Drawing.Point(509, 203)
        Me._Label8_6.Name = StringTable.GetString2(342730)
        Me._Label8_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_6.Size = New System.Drawing.Size(295, 17)
        Me._Label8_6.TabIndex = 32
        Me._Label8_6.Text = StringTable.GetString2(708058)
        Me._Label8_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_3
        '
        Me._Label8_3.BackColor = System.Drawing.Color.Transparent
        Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_3.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_3.Location = New System.Drawing.Point(533, 81)
        Me._Label8_3.Name = StringTable.GetString2(71208)
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(271, 17)
        Me._Label8_3.TabIndex = 31
        Me._Label8_3.Text = StringTable.GetString2(708738)
        Me._Label8_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_2
        '
        Me._Label8_2.BackColor = System.Drawing.Color.Transparent
        Me._Label8_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_2.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_2.Location = New System.Drawing.Point(356, 105)
        Me._Label8_2.Name = StringTable.GetString2(72460)
        Me._Label8_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_2.Size = New System.Drawing.Size(73, 17)
        Me._Label8_2.TabIndex = 30
        Me._Label8_2.Text = StringTable.GetString2(27876)
        Me._Label8_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_1
        '
        Me._Label8_1.BackColor = System.Drawing.Color.Transparent
        Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_1.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_1.Location = New System.Drawing.Point(16, 52)
        Me._Label8_1.Name = StringTable.GetString2(72496)
        Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_1.Size = New System.Drawing.Size(97, 17)
        Me._Label8_1.TabIndex = 29
        Me._Label8_1.Text = StringTable.GetString2(708794)
        Me._Label8_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_0
        '
        Me._Label8_0.BackColor = System.Drawing.Color.Transparent
        Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_0.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_0.Location = New System.Drawing.Point(277, 82)
        Me._Label8_0.Name = StringTable.GetString2(72518)
        Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_0.Size = New System.Drawing.Size(152, 17)
        Me._Label8_0.TabIndex = 28
        Me._Label8_0.Text = StringTable.GetString2(708828)
        Me._Label8_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_12
        '
        Me._Label8_12.BackColor = System.Drawing.Color.Transparent
        Me._Label8_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_12.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_12.Location = New System.Drawing.Point(1, 82)
        Me._Label8_12.Name = StringTable.GetString2(300640)
        Me._Label8_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_12.Size = New System.Drawing.Size(161, 17)
        Me._Label8_12.TabIndex = 27
        Me._Label8_12.Text = StringTable.GetString2(708880)
        Me._Label8_12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_11
        '
        Me._Label8_11.BackColor = System.Drawing.Color.Transparent
        Me._Label8_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_11.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_11.Location = New System.Drawing.Point(8, 106)
        Me._Label8_11.Name = StringTable.GetString2(333896)
        Me._Label8_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_11.Size = New System.Drawing.Size(170, 17)
        Me._Label8_11.TabIndex = 26
        Me._Label8_11.Text = StringTable.GetString2(708928)
        Me._Label8_11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_8
        '
        Me._Label8_8.BackColor = System.Drawing.Color.Transparent
        Me._Label8_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_8.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_8.Location = New System.Drawing.Point(16, 21)
        Me._Label8_8.Name = StringTable.GetString2(334044)
        Me._Label8_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_8.Size = New System.Drawing.Size(100, 18)
        Me._Label8_8.TabIndex = 25
        Me._Label8_8.Text = StringTable.GetString2(708974)
        Me._Label8_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label8_9
        '
        Me._Label8_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_9.Font = New System.Drawing.Font(StringTable.GetString2(26250), 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_9.Location = New System.Drawing.Point(-344, 216)
        Me._Label8_9.Name = StringTable.GetString2(334022)
        Me._Label8_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_9.Size = New System.Drawing.Size(113, 17)
        Me._Label8_9.TabIndex = 24
        Me._Label8_9.Text = StringTable.GetString2(441574)
        '
        '_Label8_10
        '
        Me._Label8_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_10.Font = New System.Drawing.Font(StringTable.GetString2(26250), 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_10.Location = New System.Drawing.Point(-208, 216)
        Me._Label8_10.Name = StringTable.GetString2(333950)
        Me._Label8_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_10.Size = New System.Drawing.Size(105, 17)
        Me._Label8_10.TabIndex = 23
        Me._Label8_10.Text = StringTable.GetString2(441622)
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 537)
        Me.StatusBar1.Name = StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(984, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 35
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = StringTable.GetString2(36248)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel3.Text = StringTable.GetString2(709006)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(124, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = StringTable.GetString2(58620)
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label1.Location = New System.Drawing.Point(19, 37)
        Me.Label1.Name = StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(532, 17)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = StringTable.GetString2(709048)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label8_30
        '
        Me._Label8_30.BackColor = System.Drawing.Color.Transparent
        Me._Label8_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_30.Font = New System.Drawing.Font(StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_30.Location = New System.Drawing.Point(40, 12)
        Me._Label8_30.Name = StringTable.GetString2(302308)
        Me._Label8_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_30.Size = New System.Drawing.Size(113, 17)
        Me._Label8_30.TabIndex = 65
        Me._Label8_30.Text = StringTable.GetString2(709260)
        Me._Label8_30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbPercipiente
        '
        Me.cmbPercipiente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbPercipiente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPercipiente.Font = New System.Drawing.Font(StringTable.GetString2(63258), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPercipiente.FormattingEnabled = True
        Me.cmbPercipiente.Location = New System.Drawing.Point(159, 8)
        Me.cmbPercipiente.Name = StringTable.GetString2(300708)
        Me.cmbPercipiente.Size = New System.Drawing.Size(392, 22)
        Me.cmbPercipiente.TabIndex = 0
        '
        'WithholdingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(984, 559)
        Me.Controls.Add(Me.cmdClienteOK)
        Me.Controls.Add(Me.cmbPercipiente)
        Me.Controls.Add(Me.cmdAggiornaAnagrafica)
        Me.Controls.Add(Me.cmdAzzera)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.FrameMain)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me._Label8_30)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(709288)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(709314)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.FrameMain.ResumeLayout(False)
        Me.FrameMain.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
