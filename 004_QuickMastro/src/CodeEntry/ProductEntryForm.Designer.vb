Namespace CodeEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductEntryForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public _toolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdAutoCod As System.Windows.Forms.Button
	Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
	Public WithEvents txtDeskArticolo As mrTextbox.mrTextbox
	Public WithEvents txtDataCreazione As mrTextbox.mrTextbox
	Public WithEvents txtScadenza As mrTextbox.mrTextbox
	Public WithEvents txtQta As mrTextbox.mrTextbox
	Public WithEvents txtDimensioni As mrTextbox.mrTextbox
	Public WithEvents txtUM As mrTextbox.mrTextbox
	Public WithEvents txtCodInterno As mrTextbox.mrTextbox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents txtCodMatricola As mrTextbox.mrTextbox
	Public WithEvents txtNumColli As mrTextbox.mrTextbox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductEntryForm))
		Me._toolTip = New System.Windows.Forms.ToolTip(components)
		Me.cmdAutoCod = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.txtCodArticolo = New mrTextbox.mrTextbox
		Me.txtDeskArticolo = New mrTextbox.mrTextbox
		Me.txtDataCreazione = New mrTextbox.mrTextbox
		Me.txtScadenza = New mrTextbox.mrTextbox
		Me.txtQta = New mrTextbox.mrTextbox
		Me.txtDimensioni = New mrTextbox.mrTextbox
		Me.txtUM = New mrTextbox.mrTextbox
		Me.txtCodInterno = New mrTextbox.mrTextbox
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtCodMatricola = New mrTextbox.mrTextbox
		Me.txtNumColli = New mrTextbox.mrTextbox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdExit = New System.Windows.Forms.Button
		Me.Frame3.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdAutoCod
		'
		Me.cmdAutoCod.BackColor = System.Drawing.Color.White
		Me.cmdAutoCod.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAutoCod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAutoCod.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAutoCod.Image = CType(resources.GetObject("cmdAutoCod.Image"), System.Drawing.Image)
		Me.cmdAutoCod.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdAutoCod.Location = New System.Drawing.Point(392, 224)
		Me.cmdAutoCod.Name = "cmdAutoCod"
		Me.cmdAutoCod.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAutoCod.Size = New System.Drawing.Size(121, 57)
		Me.cmdAutoCod.TabIndex = 22
		Me.cmdAutoCod.Text = "Codifica Automatica"
		Me.cmdAutoCod.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdAutoCod.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.txtCodArticolo)
		Me.Frame3.Controls.Add(Me.txtDeskArticolo)
		Me.Frame3.Controls.Add(Me.txtDataCreazione)
		Me.Frame3.Controls.Add(Me.txtScadenza)
		Me.Frame3.Controls.Add(Me.txtQta)
		Me.Frame3.Controls.Add(Me.txtDimensioni)
		Me.Frame3.Controls.Add(Me.txtUM)
		Me.Frame3.Controls.Add(Me.txtCodInterno)
		Me.Frame3.Controls.Add(Me.Label10)
		Me.Frame3.Controls.Add(Me.Label8)
		Me.Frame3.Controls.Add(Me.Label2)
		Me.Frame3.Controls.Add(Me.Label4)
		Me.Frame3.Controls.Add(Me.Label5)
		Me.Frame3.Controls.Add(Me.Label6)
		Me.Frame3.Controls.Add(Me.Label7)
		Me.Frame3.Controls.Add(Me.Label3)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(8, 8)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(577, 161)
		Me.Frame3.TabIndex = 13
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Dati Articolo"
		'
		'txtCodArticolo
		'
		Me.txtCodArticolo.AllowNegative = False
		Me.txtCodArticolo.AutoTab = False
		Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
		Me.txtCodArticolo.BP = False
		Me.txtCodArticolo.CMcopy = "259"
		Me.txtCodArticolo.CMcut = "260"
		Me.txtCodArticolo.CMdel = "261"
		Me.txtCodArticolo.CMpaste = "262"
		Me.txtCodArticolo.CtlEnabled = True
		Me.txtCodArticolo.DecimalPlaces = 0
		Me.txtCodArticolo.DecimalSign = "."
		Me.txtCodArticolo.ErrorBeep = False
		Me.txtCodArticolo.Flash = False
		Me.txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtCodArticolo.IsTextToBeSelected = False
		Me.txtCodArticolo.Location = New System.Drawing.Point(116, 17)
		Me.txtCodArticolo.MaxLength = 50
		Me.txtCodArticolo.MaxNumber = 0
		Me.txtCodArticolo.MinNumber = 0
		Me.txtCodArticolo.mrAlignment = 0
		Me.txtCodArticolo.mrAppearance = 0
		Me.txtCodArticolo.mrBorderStyle = 2
		Me.txtCodArticolo.mrTextType = 0
		Me.txtCodArticolo.Name = "txtCodArticolo"
		Me.txtCodArticolo.NegativeAllowed = False
		Me.txtCodArticolo.NumericEmptyIsNotZero = False
		Me.txtCodArticolo.Range = False
		Me.txtCodArticolo.RangeMax = 0
		Me.txtCodArticolo.RangeMin = 0
		Me.txtCodArticolo.ShortcutsEnabled = False
		Me.txtCodArticolo.Size = New System.Drawing.Size(105, 20)
		Me.txtCodArticolo.TabIndex = 0
		Me.txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtCodArticolo.ValidCharaters = ""
		Me.txtCodArticolo.WhatType = 0
		'
		'txtDeskArticolo
		'
		Me.txtDeskArticolo.AllowNegative = False
		Me.txtDeskArticolo.AutoTab = False
		Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
		Me.txtDeskArticolo.BP = False
		Me.txtDeskArticolo.CMcopy = "259"
		Me.txtDeskArticolo.CMcut = "260"
		Me.txtDeskArticolo.CMdel = "261"
		Me.txtDeskArticolo.CMpaste = "262"
		Me.txtDeskArticolo.CtlEnabled = True
		Me.txtDeskArticolo.DecimalPlaces = 0
		Me.txtDeskArticolo.DecimalSign = "."
		Me.txtDeskArticolo.Enabled = False
		Me.txtDeskArticolo.ErrorBeep = False
		Me.txtDeskArticolo.Flash = False
		Me.txtDeskArticolo.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtDeskArticolo.IsTextToBeSelected = False
		Me.txtDeskArticolo.Location = New System.Drawing.Point(224, 17)
		Me.txtDeskArticolo.MaxLength = 50
		Me.txtDeskArticolo.MaxNumber = 0
		Me.txtDeskArticolo.MinNumber = 0
		Me.txtDeskArticolo.mrAlignment = 0
		Me.txtDeskArticolo.mrAppearance = 0
		Me.txtDeskArticolo.mrBorderStyle = 2
		Me.txtDeskArticolo.mrTextType = 0
		Me.txtDeskArticolo.Name = "txtDeskArticolo"
		Me.txtDeskArticolo.NegativeAllowed = False
		Me.txtDeskArticolo.NumericEmptyIsNotZero = False
		Me.txtDeskArticolo.Range = False
		Me.txtDeskArticolo.RangeMax = 0
		Me.txtDeskArticolo.RangeMin = 0
		Me.txtDeskArticolo.ReadOnly = True
		Me.txtDeskArticolo.ShortcutsEnabled = False
		Me.txtDeskArticolo.Size = New System.Drawing.Size(329, 20)
		Me.txtDeskArticolo.TabIndex = 1
		Me.txtDeskArticolo.TabStop = False
		Me.txtDeskArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtDeskArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtDeskArticolo.ValidCharaters = ""
		Me.txtDeskArticolo.WhatType = 0
		'
		'txtDataCreazione
		'
		Me.txtDataCreazione.AllowNegative = False
		Me.txtDataCreazione.AutoTab = False
		Me.txtDataCreazione.BorderColor = System.Drawing.Color.Black
		Me.txtDataCreazione.BP = True
		Me.txtDataCreazione.CMcopy = "259"
		Me.txtDataCreazione.CMcut = "260"
		Me.txtDataCreazione.CMdel = "261"
		Me.txtDataCreazione.CMpaste = "262"
		Me.txtDataCreazione.CtlEnabled = True
		Me.txtDataCreazione.DecimalPlaces = 0
		Me.txtDataCreazione.DecimalSign = "."
		Me.txtDataCreazione.ErrorBeep = True
		Me.txtDataCreazione.Flash = False
		Me.txtDataCreazione.InputType = mrTextbox.mrTextbox._IType.Data
		Me.txtDataCreazione.IsTextToBeSelected = False
		Me.txtDataCreazione.Location = New System.Drawing.Point(32, 73)
		Me.txtDataCreazione.MaxLength = 10
		Me.txtDataCreazione.MaxNumber = 0
		Me.txtDataCreazione.MinNumber = 0
		Me.txtDataCreazione.mrAlignment = 0
		Me.txtDataCreazione.mrAppearance = 0
		Me.txtDataCreazione.mrBorderStyle = 2
		Me.txtDataCreazione.mrTextType = 2
		Me.txtDataCreazione.Name = "txtDataCreazione"
		Me.txtDataCreazione.NegativeAllowed = False
		Me.txtDataCreazione.NumericEmptyIsNotZero = False
		Me.txtDataCreazione.Range = False
		Me.txtDataCreazione.RangeMax = 0
		Me.txtDataCreazione.RangeMin = 0
		Me.txtDataCreazione.ShortcutsEnabled = False
		Me.txtDataCreazione.Size = New System.Drawing.Size(73, 20)
		Me.txtDataCreazione.TabIndex = 2
		Me.txtDataCreazione.Text = "__-__-____"
		Me.txtDataCreazione.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtDataCreazione.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtDataCreazione.ValidCharaters = ""
		Me.txtDataCreazione.WhatType = 2
		'
		'txtScadenza
		'
		Me.txtScadenza.AllowNegative = False
		Me.txtScadenza.AutoTab = False
		Me.txtScadenza.BorderColor = System.Drawing.Color.Black
		Me.txtScadenza.BP = True
		Me.txtScadenza.CMcopy = "259"
		Me.txtScadenza.CMcut = "260"
		Me.txtScadenza.CMdel = "261"
		Me.txtScadenza.CMpaste = "262"
		Me.txtScadenza.CtlEnabled = True
		Me.txtScadenza.DecimalPlaces = 0
		Me.txtScadenza.DecimalSign = "."
		Me.txtScadenza.ErrorBeep = True
		Me.txtScadenza.Flash = False
		Me.txtScadenza.InputType = mrTextbox.mrTextbox._IType.Data
		Me.txtScadenza.IsTextToBeSelected = False
		Me.txtScadenza.Location = New System.Drawing.Point(456, 73)
		Me.txtScadenza.MaxLength = 10
		Me.txtScadenza.MaxNumber = 0
		Me.txtScadenza.MinNumber = 0
		Me.txtScadenza.mrAlignment = 0
		Me.txtScadenza.mrAppearance = 0
		Me.txtScadenza.mrBorderStyle = 2
		Me.txtScadenza.mrTextType = 2
		Me.txtScadenza.Name = "txtScadenza"
		Me.txtScadenza.NegativeAllowed = False
		Me.txtScadenza.NumericEmptyIsNotZero = False
		Me.txtScadenza.Range = False
		Me.txtScadenza.RangeMax = 0
		Me.txtScadenza.RangeMin = 0
		Me.txtScadenza.ShortcutsEnabled = False
		Me.txtScadenza.Size = New System.Drawing.Size(73, 20)
		Me.txtScadenza.TabIndex = 6
		Me.txtScadenza.Text = "__-__-____"
		Me.txtScadenza.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtScadenza.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtScadenza.ValidCharaters = ""
		Me.txtScadenza.WhatType = 2
		'
		'txtQta
		'
		Me.txtQta.AllowNegative = False
		Me.txtQta.AutoTab = False
		Me.txtQta.BorderColor = System.Drawing.Color.Black
		Me.txtQta.BP = False
		Me.txtQta.CMcopy = "259"
		Me.txtQta.CMcut = "260"
		Me.txtQta.CMdel = "261"
		Me.txtQta.CMpaste = "262"
		Me.txtQta.CtlEnabled = True
		Me.txtQta.DecimalPlaces = 0
		Me.txtQta.DecimalSign = "."
		Me.txtQta.ErrorBeep = False
		Me.txtQta.Flash = False
		Me.txtQta.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtQta.IsTextToBeSelected = False
		Me.txtQta.Location = New System.Drawing.Point(152, 72)
		Me.txtQta.MaxLength = 50
		Me.txtQta.MaxNumber = 0
		Me.txtQta.MinNumber = 0
		Me.txtQta.mrAlignment = 0
		Me.txtQta.mrAppearance = 0
		Me.txtQta.mrBorderStyle = 2
		Me.txtQta.mrTextType = 0
		Me.txtQta.Name = "txtQta"
		Me.txtQta.NegativeAllowed = False
		Me.txtQta.NumericEmptyIsNotZero = False
		Me.txtQta.Range = False
		Me.txtQta.RangeMax = 0
		Me.txtQta.RangeMin = 0
		Me.txtQta.ShortcutsEnabled = False
		Me.txtQta.Size = New System.Drawing.Size(57, 20)
		Me.txtQta.TabIndex = 3
		Me.txtQta.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtQta.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtQta.ValidCharaters = ""
		Me.txtQta.WhatType = 0
		'
		'txtDimensioni
		'
		Me.txtDimensioni.AllowNegative = False
		Me.txtDimensioni.AutoTab = False
		Me.txtDimensioni.BorderColor = System.Drawing.Color.Black
		Me.txtDimensioni.BP = False
		Me.txtDimensioni.CMcopy = "259"
		Me.txtDimensioni.CMcut = "260"
		Me.txtDimensioni.CMdel = "261"
		Me.txtDimensioni.CMpaste = "262"
		Me.txtDimensioni.CtlEnabled = True
		Me.txtDimensioni.DecimalPlaces = 0
		Me.txtDimensioni.DecimalSign = "."
		Me.txtDimensioni.ErrorBeep = False
		Me.txtDimensioni.Flash = False
		Me.txtDimensioni.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtDimensioni.IsTextToBeSelected = False
		Me.txtDimensioni.Location = New System.Drawing.Point(304, 73)
		Me.txtDimensioni.MaxLength = 50
		Me.txtDimensioni.MaxNumber = 0
		Me.txtDimensioni.MinNumber = 0
		Me.txtDimensioni.mrAlignment = 0
		Me.txtDimensioni.mrAppearance = 0
		Me.txtDimensioni.mrBorderStyle = 2
		Me.txtDimensioni.mrTextType = 0
		Me.txtDimensioni.Name = "txtDimensioni"
		Me.txtDimensioni.NegativeAllowed = False
		Me.txtDimensioni.NumericEmptyIsNotZero = False
		Me.txtDimensioni.Range = False
		Me.txtDimensioni.RangeMax = 0
		Me.txtDimensioni.RangeMin = 0
		Me.txtDimensioni.ShortcutsEnabled = False
		Me.txtDimensioni.Size = New System.Drawing.Size(105, 20)
		Me.txtDimensioni.TabIndex = 5
		Me.txtDimensioni.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtDimensioni.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtDimensioni.ValidCharaters = ""
		Me.txtDimensioni.WhatType = 0
		'
		'txtUM
		'
		Me.txtUM.AllowNegative = False
		Me.txtUM.AutoTab = False
		Me.txtUM.BorderColor = System.Drawing.Color.Black
		Me.txtUM.BP = False
		Me.txtUM.CMcopy = "259"
		Me.txtUM.CMcut = "260"
		Me.txtUM.CMdel = "261"
		Me.txtUM.CMpaste = "262"
		Me.txtUM.CtlEnabled = True
		Me.txtUM.DecimalPlaces = 0
		Me.txtUM.DecimalSign = "."
		Me.txtUM.ErrorBeep = False
		Me.txtUM.Flash = False
		Me.txtUM.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtUM.IsTextToBeSelected = False
		Me.txtUM.Location = New System.Drawing.Point(240, 73)
		Me.txtUM.MaxLength = 50
		Me.txtUM.MaxNumber = 0
		Me.txtUM.MinNumber = 0
		Me.txtUM.mrAlignment = 0
		Me.txtUM.mrAppearance = 0
		Me.txtUM.mrBorderStyle = 2
		Me.txtUM.mrTextType = 0
		Me.txtUM.Name = "txtUM"
		Me.txtUM.NegativeAllowed = False
		Me.txtUM.NumericEmptyIsNotZero = False
		Me.txtUM.Range = False
		Me.txtUM.RangeMax = 0
		Me.txtUM.RangeMin = 0
		Me.txtUM.ShortcutsEnabled = False
		Me.txtUM.Size = New System.Drawing.Size(33, 20)
		Me.txtUM.TabIndex = 4
		Me.txtUM.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtUM.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtUM.ValidCharaters = ""
		Me.txtUM.WhatType = 0
		'
		'txtCodInterno
		'
		Me.txtCodInterno.AllowNegative = False
		Me.txtCodInterno.AutoTab = False
		Me.txtCodInterno.BorderColor = System.Drawing.Color.Black
		Me.txtCodInterno.BP = False
		Me.txtCodInterno.CMcopy = "259"
		Me.txtCodInterno.CMcut = "260"
		Me.txtCodInterno.CMdel = "261"
		Me.txtCodInterno.CMpaste = "262"
		Me.txtCodInterno.CtlEnabled = True
		Me.txtCodInterno.DecimalPlaces = 0
		Me.txtCodInterno.DecimalSign = "."
		Me.txtCodInterno.ErrorBeep = False
		Me.txtCodInterno.Flash = False
		Me.txtCodInterno.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtCodInterno.IsTextToBeSelected = False
		Me.txtCodInterno.Location = New System.Drawing.Point(16, 121)
		Me.txtCodInterno.MaxLength = 50
		Me.txtCodInterno.MaxNumber = 0
		Me.txtCodInterno.MinNumber = 0
		Me.txtCodInterno.mrAlignment = 0
		Me.txtCodInterno.mrAppearance = 0
		Me.txtCodInterno.mrBorderStyle = 2
		Me.txtCodInterno.mrTextType = 0
		Me.txtCodInterno.Name = "txtCodInterno"
		Me.txtCodInterno.NegativeAllowed = False
		Me.txtCodInterno.NumericEmptyIsNotZero = False
		Me.txtCodInterno.Range = False
		Me.txtCodInterno.RangeMax = 0
		Me.txtCodInterno.RangeMin = 0
		Me.txtCodInterno.ShortcutsEnabled = False
		Me.txtCodInterno.Size = New System.Drawing.Size(105, 20)
		Me.txtCodInterno.TabIndex = 7
		Me.txtCodInterno.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtCodInterno.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtCodInterno.ValidCharaters = ""
		Me.txtCodInterno.WhatType = 0
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(320, 136)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(249, 17)
		Me.Label10.TabIndex = 23
		Me.Label10.Text = "Codice Interno"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(16, 107)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(105, 12)
		Me.Label8.TabIndex = 20
		Me.Label8.Text = "Cod.Interno"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 59)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(105, 13)
		Me.Label2.TabIndex = 19
		Me.Label2.Text = "In Data"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(440, 60)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(105, 12)
		Me.Label4.TabIndex = 18
		Me.Label4.Text = "Scadenza"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(144, 59)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(65, 13)
		Me.Label5.TabIndex = 17
		Me.Label5.Text = "Quantita'"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(304, 60)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(105, 13)
		Me.Label6.TabIndex = 16
		Me.Label6.Text = "Dimensione"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(240, 58)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(33, 13)
		Me.Label7.TabIndex = 15
		Me.Label7.Text = "U.M.."
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(105, 17)
		Me.Label3.TabIndex = 14
		Me.Label3.Text = "Codice Articolo"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.txtCodMatricola)
		Me.Frame2.Controls.Add(Me.txtNumColli)
		Me.Frame2.Controls.Add(Me.Label9)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 176)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(263, 105)
		Me.Frame2.TabIndex = 8
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Dati Fisici Unita' Logistica"
		'
		'txtCodMatricola
		'
		Me.txtCodMatricola.AllowNegative = False
		Me.txtCodMatricola.AutoTab = False
		Me.txtCodMatricola.BorderColor = System.Drawing.Color.Black
		Me.txtCodMatricola.BP = False
		Me.txtCodMatricola.CMcopy = "259"
		Me.txtCodMatricola.CMcut = "260"
		Me.txtCodMatricola.CMdel = "261"
		Me.txtCodMatricola.CMpaste = "262"
		Me.txtCodMatricola.CtlEnabled = True
		Me.txtCodMatricola.DecimalPlaces = 0
		Me.txtCodMatricola.DecimalSign = "."
		Me.txtCodMatricola.ErrorBeep = False
		Me.txtCodMatricola.Flash = False
		Me.txtCodMatricola.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtCodMatricola.IsTextToBeSelected = False
		Me.txtCodMatricola.Location = New System.Drawing.Point(152, 19)
		Me.txtCodMatricola.MaxLength = 15
		Me.txtCodMatricola.MaxNumber = 0
		Me.txtCodMatricola.MinNumber = 0
		Me.txtCodMatricola.mrAlignment = 0
		Me.txtCodMatricola.mrAppearance = 0
		Me.txtCodMatricola.mrBorderStyle = 2
		Me.txtCodMatricola.mrTextType = 0
		Me.txtCodMatricola.Name = "txtCodMatricola"
		Me.txtCodMatricola.NegativeAllowed = False
		Me.txtCodMatricola.NumericEmptyIsNotZero = False
		Me.txtCodMatricola.Range = False
		Me.txtCodMatricola.RangeMax = 0
		Me.txtCodMatricola.RangeMin = 0
		Me.txtCodMatricola.ShortcutsEnabled = False
		Me.txtCodMatricola.Size = New System.Drawing.Size(105, 20)
		Me.txtCodMatricola.TabIndex = 9
		Me.txtCodMatricola.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtCodMatricola.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtCodMatricola.ValidCharaters = ""
		Me.txtCodMatricola.WhatType = 0
		'
		'txtNumColli
		'
		Me.txtNumColli.AllowNegative = False
		Me.txtNumColli.AutoTab = False
		Me.txtNumColli.BorderColor = System.Drawing.Color.Black
		Me.txtNumColli.BP = False
		Me.txtNumColli.CMcopy = "259"
		Me.txtNumColli.CMcut = "260"
		Me.txtNumColli.CMdel = "261"
		Me.txtNumColli.CMpaste = "262"
		Me.txtNumColli.CtlEnabled = True
		Me.txtNumColli.DecimalPlaces = 0
		Me.txtNumColli.DecimalSign = "."
		Me.txtNumColli.ErrorBeep = False
		Me.txtNumColli.Flash = False
		Me.txtNumColli.InputType = mrTextbox.mrTextbox._IType.Nessuno
		Me.txtNumColli.IsTextToBeSelected = False
		Me.txtNumColli.Location = New System.Drawing.Point(152, 58)
		Me.txtNumColli.MaxLength = 50
		Me.txtNumColli.MaxNumber = 0
		Me.txtNumColli.MinNumber = 0
		Me.txtNumColli.mrAlignment = 0
		Me.txtNumColli.mrAppearance = 0
		Me.txtNumColli.mrBorderStyle = 2
		Me.txtNumColli.mrTextType = 0
		Me.txtNumColli.Name = "txtNumColli"
		Me.txtNumColli.NegativeAllowed = False
		Me.txtNumColli.NumericEmptyIsNotZero = False
		Me.txtNumColli.Range = False
		Me.txtNumColli.RangeMax = 0
		Me.txtNumColli.RangeMin = 0
		Me.txtNumColli.ShortcutsEnabled = False
		Me.txtNumColli.Size = New System.Drawing.Size(41, 20)
		Me.txtNumColli.TabIndex = 10
		Me.txtNumColli.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
		Me.txtNumColli.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtNumColli.ValidCharaters = ""
		Me.txtNumColli.WhatType = 0
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(25, 48)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(127, 33)
		Me.Label9.TabIndex = 21
		Me.Label9.Text = "Numero  Unita' Logistiche"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(29, 21)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(121, 15)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Matricola Pallet"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdExit.Location = New System.Drawing.Point(528, 224)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(49, 57)
		Me.cmdExit.TabIndex = 11
		Me.cmdExit.TabStop = False
		Me.cmdExit.Text = "Uscita"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'ProductEntryForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(587, 304)
		Me.Controls.Add(Me.cmdAutoCod)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.cmdExit)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ProductEntryForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Alimentazione Magazzino"
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
End Namespace
