Namespace AccountDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentSearchForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents chkDataProg As System.Windows.Forms.CheckBox
	Public WithEvents txtDataProg As mrTextbox.mrTextbox
	Public WithEvents chkProtIVA As System.Windows.Forms.CheckBox
	Public WithEvents FrameVisualizza As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents chkDataDocumento As System.Windows.Forms.CheckBox
	Public WithEvents mskConto As mrTextbox.mrTextbox
	Public WithEvents mskGruppo As mrTextbox.mrTextbox
	Public WithEvents mskImporto1 As mrTextbox.mrTextbox
	Public WithEvents mskImporto2 As mrTextbox.mrTextbox
	Public WithEvents mskData2 As mrTextbox.mrTextbox
	Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents txtTestoRicerca As mrTextbox.mrTextbox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents cTipoDoc As System.Windows.Forms.ComboBox
	Public WithEvents PurchaseInvoiceCheck As System.Windows.Forms.CheckBox
	Public WithEvents SalesInvoiceCheck As System.Windows.Forms.CheckBox
	Public WithEvents chkEscludiApertura As System.Windows.Forms.CheckBox
	Public WithEvents chkInc As System.Windows.Forms.CheckBox
	Public WithEvents PaymentsCheck As System.Windows.Forms.CheckBox
	Public WithEvents MovementsCheck As System.Windows.Forms.CheckBox
	Public WithEvents chkCorr As System.Windows.Forms.CheckBox
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents chkSOLOREVCHARGE As System.Windows.Forms.CheckBox
	Public WithEvents chkSOLOCEE As System.Windows.Forms.CheckBox
	Public WithEvents chkSOLOEXTRA As System.Windows.Forms.CheckBox
	Public WithEvents txtaliquota As mrTextbox.mrTextbox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents ShapeContainer1 As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Public HelpTips As System.Windows.Forms.ToolTip
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocumentSearchForm))
		Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
		Me.chkDataProg = New System.Windows.Forms.CheckBox()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.ShapeContainer1 = New System.Windows.Forms.Panel()
		Me.txtCodFiscale = New mrTextbox.mrTextbox()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.txtPartitaIVA = New mrTextbox.mrTextbox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.txtTestoRicerca = New mrTextbox.mrTextbox()
		Me.mskConto = New mrTextbox.mrTextbox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.mskGruppo = New mrTextbox.mrTextbox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.FrameVisualizza = New System.Windows.Forms.GroupBox()
		Me.txtDataProg = New mrTextbox.mrTextbox()
		Me.chkProtIVA = New System.Windows.Forms.CheckBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.mskImporto1 = New mrTextbox.mrTextbox()
		Me.mskImporto2 = New mrTextbox.mrTextbox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.chkDataDocumento = New System.Windows.Forms.CheckBox()
		Me.mskData2 = New mrTextbox.mrTextbox()
		Me.mskData1 = New mrTextbox.mrTextbox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.cTipoDoc = New System.Windows.Forms.ComboBox()
		Me.PurchaseInvoiceCheck = New System.Windows.Forms.CheckBox()
		Me.SalesInvoiceCheck = New System.Windows.Forms.CheckBox()
		Me.chkEscludiApertura = New System.Windows.Forms.CheckBox()
		Me.chkInc = New System.Windows.Forms.CheckBox()
		Me.PaymentsCheck = New System.Windows.Forms.CheckBox()
		Me.MovementsCheck = New System.Windows.Forms.CheckBox()
		Me.chkCorr = New System.Windows.Forms.CheckBox()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me.txtaliquota = New mrTextbox.mrTextbox()
		Me.chkSOLOREVCHARGE = New System.Windows.Forms.CheckBox()
		Me.chkSOLOCEE = New System.Windows.Forms.CheckBox()
		Me.chkSOLOEXTRA = New System.Windows.Forms.CheckBox()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.ShapeContainer1.SuspendLayout
		Me.Frame3.SuspendLayout
		Me.FrameVisualizza.SuspendLayout
		Me.Frame1.SuspendLayout
		Me.StatusBar1.SuspendLayout
		Me.Frame2.SuspendLayout
		Me.Frame4.SuspendLayout
		Me.SuspendLayout
		'
		'chkDataProg
		'
		Me.chkDataProg.BackColor = System.Drawing.Color.Transparent
		Me.chkDataProg.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDataProg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDataProg.Location = New System.Drawing.Point(4, 42)
		Me.chkDataProg.Margin = New System.Windows.Forms.Padding(2)
		Me.chkDataProg.Name = "chkDataProg"
		Me.chkDataProg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDataProg.Size = New System.Drawing.Size(180, 19)
		Me.chkDataProg.TabIndex = 38
		Me.chkDataProg.TabStop = false
		Me.chkDataProg.Text = "Modifica anche data programmata"
		Me.HelpTips.SetToolTip(Me.chkDataProg, "Visualizza capitoli da BP o CP")
		Me.chkDataProg.UseVisualStyleBackColor = false
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"),System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.cmdCancel.Location = New System.Drawing.Point(8, 10)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 33)
		Me.cmdCancel.TabIndex = 7
		Me.cmdCancel.Text = "Esci"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HelpTips.SetToolTip(Me.cmdCancel, "Ritorna al PRIMA NOTA")
		Me.cmdCancel.UseVisualStyleBackColor = false
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"),System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.cmdOK.Location = New System.Drawing.Point(8, 56)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(85, 32)
		Me.cmdOK.TabIndex = 6
		Me.cmdOK.Text = "&Ok"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HelpTips.SetToolTip(Me.cmdOK, "INVIO per eseguire  ")
		Me.cmdOK.UseVisualStyleBackColor = false
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ShapeContainer1.Controls.Add(Me.txtCodFiscale)
		Me.ShapeContainer1.Controls.Add(Me.Label17)
		Me.ShapeContainer1.Controls.Add(Me.Label18)
		Me.ShapeContainer1.Controls.Add(Me.txtPartitaIVA)
		Me.ShapeContainer1.Controls.Add(Me.Label9)
		Me.ShapeContainer1.Controls.Add(Me.Label16)
		Me.ShapeContainer1.Controls.Add(Me.txtTestoRicerca)
		Me.ShapeContainer1.Controls.Add(Me.mskConto)
		Me.ShapeContainer1.Controls.Add(Me.Label10)
		Me.ShapeContainer1.Controls.Add(Me.mskGruppo)
		Me.ShapeContainer1.Controls.Add(Me.Label5)
		Me.ShapeContainer1.Controls.Add(Me.Label11)
		Me.ShapeContainer1.Controls.Add(Me.Label4)
		Me.ShapeContainer1.Controls.Add(Me.Label12)
		Me.ShapeContainer1.Controls.Add(Me.Label8)
		Me.ShapeContainer1.Controls.Add(Me.Label7)
		Me.ShapeContainer1.Location = New System.Drawing.Point(2, 7)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(2)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Size = New System.Drawing.Size(356, 141)
		Me.ShapeContainer1.TabIndex = 33
		'
		'txtCodFiscale
		'
		Me.txtCodFiscale.AllowEmptyDateTextValue = false
		Me.txtCodFiscale.AllowNegative = false
		Me.txtCodFiscale.AutoTab = false
		Me.txtCodFiscale.BorderColor = System.Drawing.Color.Black
		Me.txtCodFiscale.BP = false
		Me.txtCodFiscale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtCodFiscale.CMcopy = "Copia"
		Me.txtCodFiscale.CMcut = "Taglia"
		Me.txtCodFiscale.CMdel = "Elimina"
		Me.txtCodFiscale.CMpaste = "Incolla"
		Me.txtCodFiscale.CtlEnabled = true
		Me.txtCodFiscale.DecimalPlaces = 0
		Me.txtCodFiscale.DecimalSign = "."
		Me.txtCodFiscale.ErrorBeep = false
		Me.txtCodFiscale.Flash = false
		Me.txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.txtCodFiscale.IsTextToBeSelected = false
		Me.txtCodFiscale.Location = New System.Drawing.Point(21, 116)
		Me.txtCodFiscale.Margin = New System.Windows.Forms.Padding(2)
		Me.txtCodFiscale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodFiscale.MaxLength = 16
		Me.txtCodFiscale.MaxNumber = 0
		Me.txtCodFiscale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodFiscale.MinNumber = 0
		Me.txtCodFiscale.mrAlignment = 0
		Me.txtCodFiscale.mrAppearance = 0
		Me.txtCodFiscale.mrBorderStyle = 2
		Me.txtCodFiscale.mrTextType = 0
		Me.txtCodFiscale.Name = "txtCodFiscale"
		Me.txtCodFiscale.NegativeAllowed = false
		Me.txtCodFiscale.NumericEmptyIsNotZero = false
		Me.txtCodFiscale.Range = false
		Me.txtCodFiscale.RangeMax = 0R
		Me.txtCodFiscale.RangeMin = 0R
		Me.txtCodFiscale.ShortcutsEnabled = false
		Me.txtCodFiscale.ShowCalendar = false
		Me.txtCodFiscale.Size = New System.Drawing.Size(115, 20)
		Me.txtCodFiscale.TabIndex = 15
		Me.txtCodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtCodFiscale.ValidCharaters = ""
		Me.txtCodFiscale.Value = New Date(2024, 7, 9, 17, 32, 36, 957)
		Me.txtCodFiscale.WhatType = 0
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(137, 116)
		Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(215, 18)
		Me.Label17.TabIndex = 26
		Me.Label17.Text = "Codice Fiscale"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(2, 118)
		Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(15, 17)
		Me.Label18.TabIndex = 27
		Me.Label18.Text = "#"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtPartitaIVA
		'
		Me.txtPartitaIVA.AllowEmptyDateTextValue = false
		Me.txtPartitaIVA.AllowNegative = false
		Me.txtPartitaIVA.AutoTab = false
		Me.txtPartitaIVA.BorderColor = System.Drawing.Color.Black
		Me.txtPartitaIVA.BP = false
		Me.txtPartitaIVA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtPartitaIVA.CMcopy = "Copia"
		Me.txtPartitaIVA.CMcut = "Taglia"
		Me.txtPartitaIVA.CMdel = "Elimina"
		Me.txtPartitaIVA.CMpaste = "Incolla"
		Me.txtPartitaIVA.CtlEnabled = true
		Me.txtPartitaIVA.DecimalPlaces = 0
		Me.txtPartitaIVA.DecimalSign = "."
		Me.txtPartitaIVA.ErrorBeep = false
		Me.txtPartitaIVA.Flash = false
		Me.txtPartitaIVA.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.txtPartitaIVA.IsTextToBeSelected = false
		Me.txtPartitaIVA.Location = New System.Drawing.Point(21, 93)
		Me.txtPartitaIVA.Margin = New System.Windows.Forms.Padding(2)
		Me.txtPartitaIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtPartitaIVA.MaxLength = 11
		Me.txtPartitaIVA.MaxNumber = 0
		Me.txtPartitaIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtPartitaIVA.MinNumber = 0
		Me.txtPartitaIVA.mrAlignment = 0
		Me.txtPartitaIVA.mrAppearance = 0
		Me.txtPartitaIVA.mrBorderStyle = 2
		Me.txtPartitaIVA.mrTextType = 0
		Me.txtPartitaIVA.Name = "txtPartitaIVA"
		Me.txtPartitaIVA.NegativeAllowed = false
		Me.txtPartitaIVA.NumericEmptyIsNotZero = false
		Me.txtPartitaIVA.Range = false
		Me.txtPartitaIVA.RangeMax = 0R
		Me.txtPartitaIVA.RangeMin = 0R
		Me.txtPartitaIVA.ShortcutsEnabled = false
		Me.txtPartitaIVA.ShowCalendar = false
		Me.txtPartitaIVA.Size = New System.Drawing.Size(115, 20)
		Me.txtPartitaIVA.TabIndex = 14
		Me.txtPartitaIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.txtPartitaIVA.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtPartitaIVA.ValidCharaters = ""
		Me.txtPartitaIVA.Value = New Date(2024, 7, 9, 17, 32, 36, 968)
		Me.txtPartitaIVA.WhatType = 0
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(137, 93)
		Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(215, 18)
		Me.Label9.TabIndex = 23
		Me.Label9.Text = "Partita/Codice IVA"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(2, 95)
		Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(15, 17)
		Me.Label16.TabIndex = 24
		Me.Label16.Text = "$"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtTestoRicerca
		'
		Me.txtTestoRicerca.AllowEmptyDateTextValue = false
		Me.txtTestoRicerca.AllowNegative = false
		Me.txtTestoRicerca.AutoTab = false
		Me.txtTestoRicerca.BorderColor = System.Drawing.Color.Black
		Me.txtTestoRicerca.BP = false
		Me.txtTestoRicerca.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtTestoRicerca.CMcopy = "Copia"
		Me.txtTestoRicerca.CMcut = "Taglia"
		Me.txtTestoRicerca.CMdel = "Elimina"
		Me.txtTestoRicerca.CMpaste = "Incolla"
		Me.txtTestoRicerca.CtlEnabled = true
		Me.txtTestoRicerca.DecimalPlaces = 0
		Me.txtTestoRicerca.DecimalSign = "."
		Me.txtTestoRicerca.ErrorBeep = false
		Me.txtTestoRicerca.Flash = false
		Me.txtTestoRicerca.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.txtTestoRicerca.IsTextToBeSelected = false
		Me.txtTestoRicerca.Location = New System.Drawing.Point(21, 53)
		Me.txtTestoRicerca.Margin = New System.Windows.Forms.Padding(2)
		Me.txtTestoRicerca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtTestoRicerca.MaxLength = 20
		Me.txtTestoRicerca.MaxNumber = 0
		Me.txtTestoRicerca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtTestoRicerca.MinNumber = 0
		Me.txtTestoRicerca.mrAlignment = 0
		Me.txtTestoRicerca.mrAppearance = 0
		Me.txtTestoRicerca.mrBorderStyle = 2
		Me.txtTestoRicerca.mrTextType = 0
		Me.txtTestoRicerca.Name = "txtTestoRicerca"
		Me.txtTestoRicerca.NegativeAllowed = false
		Me.txtTestoRicerca.NumericEmptyIsNotZero = false
		Me.txtTestoRicerca.Range = false
		Me.txtTestoRicerca.RangeMax = 0R
		Me.txtTestoRicerca.RangeMin = 0R
		Me.txtTestoRicerca.ShortcutsEnabled = false
		Me.txtTestoRicerca.ShowCalendar = false
		Me.txtTestoRicerca.Size = New System.Drawing.Size(115, 20)
		Me.txtTestoRicerca.TabIndex = 13
		Me.txtTestoRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.txtTestoRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtTestoRicerca.ValidCharaters = ""
		Me.txtTestoRicerca.Value = New Date(2024, 7, 9, 17, 32, 36, 978)
		Me.txtTestoRicerca.WhatType = 0
		'
		'mskConto
		'
		Me.mskConto.AllowEmptyDateTextValue = false
		Me.mskConto.AllowNegative = false
		Me.mskConto.AutoTab = false
		Me.mskConto.BackColor = System.Drawing.Color.Honeydew
		Me.mskConto.BorderColor = System.Drawing.Color.Black
		Me.mskConto.BP = false
		Me.mskConto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.mskConto.CMcopy = "Copia"
		Me.mskConto.CMcut = "Taglia"
		Me.mskConto.CMdel = "Elimina"
		Me.mskConto.CMpaste = "Incolla"
		Me.mskConto.CtlEnabled = true
		Me.mskConto.DecimalPlaces = 0
		Me.mskConto.DecimalSign = "."
		Me.mskConto.ErrorBeep = false
		Me.mskConto.Flash = false
		Me.mskConto.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.mskConto.IsTextToBeSelected = false
		Me.mskConto.Location = New System.Drawing.Point(21, 4)
		Me.mskConto.Margin = New System.Windows.Forms.Padding(2)
		Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MaxLength = 7
		Me.mskConto.MaxNumber = 0
		Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MinNumber = 0
		Me.mskConto.mrAlignment = 0
		Me.mskConto.mrAppearance = 0
		Me.mskConto.mrBorderStyle = 2
		Me.mskConto.mrTextType = 0
		Me.mskConto.Name = "mskConto"
		Me.mskConto.NegativeAllowed = false
		Me.mskConto.NumericEmptyIsNotZero = false
		Me.mskConto.Range = false
		Me.mskConto.RangeMax = 0R
		Me.mskConto.RangeMin = 0R
		Me.mskConto.ShortcutsEnabled = false
		Me.mskConto.ShowCalendar = false
		Me.mskConto.Size = New System.Drawing.Size(73, 20)
		Me.mskConto.TabIndex = 0
		Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.mskConto.ValidCharaters = ""
		Me.mskConto.Value = New Date(2024, 7, 9, 17, 32, 36, 986)
		Me.mskConto.WhatType = 0
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(137, 53)
		Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(215, 18)
		Me.Label10.TabIndex = 19
		Me.Label10.Text = "Ricerca testo nelle causali"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'mskGruppo
		'
		Me.mskGruppo.AllowEmptyDateTextValue = false
		Me.mskGruppo.AllowNegative = false
		Me.mskGruppo.AutoTab = false
		Me.mskGruppo.BorderColor = System.Drawing.Color.Black
		Me.mskGruppo.BP = false
		Me.mskGruppo.CMcopy = "Copia"
		Me.mskGruppo.CMcut = "Taglia"
		Me.mskGruppo.CMdel = "Elimina"
		Me.mskGruppo.CMpaste = "Incolla"
		Me.mskGruppo.CtlEnabled = true
		Me.mskGruppo.DecimalPlaces = 0
		Me.mskGruppo.DecimalSign = "."
		Me.mskGruppo.ErrorBeep = false
		Me.mskGruppo.Flash = false
		Me.mskGruppo.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.mskGruppo.IsTextToBeSelected = false
		Me.mskGruppo.Location = New System.Drawing.Point(21, 29)
		Me.mskGruppo.Margin = New System.Windows.Forms.Padding(2)
		Me.mskGruppo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskGruppo.MaxLength = 3
		Me.mskGruppo.MaxNumber = 0
		Me.mskGruppo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskGruppo.MinNumber = 0
		Me.mskGruppo.mrAlignment = 0
		Me.mskGruppo.mrAppearance = 0
		Me.mskGruppo.mrBorderStyle = 2
		Me.mskGruppo.mrTextType = 0
		Me.mskGruppo.Name = "mskGruppo"
		Me.mskGruppo.NegativeAllowed = false
		Me.mskGruppo.NumericEmptyIsNotZero = false
		Me.mskGruppo.Range = false
		Me.mskGruppo.RangeMax = 0R
		Me.mskGruppo.RangeMin = 0R
		Me.mskGruppo.ShortcutsEnabled = false
		Me.mskGruppo.ShowCalendar = false
		Me.mskGruppo.Size = New System.Drawing.Size(35, 20)
		Me.mskGruppo.TabIndex = 12
		Me.mskGruppo.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.mskGruppo.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.mskGruppo.ValidCharaters = ""
		Me.mskGruppo.Value = New Date(2024, 7, 9, 17, 32, 36, 994)
		Me.mskGruppo.WhatType = 0
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(98, 4)
		Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(234, 18)
		Me.Label5.TabIndex = 12
		Me.Label5.Text = "Partita Contabile"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(2, 56)
		Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(15, 17)
		Me.Label11.TabIndex = 20
		Me.Label11.Text = "A"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(60, 28)
		Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(272, 18)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "Intervallo di gruppo"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(0, 75)
		Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(336, 18)
		Me.Label12.TabIndex = 21
		Me.Label12.Text = "SU APERTURE / CHIUSURE"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(2, 32)
		Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(15, 17)
		Me.Label8.TabIndex = 10
		Me.Label8.Text = "G"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(2, 6)
		Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(15, 17)
		Me.Label7.TabIndex = 11
		Me.Label7.Text = "P"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.Label13)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(6, 374)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(633, 73)
		Me.Frame3.TabIndex = 30
		Me.Frame3.TabStop = false
		Me.Frame3.Text = "Visualizzazione completa della prima nota"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label13.Location = New System.Drawing.Point(4, 13)
		Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(627, 57)
		Me.Label13.TabIndex = 31
		Me.Label13.Text = resources.GetString("Label13.Text")
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'FrameVisualizza
		'
		Me.FrameVisualizza.BackColor = System.Drawing.Color.Transparent
		Me.FrameVisualizza.Controls.Add(Me.txtDataProg)
		Me.FrameVisualizza.Controls.Add(Me.chkDataProg)
		Me.FrameVisualizza.Controls.Add(Me.chkProtIVA)
		Me.FrameVisualizza.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameVisualizza.Location = New System.Drawing.Point(363, 167)
		Me.FrameVisualizza.Margin = New System.Windows.Forms.Padding(2)
		Me.FrameVisualizza.Name = "FrameVisualizza"
		Me.FrameVisualizza.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameVisualizza.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameVisualizza.Size = New System.Drawing.Size(260, 67)
		Me.FrameVisualizza.TabIndex = 28
		Me.FrameVisualizza.TabStop = false
		'
		'txtDataProg
		'
		Me.txtDataProg.AllowEmptyDateTextValue = false
		Me.txtDataProg.AllowNegative = false
		Me.txtDataProg.AutoTab = false
		Me.txtDataProg.BorderColor = System.Drawing.Color.Black
		Me.txtDataProg.BP = true
		Me.txtDataProg.CMcopy = "Copia"
		Me.txtDataProg.CMcut = "Taglia"
		Me.txtDataProg.CMdel = "Elimina"
		Me.txtDataProg.CMpaste = "Incolla"
		Me.txtDataProg.CtlEnabled = true
		Me.txtDataProg.DecimalPlaces = 0
		Me.txtDataProg.DecimalSign = "."
		Me.txtDataProg.ErrorBeep = true
		Me.txtDataProg.Flash = false
		Me.txtDataProg.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.txtDataProg.InputType = mrTextbox.mrTextbox._IType.DateType
		Me.txtDataProg.IsTextToBeSelected = false
		Me.txtDataProg.Location = New System.Drawing.Point(162, 39)
		Me.txtDataProg.Margin = New System.Windows.Forms.Padding(2)
		Me.txtDataProg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDataProg.MaxLength = 10
		Me.txtDataProg.MaxNumber = 0
		Me.txtDataProg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDataProg.MinNumber = 0
		Me.txtDataProg.mrAlignment = 0
		Me.txtDataProg.mrAppearance = 0
		Me.txtDataProg.mrBorderStyle = 2
		Me.txtDataProg.mrTextType = 2
		Me.txtDataProg.Name = "txtDataProg"
		Me.txtDataProg.NegativeAllowed = false
		Me.txtDataProg.NumericEmptyIsNotZero = false
		Me.txtDataProg.Range = false
		Me.txtDataProg.RangeMax = 0R
		Me.txtDataProg.RangeMin = 0R
		Me.txtDataProg.ShortcutsEnabled = false
		Me.txtDataProg.ShowCalendar = true
		Me.txtDataProg.Size = New System.Drawing.Size(95, 21)
		Me.txtDataProg.TabIndex = 39
		Me.txtDataProg.Text = "  /  /    "
		Me.txtDataProg.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.txtDataProg.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtDataProg.ValidCharaters = ""
		Me.txtDataProg.Value = New Date(2021, 9, 28, 0, 0, 0, 0)
		Me.txtDataProg.WhatType = 2
		'
		'chkProtIVA
		'
		Me.chkProtIVA.BackColor = System.Drawing.Color.Transparent
		Me.chkProtIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkProtIVA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkProtIVA.Location = New System.Drawing.Point(4, 16)
		Me.chkProtIVA.Margin = New System.Windows.Forms.Padding(2)
		Me.chkProtIVA.Name = "chkProtIVA"
		Me.chkProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkProtIVA.Size = New System.Drawing.Size(250, 19)
		Me.chkProtIVA.TabIndex = 29
		Me.chkProtIVA.TabStop = false
		Me.chkProtIVA.Text = "Ottimizza usando protocolli IVA"
		Me.chkProtIVA.UseVisualStyleBackColor = false
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.ShapeContainer1)
		Me.Frame1.Controls.Add(Me.mskImporto1)
		Me.Frame1.Controls.Add(Me.mskImporto2)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.chkDataDocumento)
		Me.Frame1.Controls.Add(Me.mskData2)
		Me.Frame1.Controls.Add(Me.mskData1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(101, 3)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(536, 155)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = false
		'
		'mskImporto1
		'
		Me.mskImporto1.AllowEmptyDateTextValue = false
		Me.mskImporto1.AllowNegative = false
		Me.mskImporto1.AutoTab = false
		Me.mskImporto1.BorderColor = System.Drawing.Color.Black
		Me.mskImporto1.BP = false
		Me.mskImporto1.CMcopy = "Copia"
		Me.mskImporto1.CMcut = "Taglia"
		Me.mskImporto1.CMdel = "Elimina"
		Me.mskImporto1.CMpaste = "Incolla"
		Me.mskImporto1.CtlEnabled = true
		Me.mskImporto1.DecimalPlaces = 0
		Me.mskImporto1.DecimalSign = "."
		Me.mskImporto1.ErrorBeep = false
		Me.mskImporto1.Flash = false
		Me.mskImporto1.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.mskImporto1.IsTextToBeSelected = false
		Me.mskImporto1.Location = New System.Drawing.Point(457, 84)
		Me.mskImporto1.Margin = New System.Windows.Forms.Padding(2)
		Me.mskImporto1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskImporto1.MaxLength = 12
		Me.mskImporto1.MaxNumber = 0
		Me.mskImporto1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskImporto1.MinNumber = 0
		Me.mskImporto1.mrAlignment = 0
		Me.mskImporto1.mrAppearance = 0
		Me.mskImporto1.mrBorderStyle = 2
		Me.mskImporto1.mrTextType = 0
		Me.mskImporto1.Name = "mskImporto1"
		Me.mskImporto1.NegativeAllowed = false
		Me.mskImporto1.NumericEmptyIsNotZero = false
		Me.mskImporto1.Range = false
		Me.mskImporto1.RangeMax = 0R
		Me.mskImporto1.RangeMin = 0R
		Me.mskImporto1.ShortcutsEnabled = false
		Me.mskImporto1.ShowCalendar = false
		Me.mskImporto1.Size = New System.Drawing.Size(69, 20)
		Me.mskImporto1.TabIndex = 10
		Me.mskImporto1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.mskImporto1.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.mskImporto1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.mskImporto1.ValidCharaters = ""
		Me.mskImporto1.Value = New Date(2024, 7, 9, 17, 32, 37, 29)
		Me.mskImporto1.WhatType = 0
		'
		'mskImporto2
		'
		Me.mskImporto2.AllowEmptyDateTextValue = false
		Me.mskImporto2.AllowNegative = false
		Me.mskImporto2.AutoTab = false
		Me.mskImporto2.BorderColor = System.Drawing.Color.Black
		Me.mskImporto2.BP = false
		Me.mskImporto2.CMcopy = "Copia"
		Me.mskImporto2.CMcut = "Taglia"
		Me.mskImporto2.CMdel = "Elimina"
		Me.mskImporto2.CMpaste = "Incolla"
		Me.mskImporto2.CtlEnabled = true
		Me.mskImporto2.DecimalPlaces = 0
		Me.mskImporto2.DecimalSign = "."
		Me.mskImporto2.ErrorBeep = false
		Me.mskImporto2.Flash = false
		Me.mskImporto2.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.mskImporto2.IsTextToBeSelected = false
		Me.mskImporto2.Location = New System.Drawing.Point(457, 103)
		Me.mskImporto2.Margin = New System.Windows.Forms.Padding(2)
		Me.mskImporto2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskImporto2.MaxLength = 12
		Me.mskImporto2.MaxNumber = 0
		Me.mskImporto2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskImporto2.MinNumber = 0
		Me.mskImporto2.mrAlignment = 0
		Me.mskImporto2.mrAppearance = 0
		Me.mskImporto2.mrBorderStyle = 2
		Me.mskImporto2.mrTextType = 0
		Me.mskImporto2.Name = "mskImporto2"
		Me.mskImporto2.NegativeAllowed = false
		Me.mskImporto2.NumericEmptyIsNotZero = false
		Me.mskImporto2.Range = false
		Me.mskImporto2.RangeMax = 0R
		Me.mskImporto2.RangeMin = 0R
		Me.mskImporto2.ShortcutsEnabled = false
		Me.mskImporto2.ShowCalendar = false
		Me.mskImporto2.Size = New System.Drawing.Size(69, 20)
		Me.mskImporto2.TabIndex = 11
		Me.mskImporto2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.mskImporto2.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.mskImporto2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.mskImporto2.ValidCharaters = ""
		Me.mskImporto2.Value = New Date(2024, 7, 9, 17, 32, 37, 36)
		Me.mskImporto2.WhatType = 0
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(344, 106)
		Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(109, 14)
		Me.Label6.TabIndex = 16
		Me.Label6.Text = "Protocollo inferiore"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(335, 87)
		Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(118, 14)
		Me.Label3.TabIndex = 15
		Me.Label3.Text = "Protocollo superiore"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkDataDocumento
		'
		Me.chkDataDocumento.BackColor = System.Drawing.Color.Transparent
		Me.chkDataDocumento.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkDataDocumento.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDataDocumento.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkDataDocumento.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDataDocumento.Location = New System.Drawing.Point(366, 60)
		Me.chkDataDocumento.Margin = New System.Windows.Forms.Padding(2)
		Me.chkDataDocumento.Name = "chkDataDocumento"
		Me.chkDataDocumento.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDataDocumento.Size = New System.Drawing.Size(160, 22)
		Me.chkDataDocumento.TabIndex = 32
		Me.chkDataDocumento.TabStop = false
		Me.chkDataDocumento.Text = "Su data documento"
		Me.chkDataDocumento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkDataDocumento.UseVisualStyleBackColor = false
		'
		'mskData2
		'
		Me.mskData2.AllowEmptyDateTextValue = false
		Me.mskData2.AllowNegative = false
		Me.mskData2.AutoTab = false
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = true
		Me.mskData2.CMcopy = "Copia"
		Me.mskData2.CMcut = "Taglia"
		Me.mskData2.CMdel = "Elimina"
		Me.mskData2.CMpaste = "Incolla"
		Me.mskData2.CtlEnabled = true
		Me.mskData2.DecimalPlaces = 0
		Me.mskData2.DecimalSign = "."
		Me.mskData2.ErrorBeep = true
		Me.mskData2.Flash = false
		Me.mskData2.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.DateType
		Me.mskData2.IsTextToBeSelected = false
		Me.mskData2.Location = New System.Drawing.Point(432, 31)
		Me.mskData2.Margin = New System.Windows.Forms.Padding(2)
		Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MaxLength = 10
		Me.mskData2.MaxNumber = 0
		Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MinNumber = 0
		Me.mskData2.mrAlignment = 0
		Me.mskData2.mrAppearance = 0
		Me.mskData2.mrBorderStyle = 2
		Me.mskData2.mrTextType = 2
		Me.mskData2.Name = "mskData2"
		Me.mskData2.NegativeAllowed = false
		Me.mskData2.NumericEmptyIsNotZero = false
		Me.mskData2.Range = false
		Me.mskData2.RangeMax = 0R
		Me.mskData2.RangeMin = 0R
		Me.mskData2.ShortcutsEnabled = false
		Me.mskData2.ShowCalendar = true
		Me.mskData2.Size = New System.Drawing.Size(94, 21)
		Me.mskData2.TabIndex = 5
		Me.mskData2.Text = "  /  /    "
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2021, 9, 28, 0, 0, 0, 0)
		Me.mskData2.WhatType = 2
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = false
		Me.mskData1.AllowNegative = false
		Me.mskData1.AutoTab = false
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = true
		Me.mskData1.CMcopy = "Copia"
		Me.mskData1.CMcut = "Taglia"
		Me.mskData1.CMdel = "Elimina"
		Me.mskData1.CMpaste = "Incolla"
		Me.mskData1.CtlEnabled = true
		Me.mskData1.DecimalPlaces = 0
		Me.mskData1.DecimalSign = "."
		Me.mskData1.ErrorBeep = true
		Me.mskData1.Flash = false
		Me.mskData1.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.DateType
		Me.mskData1.IsTextToBeSelected = false
		Me.mskData1.Location = New System.Drawing.Point(432, 9)
		Me.mskData1.Margin = New System.Windows.Forms.Padding(2)
		Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MaxLength = 10
		Me.mskData1.MaxNumber = 0
		Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MinNumber = 0
		Me.mskData1.mrAlignment = 0
		Me.mskData1.mrAppearance = 0
		Me.mskData1.mrBorderStyle = 2
		Me.mskData1.mrTextType = 2
		Me.mskData1.Name = "mskData1"
		Me.mskData1.NegativeAllowed = false
		Me.mskData1.NumericEmptyIsNotZero = false
		Me.mskData1.Range = false
		Me.mskData1.RangeMax = 0R
		Me.mskData1.RangeMin = 0R
		Me.mskData1.ShortcutsEnabled = false
		Me.mskData1.ShowCalendar = true
		Me.mskData1.Size = New System.Drawing.Size(94, 21)
		Me.mskData1.TabIndex = 4
		Me.mskData1.Text = "  /  /    "
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2021, 9, 28, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(355, 36)
		Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(78, 14)
		Me.Label2.TabIndex = 18
		Me.Label2.Text = "Data inferiore"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(325, 14)
		Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(106, 14)
		Me.Label1.TabIndex = 17
		Me.Label1.Text = "Data superiore"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem(){Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 448)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 8, 0)
		Me.StatusBar1.Size = New System.Drawing.Size(646, 24)
		Me.StatusBar1.SizingGrip = false
		Me.StatusBar1.TabIndex = 14
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = false
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 24)
		Me._StatusBar1_Panel1.Text = "Esc per uscire"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.cTipoDoc)
		Me.Frame2.Controls.Add(Me.PurchaseInvoiceCheck)
		Me.Frame2.Controls.Add(Me.SalesInvoiceCheck)
		Me.Frame2.Controls.Add(Me.chkEscludiApertura)
		Me.Frame2.Controls.Add(Me.chkInc)
		Me.Frame2.Controls.Add(Me.PaymentsCheck)
		Me.Frame2.Controls.Add(Me.MovementsCheck)
		Me.Frame2.Controls.Add(Me.chkCorr)
		Me.Frame2.Controls.Add(Me.Label15)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(4, 167)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(341, 206)
		Me.Frame2.TabIndex = 22
		Me.Frame2.TabStop = false
		Me.Frame2.Text = "Incluso nella visualizzazione del ricerca"
		'
		'cTipoDoc
		'
		Me.cTipoDoc.BackColor = System.Drawing.Color.White
		Me.cTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.cTipoDoc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cTipoDoc.Location = New System.Drawing.Point(184, 179)
		Me.cTipoDoc.Margin = New System.Windows.Forms.Padding(2)
		Me.cTipoDoc.Name = "cTipoDoc"
		Me.cTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cTipoDoc.Size = New System.Drawing.Size(139, 21)
		Me.cTipoDoc.Sorted = true
		Me.cTipoDoc.TabIndex = 44
		Me.cTipoDoc.TabStop = false
		Me.cTipoDoc.Text = "cTipoDoc"
		'
		'PurchaseInvoiceCheck
		'
		Me.PurchaseInvoiceCheck.BackColor = System.Drawing.Color.Transparent
		Me.PurchaseInvoiceCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.PurchaseInvoiceCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PurchaseInvoiceCheck.Location = New System.Drawing.Point(6, 128)
		Me.PurchaseInvoiceCheck.Margin = New System.Windows.Forms.Padding(2)
		Me.PurchaseInvoiceCheck.Name = "PurchaseInvoiceCheck"
		Me.PurchaseInvoiceCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PurchaseInvoiceCheck.Size = New System.Drawing.Size(328, 18)
		Me.PurchaseInvoiceCheck.TabIndex = 42
		Me.PurchaseInvoiceCheck.TabStop = false
		Me.PurchaseInvoiceCheck.Text = "Fatture acquisto"
		Me.PurchaseInvoiceCheck.UseVisualStyleBackColor = false
		'
		'SalesInvoiceCheck
		'
		Me.SalesInvoiceCheck.BackColor = System.Drawing.Color.Transparent
		Me.SalesInvoiceCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.SalesInvoiceCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SalesInvoiceCheck.Location = New System.Drawing.Point(6, 151)
		Me.SalesInvoiceCheck.Margin = New System.Windows.Forms.Padding(2)
		Me.SalesInvoiceCheck.Name = "SalesInvoiceCheck"
		Me.SalesInvoiceCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SalesInvoiceCheck.Size = New System.Drawing.Size(328, 18)
		Me.SalesInvoiceCheck.TabIndex = 41
		Me.SalesInvoiceCheck.TabStop = false
		Me.SalesInvoiceCheck.Text = "Fatture di vendita"
		Me.SalesInvoiceCheck.UseVisualStyleBackColor = false
		'
		'chkEscludiApertura
		'
		Me.chkEscludiApertura.BackColor = System.Drawing.Color.Transparent
		Me.chkEscludiApertura.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEscludiApertura.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEscludiApertura.Location = New System.Drawing.Point(6, 105)
		Me.chkEscludiApertura.Margin = New System.Windows.Forms.Padding(2)
		Me.chkEscludiApertura.Name = "chkEscludiApertura"
		Me.chkEscludiApertura.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEscludiApertura.Size = New System.Drawing.Size(328, 18)
		Me.chkEscludiApertura.TabIndex = 27
		Me.chkEscludiApertura.TabStop = false
		Me.chkEscludiApertura.Text = "Escludi prime note di apertura"
		Me.chkEscludiApertura.UseVisualStyleBackColor = false
		'
		'chkInc
		'
		Me.chkInc.BackColor = System.Drawing.Color.Transparent
		Me.chkInc.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkInc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkInc.Location = New System.Drawing.Point(6, 61)
		Me.chkInc.Margin = New System.Windows.Forms.Padding(2)
		Me.chkInc.Name = "chkInc"
		Me.chkInc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkInc.Size = New System.Drawing.Size(326, 18)
		Me.chkInc.TabIndex = 25
		Me.chkInc.TabStop = false
		Me.chkInc.Text = "Incassi"
		Me.chkInc.UseVisualStyleBackColor = false
		'
		'PaymentsCheck
		'
		Me.PaymentsCheck.BackColor = System.Drawing.Color.Transparent
		Me.PaymentsCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.PaymentsCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PaymentsCheck.Location = New System.Drawing.Point(6, 82)
		Me.PaymentsCheck.Margin = New System.Windows.Forms.Padding(2)
		Me.PaymentsCheck.Name = "PaymentsCheck"
		Me.PaymentsCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PaymentsCheck.Size = New System.Drawing.Size(328, 18)
		Me.PaymentsCheck.TabIndex = 26
		Me.PaymentsCheck.TabStop = false
		Me.PaymentsCheck.Text = "Pagamenti"
		Me.PaymentsCheck.UseVisualStyleBackColor = false
		'
		'MovementsCheck
		'
		Me.MovementsCheck.BackColor = System.Drawing.Color.Transparent
		Me.MovementsCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.MovementsCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MovementsCheck.Location = New System.Drawing.Point(6, 18)
		Me.MovementsCheck.Margin = New System.Windows.Forms.Padding(2)
		Me.MovementsCheck.Name = "MovementsCheck"
		Me.MovementsCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MovementsCheck.Size = New System.Drawing.Size(326, 18)
		Me.MovementsCheck.TabIndex = 23
		Me.MovementsCheck.TabStop = false
		Me.MovementsCheck.Text = "Movimenti vari"
		Me.MovementsCheck.UseVisualStyleBackColor = false
		'
		'chkCorr
		'
		Me.chkCorr.BackColor = System.Drawing.Color.Transparent
		Me.chkCorr.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCorr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCorr.Location = New System.Drawing.Point(6, 40)
		Me.chkCorr.Margin = New System.Windows.Forms.Padding(2)
		Me.chkCorr.Name = "chkCorr"
		Me.chkCorr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCorr.Size = New System.Drawing.Size(335, 18)
		Me.chkCorr.TabIndex = 24
		Me.chkCorr.TabStop = false
		Me.chkCorr.Text = "Corrispettivi"
		Me.chkCorr.UseVisualStyleBackColor = false
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(51, 185)
		Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(129, 13)
		Me.Label15.TabIndex = 43
		Me.Label15.Text = "Tipo Documento"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.Color.Transparent
		Me.Frame4.Controls.Add(Me.txtaliquota)
		Me.Frame4.Controls.Add(Me.chkSOLOREVCHARGE)
		Me.Frame4.Controls.Add(Me.chkSOLOCEE)
		Me.Frame4.Controls.Add(Me.chkSOLOEXTRA)
		Me.Frame4.Controls.Add(Me.Label14)
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(363, 269)
		Me.Frame4.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(260, 104)
		Me.Frame4.TabIndex = 33
		Me.Frame4.TabStop = false
		Me.Frame4.Text = "Tipo Operazione"
		'
		'txtaliquota
		'
		Me.txtaliquota.AllowEmptyDateTextValue = false
		Me.txtaliquota.AllowNegative = false
		Me.txtaliquota.AutoTab = false
		Me.txtaliquota.BorderColor = System.Drawing.Color.Black
		Me.txtaliquota.BP = false
		Me.txtaliquota.CMcopy = "Copia"
		Me.txtaliquota.CMcut = "Taglia"
		Me.txtaliquota.CMdel = "Elimina"
		Me.txtaliquota.CMpaste = "Incolla"
		Me.txtaliquota.CtlEnabled = true
		Me.txtaliquota.DecimalPlaces = 0
		Me.txtaliquota.DecimalSign = "."
		Me.txtaliquota.ErrorBeep = false
		Me.txtaliquota.Flash = false
		Me.txtaliquota.InputType = mrTextbox.mrTextbox._IType.StandardType
		Me.txtaliquota.IsTextToBeSelected = false
		Me.txtaliquota.Location = New System.Drawing.Point(147, 77)
		Me.txtaliquota.Margin = New System.Windows.Forms.Padding(2)
		Me.txtaliquota.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtaliquota.MaxLength = 6
		Me.txtaliquota.MaxNumber = 0
		Me.txtaliquota.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtaliquota.MinNumber = 0
		Me.txtaliquota.mrAlignment = 0
		Me.txtaliquota.mrAppearance = 0
		Me.txtaliquota.mrBorderStyle = 2
		Me.txtaliquota.mrTextType = 0
		Me.txtaliquota.Name = "txtaliquota"
		Me.txtaliquota.NegativeAllowed = false
		Me.txtaliquota.NumericEmptyIsNotZero = false
		Me.txtaliquota.Range = false
		Me.txtaliquota.RangeMax = 0R
		Me.txtaliquota.RangeMin = 0R
		Me.txtaliquota.ShortcutsEnabled = false
		Me.txtaliquota.ShowCalendar = false
		Me.txtaliquota.Size = New System.Drawing.Size(43, 20)
		Me.txtaliquota.TabIndex = 37
		Me.txtaliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
		Me.txtaliquota.TriPosition = mrTextbox.mrTextbox._TriPos.BottomLeft
		Me.txtaliquota.ValidCharaters = ""
		Me.txtaliquota.Value = New Date(2024, 7, 9, 17, 32, 37, 110)
		Me.txtaliquota.WhatType = 0
		'
		'chkSOLOREVCHARGE
		'
		Me.chkSOLOREVCHARGE.BackColor = System.Drawing.Color.Transparent
		Me.chkSOLOREVCHARGE.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSOLOREVCHARGE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSOLOREVCHARGE.Location = New System.Drawing.Point(4, 57)
		Me.chkSOLOREVCHARGE.Margin = New System.Windows.Forms.Padding(2)
		Me.chkSOLOREVCHARGE.Name = "chkSOLOREVCHARGE"
		Me.chkSOLOREVCHARGE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSOLOREVCHARGE.Size = New System.Drawing.Size(251, 17)
		Me.chkSOLOREVCHARGE.TabIndex = 36
		Me.chkSOLOREVCHARGE.TabStop = false
		Me.chkSOLOREVCHARGE.Text = "Reverse charge - Istituzionali"
		Me.chkSOLOREVCHARGE.UseVisualStyleBackColor = false
		'
		'chkSOLOCEE
		'
		Me.chkSOLOCEE.BackColor = System.Drawing.Color.Transparent
		Me.chkSOLOCEE.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSOLOCEE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSOLOCEE.Location = New System.Drawing.Point(4, 17)
		Me.chkSOLOCEE.Margin = New System.Windows.Forms.Padding(2)
		Me.chkSOLOCEE.Name = "chkSOLOCEE"
		Me.chkSOLOCEE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSOLOCEE.Size = New System.Drawing.Size(251, 18)
		Me.chkSOLOCEE.TabIndex = 35
		Me.chkSOLOCEE.TabStop = false
		Me.chkSOLOCEE.Text = "Interno CEE - Istituzionali"
		Me.chkSOLOCEE.UseVisualStyleBackColor = false
		'
		'chkSOLOEXTRA
		'
		Me.chkSOLOEXTRA.BackColor = System.Drawing.Color.Transparent
		Me.chkSOLOEXTRA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSOLOEXTRA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSOLOEXTRA.Location = New System.Drawing.Point(4, 37)
		Me.chkSOLOEXTRA.Margin = New System.Windows.Forms.Padding(2)
		Me.chkSOLOEXTRA.Name = "chkSOLOEXTRA"
		Me.chkSOLOEXTRA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSOLOEXTRA.Size = New System.Drawing.Size(251, 18)
		Me.chkSOLOEXTRA.TabIndex = 34
		Me.chkSOLOEXTRA.TabStop = false
		Me.chkSOLOEXTRA.Text = "Esterna CEE - Istituzionali"
		Me.chkSOLOEXTRA.UseVisualStyleBackColor = false
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(7, 83)
		Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(139, 15)
		Me.Label14.TabIndex = 40
		Me.Label14.Text = "Aliquota :"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'DocumentSearchForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234,Byte),Integer), CType(CType(234,Byte),Integer), CType(CType(234,Byte),Integer))
		Me.ClientSize = New System.Drawing.Size(646, 472)
		Me.Controls.Add(Me.FrameVisualizza)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame3)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.KeyPreview = true
		Me.Location = New System.Drawing.Point(3, 29)
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "DocumentSearchForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Ricerca prima nota"
		Me.ShapeContainer1.ResumeLayout(false)
		Me.ShapeContainer1.PerformLayout
		Me.Frame3.ResumeLayout(false)
		Me.FrameVisualizza.ResumeLayout(false)
		Me.FrameVisualizza.PerformLayout
		Me.Frame1.ResumeLayout(false)
		Me.Frame1.PerformLayout
		Me.StatusBar1.ResumeLayout(false)
		Me.StatusBar1.PerformLayout
		Me.Frame2.ResumeLayout(false)
		Me.Frame4.ResumeLayout(false)
		Me.Frame4.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
	Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents txtPartitaIVA As mrTextbox.mrTextbox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
#End Region 
End Class
End Namespace
