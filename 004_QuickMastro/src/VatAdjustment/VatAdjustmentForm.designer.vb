Namespace VatAdjustment
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VatAdjustmentForm
#Region "Windows Form Designer generated code "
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
	Public WithEvents txtRettifica As mrTextbox.mrTextbox
	Public WithEvents txtInteressi As mrTextbox.mrTextbox
	Public WithEvents txtCompensazioni As mrTextbox.mrTextbox
    Public WithEvents txtIntRavv As mrTextbox.mrTextbox
    Public WithEvents txtIVACredDeb As mrTextbox.mrTextbox
    Public WithEvents txtIntTrim As mrTextbox.mrTextbox
    Public WithEvents txtIVAVersata As mrTextbox.mrTextbox
    Public WithEvents txtDataPagamento As mrTextbox.mrTextbox
    Public WithEvents txtCredDebMat As mrTextbox.mrTextbox
    Public WithEvents txtAccontoIVA As mrTextbox.mrTextbox
    Public WithEvents txtDataAcconto As mrTextbox.mrTextbox
    Public WithEvents txtIVAPERIODO As mrTextbox.mrTextbox
    Public WithEvents txtBanca As mrTextbox.mrTextbox
    Public WithEvents txtDipendenza As mrTextbox.mrTextbox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblTITOLO As System.Windows.Forms.Label
    Public WithEvents lblIVAPERIODO As System.Windows.Forms.Label
    Public WithEvents lblDataAcc As System.Windows.Forms.Label
    Public WithEvents lblAcconto As System.Windows.Forms.Label
    Public WithEvents lblCredIVAMaturato As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblIVAVersata As System.Windows.Forms.Label
    Public WithEvents lblIntTrim As System.Windows.Forms.Label
    Public WithEvents lblIVACredDebito As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.Panel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatAdjustmentForm))
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame = New System.Windows.Forms.GroupBox()
        Me.txtVersamentiAUTOUE = New mrTextbox.mrTextbox()
        Me.txtCreditiImposta = New mrTextbox.mrTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRettifica = New mrTextbox.mrTextbox()
        Me.txtInteressi = New mrTextbox.mrTextbox()
        Me.txtCompensazioni = New mrTextbox.mrTextbox()
        Me.txtIntRavv = New mrTextbox.mrTextbox()
        Me.txtIVACredDeb = New mrTextbox.mrTextbox()
        Me.txtIntTrim = New mrTextbox.mrTextbox()
        Me.txtIVAVersata = New mrTextbox.mrTextbox()
        Me.txtDataPagamento = New mrTextbox.mrTextbox()
        Me.txtCredDebMat = New mrTextbox.mrTextbox()
        Me.txtAccontoIVA = New mrTextbox.mrTextbox()
        Me.txtDataAcconto = New mrTextbox.mrTextbox()
        Me.txtIVAPERIODO = New mrTextbox.mrTextbox()
        Me.txtBanca = New mrTextbox.mrTextbox()
        Me.txtDipendenza = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTITOLO = New System.Windows.Forms.Label()
        Me.lblIVAPERIODO = New System.Windows.Forms.Label()
        Me.lblDataAcc = New System.Windows.Forms.Label()
        Me.lblAcconto = New System.Windows.Forms.Label()
        Me.lblCredIVAMaturato = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblIVAVersata = New System.Windows.Forms.Label()
        Me.lblIntTrim = New System.Windows.Forms.Label()
        Me.lblIVACredDebito = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.Panel()
        Me.Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(446, 462)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(87, 40)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Annulla"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCancel, "Annulla")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(557, 462)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(91, 40)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdOK, "Conferma")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame
        '
        Me.Frame.BackColor = System.Drawing.Color.Transparent
        Me.Frame.Controls.Add(Me.txtVersamentiAUTOUE)
        Me.Frame.Controls.Add(Me.txtCreditiImposta)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.Label10)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.cmdCancel)
        Me.Frame.Controls.Add(Me.cmdOK)
        Me.Frame.Controls.Add(Me.txtRettifica)
        Me.Frame.Controls.Add(Me.txtInteressi)
        Me.Frame.Controls.Add(Me.txtCompensazioni)
        Me.Frame.Controls.Add(Me.txtIntRavv)
        Me.Frame.Controls.Add(Me.txtIVACredDeb)
        Me.Frame.Controls.Add(Me.txtIntTrim)
        Me.Frame.Controls.Add(Me.txtIVAVersata)
        Me.Frame.Controls.Add(Me.txtDataPagamento)
        Me.Frame.Controls.Add(Me.txtCredDebMat)
        Me.Frame.Controls.Add(Me.txtAccontoIVA)
        Me.Frame.Controls.Add(Me.txtDataAcconto)
        Me.Frame.Controls.Add(Me.txtIVAPERIODO)
        Me.Frame.Controls.Add(Me.txtBanca)
        Me.Frame.Controls.Add(Me.txtDipendenza)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.lblTITOLO)
        Me.Frame.Controls.Add(Me.lblIVAPERIODO)
        Me.Frame.Controls.Add(Me.lblDataAcc)
        Me.Frame.Controls.Add(Me.lblAcconto)
        Me.Frame.Controls.Add(Me.lblCredIVAMaturato)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.lblIVAVersata)
        Me.Frame.Controls.Add(Me.lblIntTrim)
        Me.Frame.Controls.Add(Me.lblIVACredDebito)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame.Location = New System.Drawing.Point(0, 0)
        Me.Frame.Name = "Frame"
        Me.Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame.Size = New System.Drawing.Size(666, 524)
        Me.Frame.TabIndex = 16
        Me.Frame.TabStop = False
        '
        'txtVersamentiAUTOUE
        '
        Me.txtVersamentiAUTOUE.AllowNegative = False
        Me.txtVersamentiAUTOUE.AutoTab = False
        Me.txtVersamentiAUTOUE.BorderColor = System.Drawing.Color.Black
        Me.txtVersamentiAUTOUE.BP = False
        Me.txtVersamentiAUTOUE.CMcopy = "Copia"
        Me.txtVersamentiAUTOUE.CMcut = "Taglia"
        Me.txtVersamentiAUTOUE.CMdel = "Cancella"
        Me.txtVersamentiAUTOUE.CMpaste = "Incolla"
        Me.txtVersamentiAUTOUE.CtlEnabled = True
        Me.txtVersamentiAUTOUE.DecimalPlaces = 0
        Me.txtVersamentiAUTOUE.DecimalSign = ","
        Me.txtVersamentiAUTOUE.ErrorBeep = False
        Me.txtVersamentiAUTOUE.Flash = False
        Me.txtVersamentiAUTOUE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersamentiAUTOUE.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtVersamentiAUTOUE.IsTextToBeSelected = False
        Me.txtVersamentiAUTOUE.Location = New System.Drawing.Point(233, 367)
        Me.txtVersamentiAUTOUE.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtVersamentiAUTOUE.MaxLength = 50
        Me.txtVersamentiAUTOUE.MaxNumber = CType(0, Long)
        Me.txtVersamentiAUTOUE.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtVersamentiAUTOUE.MinNumber = CType(0, Long)
        Me.txtVersamentiAUTOUE.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtVersamentiAUTOUE.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtVersamentiAUTOUE.mrBorderStyle = 2
        Me.txtVersamentiAUTOUE.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtVersamentiAUTOUE.Name = "txtVersamentiAUTOUE"
        Me.txtVersamentiAUTOUE.NegativeAllowed = False
        Me.txtVersamentiAUTOUE.NumericEmptyIsNotZero = False
        Me.txtVersamentiAUTOUE.Range = False
        Me.txtVersamentiAUTOUE.RangeMax = 0R
        Me.txtVersamentiAUTOUE.RangeMin = 0R
        Me.txtVersamentiAUTOUE.ShortcutsEnabled = False
        Me.txtVersamentiAUTOUE.ShowCalendar = False
        Me.txtVersamentiAUTOUE.Size = New System.Drawing.Size(121, 22)
        Me.txtVersamentiAUTOUE.TabIndex = 9
        Me.txtVersamentiAUTOUE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVersamentiAUTOUE.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtVersamentiAUTOUE.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtVersamentiAUTOUE.ValidCharaters = ""
        Me.txtVersamentiAUTOUE.Value = New Date(2024, 7, 10, 17, 6, 37, 939)
        Me.txtVersamentiAUTOUE.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtCreditiImposta
        '
        Me.txtCreditiImposta.AllowNegative = False
        Me.txtCreditiImposta.AutoTab = False
        Me.txtCreditiImposta.BorderColor = System.Drawing.Color.Black
        Me.txtCreditiImposta.BP = False
        Me.txtCreditiImposta.CMcopy = "Copia"
        Me.txtCreditiImposta.CMcut = "Taglia"
        Me.txtCreditiImposta.CMdel = "Cancella"
        Me.txtCreditiImposta.CMpaste = "Incolla"
        Me.txtCreditiImposta.CtlEnabled = True
        Me.txtCreditiImposta.DecimalPlaces = 0
        Me.txtCreditiImposta.DecimalSign = ","
        Me.txtCreditiImposta.ErrorBeep = False
        Me.txtCreditiImposta.Flash = False
        Me.txtCreditiImposta.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCreditiImposta.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtCreditiImposta.IsTextToBeSelected = False
        Me.txtCreditiImposta.Location = New System.Drawing.Point(557, 176)
        Me.txtCreditiImposta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCreditiImposta.MaxLength = 50
        Me.txtCreditiImposta.MaxNumber = CType(0, Long)
        Me.txtCreditiImposta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCreditiImposta.MinNumber = CType(0, Long)
        Me.txtCreditiImposta.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtCreditiImposta.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtCreditiImposta.mrBorderStyle = 2
        Me.txtCreditiImposta.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtCreditiImposta.Name = "txtCreditiImposta"
        Me.txtCreditiImposta.NegativeAllowed = False
        Me.txtCreditiImposta.NumericEmptyIsNotZero = False
        Me.txtCreditiImposta.Range = False
        Me.txtCreditiImposta.RangeMax = 0R
        Me.txtCreditiImposta.RangeMin = 0R
        Me.txtCreditiImposta.ShortcutsEnabled = False
        Me.txtCreditiImposta.ShowCalendar = False
        Me.txtCreditiImposta.Size = New System.Drawing.Size(97, 22)
        Me.txtCreditiImposta.TabIndex = 38
        Me.txtCreditiImposta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCreditiImposta.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtCreditiImposta.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtCreditiImposta.ValidCharaters = ""
        Me.txtCreditiImposta.Value = New Date(2024, 7, 10, 17, 6, 37, 945)
        Me.txtCreditiImposta.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(359, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(191, 17)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Saldo IVA del periodo versata:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(32, 375)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(188, 17)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Versamenti auto UE:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(383, 343)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(4)
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(257, 73)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "ATTENZIONE : Questo programma non è assolutamente adatto al soggetto con più com" &
    "petenze"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtRettifica
        '
        Me.txtRettifica.AllowNegative = False
        Me.txtRettifica.AutoTab = False
        Me.txtRettifica.BorderColor = System.Drawing.Color.Black
        Me.txtRettifica.BP = False
        Me.txtRettifica.CMcopy = "Copia"
        Me.txtRettifica.CMcut = "Taglia"
        Me.txtRettifica.CMdel = "Cancella"
        Me.txtRettifica.CMpaste = "Incolla"
        Me.txtRettifica.CtlEnabled = True
        Me.txtRettifica.DecimalPlaces = 0
        Me.txtRettifica.DecimalSign = ","
        Me.txtRettifica.ErrorBeep = False
        Me.txtRettifica.Flash = False
        Me.txtRettifica.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRettifica.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtRettifica.IsTextToBeSelected = False
        Me.txtRettifica.Location = New System.Drawing.Point(256, 104)
        Me.txtRettifica.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRettifica.MaxLength = 50
        Me.txtRettifica.MaxNumber = CType(0, Long)
        Me.txtRettifica.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRettifica.MinNumber = CType(0, Long)
        Me.txtRettifica.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtRettifica.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtRettifica.mrBorderStyle = 2
        Me.txtRettifica.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtRettifica.Name = "txtRettifica"
        Me.txtRettifica.NegativeAllowed = False
        Me.txtRettifica.NumericEmptyIsNotZero = False
        Me.txtRettifica.Range = False
        Me.txtRettifica.RangeMax = 0R
        Me.txtRettifica.RangeMin = 0R
        Me.txtRettifica.ShortcutsEnabled = False
        Me.txtRettifica.ShowCalendar = False
        Me.txtRettifica.Size = New System.Drawing.Size(97, 22)
        Me.txtRettifica.TabIndex = 1
        Me.txtRettifica.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRettifica.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtRettifica.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtRettifica.ValidCharaters = ""
        Me.txtRettifica.Value = New Date(2024, 7, 10, 17, 6, 37, 957)
        Me.txtRettifica.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtInteressi
        '
        Me.txtInteressi.AllowNegative = False
        Me.txtInteressi.AutoTab = False
        Me.txtInteressi.BorderColor = System.Drawing.Color.Black
        Me.txtInteressi.BP = False
        Me.txtInteressi.CMcopy = "Copia"
        Me.txtInteressi.CMcut = "Taglia"
        Me.txtInteressi.CMdel = "Cancella"
        Me.txtInteressi.CMpaste = "Incolla"
        Me.txtInteressi.CtlEnabled = True
        Me.txtInteressi.DecimalPlaces = 0
        Me.txtInteressi.DecimalSign = ","
        Me.txtInteressi.ErrorBeep = False
        Me.txtInteressi.Flash = False
        Me.txtInteressi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInteressi.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtInteressi.IsTextToBeSelected = False
        Me.txtInteressi.Location = New System.Drawing.Point(256, 128)
        Me.txtInteressi.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtInteressi.MaxLength = 50
        Me.txtInteressi.MaxNumber = CType(0, Long)
        Me.txtInteressi.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtInteressi.MinNumber = CType(0, Long)
        Me.txtInteressi.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtInteressi.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtInteressi.mrBorderStyle = 2
        Me.txtInteressi.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtInteressi.Name = "txtInteressi"
        Me.txtInteressi.NegativeAllowed = False
        Me.txtInteressi.NumericEmptyIsNotZero = False
        Me.txtInteressi.Range = False
        Me.txtInteressi.RangeMax = 0R
        Me.txtInteressi.RangeMin = 0R
        Me.txtInteressi.ShortcutsEnabled = False
        Me.txtInteressi.ShowCalendar = False
        Me.txtInteressi.Size = New System.Drawing.Size(97, 22)
        Me.txtInteressi.TabIndex = 2
        Me.txtInteressi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInteressi.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtInteressi.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtInteressi.ValidCharaters = ""
        Me.txtInteressi.Value = New Date(2024, 7, 10, 17, 6, 37, 962)
        Me.txtInteressi.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtCompensazioni
        '
        Me.txtCompensazioni.AllowNegative = False
        Me.txtCompensazioni.AutoTab = False
        Me.txtCompensazioni.BorderColor = System.Drawing.Color.Black
        Me.txtCompensazioni.BP = False
        Me.txtCompensazioni.CMcopy = "Copia"
        Me.txtCompensazioni.CMcut = "Taglia"
        Me.txtCompensazioni.CMdel = "Cancella"
        Me.txtCompensazioni.CMpaste = "Incolla"
        Me.txtCompensazioni.CtlEnabled = True
        Me.txtCompensazioni.DecimalPlaces = 0
        Me.txtCompensazioni.DecimalSign = ","
        Me.txtCompensazioni.ErrorBeep = False
        Me.txtCompensazioni.Flash = False
        Me.txtCompensazioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompensazioni.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtCompensazioni.IsTextToBeSelected = False
        Me.txtCompensazioni.Location = New System.Drawing.Point(256, 152)
        Me.txtCompensazioni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCompensazioni.MaxLength = 50
        Me.txtCompensazioni.MaxNumber = CType(0, Long)
        Me.txtCompensazioni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCompensazioni.MinNumber = CType(0, Long)
        Me.txtCompensazioni.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtCompensazioni.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtCompensazioni.mrBorderStyle = 2
        Me.txtCompensazioni.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtCompensazioni.Name = "txtCompensazioni"
        Me.txtCompensazioni.NegativeAllowed = False
        Me.txtCompensazioni.NumericEmptyIsNotZero = False
        Me.txtCompensazioni.Range = False
        Me.txtCompensazioni.RangeMax = 0R
        Me.txtCompensazioni.RangeMin = 0R
        Me.txtCompensazioni.ShortcutsEnabled = False
        Me.txtCompensazioni.ShowCalendar = False
        Me.txtCompensazioni.Size = New System.Drawing.Size(97, 22)
        Me.txtCompensazioni.TabIndex = 3
        Me.txtCompensazioni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCompensazioni.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtCompensazioni.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtCompensazioni.ValidCharaters = ""
        Me.txtCompensazioni.Value = New Date(2024, 7, 10, 17, 6, 37, 968)
        Me.txtCompensazioni.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtIntRavv
        '
        Me.txtIntRavv.AllowNegative = False
        Me.txtIntRavv.AutoTab = False
        Me.txtIntRavv.BorderColor = System.Drawing.Color.Black
        Me.txtIntRavv.BP = False
        Me.txtIntRavv.CMcopy = "Copia"
        Me.txtIntRavv.CMcut = "Taglia"
        Me.txtIntRavv.CMdel = "Cancella"
        Me.txtIntRavv.CMpaste = "Incolla"
        Me.txtIntRavv.CtlEnabled = True
        Me.txtIntRavv.DecimalPlaces = 0
        Me.txtIntRavv.DecimalSign = ","
        Me.txtIntRavv.ErrorBeep = False
        Me.txtIntRavv.Flash = False
        Me.txtIntRavv.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntRavv.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtIntRavv.IsTextToBeSelected = False
        Me.txtIntRavv.Location = New System.Drawing.Point(256, 176)
        Me.txtIntRavv.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIntRavv.MaxLength = 50
        Me.txtIntRavv.MaxNumber = CType(0, Long)
        Me.txtIntRavv.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIntRavv.MinNumber = CType(0, Long)
        Me.txtIntRavv.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtIntRavv.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtIntRavv.mrBorderStyle = 2
        Me.txtIntRavv.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtIntRavv.Name = "txtIntRavv"
        Me.txtIntRavv.NegativeAllowed = False
        Me.txtIntRavv.NumericEmptyIsNotZero = False
        Me.txtIntRavv.Range = False
        Me.txtIntRavv.RangeMax = 0R
        Me.txtIntRavv.RangeMin = 0R
        Me.txtIntRavv.ShortcutsEnabled = False
        Me.txtIntRavv.ShowCalendar = False
        Me.txtIntRavv.Size = New System.Drawing.Size(97, 22)
        Me.txtIntRavv.TabIndex = 4
        Me.txtIntRavv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIntRavv.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtIntRavv.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtIntRavv.ValidCharaters = ""
        Me.txtIntRavv.Value = New Date(2024, 7, 10, 17, 6, 37, 973)
        Me.txtIntRavv.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtIVACredDeb
        '
        Me.txtIVACredDeb.AllowNegative = False
        Me.txtIVACredDeb.AutoTab = False
        Me.txtIVACredDeb.BorderColor = System.Drawing.Color.Black
        Me.txtIVACredDeb.BP = False
        Me.txtIVACredDeb.CMcopy = "Copia"
        Me.txtIVACredDeb.CMcut = "Taglia"
        Me.txtIVACredDeb.CMdel = "Cancella"
        Me.txtIVACredDeb.CMpaste = "Incolla"
        Me.txtIVACredDeb.CtlEnabled = True
        Me.txtIVACredDeb.DecimalPlaces = 0
        Me.txtIVACredDeb.DecimalSign = ","
        Me.txtIVACredDeb.ErrorBeep = False
        Me.txtIVACredDeb.Flash = False
        Me.txtIVACredDeb.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIVACredDeb.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtIVACredDeb.IsTextToBeSelected = False
        Me.txtIVACredDeb.Location = New System.Drawing.Point(232, 224)
        Me.txtIVACredDeb.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIVACredDeb.MaxLength = 50
        Me.txtIVACredDeb.MaxNumber = CType(0, Long)
        Me.txtIVACredDeb.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIVACredDeb.MinNumber = CType(0, Long)
        Me.txtIVACredDeb.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtIVACredDeb.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtIVACredDeb.mrBorderStyle = 2
        Me.txtIVACredDeb.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtIVACredDeb.Name = "txtIVACredDeb"
        Me.txtIVACredDeb.NegativeAllowed = False
        Me.txtIVACredDeb.NumericEmptyIsNotZero = False
        Me.txtIVACredDeb.Range = False
        Me.txtIVACredDeb.RangeMax = 0R
        Me.txtIVACredDeb.RangeMin = 0R
        Me.txtIVACredDeb.ShortcutsEnabled = False
        Me.txtIVACredDeb.ShowCalendar = False
        Me.txtIVACredDeb.Size = New System.Drawing.Size(121, 22)
        Me.txtIVACredDeb.TabIndex = 5
        Me.txtIVACredDeb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIVACredDeb.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtIVACredDeb.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtIVACredDeb.ValidCharaters = ""
        Me.txtIVACredDeb.Value = New Date(2024, 7, 10, 17, 6, 37, 978)
        Me.txtIVACredDeb.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtIntTrim
        '
        Me.txtIntTrim.AllowNegative = False
        Me.txtIntTrim.AutoTab = False
        Me.txtIntTrim.BorderColor = System.Drawing.Color.Black
        Me.txtIntTrim.BP = False
        Me.txtIntTrim.CMcopy = "Copia"
        Me.txtIntTrim.CMcut = "Taglia"
        Me.txtIntTrim.CMdel = "Cancella"
        Me.txtIntTrim.CMpaste = "Incolla"
        Me.txtIntTrim.CtlEnabled = True
        Me.txtIntTrim.DecimalPlaces = 0
        Me.txtIntTrim.DecimalSign = ","
        Me.txtIntTrim.ErrorBeep = False
        Me.txtIntTrim.Flash = False
        Me.txtIntTrim.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntTrim.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtIntTrim.IsTextToBeSelected = False
        Me.txtIntTrim.Location = New System.Drawing.Point(256, 280)
        Me.txtIntTrim.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIntTrim.MaxLength = 50
        Me.txtIntTrim.MaxNumber = CType(0, Long)
        Me.txtIntTrim.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIntTrim.MinNumber = CType(0, Long)
        Me.txtIntTrim.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtIntTrim.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtIntTrim.mrBorderStyle = 2
        Me.txtIntTrim.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtIntTrim.Name = "txtIntTrim"
        Me.txtIntTrim.NegativeAllowed = False
        Me.txtIntTrim.NumericEmptyIsNotZero = False
        Me.txtIntTrim.Range = False
        Me.txtIntTrim.RangeMax = 0R
        Me.txtIntTrim.RangeMin = 0R
        Me.txtIntTrim.ShortcutsEnabled = False
        Me.txtIntTrim.ShowCalendar = False
        Me.txtIntTrim.Size = New System.Drawing.Size(97, 22)
        Me.txtIntTrim.TabIndex = 7
        Me.txtIntTrim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIntTrim.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtIntTrim.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtIntTrim.ValidCharaters = ""
        Me.txtIntTrim.Value = New Date(2024, 7, 10, 17, 6, 37, 983)
        Me.txtIntTrim.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtIVAVersata
        '
        Me.txtIVAVersata.AllowNegative = False
        Me.txtIVAVersata.AutoTab = False
        Me.txtIVAVersata.BorderColor = System.Drawing.Color.Black
        Me.txtIVAVersata.BP = False
        Me.txtIVAVersata.CMcopy = "Copia"
        Me.txtIVAVersata.CMcut = "Taglia"
        Me.txtIVAVersata.CMdel = "Cancella"
        Me.txtIVAVersata.CMpaste = "Incolla"
        Me.txtIVAVersata.CtlEnabled = True
        Me.txtIVAVersata.DecimalPlaces = 0
        Me.txtIVAVersata.DecimalSign = ","
        Me.txtIVAVersata.ErrorBeep = False
        Me.txtIVAVersata.Flash = False
        Me.txtIVAVersata.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIVAVersata.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtIVAVersata.IsTextToBeSelected = False
        Me.txtIVAVersata.Location = New System.Drawing.Point(233, 392)
        Me.txtIVAVersata.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIVAVersata.MaxLength = 50
        Me.txtIVAVersata.MaxNumber = CType(0, Long)
        Me.txtIVAVersata.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIVAVersata.MinNumber = CType(0, Long)
        Me.txtIVAVersata.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtIVAVersata.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtIVAVersata.mrBorderStyle = 2
        Me.txtIVAVersata.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtIVAVersata.Name = "txtIVAVersata"
        Me.txtIVAVersata.NegativeAllowed = False
        Me.txtIVAVersata.NumericEmptyIsNotZero = False
        Me.txtIVAVersata.Range = False
        Me.txtIVAVersata.RangeMax = 0R
        Me.txtIVAVersata.RangeMin = 0R
        Me.txtIVAVersata.ShortcutsEnabled = False
        Me.txtIVAVersata.ShowCalendar = False
        Me.txtIVAVersata.Size = New System.Drawing.Size(121, 22)
        Me.txtIVAVersata.TabIndex = 10
        Me.txtIVAVersata.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIVAVersata.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtIVAVersata.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtIVAVersata.ValidCharaters = ""
        Me.txtIVAVersata.Value = New Date(2024, 7, 10, 17, 6, 37, 989)
        Me.txtIVAVersata.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtDataPagamento
        '
        Me.txtDataPagamento.AllowNegative = False
        Me.txtDataPagamento.AutoTab = False
        Me.txtDataPagamento.BorderColor = System.Drawing.Color.Black
        Me.txtDataPagamento.BP = True
        Me.txtDataPagamento.CMcopy = "Copia"
        Me.txtDataPagamento.CMcut = "Taglia"
        Me.txtDataPagamento.CMdel = "Cancella"
        Me.txtDataPagamento.CMpaste = "Incolla"
        Me.txtDataPagamento.CtlEnabled = True
        Me.txtDataPagamento.DecimalPlaces = 0
        Me.txtDataPagamento.DecimalSign = ","
        Me.txtDataPagamento.ErrorBeep = True
        Me.txtDataPagamento.Flash = False
        Me.txtDataPagamento.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataPagamento.InputType = Global.mrTextbox.mrTextbox._IType.Data
        Me.txtDataPagamento.IsTextToBeSelected = False
        Me.txtDataPagamento.Location = New System.Drawing.Point(256, 433)
        Me.txtDataPagamento.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataPagamento.MaxLength = 10
        Me.txtDataPagamento.MaxNumber = CType(0, Long)
        Me.txtDataPagamento.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataPagamento.MinNumber = CType(0, Long)
        Me.txtDataPagamento.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtDataPagamento.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtDataPagamento.mrBorderStyle = 2
        Me.txtDataPagamento.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoData
        Me.txtDataPagamento.Name = "txtDataPagamento"
        Me.txtDataPagamento.NegativeAllowed = False
        Me.txtDataPagamento.NumericEmptyIsNotZero = False
        Me.txtDataPagamento.Range = False
        Me.txtDataPagamento.RangeMax = 0R
        Me.txtDataPagamento.RangeMin = 0R
        Me.txtDataPagamento.ShortcutsEnabled = False
        Me.txtDataPagamento.ShowCalendar = True
        Me.txtDataPagamento.Size = New System.Drawing.Size(96, 22)
        Me.txtDataPagamento.TabIndex = 11
        Me.txtDataPagamento.Text = "  /  /    "
        Me.txtDataPagamento.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtDataPagamento.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtDataPagamento.ValidCharaters = ""
        Me.txtDataPagamento.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
        Me.txtDataPagamento.WhatType = Global.mrTextbox.mrTextbox._TextType.DATA
        '
        'txtCredDebMat
        '
        Me.txtCredDebMat.AllowNegative = False
        Me.txtCredDebMat.AutoTab = False
        Me.txtCredDebMat.BorderColor = System.Drawing.Color.Black
        Me.txtCredDebMat.BP = False
        Me.txtCredDebMat.CMcopy = "Copia"
        Me.txtCredDebMat.CMcut = "Taglia"
        Me.txtCredDebMat.CMdel = "Cancella"
        Me.txtCredDebMat.CMpaste = "Incolla"
        Me.txtCredDebMat.CtlEnabled = True
        Me.txtCredDebMat.DecimalPlaces = 0
        Me.txtCredDebMat.DecimalSign = ","
        Me.txtCredDebMat.ErrorBeep = False
        Me.txtCredDebMat.Flash = False
        Me.txtCredDebMat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCredDebMat.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtCredDebMat.IsTextToBeSelected = False
        Me.txtCredDebMat.Location = New System.Drawing.Point(233, 343)
        Me.txtCredDebMat.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCredDebMat.MaxLength = 50
        Me.txtCredDebMat.MaxNumber = CType(0, Long)
        Me.txtCredDebMat.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCredDebMat.MinNumber = CType(0, Long)
        Me.txtCredDebMat.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtCredDebMat.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtCredDebMat.mrBorderStyle = 2
        Me.txtCredDebMat.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtCredDebMat.Name = "txtCredDebMat"
        Me.txtCredDebMat.NegativeAllowed = False
        Me.txtCredDebMat.NumericEmptyIsNotZero = False
        Me.txtCredDebMat.Range = False
        Me.txtCredDebMat.RangeMax = 0R
        Me.txtCredDebMat.RangeMin = 0R
        Me.txtCredDebMat.ShortcutsEnabled = False
        Me.txtCredDebMat.ShowCalendar = False
        Me.txtCredDebMat.Size = New System.Drawing.Size(121, 22)
        Me.txtCredDebMat.TabIndex = 8
        Me.txtCredDebMat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCredDebMat.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtCredDebMat.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtCredDebMat.ValidCharaters = ""
        Me.txtCredDebMat.Value = New Date(2024, 7, 10, 17, 6, 37, 998)
        Me.txtCredDebMat.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtAccontoIVA
        '
        Me.txtAccontoIVA.AllowNegative = False
        Me.txtAccontoIVA.AutoTab = False
        Me.txtAccontoIVA.BorderColor = System.Drawing.Color.Black
        Me.txtAccontoIVA.BP = False
        Me.txtAccontoIVA.CMcopy = "Copia"
        Me.txtAccontoIVA.CMcut = "Taglia"
        Me.txtAccontoIVA.CMdel = "Cancella"
        Me.txtAccontoIVA.CMpaste = "Incolla"
        Me.txtAccontoIVA.CtlEnabled = True
        Me.txtAccontoIVA.DecimalPlaces = 0
        Me.txtAccontoIVA.DecimalSign = ","
        Me.txtAccontoIVA.ErrorBeep = False
        Me.txtAccontoIVA.Flash = False
        Me.txtAccontoIVA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccontoIVA.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtAccontoIVA.IsTextToBeSelected = False
        Me.txtAccontoIVA.Location = New System.Drawing.Point(512, 240)
        Me.txtAccontoIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAccontoIVA.MaxLength = 50
        Me.txtAccontoIVA.MaxNumber = CType(0, Long)
        Me.txtAccontoIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAccontoIVA.MinNumber = CType(0, Long)
        Me.txtAccontoIVA.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtAccontoIVA.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtAccontoIVA.mrBorderStyle = 2
        Me.txtAccontoIVA.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtAccontoIVA.Name = "txtAccontoIVA"
        Me.txtAccontoIVA.NegativeAllowed = False
        Me.txtAccontoIVA.NumericEmptyIsNotZero = False
        Me.txtAccontoIVA.Range = False
        Me.txtAccontoIVA.RangeMax = 0R
        Me.txtAccontoIVA.RangeMin = 0R
        Me.txtAccontoIVA.ShortcutsEnabled = False
        Me.txtAccontoIVA.ShowCalendar = False
        Me.txtAccontoIVA.Size = New System.Drawing.Size(105, 22)
        Me.txtAccontoIVA.TabIndex = 6
        Me.txtAccontoIVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAccontoIVA.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtAccontoIVA.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtAccontoIVA.ValidCharaters = ""
        Me.txtAccontoIVA.Value = New Date(2024, 7, 10, 17, 6, 38, 3)
        Me.txtAccontoIVA.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtDataAcconto
        '
        Me.txtDataAcconto.AllowNegative = False
        Me.txtDataAcconto.AutoTab = False
        Me.txtDataAcconto.BorderColor = System.Drawing.Color.Black
        Me.txtDataAcconto.BP = True
        Me.txtDataAcconto.CMcopy = "Copia"
        Me.txtDataAcconto.CMcut = "Taglia"
        Me.txtDataAcconto.CMdel = "Cancella"
        Me.txtDataAcconto.CMpaste = "Incolla"
        Me.txtDataAcconto.CtlEnabled = True
        Me.txtDataAcconto.DecimalPlaces = 0
        Me.txtDataAcconto.DecimalSign = ","
        Me.txtDataAcconto.ErrorBeep = True
        Me.txtDataAcconto.Flash = False
        Me.txtDataAcconto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataAcconto.InputType = Global.mrTextbox.mrTextbox._IType.Data
        Me.txtDataAcconto.IsTextToBeSelected = False
        Me.txtDataAcconto.Location = New System.Drawing.Point(512, 216)
        Me.txtDataAcconto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataAcconto.MaxLength = 10
        Me.txtDataAcconto.MaxNumber = CType(0, Long)
        Me.txtDataAcconto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataAcconto.MinNumber = CType(0, Long)
        Me.txtDataAcconto.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtDataAcconto.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtDataAcconto.mrBorderStyle = 2
        Me.txtDataAcconto.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoData
        Me.txtDataAcconto.Name = "txtDataAcconto"
        Me.txtDataAcconto.NegativeAllowed = False
        Me.txtDataAcconto.NumericEmptyIsNotZero = False
        Me.txtDataAcconto.Range = False
        Me.txtDataAcconto.RangeMax = 0R
        Me.txtDataAcconto.RangeMin = 0R
        Me.txtDataAcconto.ShortcutsEnabled = False
        Me.txtDataAcconto.ShowCalendar = True
        Me.txtDataAcconto.Size = New System.Drawing.Size(98, 22)
        Me.txtDataAcconto.TabIndex = 6
        Me.txtDataAcconto.Text = "  /  /    "
        Me.txtDataAcconto.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtDataAcconto.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtDataAcconto.ValidCharaters = ""
        Me.txtDataAcconto.Value = New Date(2022, 11, 29, 0, 0, 0, 0)
        Me.txtDataAcconto.WhatType = Global.mrTextbox.mrTextbox._TextType.DATA
        '
        'txtIVAPERIODO
        '
        Me.txtIVAPERIODO.AllowNegative = False
        Me.txtIVAPERIODO.AutoTab = False
        Me.txtIVAPERIODO.BorderColor = System.Drawing.Color.Black
        Me.txtIVAPERIODO.BP = False
        Me.txtIVAPERIODO.CMcopy = "Copia"
        Me.txtIVAPERIODO.CMcut = "Taglia"
        Me.txtIVAPERIODO.CMdel = "Cancella"
        Me.txtIVAPERIODO.CMpaste = "Incolla"
        Me.txtIVAPERIODO.CtlEnabled = True
        Me.txtIVAPERIODO.DecimalPlaces = 0
        Me.txtIVAPERIODO.DecimalSign = ","
        Me.txtIVAPERIODO.ErrorBeep = False
        Me.txtIVAPERIODO.Flash = False
        Me.txtIVAPERIODO.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIVAPERIODO.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtIVAPERIODO.IsTextToBeSelected = False
        Me.txtIVAPERIODO.Location = New System.Drawing.Point(232, 64)
        Me.txtIVAPERIODO.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIVAPERIODO.MaxLength = 50
        Me.txtIVAPERIODO.MaxNumber = CType(0, Long)
        Me.txtIVAPERIODO.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIVAPERIODO.MinNumber = CType(0, Long)
        Me.txtIVAPERIODO.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtIVAPERIODO.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtIVAPERIODO.mrBorderStyle = 2
        Me.txtIVAPERIODO.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtIVAPERIODO.Name = "txtIVAPERIODO"
        Me.txtIVAPERIODO.NegativeAllowed = False
        Me.txtIVAPERIODO.NumericEmptyIsNotZero = False
        Me.txtIVAPERIODO.Range = False
        Me.txtIVAPERIODO.RangeMax = 0R
        Me.txtIVAPERIODO.RangeMin = 0R
        Me.txtIVAPERIODO.ShortcutsEnabled = False
        Me.txtIVAPERIODO.ShowCalendar = False
        Me.txtIVAPERIODO.Size = New System.Drawing.Size(121, 22)
        Me.txtIVAPERIODO.TabIndex = 0
        Me.txtIVAPERIODO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIVAPERIODO.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtIVAPERIODO.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtIVAPERIODO.ValidCharaters = ""
        Me.txtIVAPERIODO.Value = New Date(2024, 7, 10, 17, 6, 38, 24)
        Me.txtIVAPERIODO.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtBanca
        '
        Me.txtBanca.AllowNegative = False
        Me.txtBanca.AutoTab = False
        Me.txtBanca.BorderColor = System.Drawing.Color.Black
        Me.txtBanca.BP = False
        Me.txtBanca.CMcopy = "Copia"
        Me.txtBanca.CMcut = "Taglia"
        Me.txtBanca.CMdel = "Cancella"
        Me.txtBanca.CMpaste = "Incolla"
        Me.txtBanca.CtlEnabled = True
        Me.txtBanca.DecimalPlaces = 0
        Me.txtBanca.DecimalSign = ","
        Me.txtBanca.ErrorBeep = False
        Me.txtBanca.Flash = False
        Me.txtBanca.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBanca.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtBanca.IsTextToBeSelected = False
        Me.txtBanca.Location = New System.Drawing.Point(256, 457)
        Me.txtBanca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtBanca.MaxLength = 50
        Me.txtBanca.MaxNumber = CType(0, Long)
        Me.txtBanca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtBanca.MinNumber = CType(0, Long)
        Me.txtBanca.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtBanca.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtBanca.mrBorderStyle = 2
        Me.txtBanca.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtBanca.Name = "txtBanca"
        Me.txtBanca.NegativeAllowed = False
        Me.txtBanca.NumericEmptyIsNotZero = False
        Me.txtBanca.Range = False
        Me.txtBanca.RangeMax = 0R
        Me.txtBanca.RangeMin = 0R
        Me.txtBanca.ShortcutsEnabled = False
        Me.txtBanca.ShowCalendar = False
        Me.txtBanca.Size = New System.Drawing.Size(97, 22)
        Me.txtBanca.TabIndex = 12
        Me.txtBanca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBanca.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtBanca.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtBanca.ValidCharaters = ""
        Me.txtBanca.Value = New Date(2024, 7, 10, 17, 6, 38, 28)
        Me.txtBanca.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'txtDipendenza
        '
        Me.txtDipendenza.AllowNegative = False
        Me.txtDipendenza.AutoTab = False
        Me.txtDipendenza.BorderColor = System.Drawing.Color.Black
        Me.txtDipendenza.BP = False
        Me.txtDipendenza.CMcopy = "Copia"
        Me.txtDipendenza.CMcut = "Taglia"
        Me.txtDipendenza.CMdel = "Cancella"
        Me.txtDipendenza.CMpaste = "Incolla"
        Me.txtDipendenza.CtlEnabled = True
        Me.txtDipendenza.DecimalPlaces = 0
        Me.txtDipendenza.DecimalSign = ","
        Me.txtDipendenza.ErrorBeep = False
        Me.txtDipendenza.Flash = False
        Me.txtDipendenza.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDipendenza.InputType = Global.mrTextbox.mrTextbox._IType.Numero
        Me.txtDipendenza.IsTextToBeSelected = False
        Me.txtDipendenza.Location = New System.Drawing.Point(256, 481)
        Me.txtDipendenza.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDipendenza.MaxLength = 50
        Me.txtDipendenza.MaxNumber = CType(0, Long)
        Me.txtDipendenza.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDipendenza.MinNumber = CType(0, Long)
        Me.txtDipendenza.mrAlignment = Global.mrTextbox.mrTextbox._AlignType.TextAllineatoASinistra
        Me.txtDipendenza.mrAppearance = Global.mrTextbox.mrTextbox._BorderStyle.SingleBorder3D
        Me.txtDipendenza.mrBorderStyle = 2
        Me.txtDipendenza.mrTextType = Global.mrTextbox.mrTextbox._Type.TestoTutto
        Me.txtDipendenza.Name = "txtDipendenza"
        Me.txtDipendenza.NegativeAllowed = False
        Me.txtDipendenza.NumericEmptyIsNotZero = False
        Me.txtDipendenza.Range = False
        Me.txtDipendenza.RangeMax = 0R
        Me.txtDipendenza.RangeMin = 0R
        Me.txtDipendenza.ShortcutsEnabled = False
        Me.txtDipendenza.ShowCalendar = False
        Me.txtDipendenza.Size = New System.Drawing.Size(97, 22)
        Me.txtDipendenza.TabIndex = 13
        Me.txtDipendenza.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDipendenza.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.rosso
        Me.txtDipendenza.TriPosition = Global.mrTextbox.mrTextbox._TriPos.DestraForm
        Me.txtDipendenza.ValidCharaters = ""
        Me.txtDipendenza.Value = New Date(2024, 7, 10, 17, 6, 38, 32)
        Me.txtDipendenza.WhatType = Global.mrTextbox.mrTextbox._TextType.STRINGA
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(72, 489)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(177, 17)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Dipendenza / Sportello :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(88, 465)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(161, 17)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Assegnata presso :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTITOLO
        '
        Me.lblTITOLO.BackColor = System.Drawing.Color.Transparent
        Me.lblTITOLO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTITOLO.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITOLO.ForeColor = System.Drawing.Color.Black
        Me.lblTITOLO.Location = New System.Drawing.Point(16, 24)
        Me.lblTITOLO.Name = "lblTITOLO"
        Me.lblTITOLO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTITOLO.Size = New System.Drawing.Size(601, 25)
        Me.lblTITOLO.TabIndex = 30
        Me.lblTITOLO.Text = "liquidazione Iva"
        Me.lblTITOLO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIVAPERIODO
        '
        Me.lblIVAPERIODO.BackColor = System.Drawing.Color.Transparent
        Me.lblIVAPERIODO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVAPERIODO.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVAPERIODO.ForeColor = System.Drawing.Color.Black
        Me.lblIVAPERIODO.Location = New System.Drawing.Point(16, 72)
        Me.lblIVAPERIODO.Name = "lblIVAPERIODO"
        Me.lblIVAPERIODO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVAPERIODO.Size = New System.Drawing.Size(209, 17)
        Me.lblIVAPERIODO.TabIndex = 29
        Me.lblIVAPERIODO.Text = "IVA a DEBITO del periodo :"
        Me.lblIVAPERIODO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDataAcc
        '
        Me.lblDataAcc.BackColor = System.Drawing.Color.Transparent
        Me.lblDataAcc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataAcc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAcc.ForeColor = System.Drawing.Color.Black
        Me.lblDataAcc.Location = New System.Drawing.Point(368, 224)
        Me.lblDataAcc.Name = "lblDataAcc"
        Me.lblDataAcc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDataAcc.Size = New System.Drawing.Size(137, 17)
        Me.lblDataAcc.TabIndex = 28
        Me.lblDataAcc.Text = "Data versamento :"
        Me.lblDataAcc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAcconto
        '
        Me.lblAcconto.BackColor = System.Drawing.Color.Transparent
        Me.lblAcconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAcconto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcconto.ForeColor = System.Drawing.Color.Black
        Me.lblAcconto.Location = New System.Drawing.Point(368, 248)
        Me.lblAcconto.Name = "lblAcconto"
        Me.lblAcconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAcconto.Size = New System.Drawing.Size(137, 17)
        Me.lblAcconto.TabIndex = 27
        Me.lblAcconto.Text = "Acconto :"
        Me.lblAcconto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCredIVAMaturato
        '
        Me.lblCredIVAMaturato.BackColor = System.Drawing.Color.Transparent
        Me.lblCredIVAMaturato.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCredIVAMaturato.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCredIVAMaturato.ForeColor = System.Drawing.Color.Black
        Me.lblCredIVAMaturato.Location = New System.Drawing.Point(16, 348)
        Me.lblCredIVAMaturato.Name = "lblCredIVAMaturato"
        Me.lblCredIVAMaturato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCredIVAMaturato.Size = New System.Drawing.Size(209, 17)
        Me.lblCredIVAMaturato.TabIndex = 26
        Me.lblCredIVAMaturato.Text = "Debito/Credito IVA maturato :"
        Me.lblCredIVAMaturato.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(64, 441)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(185, 17)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Data di effettivo pagamento :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIVAVersata
        '
        Me.lblIVAVersata.BackColor = System.Drawing.Color.Transparent
        Me.lblIVAVersata.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVAVersata.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVAVersata.ForeColor = System.Drawing.Color.Black
        Me.lblIVAVersata.Location = New System.Drawing.Point(16, 395)
        Me.lblIVAVersata.Name = "lblIVAVersata"
        Me.lblIVAVersata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVAVersata.Size = New System.Drawing.Size(209, 25)
        Me.lblIVAVersata.TabIndex = 23
        Me.lblIVAVersata.Text = "Acconto IVA versato :"
        Me.lblIVAVersata.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIntTrim
        '
        Me.lblIntTrim.BackColor = System.Drawing.Color.Transparent
        Me.lblIntTrim.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntTrim.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntTrim.ForeColor = System.Drawing.Color.Black
        Me.lblIntTrim.Location = New System.Drawing.Point(32, 288)
        Me.lblIntTrim.Name = "lblIntTrim"
        Me.lblIntTrim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntTrim.Size = New System.Drawing.Size(217, 17)
        Me.lblIntTrim.TabIndex = 22
        Me.lblIntTrim.Text = "Interessi di liquidazione trimes. Mat. :"
        Me.lblIntTrim.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIVACredDebito
        '
        Me.lblIVACredDebito.BackColor = System.Drawing.Color.Transparent
        Me.lblIVACredDebito.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVACredDebito.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVACredDebito.ForeColor = System.Drawing.Color.Black
        Me.lblIVACredDebito.Location = New System.Drawing.Point(16, 232)
        Me.lblIVACredDebito.Name = "lblIVACredDebito"
        Me.lblIVACredDebito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVACredDebito.Size = New System.Drawing.Size(209, 17)
        Me.lblIVACredDebito.TabIndex = 21
        Me.lblIVACredDebito.Text = "Credito/Debito IVA del periodo :"
        Me.lblIVACredDebito.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(233, 17)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Debito/Credito IVA breve trimestrale:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(40, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(209, 17)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Interessi per ravvedimento :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(40, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(209, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Interessi :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(24, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(226, 18)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Rettifica :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 524)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(666, 18)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 25
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = True
        Me._StatusBar1_Panel1.Location = New System.Drawing.Point(0, 0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(200, 100)
        Me._StatusBar1_Panel1.TabIndex = 0
        Me._StatusBar1_Panel1.Text = "_StatusBar1_Panel1"
        '
        'VatAdjustmentForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(666, 542)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VatAdjustmentForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liquidazione IVA"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtVersamentiAUTOUE As mrTextbox.mrTextbox
    Public WithEvents txtCreditiImposta As mrTextbox.mrTextbox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
