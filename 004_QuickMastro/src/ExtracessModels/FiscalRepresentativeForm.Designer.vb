Namespace ExtracessModels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FiscalRepresentativeForm
	Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	Public Sub New()
		MyBase.New()
		'Chiamata richiesta da Progettazione Windows Form.
		InitializeComponent()
	End Sub
	'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer
	Public HintToolTip As System.Windows.Forms.ToolTip
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
	Public WithEvents _Label8_13 As System.Windows.Forms.Label
	Public WithEvents _Label8_14 As System.Windows.Forms.Label
	Public WithEvents _Label8_15 As System.Windows.Forms.Label
	Public WithEvents _Label8_16 As System.Windows.Forms.Label
	Public WithEvents Label51 As System.Windows.Forms.Label
	Public WithEvents _Label8_17 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla nell'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FiscalRepresentativeForm))
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.txt_RappFisc_Nome = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_Cognome = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_Denominaz = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_CodId = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_CodPaese = New mrTextbox.mrTextbox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.txt_StabOrg_Nazione = New mrTextbox.mrTextbox()
        Me.txt_StabOrg_Prov = New mrTextbox.mrTextbox()
        Me.txt_StabOrg_Comune = New mrTextbox.mrTextbox()
        Me.txt_StabOrg_CAP = New mrTextbox.mrTextbox()
        Me.txt_StabOrg_NumCivico = New mrTextbox.mrTextbox()
        Me.txt_StabOrg_Indirizzo = New mrTextbox.mrTextbox()
        Me._Label8_13 = New System.Windows.Forms.Label()
        Me._Label8_14 = New System.Windows.Forms.Label()
        Me._Label8_15 = New System.Windows.Forms.Label()
        Me._Label8_16 = New System.Windows.Forms.Label()
        Me._Label8_17 = New System.Windows.Forms.Label()
        Me.Label8 = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.cmdChiudi = New CButtonLib.CButton()
        Me.Frame7.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label51
        '
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(264, 70)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(81, 13)
        Me.Label51.TabIndex = 14
        Me.Label51.Text = "Codice Comune"
        Me.HintToolTip.SetToolTip(Me.Label51, "Industria Stampato Cartaceo - Allegati - Intermediario (facoltativo)")
        '
        'Frame7
        '
        Me.Frame7.Controls.Add(Me.txt_RappFisc_Nome)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_Cognome)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_Denominaz)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_CodId)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_CodPaese)
        Me.Frame7.Controls.Add(Me.Label14)
        Me.Frame7.Controls.Add(Me.Label15)
        Me.Frame7.Controls.Add(Me.Label16)
        Me.Frame7.Controls.Add(Me.Label17)
        Me.Frame7.Controls.Add(Me.Label18)
        Me.Frame7.ForeColor = System.Drawing.Color.Black
        Me.Frame7.Location = New System.Drawing.Point(14, 135)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(513, 153)
        Me.Frame7.TabIndex = 19
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Dati del dichiarante della presente dichiarazione"
        '
        'txt_RappFisc_Nome
        '
        Me.txt_RappFisc_Nome.AllowNegative = False
        Me.txt_RappFisc_Nome.AutoTab = False
        Me.txt_RappFisc_Nome.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_Nome.BP = False
        Me.txt_RappFisc_Nome.CMcopy = "C&opia"
        Me.txt_RappFisc_Nome.CMcut = "&Taglia"
        Me.txt_RappFisc_Nome.CMdel = "&Elimina"
        Me.txt_RappFisc_Nome.CMpaste = "&Incolla"
        Me.txt_RappFisc_Nome.CtlEnabled = True
        Me.txt_RappFisc_Nome.DecimalPlaces = 0
        Me.txt_RappFisc_Nome.DecimalSign = ","
        Me.txt_RappFisc_Nome.ErrorBeep = False
        Me.txt_RappFisc_Nome.Flash = False
        Me.txt_RappFisc_Nome.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_RappFisc_Nome.IsTextToBeSelected = False
        Me.txt_RappFisc_Nome.Location = New System.Drawing.Point(259, 126)
        Me.txt_RappFisc_Nome.MaxLength = 50
        Me.txt_RappFisc_Nome.MaxNumber = CType(0, Long)
        Me.txt_RappFisc_Nome.MinNumber = CType(0, Long)
        Me.txt_RappFisc_Nome.mrAlignment = 0
        Me.txt_RappFisc_Nome.mrAppearance = 0
        Me.txt_RappFisc_Nome.mrBorderStyle = 2
        Me.txt_RappFisc_Nome.mrTextType = 0
        Me.txt_RappFisc_Nome.Name = "txt_RappFisc_Nome"
        Me.txt_RappFisc_Nome.NegativeAllowed = False
        Me.txt_RappFisc_Nome.Range = False
        Me.txt_RappFisc_Nome.RangeMax = 0R
        Me.txt_RappFisc_Nome.RangeMin = 0R
        Me.txt_RappFisc_Nome.ShortcutsEnabled = False
        Me.txt_RappFisc_Nome.Size = New System.Drawing.Size(237, 21)
        Me.txt_RappFisc_Nome.TabIndex = 29
        Me.txt_RappFisc_Nome.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_RappFisc_Nome.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_RappFisc_Nome.WhatType = 0
        '
        'txt_RappFisc_Cognome
        '
        Me.txt_RappFisc_Cognome.AllowNegative = False
        Me.txt_RappFisc_Cognome.AutoTab = False
        Me.txt_RappFisc_Cognome.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_Cognome.BP = False
        Me.txt_RappFisc_Cognome.CMcopy = "C&opia"
        Me.txt_RappFisc_Cognome.CMcut = "&Taglia"
        Me.txt_RappFisc_Cognome.CMdel = "&Elimina"
        Me.txt_RappFisc_Cognome.CMpaste = "&Incolla"
        Me.txt_RappFisc_Cognome.CtlEnabled = True
        Me.txt_RappFisc_Cognome.DecimalPlaces = 0
        Me.txt_RappFisc_Cognome.DecimalSign = ","
        Me.txt_RappFisc_Cognome.ErrorBeep = False
        Me.txt_RappFisc_Cognome.Flash = False
        Me.txt_RappFisc_Cognome.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_RappFisc_Cognome.IsTextToBeSelected = False
        Me.txt_RappFisc_Cognome.Location = New System.Drawing.Point(11, 126)
        Me.txt_RappFisc_Cognome.MaxLength = 50
        Me.txt_RappFisc_Cognome.MaxNumber = CType(0, Long)
        Me.txt_RappFisc_Cognome.MinNumber = CType(0, Long)
        Me.txt_RappFisc_Cognome.mrAlignment = 0
        Me.txt_RappFisc_Cognome.mrAppearance = 0
        Me.txt_RappFisc_Cognome.mrBorderStyle = 2
        Me.txt_RappFisc_Cognome.mrTextType = 0
        Me.txt_RappFisc_Cognome.Name = "txt_RappFisc_Cognome"
        Me.txt_RappFisc_Cognome.NegativeAllowed = False
        Me.txt_RappFisc_Cognome.Range = False
        Me.txt_RappFisc_Cognome.RangeMax = 0R
        Me.txt_RappFisc_Cognome.RangeMin = 0R
        Me.txt_RappFisc_Cognome.ShortcutsEnabled = False
        Me.txt_RappFisc_Cognome.Size = New System.Drawing.Size(238, 21)
        Me.txt_RappFisc_Cognome.TabIndex = 28
        Me.txt_RappFisc_Cognome.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_RappFisc_Cognome.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_RappFisc_Cognome.WhatType = 0
        '
        'txt_RappFisc_Denominaz
        '
        Me.txt_RappFisc_Denominaz.AllowNegative = False
        Me.txt_RappFisc_Denominaz.AutoTab = False
        Me.txt_RappFisc_Denominaz.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_Denominaz.BP = False
        Me.txt_RappFisc_Denominaz.CMcopy = "C&opia"
        Me.txt_RappFisc_Denominaz.CMcut = "&Taglia"
        Me.txt_RappFisc_Denominaz.CMdel = "&Elimina"
        Me.txt_RappFisc_Denominaz.CMpaste = "&Incolla"
        Me.txt_RappFisc_Denominaz.CtlEnabled = True
        Me.txt_RappFisc_Denominaz.DecimalPlaces = 0
        Me.txt_RappFisc_Denominaz.DecimalSign = ","
        Me.txt_RappFisc_Denominaz.ErrorBeep = False
        Me.txt_RappFisc_Denominaz.Flash = False
        Me.txt_RappFisc_Denominaz.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_RappFisc_Denominaz.IsTextToBeSelected = False
        Me.txt_RappFisc_Denominaz.Location = New System.Drawing.Point(11, 84)
        Me.txt_RappFisc_Denominaz.MaxLength = 50
        Me.txt_RappFisc_Denominaz.MaxNumber = CType(0, Long)
        Me.txt_RappFisc_Denominaz.MinNumber = CType(0, Long)
        Me.txt_RappFisc_Denominaz.mrAlignment = 0
        Me.txt_RappFisc_Denominaz.mrAppearance = 0
        Me.txt_RappFisc_Denominaz.mrBorderStyle = 2
        Me.txt_RappFisc_Denominaz.mrTextType = 0
        Me.txt_RappFisc_Denominaz.Name = "txt_RappFisc_Denominaz"
        Me.txt_RappFisc_Denominaz.NegativeAllowed = False
        Me.txt_RappFisc_Denominaz.Range = False
        Me.txt_RappFisc_Denominaz.RangeMax = 0R
        Me.txt_RappFisc_Denominaz.RangeMin = 0R
        Me.txt_RappFisc_Denominaz.ShortcutsEnabled = False
        Me.txt_RappFisc_Denominaz.Size = New System.Drawing.Size(319, 21)
        Me.txt_RappFisc_Denominaz.TabIndex = 27
        Me.txt_RappFisc_Denominaz.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_RappFisc_Denominaz.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_RappFisc_Denominaz.WhatType = 0
        '
        'txt_RappFisc_CodId
        '
        Me.txt_RappFisc_CodId.AllowNegative = False
        Me.txt_RappFisc_CodId.AutoTab = False
        Me.txt_RappFisc_CodId.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_CodId.BP = False
        Me.txt_RappFisc_CodId.CMcopy = "C&opia"
        Me.txt_RappFisc_CodId.CMcut = "&Taglia"
        Me.txt_RappFisc_CodId.CMdel = "&Elimina"
        Me.txt_RappFisc_CodId.CMpaste = "&Incolla"
        Me.txt_RappFisc_CodId.CtlEnabled = True
        Me.txt_RappFisc_CodId.DecimalPlaces = 0
        Me.txt_RappFisc_CodId.DecimalSign = ","
        Me.txt_RappFisc_CodId.ErrorBeep = False
        Me.txt_RappFisc_CodId.Flash = False
        Me.txt_RappFisc_CodId.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_RappFisc_CodId.IsTextToBeSelected = False
        Me.txt_RappFisc_CodId.Location = New System.Drawing.Point(99, 40)
        Me.txt_RappFisc_CodId.MaxLength = 16
        Me.txt_RappFisc_CodId.MaxNumber = CType(0, Long)
        Me.txt_RappFisc_CodId.MinNumber = CType(0, Long)
        Me.txt_RappFisc_CodId.mrAlignment = 0
        Me.txt_RappFisc_CodId.mrAppearance = 0
        Me.txt_RappFisc_CodId.mrBorderStyle = 2
        Me.txt_RappFisc_CodId.mrTextType = 0
        Me.txt_RappFisc_CodId.Name = "txt_RappFisc_CodId"
        Me.txt_RappFisc_CodId.NegativeAllowed = False
        Me.txt_RappFisc_CodId.Range = False
        Me.txt_RappFisc_CodId.RangeMax = 0R
        Me.txt_RappFisc_CodId.RangeMin = 0R
        Me.txt_RappFisc_CodId.ShortcutsEnabled = False
        Me.txt_RappFisc_CodId.Size = New System.Drawing.Size(165, 21)
        Me.txt_RappFisc_CodId.TabIndex = 26
        Me.txt_RappFisc_CodId.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_RappFisc_CodId.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_RappFisc_CodId.WhatType = 0
        '
        'txt_RappFisc_CodPaese
        '
        Me.txt_RappFisc_CodPaese.AllowNegative = False
        Me.txt_RappFisc_CodPaese.AutoTab = False
        Me.txt_RappFisc_CodPaese.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_CodPaese.BP = False
        Me.txt_RappFisc_CodPaese.CMcopy = "C&opia"
        Me.txt_RappFisc_CodPaese.CMcut = "&Taglia"
        Me.txt_RappFisc_CodPaese.CMdel = "&Elimina"
        Me.txt_RappFisc_CodPaese.CMpaste = "&Incolla"
        Me.txt_RappFisc_CodPaese.CtlEnabled = True
        Me.txt_RappFisc_CodPaese.DecimalPlaces = 0
        Me.txt_RappFisc_CodPaese.DecimalSign = ","
        Me.txt_RappFisc_CodPaese.ErrorBeep = False
        Me.txt_RappFisc_CodPaese.Flash = False
        Me.txt_RappFisc_CodPaese.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_RappFisc_CodPaese.IsTextToBeSelected = False
        Me.txt_RappFisc_CodPaese.Location = New System.Drawing.Point(29, 40)
        Me.txt_RappFisc_CodPaese.MaxLength = 2
        Me.txt_RappFisc_CodPaese.MaxNumber = CType(0, Long)
        Me.txt_RappFisc_CodPaese.MinNumber = CType(0, Long)
        Me.txt_RappFisc_CodPaese.mrAlignment = 0
        Me.txt_RappFisc_CodPaese.mrAppearance = 0
        Me.txt_RappFisc_CodPaese.mrBorderStyle = 2
        Me.txt_RappFisc_CodPaese.mrTextType = 0
        Me.txt_RappFisc_CodPaese.Name = "txt_RappFisc_CodPaese"
        Me.txt_RappFisc_CodPaese.NegativeAllowed = False
        Me.txt_RappFisc_CodPaese.Range = False
        Me.txt_RappFisc_CodPaese.RangeMax = 0R
        Me.txt_RappFisc_CodPaese.RangeMin = 0R
        Me.txt_RappFisc_CodPaese.ShortcutsEnabled = False
        Me.txt_RappFisc_CodPaese.Size = New System.Drawing.Size(37, 21)
        Me.txt_RappFisc_CodPaese.TabIndex = 25
        Me.txt_RappFisc_CodPaese.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_RappFisc_CodPaese.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_RappFisc_CodPaese.WhatType = 0
        '
        'Label14
        '
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(8, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(81, 17)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Cod. Paese"
        '
        'Label15
        '
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(96, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(177, 17)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Codice fiscale o identificativo fiscale estero"
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(8, 109)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(241, 14)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Cognome"
        '
        'Label17
        '
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(256, 109)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(137, 14)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "Nome"
        '
        'Label18
        '
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(8, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(473, 14)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Denominazione"
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.txt_StabOrg_Nazione)
        Me.Frame4.Controls.Add(Me.txt_StabOrg_Prov)
        Me.Frame4.Controls.Add(Me.txt_StabOrg_Comune)
        Me.Frame4.Controls.Add(Me.txt_StabOrg_CAP)
        Me.Frame4.Controls.Add(Me.txt_StabOrg_NumCivico)
        Me.Frame4.Controls.Add(Me.txt_StabOrg_Indirizzo)
        Me.Frame4.Controls.Add(Me._Label8_13)
        Me.Frame4.Controls.Add(Me._Label8_14)
        Me.Frame4.Controls.Add(Me._Label8_15)
        Me.Frame4.Controls.Add(Me._Label8_16)
        Me.Frame4.Controls.Add(Me.Label51)
        Me.Frame4.Controls.Add(Me._Label8_17)
        Me.Frame4.ForeColor = System.Drawing.Color.Black
        Me.Frame4.Location = New System.Drawing.Point(14, 15)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(513, 113)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Stabile Dell'organizzazione"
        '
        'txt_StabOrg_Nazione
        '
        Me.txt_StabOrg_Nazione.AllowNegative = False
        Me.txt_StabOrg_Nazione.AutoTab = False
        Me.txt_StabOrg_Nazione.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Nazione.BP = False
        Me.txt_StabOrg_Nazione.CMcopy = "C&opia"
        Me.txt_StabOrg_Nazione.CMcut = "&Taglia"
        Me.txt_StabOrg_Nazione.CMdel = "&Elimina"
        Me.txt_StabOrg_Nazione.CMpaste = "&Incolla"
        Me.txt_StabOrg_Nazione.CtlEnabled = True
        Me.txt_StabOrg_Nazione.DecimalPlaces = 0
        Me.txt_StabOrg_Nazione.DecimalSign = ","
        Me.txt_StabOrg_Nazione.ErrorBeep = False
        Me.txt_StabOrg_Nazione.Flash = False
        Me.txt_StabOrg_Nazione.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_StabOrg_Nazione.IsTextToBeSelected = False
        Me.txt_StabOrg_Nazione.Location = New System.Drawing.Point(355, 85)
        Me.txt_StabOrg_Nazione.MaxLength = 2
        Me.txt_StabOrg_Nazione.MaxNumber = CType(0, Long)
        Me.txt_StabOrg_Nazione.MinNumber = CType(0, Long)
        Me.txt_StabOrg_Nazione.mrAlignment = 0
        Me.txt_StabOrg_Nazione.mrAppearance = 0
        Me.txt_StabOrg_Nazione.mrBorderStyle = 2
        Me.txt_StabOrg_Nazione.mrTextType = 0
        Me.txt_StabOrg_Nazione.Name = "txt_StabOrg_Nazione"
        Me.txt_StabOrg_Nazione.NegativeAllowed = False
        Me.txt_StabOrg_Nazione.Range = False
        Me.txt_StabOrg_Nazione.RangeMax = 0R
        Me.txt_StabOrg_Nazione.RangeMin = 0R
        Me.txt_StabOrg_Nazione.ShortcutsEnabled = False
        Me.txt_StabOrg_Nazione.Size = New System.Drawing.Size(38, 21)
        Me.txt_StabOrg_Nazione.TabIndex = 24
        Me.txt_StabOrg_Nazione.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_StabOrg_Nazione.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_StabOrg_Nazione.WhatType = 0
        '
        'txt_StabOrg_Prov
        '
        Me.txt_StabOrg_Prov.AllowNegative = False
        Me.txt_StabOrg_Prov.AutoTab = False
        Me.txt_StabOrg_Prov.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Prov.BP = False
        Me.txt_StabOrg_Prov.CMcopy = "C&opia"
        Me.txt_StabOrg_Prov.CMcut = "&Taglia"
        Me.txt_StabOrg_Prov.CMdel = "&Elimina"
        Me.txt_StabOrg_Prov.CMpaste = "&Incolla"
        Me.txt_StabOrg_Prov.CtlEnabled = True
        Me.txt_StabOrg_Prov.DecimalPlaces = 0
        Me.txt_StabOrg_Prov.DecimalSign = ","
        Me.txt_StabOrg_Prov.ErrorBeep = False
        Me.txt_StabOrg_Prov.Flash = False
        Me.txt_StabOrg_Prov.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_StabOrg_Prov.IsTextToBeSelected = False
        Me.txt_StabOrg_Prov.Location = New System.Drawing.Point(267, 85)
        Me.txt_StabOrg_Prov.MaxLength = 2
        Me.txt_StabOrg_Prov.MaxNumber = CType(0, Long)
        Me.txt_StabOrg_Prov.MinNumber = CType(0, Long)
        Me.txt_StabOrg_Prov.mrAlignment = 0
        Me.txt_StabOrg_Prov.mrAppearance = 0
        Me.txt_StabOrg_Prov.mrBorderStyle = 2
        Me.txt_StabOrg_Prov.mrTextType = 0
        Me.txt_StabOrg_Prov.Name = "txt_StabOrg_Prov"
        Me.txt_StabOrg_Prov.NegativeAllowed = False
        Me.txt_StabOrg_Prov.Range = False
        Me.txt_StabOrg_Prov.RangeMax = 0R
        Me.txt_StabOrg_Prov.RangeMin = 0R
        Me.txt_StabOrg_Prov.ShortcutsEnabled = False
        Me.txt_StabOrg_Prov.Size = New System.Drawing.Size(42, 21)
        Me.txt_StabOrg_Prov.TabIndex = 23
        Me.txt_StabOrg_Prov.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_StabOrg_Prov.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_StabOrg_Prov.WhatType = 0
        '
        'txt_StabOrg_Comune
        '
        Me.txt_StabOrg_Comune.AllowNegative = False
        Me.txt_StabOrg_Comune.AutoTab = False
        Me.txt_StabOrg_Comune.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Comune.BP = False
        Me.txt_StabOrg_Comune.CMcopy = "C&opia"
        Me.txt_StabOrg_Comune.CMcut = "&Taglia"
        Me.txt_StabOrg_Comune.CMdel = "&Elimina"
        Me.txt_StabOrg_Comune.CMpaste = "&Incolla"
        Me.txt_StabOrg_Comune.CtlEnabled = True
        Me.txt_StabOrg_Comune.DecimalPlaces = 0
        Me.txt_StabOrg_Comune.DecimalSign = ","
        Me.txt_StabOrg_Comune.ErrorBeep = False
        Me.txt_StabOrg_Comune.Flash = False
        Me.txt_StabOrg_Comune.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_StabOrg_Comune.IsTextToBeSelected = False
        Me.txt_StabOrg_Comune.Location = New System.Drawing.Point(11, 85)
        Me.txt_StabOrg_Comune.MaxLength = 50
        Me.txt_StabOrg_Comune.MaxNumber = CType(0, Long)
        Me.txt_StabOrg_Comune.MinNumber = CType(0, Long)
        Me.txt_StabOrg_Comune.mrAlignment = 0
        Me.txt_StabOrg_Comune.mrAppearance = 0
        Me.txt_StabOrg_Comune.mrBorderStyle = 2
        Me.txt_StabOrg_Comune.mrTextType = 0
        Me.txt_StabOrg_Comune.Name = "txt_StabOrg_Comune"
        Me.txt_StabOrg_Comune.NegativeAllowed = False
        Me.txt_StabOrg_Comune.Range = False
        Me.txt_StabOrg_Comune.RangeMax = 0R
        Me.txt_StabOrg_Comune.RangeMin = 0R
        Me.txt_StabOrg_Comune.ShortcutsEnabled = False
        Me.txt_StabOrg_Comune.Size = New System.Drawing.Size(238, 21)
        Me.txt_StabOrg_Comune.TabIndex = 22
        Me.txt_StabOrg_Comune.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_StabOrg_Comune.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_StabOrg_Comune.WhatType = 0
        '
        'txt_StabOrg_CAP
        '
        Me.txt_StabOrg_CAP.AllowNegative = False
        Me.txt_StabOrg_CAP.AutoTab = False
        Me.txt_StabOrg_CAP.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_CAP.BP = False
        Me.txt_StabOrg_CAP.CMcopy = "C&opia"
        Me.txt_StabOrg_CAP.CMcut = "&Taglia"
        Me.txt_StabOrg_CAP.CMdel = "&Elimina"
        Me.txt_StabOrg_CAP.CMpaste = "&Incolla"
        Me.txt_StabOrg_CAP.CtlEnabled = True
        Me.txt_StabOrg_CAP.DecimalPlaces = 0
        Me.txt_StabOrg_CAP.DecimalSign = ","
        Me.txt_StabOrg_CAP.ErrorBeep = False
        Me.txt_StabOrg_CAP.Flash = False
        Me.txt_StabOrg_CAP.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_StabOrg_CAP.IsTextToBeSelected = False
        Me.txt_StabOrg_CAP.Location = New System.Drawing.Point(376, 39)
        Me.txt_StabOrg_CAP.MaxLength = 5
        Me.txt_StabOrg_CAP.MaxNumber = CType(0, Long)
        Me.txt_StabOrg_CAP.MinNumber = CType(0, Long)
        Me.txt_StabOrg_CAP.mrAlignment = 0
        Me.txt_StabOrg_CAP.mrAppearance = 0
        Me.txt_StabOrg_CAP.mrBorderStyle = 2
        Me.txt_StabOrg_CAP.mrTextType = 0
        Me.txt_StabOrg_CAP.Name = "txt_StabOrg_CAP"
        Me.txt_StabOrg_CAP.NegativeAllowed = False
        Me.txt_StabOrg_CAP.Range = False
        Me.txt_StabOrg_CAP.RangeMax = 0R
        Me.txt_StabOrg_CAP.RangeMin = 0R
        Me.txt_StabOrg_CAP.ShortcutsEnabled = False
        Me.txt_StabOrg_CAP.Size = New System.Drawing.Size(57, 21)
        Me.txt_StabOrg_CAP.TabIndex = 21
        Me.txt_StabOrg_CAP.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_StabOrg_CAP.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_StabOrg_CAP.WhatType = 0
        '
        'txt_StabOrg_NumCivico
        '
        Me.txt_StabOrg_NumCivico.AllowNegative = False
        Me.txt_StabOrg_NumCivico.AutoTab = False
        Me.txt_StabOrg_NumCivico.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_NumCivico.BP = False
        Me.txt_StabOrg_NumCivico.CMcopy = "C&opia"
        Me.txt_StabOrg_NumCivico.CMcut = "&Taglia"
        Me.txt_StabOrg_NumCivico.CMdel = "&Elimina"
        Me.txt_StabOrg_NumCivico.CMpaste = "&Incolla"
        Me.txt_StabOrg_NumCivico.CtlEnabled = True
        Me.txt_StabOrg_NumCivico.DecimalPlaces = 0
        Me.txt_StabOrg_NumCivico.DecimalSign = ","
        Me.txt_StabOrg_NumCivico.ErrorBeep = False
        Me.txt_StabOrg_NumCivico.Flash = False
        Me.txt_StabOrg_NumCivico.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_StabOrg_NumCivico.IsTextToBeSelected = False
        Me.txt_StabOrg_NumCivico.Location = New System.Drawing.Point(267, 39)
        Me.txt_StabOrg_NumCivico.MaxLength = 10
        Me.txt_StabOrg_NumCivico.MaxNumber = CType(0, Long)
        Me.txt_StabOrg_NumCivico.MinNumber = CType(0, Long)
        Me.txt_StabOrg_NumCivico.mrAlignment = 0
        Me.txt_StabOrg_NumCivico.mrAppearance = 0
        Me.txt_StabOrg_NumCivico.mrBorderStyle = 2
        Me.txt_StabOrg_NumCivico.mrTextType = 0
        Me.txt_StabOrg_NumCivico.Name = "txt_StabOrg_NumCivico"
        Me.txt_StabOrg_NumCivico.NegativeAllowed = False
        Me.txt_StabOrg_NumCivico.Range = False
        Me.txt_StabOrg_NumCivico.RangeMax = 0R
        Me.txt_StabOrg_NumCivico.RangeMin = 0R
        Me.txt_StabOrg_NumCivico.ShortcutsEnabled = False
        Me.txt_StabOrg_NumCivico.Size = New System.Drawing.Size(78, 21)
        Me.txt_StabOrg_NumCivico.TabIndex = 20
        Me.txt_StabOrg_NumCivico.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_StabOrg_NumCivico.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_StabOrg_NumCivico.WhatType = 0
        '
        'txt_StabOrg_Indirizzo
        '
        Me.txt_StabOrg_Indirizzo.AllowNegative = False
        Me.txt_StabOrg_Indirizzo.AutoTab = False
        Me.txt_StabOrg_Indirizzo.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Indirizzo.BP = False
        Me.txt_StabOrg_Indirizzo.CMcopy = "C&opia"
        Me.txt_StabOrg_Indirizzo.CMcut = "&Taglia"
        Me.txt_StabOrg_Indirizzo.CMdel = "&Elimina"
        Me.txt_StabOrg_Indirizzo.CMpaste = "&Incolla"
        Me.txt_StabOrg_Indirizzo.CtlEnabled = True
        Me.txt_StabOrg_Indirizzo.DecimalPlaces = 0
        Me.txt_StabOrg_Indirizzo.DecimalSign = ","
        Me.txt_StabOrg_Indirizzo.ErrorBeep = False
        Me.txt_StabOrg_Indirizzo.Flash = False
        Me.txt_StabOrg_Indirizzo.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_StabOrg_Indirizzo.IsTextToBeSelected = False
        Me.txt_StabOrg_Indirizzo.Location = New System.Drawing.Point(11, 39)
        Me.txt_StabOrg_Indirizzo.MaxLength = 50
        Me.txt_StabOrg_Indirizzo.MaxNumber = CType(0, Long)
        Me.txt_StabOrg_Indirizzo.MinNumber = CType(0, Long)
        Me.txt_StabOrg_Indirizzo.mrAlignment = 0
        Me.txt_StabOrg_Indirizzo.mrAppearance = 0
        Me.txt_StabOrg_Indirizzo.mrBorderStyle = 2
        Me.txt_StabOrg_Indirizzo.mrTextType = 0
        Me.txt_StabOrg_Indirizzo.Name = "txt_StabOrg_Indirizzo"
        Me.txt_StabOrg_Indirizzo.NegativeAllowed = False
        Me.txt_StabOrg_Indirizzo.Range = False
        Me.txt_StabOrg_Indirizzo.RangeMax = 0R
        Me.txt_StabOrg_Indirizzo.RangeMin = 0R
        Me.txt_StabOrg_Indirizzo.ShortcutsEnabled = False
        Me.txt_StabOrg_Indirizzo.Size = New System.Drawing.Size(238, 21)
        Me.txt_StabOrg_Indirizzo.TabIndex = 19
        Me.txt_StabOrg_Indirizzo.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_StabOrg_Indirizzo.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_StabOrg_Indirizzo.WhatType = 0
        '
        '_Label8_13
        '
        Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_13.ForeColor = System.Drawing.Color.Black
        Me.Label8.SetOrAppend(Me._Label8_13, CType(13, Short))
        Me._Label8_13.Location = New System.Drawing.Point(373, 24)
        Me._Label8_13.Name = "_Label8_13"
        Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_13.Size = New System.Drawing.Size(57, 17)
        Me._Label8_13.TabIndex = 18
        Me._Label8_13.Text = "C.A.P."
        '
        '_Label8_14
        '
        Me._Label8_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_14.ForeColor = System.Drawing.Color.Black
        Me.Label8.SetOrAppend(Me._Label8_14, CType(14, Short))
        Me._Label8_14.Location = New System.Drawing.Point(11, 70)
        Me._Label8_14.Name = "_Label8_14"
        Me._Label8_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_14.Size = New System.Drawing.Size(193, 13)
        Me._Label8_14.TabIndex = 17
        Me._Label8_14.Text = "Comune"
        '
        '_Label8_15
        '
        Me._Label8_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_15.ForeColor = System.Drawing.Color.Black
        Me.Label8.SetOrAppend(Me._Label8_15, CType(15, Short))
        Me._Label8_15.Location = New System.Drawing.Point(11, 24)
        Me._Label8_15.Name = "_Label8_15"
        Me._Label8_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_15.Size = New System.Drawing.Size(193, 17)
        Me._Label8_15.TabIndex = 16
        Me._Label8_15.Text = "Indirizzo"
        '
        '_Label8_16
        '
        Me._Label8_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_16.ForeColor = System.Drawing.Color.Black
        Me.Label8.SetOrAppend(Me._Label8_16, CType(16, Short))
        Me._Label8_16.Location = New System.Drawing.Point(264, 24)
        Me._Label8_16.Name = "_Label8_16"
        Me._Label8_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_16.Size = New System.Drawing.Size(81, 17)
        Me._Label8_16.TabIndex = 15
        Me._Label8_16.Text = "Num. civico"
        '
        '_Label8_17
        '
        Me._Label8_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_17.ForeColor = System.Drawing.Color.Black
        Me.Label8.SetOrAppend(Me._Label8_17, CType(17, Short))
        Me._Label8_17.Location = New System.Drawing.Point(352, 70)
        Me._Label8_17.Name = "_Label8_17"
        Me._Label8_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_17.Size = New System.Drawing.Size(81, 13)
        Me._Label8_17.TabIndex = 13
        Me._Label8_17.Text = "Prov. stato"
        '
        'cmdChiudi
        '
        Me.cmdChiudi.BorderColor = System.Drawing.Color.Gray
        Me.cmdChiudi.ColorFillSolid = System.Drawing.Color.White
        Me.cmdChiudi.Corners.All = CType(3, Short)
        Me.cmdChiudi.Corners.LowerLeft = CType(3, Short)
        Me.cmdChiudi.Corners.LowerRight = CType(3, Short)
        Me.cmdChiudi.Corners.UpperLeft = CType(3, Short)
        Me.cmdChiudi.Corners.UpperRight = CType(3, Short)
        Me.cmdChiudi.DesignerSelected = False
        Me.cmdChiudi.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdChiudi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChiudi.ForeColor = System.Drawing.Color.Black
        Me.cmdChiudi.Image = CType(resources.GetObject("cmdChiudi.Image"), System.Drawing.Image)
        Me.cmdChiudi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdChiudi.ImageIndex = 0
        Me.cmdChiudi.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdChiudi.Location = New System.Drawing.Point(544, 20)
        Me.cmdChiudi.Name = "cmdChiudi"
        Me.cmdChiudi.Size = New System.Drawing.Size(57, 50)
        Me.cmdChiudi.TabIndex = 223
        Me.cmdChiudi.Text = "&Chiudi"
        Me.cmdChiudi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdChiudi.TextShadow = System.Drawing.Color.White
        Me.cmdChiudi.TextShadowShow = False
        '
        'FiscalRepresentativeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(613, 320)
        Me.Controls.Add(Me.cmdChiudi)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FiscalRepresentativeForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rappresentante fiscale non residente UE"
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
    Friend WithEvents cmdChiudi As CButtonLib.CButton
    Friend WithEvents txt_RappFisc_Nome As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_Cognome As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_Denominaz As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_CodId As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_CodPaese As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Nazione As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Prov As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Comune As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_CAP As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_NumCivico As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Indirizzo As mrTextbox.mrTextbox
#End Region
End Class
End Namespace
