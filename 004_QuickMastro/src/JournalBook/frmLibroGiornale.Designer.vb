Namespace JournalBook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibroGiornale
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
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
	Public WithEvents txtEndNum As mrTextbox.mrTextbox
	Public WithEvents txtStartNum As mrTextbox.mrTextbox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents FrameBrogliaccio As System.Windows.Forms.GroupBox
	Public WithEvents cmdPrimaNota As System.Windows.Forms.Button
	Public WithEvents chkAllegati As System.Windows.Forms.CheckBox
	Public WithEvents chkBrogliaccio As System.Windows.Forms.CheckBox
	Public WithEvents chkDeskAgg As System.Windows.Forms.CheckBox
	Public WithEvents chkProtIVA As System.Windows.Forms.CheckBox
	Public WithEvents checkProgressivi As System.Windows.Forms.CheckBox
	Public WithEvents chkTipoOperazione As System.Windows.Forms.CheckBox
	Public WithEvents chkNumOperazione As System.Windows.Forms.CheckBox
	Public WithEvents chkPrimaNota As System.Windows.Forms.CheckBox
	Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
	Public WithEvents txtNumPag As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents chkNumRiga As System.Windows.Forms.CheckBox
	Public WithEvents mskData2 As mrTextbox.mrTextbox
	Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLibroGiornale))
		Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdPrimaNota = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.FrameBrogliaccio = New System.Windows.Forms.GroupBox()
		Me.txtEndNum = New mrTextbox.mrTextbox()
		Me.txtStartNum = New mrTextbox.mrTextbox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.chkAllegati = New System.Windows.Forms.CheckBox()
		Me.chkBrogliaccio = New System.Windows.Forms.CheckBox()
		Me.chkDeskAgg = New System.Windows.Forms.CheckBox()
		Me.chkProtIVA = New System.Windows.Forms.CheckBox()
		Me.checkProgressivi = New System.Windows.Forms.CheckBox()
		Me.chkTipoOperazione = New System.Windows.Forms.CheckBox()
		Me.chkNumOperazione = New System.Windows.Forms.CheckBox()
		Me.chkPrimaNota = New System.Windows.Forms.CheckBox()
		Me.chkNumPage = New System.Windows.Forms.CheckBox()
		Me.txtNumPag = New mrTextbox.mrTextbox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.chkNumRiga = New System.Windows.Forms.CheckBox()
		Me.mskData2 = New mrTextbox.mrTextbox()
		Me.mskData1 = New mrTextbox.mrTextbox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.FrameBrogliaccio.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdPrimaNota
		'
		Me.cmdPrimaNota.BackColor = System.Drawing.Color.White
		Me.cmdPrimaNota.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrimaNota.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrimaNota.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrimaNota.Image = CType(resources.GetObject("cmdPrimaNota.Image"), System.Drawing.Image)
		Me.cmdPrimaNota.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdPrimaNota.Location = New System.Drawing.Point(16, 390)
		Me.cmdPrimaNota.Name = "cmdPrimaNota"
		Me.cmdPrimaNota.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrimaNota.Size = New System.Drawing.Size(73, 40)
		Me.cmdPrimaNota.TabIndex = 15
		Me.cmdPrimaNota.Text = "Prima Nota"
		Me.cmdPrimaNota.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me._toolTip.SetToolTip(Me.cmdPrimaNota, "USCITA")
		Me.cmdPrimaNota.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdOK.Location = New System.Drawing.Point(280, 390)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(96, 40)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "Conferma"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me._toolTip.SetToolTip(Me.cmdOK, "USCITA")
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.Location = New System.Drawing.Point(187, 390)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(74, 40)
		Me.cmdExit.TabIndex = 5
		Me.cmdExit.Text = "Esci"
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me._toolTip.SetToolTip(Me.cmdExit, "USCITA")
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'FrameBrogliaccio
		'
		Me.FrameBrogliaccio.BackColor = System.Drawing.Color.Transparent
		Me.FrameBrogliaccio.Controls.Add(Me.txtEndNum)
		Me.FrameBrogliaccio.Controls.Add(Me.txtStartNum)
		Me.FrameBrogliaccio.Controls.Add(Me.Label5)
		Me.FrameBrogliaccio.Controls.Add(Me.Label4)
		Me.FrameBrogliaccio.Enabled = False
		Me.FrameBrogliaccio.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FrameBrogliaccio.Location = New System.Drawing.Point(0, 323)
		Me.FrameBrogliaccio.Name = "FrameBrogliaccio"
		Me.FrameBrogliaccio.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameBrogliaccio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameBrogliaccio.Size = New System.Drawing.Size(382, 49)
		Me.FrameBrogliaccio.TabIndex = 19
		Me.FrameBrogliaccio.TabStop = False
		Me.FrameBrogliaccio.Text = "Brogliaccio"
		'
		'txtEndNum
		'
		Me.txtEndNum.AllowEmptyDateTextValue = False
		Me.txtEndNum.AllowNegative = False
		Me.txtEndNum.AutoTab = False
		Me.txtEndNum.BorderColor = System.Drawing.Color.Black
		Me.txtEndNum.BP = False
		Me.txtEndNum.CMcopy = "Copia"
		Me.txtEndNum.CMcut = "Taglia"
		Me.txtEndNum.CMdel = "Cancella"
		Me.txtEndNum.CMpaste = "Incolla"
		Me.txtEndNum.CtlEnabled = True
		Me.txtEndNum.DecimalPlaces = 0
		Me.txtEndNum.DecimalSign = ","
		Me.txtEndNum.ErrorBeep = False
		Me.txtEndNum.Flash = False
		Me.txtEndNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEndNum.InputType = mrTextbox.mrTextbox._IType.AllCharacters
		Me.txtEndNum.IsTextToBeSelected = False
		Me.txtEndNum.Location = New System.Drawing.Point(219, 13)
		Me.txtEndNum.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtEndNum.MaxLength = 50
		Me.txtEndNum.MaxNumber = 0
		Me.txtEndNum.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtEndNum.MinNumber = 0
		Me.txtEndNum.mrAlignment = 0
		Me.txtEndNum.mrAppearance = 0
		Me.txtEndNum.mrBorderStyle = 2
		Me.txtEndNum.mrTextType = 0
		Me.txtEndNum.Name = "txtEndNum"
		Me.txtEndNum.NegativeAllowed = False
		Me.txtEndNum.NumericEmptyIsNotZero = False
		Me.txtEndNum.Range = False
		Me.txtEndNum.RangeMax = 0R
		Me.txtEndNum.RangeMin = 0R
		Me.txtEndNum.ShortcutsEnabled = False
		Me.txtEndNum.ShowCalendar = False
		Me.txtEndNum.Size = New System.Drawing.Size(57, 22)
		Me.txtEndNum.TabIndex = 23
		Me.txtEndNum.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
		Me.txtEndNum.TriPosition = mrTextbox.mrTextbox._TriPos.TriUnderOff
		Me.txtEndNum.ValidCharaters = ""
		Me.txtEndNum.Value = New Date(2024, 7, 9, 17, 30, 45, 724)
		Me.txtEndNum.WhatType = 0
		'
		'txtStartNum
		'
		Me.txtStartNum.AllowEmptyDateTextValue = False
		Me.txtStartNum.AllowNegative = False
		Me.txtStartNum.AutoTab = False
		Me.txtStartNum.BorderColor = System.Drawing.Color.Black
		Me.txtStartNum.BP = False
		Me.txtStartNum.CMcopy = "Copia"
		Me.txtStartNum.CMcut = "Taglia"
		Me.txtStartNum.CMdel = "Cancella"
		Me.txtStartNum.CMpaste = "Incolla"
		Me.txtStartNum.CtlEnabled = True
		Me.txtStartNum.DecimalPlaces = 0
		Me.txtStartNum.DecimalSign = ","
		Me.txtStartNum.ErrorBeep = False
		Me.txtStartNum.Flash = False
		Me.txtStartNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtStartNum.InputType = mrTextbox.mrTextbox._IType.AllCharacters
		Me.txtStartNum.IsTextToBeSelected = False
		Me.txtStartNum.Location = New System.Drawing.Point(87, 13)
		Me.txtStartNum.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtStartNum.MaxLength = 50
		Me.txtStartNum.MaxNumber = 0
		Me.txtStartNum.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtStartNum.MinNumber = 0
		Me.txtStartNum.mrAlignment = 0
		Me.txtStartNum.mrAppearance = 0
		Me.txtStartNum.mrBorderStyle = 2
		Me.txtStartNum.mrTextType = 0
		Me.txtStartNum.Name = "txtStartNum"
		Me.txtStartNum.NegativeAllowed = False
		Me.txtStartNum.NumericEmptyIsNotZero = False
		Me.txtStartNum.Range = False
		Me.txtStartNum.RangeMax = 0R
		Me.txtStartNum.RangeMin = 0R
		Me.txtStartNum.ShortcutsEnabled = False
		Me.txtStartNum.ShowCalendar = False
		Me.txtStartNum.Size = New System.Drawing.Size(49, 22)
		Me.txtStartNum.TabIndex = 21
		Me.txtStartNum.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
		Me.txtStartNum.TriPosition = mrTextbox.mrTextbox._TriPos.TriUnderOff
		Me.txtStartNum.ValidCharaters = ""
		Me.txtStartNum.Value = New Date(2024, 7, 9, 17, 30, 45, 729)
		Me.txtStartNum.WhatType = 0
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(11, 17)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(73, 15)
		Me.Label5.TabIndex = 24
		Me.Label5.Text = "N. Prot. Da"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(163, 17)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(57, 15)
		Me.Label4.TabIndex = 22
		Me.Label4.Text = "a"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.chkAllegati)
		Me.Frame3.Controls.Add(Me.chkBrogliaccio)
		Me.Frame3.Controls.Add(Me.chkDeskAgg)
		Me.Frame3.Controls.Add(Me.chkProtIVA)
		Me.Frame3.Controls.Add(Me.checkProgressivi)
		Me.Frame3.Controls.Add(Me.chkTipoOperazione)
		Me.Frame3.Controls.Add(Me.chkNumOperazione)
		Me.Frame3.Controls.Add(Me.chkPrimaNota)
		Me.Frame3.Controls.Add(Me.chkNumPage)
		Me.Frame3.Controls.Add(Me.txtNumPag)
		Me.Frame3.Controls.Add(Me.Label3)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Frame3.Location = New System.Drawing.Point(5, 83)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(377, 238)
		Me.Frame3.TabIndex = 10
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Testata"
		'
		'chkAllegati
		'
		Me.chkAllegati.BackColor = System.Drawing.Color.Transparent
		Me.chkAllegati.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAllegati.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkAllegati.Location = New System.Drawing.Point(16, 189)
		Me.chkAllegati.Name = "chkAllegati"
		Me.chkAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAllegati.Size = New System.Drawing.Size(257, 17)
		Me.chkAllegati.TabIndex = 26
		Me.chkAllegati.TabStop = False
		Me.chkAllegati.Text = "Stampa anche gli allegati PDF"
		Me.chkAllegati.UseVisualStyleBackColor = False
		'
		'chkBrogliaccio
		'
		Me.chkBrogliaccio.BackColor = System.Drawing.Color.Transparent
		Me.chkBrogliaccio.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBrogliaccio.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkBrogliaccio.Location = New System.Drawing.Point(16, 213)
		Me.chkBrogliaccio.Name = "chkBrogliaccio"
		Me.chkBrogliaccio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBrogliaccio.Size = New System.Drawing.Size(257, 18)
		Me.chkBrogliaccio.TabIndex = 20
		Me.chkBrogliaccio.TabStop = False
		Me.chkBrogliaccio.Text = "Brogliaccio"
		Me.chkBrogliaccio.UseVisualStyleBackColor = False
		'
		'chkDeskAgg
		'
		Me.chkDeskAgg.BackColor = System.Drawing.Color.Transparent
		Me.chkDeskAgg.Checked = True
		Me.chkDeskAgg.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDeskAgg.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDeskAgg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkDeskAgg.Location = New System.Drawing.Point(16, 165)
		Me.chkDeskAgg.Name = "chkDeskAgg"
		Me.chkDeskAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDeskAgg.Size = New System.Drawing.Size(257, 17)
		Me.chkDeskAgg.TabIndex = 18
		Me.chkDeskAgg.TabStop = False
		Me.chkDeskAgg.Text = "Desk della ditta aggregante"
		Me.chkDeskAgg.UseVisualStyleBackColor = False
		'
		'chkProtIVA
		'
		Me.chkProtIVA.BackColor = System.Drawing.Color.Transparent
		Me.chkProtIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkProtIVA.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkProtIVA.Location = New System.Drawing.Point(16, 141)
		Me.chkProtIVA.Name = "chkProtIVA"
		Me.chkProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkProtIVA.Size = New System.Drawing.Size(257, 17)
		Me.chkProtIVA.TabIndex = 17
		Me.chkProtIVA.TabStop = False
		Me.chkProtIVA.Text = "Protocolli IVA"
		Me.chkProtIVA.UseVisualStyleBackColor = False
		'
		'checkProgressivi
		'
		Me.checkProgressivi.BackColor = System.Drawing.Color.Transparent
		Me.checkProgressivi.Checked = True
		Me.checkProgressivi.CheckState = System.Windows.Forms.CheckState.Checked
		Me.checkProgressivi.Cursor = System.Windows.Forms.Cursors.Default
		Me.checkProgressivi.ForeColor = System.Drawing.SystemColors.WindowText
		Me.checkProgressivi.Location = New System.Drawing.Point(16, 117)
		Me.checkProgressivi.Name = "checkProgressivi"
		Me.checkProgressivi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.checkProgressivi.Size = New System.Drawing.Size(329, 17)
		Me.checkProgressivi.TabIndex = 16
		Me.checkProgressivi.Text = "Inserisci anche i progressivi"
		Me.checkProgressivi.UseVisualStyleBackColor = False
		'
		'chkTipoOperazione
		'
		Me.chkTipoOperazione.BackColor = System.Drawing.Color.Transparent
		Me.chkTipoOperazione.Checked = True
		Me.chkTipoOperazione.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkTipoOperazione.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTipoOperazione.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkTipoOperazione.Location = New System.Drawing.Point(16, 93)
		Me.chkTipoOperazione.Name = "chkTipoOperazione"
		Me.chkTipoOperazione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTipoOperazione.Size = New System.Drawing.Size(329, 17)
		Me.chkTipoOperazione.TabIndex = 14
		Me.chkTipoOperazione.Text = "Inserisci Tipo Operazione (solo se presente)"
		Me.chkTipoOperazione.UseVisualStyleBackColor = False
		'
		'chkNumOperazione
		'
		Me.chkNumOperazione.BackColor = System.Drawing.Color.Transparent
		Me.chkNumOperazione.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumOperazione.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNumOperazione.Location = New System.Drawing.Point(16, 69)
		Me.chkNumOperazione.Name = "chkNumOperazione"
		Me.chkNumOperazione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumOperazione.Size = New System.Drawing.Size(329, 17)
		Me.chkNumOperazione.TabIndex = 13
		Me.chkNumOperazione.Text = "Inserisci Num. e Tipo Operazione (solo se presente)"
		Me.chkNumOperazione.UseVisualStyleBackColor = False
		'
		'chkPrimaNota
		'
		Me.chkPrimaNota.BackColor = System.Drawing.Color.Transparent
		Me.chkPrimaNota.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPrimaNota.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkPrimaNota.Location = New System.Drawing.Point(16, 45)
		Me.chkPrimaNota.Name = "chkPrimaNota"
		Me.chkPrimaNota.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPrimaNota.Size = New System.Drawing.Size(321, 17)
		Me.chkPrimaNota.TabIndex = 12
		Me.chkPrimaNota.Text = "Inserisci Prima Nota (Data e Num. Protocollo)"
		Me.chkPrimaNota.UseVisualStyleBackColor = False
		'
		'chkNumPage
		'
		Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
		Me.chkNumPage.Checked = True
		Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumPage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNumPage.Location = New System.Drawing.Point(16, 15)
		Me.chkNumPage.Name = "chkNumPage"
		Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumPage.Size = New System.Drawing.Size(137, 26)
		Me.chkNumPage.TabIndex = 2
		Me.chkNumPage.Text = "Num. Pag. di partenza"
		Me.chkNumPage.UseVisualStyleBackColor = False
		'
		'txtNumPag
		'
		Me.txtNumPag.AllowEmptyDateTextValue = False
		Me.txtNumPag.AllowNegative = False
		Me.txtNumPag.AutoTab = False
		Me.txtNumPag.BorderColor = System.Drawing.Color.Black
		Me.txtNumPag.BP = False
		Me.txtNumPag.CMcopy = "Copia"
		Me.txtNumPag.CMcut = "Taglia"
		Me.txtNumPag.CMdel = "Cancella"
		Me.txtNumPag.CMpaste = "Incolla"
		Me.txtNumPag.CtlEnabled = True
		Me.txtNumPag.DecimalPlaces = 0
		Me.txtNumPag.DecimalSign = ","
		Me.txtNumPag.ErrorBeep = False
		Me.txtNumPag.Flash = False
		Me.txtNumPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.AllCharacters
		Me.txtNumPag.IsTextToBeSelected = False
		Me.txtNumPag.Location = New System.Drawing.Point(240, 15)
		Me.txtNumPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumPag.MaxLength = 50
		Me.txtNumPag.MaxNumber = 0
		Me.txtNumPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumPag.MinNumber = 0
		Me.txtNumPag.mrAlignment = 0
		Me.txtNumPag.mrAppearance = 0
		Me.txtNumPag.mrBorderStyle = 2
		Me.txtNumPag.mrTextType = 0
		Me.txtNumPag.Name = "txtNumPag"
		Me.txtNumPag.NegativeAllowed = False
		Me.txtNumPag.NumericEmptyIsNotZero = False
		Me.txtNumPag.Range = False
		Me.txtNumPag.RangeMax = 0R
		Me.txtNumPag.RangeMin = 0R
		Me.txtNumPag.ShortcutsEnabled = False
		Me.txtNumPag.ShowCalendar = False
		Me.txtNumPag.Size = New System.Drawing.Size(49, 22)
		Me.txtNumPag.TabIndex = 3
		Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
		Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.TriUnderOff
		Me.txtNumPag.ValidCharaters = ""
		Me.txtNumPag.Value = New Date(2024, 7, 9, 17, 30, 45, 766)
		Me.txtNumPag.WhatType = 0
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(184, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(50, 17)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = "Scostam."
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.chkNumRiga)
		Me.Frame1.Controls.Add(Me.mskData2)
		Me.Frame1.Controls.Add(Me.mskData1)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Frame1.Location = New System.Drawing.Point(0, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(382, 81)
		Me.Frame1.TabIndex = 7
		Me.Frame1.TabStop = False
		'
		'chkNumRiga
		'
		Me.chkNumRiga.BackColor = System.Drawing.Color.Transparent
		Me.chkNumRiga.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumRiga.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNumRiga.Location = New System.Drawing.Point(207, 12)
		Me.chkNumRiga.Name = "chkNumRiga"
		Me.chkNumRiga.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumRiga.Size = New System.Drawing.Size(165, 48)
		Me.chkNumRiga.TabIndex = 25
		Me.chkNumRiga.Text = "Di ogni Prima Nota l'ultimo numero di riga"
		Me.chkNumRiga.UseVisualStyleBackColor = False
		'
		'mskData2
		'
		Me.mskData2.AllowEmptyDateTextValue = False
		Me.mskData2.AllowNegative = False
		Me.mskData2.AutoTab = False
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = True
		Me.mskData2.CMcopy = "Copia"
		Me.mskData2.CMcut = "Taglia"
		Me.mskData2.CMdel = "Cancella"
		Me.mskData2.CMpaste = "Incolla"
		Me.mskData2.CtlEnabled = True
		Me.mskData2.DecimalPlaces = 0
		Me.mskData2.DecimalSign = ","
		Me.mskData2.ErrorBeep = True
		Me.mskData2.Flash = False
		Me.mskData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.Date
		Me.mskData2.IsTextToBeSelected = False
		Me.mskData2.Location = New System.Drawing.Point(96, 44)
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
		Me.mskData2.NegativeAllowed = False
		Me.mskData2.NumericEmptyIsNotZero = False
		Me.mskData2.Range = False
		Me.mskData2.RangeMax = 0R
		Me.mskData2.RangeMin = 0R
		Me.mskData2.ShortcutsEnabled = False
		Me.mskData2.ShowCalendar = True
		Me.mskData2.Size = New System.Drawing.Size(105, 22)
		Me.mskData2.TabIndex = 1
		Me.mskData2.Text = "asdasds"
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.TriUnderOff
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2023, 12, 5, 0, 0, 0, 0)
		Me.mskData2.WhatType = 2
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = False
		Me.mskData1.AllowNegative = False
		Me.mskData1.AutoTab = False
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = True
		Me.mskData1.CMcopy = "Copia"
		Me.mskData1.CMcut = "Taglia"
		Me.mskData1.CMdel = "Cancella"
		Me.mskData1.CMpaste = "Incolla"
		Me.mskData1.CtlEnabled = True
		Me.mskData1.DecimalPlaces = 0
		Me.mskData1.DecimalSign = ","
		Me.mskData1.ErrorBeep = True
		Me.mskData1.Flash = False
		Me.mskData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.Date
		Me.mskData1.IsTextToBeSelected = False
		Me.mskData1.Location = New System.Drawing.Point(96, 12)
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
		Me.mskData1.NegativeAllowed = False
		Me.mskData1.NumericEmptyIsNotZero = False
		Me.mskData1.Range = False
		Me.mskData1.RangeMax = 0R
		Me.mskData1.RangeMin = 0R
		Me.mskData1.ShortcutsEnabled = False
		Me.mskData1.ShowCalendar = True
		Me.mskData1.Size = New System.Drawing.Size(105, 22)
		Me.mskData1.TabIndex = 0
		Me.mskData1.Text = "asdasds"
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.TriUnderOff
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2023, 12, 5, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 19)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(81, 15)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = "Data di stampa"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(64, 51)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(25, 17)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "al :"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'StatusBar1
		'
		Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
		Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 445)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(390, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 6
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "Data di stampa"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmLibroGiornale
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(390, 467)
		Me.Controls.Add(Me.FrameBrogliaccio)
		Me.Controls.Add(Me.cmdPrimaNota)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLibroGiornale"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Conferma"
		Me.FrameBrogliaccio.ResumeLayout(False)
		Me.FrameBrogliaccio.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
