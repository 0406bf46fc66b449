Imports Resources2

Namespace TransportDocuments
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CarrierDetailsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmb_DatiVettore_TipoResa As System.Windows.Forms.ComboBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents _Label8_14 As System.Windows.Forms.Label
    Public WithEvents _Label8_15 As System.Windows.Forms.Label
    Public WithEvents _Label8_16 As System.Windows.Forms.Label
    Public WithEvents _Label8_17 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents _Label8_28 As System.Windows.Forms.Label
    Public WithEvents _Label8_30 As System.Windows.Forms.Label
    Public WithEvents _Label8_31 As System.Windows.Forms.Label
    Public WithEvents _Label8_32 As System.Windows.Forms.Label
    Public WithEvents _Label8_33 As System.Windows.Forms.Label
    Public WithEvents _Label8_34 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents _Label8_35 As System.Windows.Forms.Label
    Public WithEvents _Label8_36 As System.Windows.Forms.Label
    Public WithEvents _Label8_37 As System.Windows.Forms.Label
    Public WithEvents _Label8_38 As System.Windows.Forms.Label
    Public WithEvents _Label8_39 As System.Windows.Forms.Label
    Public WithEvents Frame24 As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents cmdChiudi As CButtonLib.CButton
    Friend WithEvents txt_DatiVettore_NazResa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_ProvResa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_ComunResa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_CAPResa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_NumCivResa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_IndiResa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_DataConsegna As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_DataIniTrasp As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_DataRitiro As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_PesoNetto As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_PesoLordo As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_UniMis As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_Descrizione As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_NumColli As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_CausTrasp As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_MezzoTrasporto As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_NumLicGuida As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_Nome As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_Cognome As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_Denominaz As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_CodFiscale As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_CodIdFisc As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVettore_IdPaese As mrTextbox.mrTextbox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CarrierDetailsForm))
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Frame24 = New System.Windows.Forms.GroupBox()
        Me.txt_DatiVettore_NazResa = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_ProvResa = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_ComunResa = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_CAPResa = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_NumCivResa = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_IndiResa = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_DataConsegna = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_DataIniTrasp = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_DataRitiro = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_PesoNetto = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_PesoLordo = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_UniMis = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_Descrizione = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_NumColli = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_CausTrasp = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_MezzoTrasporto = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_NumLicGuida = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_Nome = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_Cognome = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_Denominaz = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_CodFiscale = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_CodIdFisc = New mrTextbox.mrTextbox()
        Me.txt_DatiVettore_IdPaese = New mrTextbox.mrTextbox()
        Me.cmb_DatiVettore_TipoResa = New System.Windows.Forms.ComboBox()
        Me._Label8_13 = New System.Windows.Forms.Label()
        Me._Label8_14 = New System.Windows.Forms.Label()
        Me._Label8_15 = New System.Windows.Forms.Label()
        Me._Label8_16 = New System.Windows.Forms.Label()
        Me._Label8_17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me._Label8_28 = New System.Windows.Forms.Label()
        Me._Label8_30 = New System.Windows.Forms.Label()
        Me._Label8_31 = New System.Windows.Forms.Label()
        Me._Label8_32 = New System.Windows.Forms.Label()
        Me._Label8_33 = New System.Windows.Forms.Label()
        Me._Label8_34 = New System.Windows.Forms.Label()
        Me._Label8_35 = New System.Windows.Forms.Label()
        Me._Label8_36 = New System.Windows.Forms.Label()
        Me._Label8_37 = New System.Windows.Forms.Label()
        Me._Label8_38 = New System.Windows.Forms.Label()
        Me._Label8_39 = New System.Windows.Forms.Label()
        Me.Label8 = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.cmdChiudi = New CButtonLib.CButton()
        Me.Frame24.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label14
        '
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(128, 216)
        Me.Label14.Name = StringTable.GetString2(27446)
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(186, 17)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = StringTable.GetString2(910660)
        Me.HintToolTip.SetToolTip(Me.Label14, StringTable.GetString2(377914))
        '
        'Label53
        '
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(272, 446)
        Me.Label53.Name = StringTable.GetString2(56292)
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(42, 12)
        Me.Label53.TabIndex = 31
        Me.Label53.Text = StringTable.GetString2(184742)
        Me.HintToolTip.SetToolTip(Me.Label53, StringTable.GetString2(377914))
        '
        'Frame24
        '
        Me.Frame24.BackColor = System.Drawing.Color.Silver
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_NazResa)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_ProvResa)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_ComunResa)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_CAPResa)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_NumCivResa)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_IndiResa)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_DataConsegna)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_DataIniTrasp)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_DataRitiro)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_PesoNetto)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_PesoLordo)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_UniMis)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_Descrizione)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_NumColli)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_CausTrasp)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_MezzoTrasporto)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_NumLicGuida)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_Nome)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_Cognome)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_Denominaz)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_CodFiscale)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_CodIdFisc)
        Me.Frame24.Controls.Add(Me.txt_DatiVettore_IdPaese)
        Me.Frame24.Controls.Add(Me.cmb_DatiVettore_TipoResa)
        Me.Frame24.Controls.Add(Me.Label14)
        Me.Frame24.Controls.Add(Me._Label8_13)
        Me.Frame24.Controls.Add(Me._Label8_14)
        Me.Frame24.Controls.Add(Me._Label8_15)
        Me.Frame24.Controls.Add(Me._Label8_16)
        Me.Frame24.Controls.Add(Me._Label8_17)
        Me.Frame24.Controls.Add(Me.Label15)
        Me.Frame24.Controls.Add(Me.Label16)
        Me.Frame24.Controls.Add(Me.Label17)
        Me.Frame24.Controls.Add(Me.Label18)
        Me.Frame24.Controls.Add(Me.Label51)
        Me.Frame24.Controls.Add(Me.Label52)
        Me.Frame24.Controls.Add(Me._Label8_28)
        Me.Frame24.Controls.Add(Me._Label8_30)
        Me.Frame24.Controls.Add(Me._Label8_31)
        Me.Frame24.Controls.Add(Me._Label8_32)
        Me.Frame24.Controls.Add(Me._Label8_33)
        Me.Frame24.Controls.Add(Me._Label8_34)
        Me.Frame24.Controls.Add(Me.Label53)
        Me.Frame24.Controls.Add(Me._Label8_35)
        Me.Frame24.Controls.Add(Me._Label8_36)
        Me.Frame24.Controls.Add(Me._Label8_37)
        Me.Frame24.Controls.Add(Me._Label8_38)
        Me.Frame24.Controls.Add(Me._Label8_39)
        Me.Frame24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame24.Location = New System.Drawing.Point(18, 12)
        Me.Frame24.Name = StringTable.GetString2(910698)
        Me.Frame24.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame24.Size = New System.Drawing.Size(707, 496)
        Me.Frame24.TabIndex = 25
        Me.Frame24.TabStop = False
        Me.Frame24.Text = StringTable.GetString2(642892)
        '
        'txt_DatiVettore_NazResa
        '
        Me.txt_DatiVettore_NazResa.AllowNegative = False
        Me.txt_DatiVettore_NazResa.AutoTab = False
        Me.txt_DatiVettore_NazResa.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_NazResa.BP = False
        Me.txt_DatiVettore_NazResa.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_NazResa.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_NazResa.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_NazResa.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_NazResa.CtlEnabled = True
        Me.txt_DatiVettore_NazResa.DecimalPlaces = 0
        Me.txt_DatiVettore_NazResa.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_NazResa.ErrorBeep = False
        Me.txt_DatiVettore_NazResa.Flash = False
        Me.txt_DatiVettore_NazResa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_NazResa.IsTextToBeSelected = False
        Me.txt_DatiVettore_NazResa.Location = New System.Drawing.Point(323, 461)
        Me.txt_DatiVettore_NazResa.MaxLength = 2
        Me.txt_DatiVettore_NazResa.MaxNumber = 0L
        Me.txt_DatiVettore_NazResa.MinNumber = 0L
        Me.txt_DatiVettore_NazResa.mrAlignment = 0
        Me.txt_DatiVettore_NazResa.mrAppearance = 0
        Me.txt_DatiVettore_NazResa.mrBorderStyle = 2
        Me.txt_DatiVettore_NazResa.mrTextType = 0
        Me.txt_DatiVettore_NazResa.Name = StringTable.GetString2(910716)
        Me.txt_DatiVettore_NazResa.NegativeAllowed = False
        Me.txt_DatiVettore_NazResa.Range = False
        Me.txt_DatiVettore_NazResa.RangeMax = 0R
        Me.txt_DatiVettore_NazResa.RangeMin = 0R
        Me.txt_DatiVettore_NazResa.ShortcutsEnabled = False
        Me.txt_DatiVettore_NazResa.Size = New System.Drawing.Size(34, 21)
        Me.txt_DatiVettore_NazResa.TabIndex = 72
        Me.txt_DatiVettore_NazResa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_NazResa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_NazResa.WhatType = 0
        '
        'txt_DatiVettore_ProvResa
        '
        Me.txt_DatiVettore_ProvResa.AllowNegative = False
        Me.txt_DatiVettore_ProvResa.AutoTab = False
        Me.txt_DatiVettore_ProvResa.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_ProvResa.BP = False
        Me.txt_DatiVettore_ProvResa.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_ProvResa.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_ProvResa.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_ProvResa.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_ProvResa.CtlEnabled = True
        Me.txt_DatiVettore_ProvResa.DecimalPlaces = 0
        Me.txt_DatiVettore_ProvResa.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_ProvResa.ErrorBeep = False
        Me.txt_DatiVettore_ProvResa.Flash = False
        Me.txt_DatiVettore_ProvResa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_ProvResa.IsTextToBeSelected = False
        Me.txt_DatiVettore_ProvResa.Location = New System.Drawing.Point(275, 461)
        Me.txt_DatiVettore_ProvResa.MaxLength = 2
        Me.txt_DatiVettore_ProvResa.MaxNumber = 0L
        Me.txt_DatiVettore_ProvResa.MinNumber = 0L
        Me.txt_DatiVettore_ProvResa.mrAlignment = 0
        Me.txt_DatiVettore_ProvResa.mrAppearance = 0
        Me.txt_DatiVettore_ProvResa.mrBorderStyle = 2
        Me.txt_DatiVettore_ProvResa.mrTextType = 0
        Me.txt_DatiVettore_ProvResa.Name = StringTable.GetString2(910766)
        Me.txt_DatiVettore_ProvResa.NegativeAllowed = False
        Me.txt_DatiVettore_ProvResa.Range = False
        Me.txt_DatiVettore_ProvResa.RangeMax = 0R
        Me.txt_DatiVettore_ProvResa.RangeMin = 0R
        Me.txt_DatiVettore_ProvResa.ShortcutsEnabled = False
        Me.txt_DatiVettore_ProvResa.Size = New System.Drawing.Size(30, 21)
        Me.txt_DatiVettore_ProvResa.TabIndex = 71
        Me.txt_DatiVettore_ProvResa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_ProvResa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_ProvResa.WhatType = 0
        '
        'txt_DatiVettore_ComunResa
        '
        Me.txt_DatiVettore_ComunResa.AllowNegative = False
        Me.txt_DatiVettore_ComunResa.AutoTab = False
        Me.txt_DatiVettore_ComunResa.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_ComunResa.BP = False
        Me.txt_DatiVettore_ComunResa.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_ComunResa.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_ComunResa.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_ComunResa.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_ComunResa.CtlEnabled = True
        Me.txt_DatiVettore_ComunResa.DecimalPlaces = 0
        Me.txt_DatiVettore_ComunResa.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_ComunResa.ErrorBeep = False
        Me.txt_DatiVettore_ComunResa.Flash = False
        Me.txt_DatiVettore_ComunResa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_ComunResa.IsTextToBeSelected = False
        Me.txt_DatiVettore_ComunResa.Location = New System.Drawing.Point(11, 461)
        Me.txt_DatiVettore_ComunResa.MaxLength = 50
        Me.txt_DatiVettore_ComunResa.MaxNumber = 0L
        Me.txt_DatiVettore_ComunResa.MinNumber = 0L
        Me.txt_DatiVettore_ComunResa.mrAlignment = 0
        Me.txt_DatiVettore_ComunResa.mrAppearance = 0
        Me.txt_DatiVettore_ComunResa.mrBorderStyle = 2
        Me.txt_DatiVettore_ComunResa.mrTextType = 0
        Me.txt_DatiVettore_ComunResa.Name = StringTable.GetString2(910818)
        Me.txt_DatiVettore_ComunResa.NegativeAllowed = False
        Me.txt_DatiVettore_ComunResa.Range = False
        Me.txt_DatiVettore_ComunResa.RangeMax = 0R
        Me.txt_DatiVettore_ComunResa.RangeMin = 0R
        Me.txt_DatiVettore_ComunResa.ShortcutsEnabled = False
        Me.txt_DatiVettore_ComunResa.Size = New System.Drawing.Size(220, 21)
        Me.txt_DatiVettore_ComunResa.TabIndex = 70
        Me.txt_DatiVettore_ComunResa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_ComunResa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_ComunResa.WhatType = 0
        '
        'txt_DatiVettore_CAPResa
        '
        Me.txt_DatiVettore_CAPResa.AllowNegative = False
        Me.txt_DatiVettore_CAPResa.AutoTab = False
        Me.txt_DatiVettore_CAPResa.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_CAPResa.BP = False
        Me.txt_DatiVettore_CAPResa.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_CAPResa.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_CAPResa.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_CAPResa.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_CAPResa.CtlEnabled = True
        Me.txt_DatiVettore_CAPResa.DecimalPlaces = 0
        Me.txt_DatiVettore_CAPResa.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_CAPResa.ErrorBeep = False
        Me.txt_DatiVettore_CAPResa.Flash = False
        Me.txt_DatiVettore_CAPResa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_CAPResa.IsTextToBeSelected = False
        Me.txt_DatiVettore_CAPResa.Location = New System.Drawing.Point(369, 416)
        Me.txt_DatiVettore_CAPResa.MaxLength = 5
        Me.txt_DatiVettore_CAPResa.MaxNumber = 0L
        Me.txt_DatiVettore_CAPResa.MinNumber = 0L
        Me.txt_DatiVettore_CAPResa.mrAlignment = 0
        Me.txt_DatiVettore_CAPResa.mrAppearance = 0
        Me.txt_DatiVettore_CAPResa.mrBorderStyle = 2
        Me.txt_DatiVettore_CAPResa.mrTextType = 0
        Me.txt_DatiVettore_CAPResa.Name = StringTable.GetString2(910872)
        Me.txt_DatiVettore_CAPResa.NegativeAllowed = False
        Me.txt_DatiVettore_CAPResa.Range = False
        Me.txt_DatiVettore_CAPResa.RangeMax = 0R
        Me.txt_DatiVettore_CAPResa.RangeMin = 0R
        Me.txt_DatiVettore_CAPResa.ShortcutsEnabled = False
        Me.txt_DatiVettore_CAPResa.Size = New System.Drawing.Size(54, 21)
        Me.txt_DatiVettore_CAPResa.TabIndex = 69
        Me.txt_DatiVettore_CAPResa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_CAPResa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_CAPResa.WhatType = 0
        '
        'txt_DatiVettore_NumCivResa
        '
        Me.txt_DatiVettore_NumCivResa.AllowNegative = False
        Me.txt_DatiVettore_NumCivResa.AutoTab = False
        Me.txt_DatiVettore_NumCivResa.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_NumCivResa.BP = False
        Me.txt_DatiVettore_NumCivResa.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_NumCivResa.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_NumCivResa.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_NumCivResa.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_NumCivResa.CtlEnabled = True
        Me.txt_DatiVettore_NumCivResa.DecimalPlaces = 0
        Me.txt_DatiVettore_NumCivResa.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_NumCivResa.ErrorBeep = False
        Me.txt_DatiVettore_NumCivResa.Flash = False
        Me.txt_DatiVettore_NumCivResa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_NumCivResa.IsTextToBeSelected = False
        Me.txt_DatiVettore_NumCivResa.Location = New System.Drawing.Point(275, 416)
        Me.txt_DatiVettore_NumCivResa.MaxLength = 20
        Me.txt_DatiVettore_NumCivResa.MaxNumber = 0L
        Me.txt_DatiVettore_NumCivResa.MinNumber = 0L
        Me.txt_DatiVettore_NumCivResa.mrAlignment = 0
        Me.txt_DatiVettore_NumCivResa.mrAppearance = 0
        Me.txt_DatiVettore_NumCivResa.mrBorderStyle = 2
        Me.txt_DatiVettore_NumCivResa.mrTextType = 0
        Me.txt_DatiVettore_NumCivResa.Name = StringTable.GetString2(910922)
        Me.txt_DatiVettore_NumCivResa.NegativeAllowed = False
        Me.txt_DatiVettore_NumCivResa.Range = False
        Me.txt_DatiVettore_NumCivResa.RangeMax = 0R
        Me.txt_DatiVettore_NumCivResa.RangeMin = 0R
        Me.txt_DatiVettore_NumCivResa.ShortcutsEnabled = False
        Me.txt_DatiVettore_NumCivResa.Size = New System.Drawing.Size(75, 21)
        Me.txt_DatiVettore_NumCivResa.TabIndex = 68
        Me.txt_DatiVettore_NumCivResa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_NumCivResa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_NumCivResa.WhatType = 0
        '
        'txt_DatiVettore_IndiResa
        '
        Me.txt_DatiVettore_IndiResa.AllowNegative = False
        Me.txt_DatiVettore_IndiResa.AutoTab = False
        Me.txt_DatiVettore_IndiResa.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_IndiResa.BP = False
        Me.txt_DatiVettore_IndiResa.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_IndiResa.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_IndiResa.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_IndiResa.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_IndiResa.CtlEnabled = True
        Me.txt_DatiVettore_IndiResa.DecimalPlaces = 0
        Me.txt_DatiVettore_IndiResa.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_IndiResa.ErrorBeep = False
        Me.txt_DatiVettore_IndiResa.Flash = False
        Me.txt_DatiVettore_IndiResa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_IndiResa.IsTextToBeSelected = False
        Me.txt_DatiVettore_IndiResa.Location = New System.Drawing.Point(11, 416)
        Me.txt_DatiVettore_IndiResa.MaxLength = 50
        Me.txt_DatiVettore_IndiResa.MaxNumber = 0L
        Me.txt_DatiVettore_IndiResa.MinNumber = 0L
        Me.txt_DatiVettore_IndiResa.mrAlignment = 0
        Me.txt_DatiVettore_IndiResa.mrAppearance = 0
        Me.txt_DatiVettore_IndiResa.mrBorderStyle = 2
        Me.txt_DatiVettore_IndiResa.mrTextType = 0
        Me.txt_DatiVettore_IndiResa.Name = StringTable.GetString2(910978)
        Me.txt_DatiVettore_IndiResa.NegativeAllowed = False
        Me.txt_DatiVettore_IndiResa.Range = False
        Me.txt_DatiVettore_IndiResa.RangeMax = 0R
        Me.txt_DatiVettore_IndiResa.RangeMin = 0R
        Me.txt_DatiVettore_IndiResa.ShortcutsEnabled = False
        Me.txt_DatiVettore_IndiResa.Size = New System.Drawing.Size(220, 21)
        Me.txt_DatiVettore_IndiResa.TabIndex = 67
        Me.txt_DatiVettore_IndiResa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_IndiResa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_IndiResa.WhatType = 0
        '
        'txt_DatiVettore_DataConsegna
        '
        Me.txt_DatiVettore_DataConsegna.AllowNegative = False
        Me.txt_DatiVettore_DataConsegna.AutoTab = False
        Me.txt_DatiVettore_DataConsegna.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_DataConsegna.BP = False
        Me.txt_DatiVettore_DataConsegna.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_DataConsegna.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_DataConsegna.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_DataConsegna.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_DataConsegna.CtlEnabled = True
        Me.txt_DatiVettore_DataConsegna.DecimalPlaces = 0
        Me.txt_DatiVettore_DataConsegna.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_DataConsegna.ErrorBeep = False
        Me.txt_DatiVettore_DataConsegna.Flash = False
        Me.txt_DatiVettore_DataConsegna.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_DataConsegna.IsTextToBeSelected = False
        Me.txt_DatiVettore_DataConsegna.Location = New System.Drawing.Point(323, 291)
        Me.txt_DatiVettore_DataConsegna.MaxLength = 15
        Me.txt_DatiVettore_DataConsegna.MaxNumber = 0L
        Me.txt_DatiVettore_DataConsegna.MinNumber = 0L
        Me.txt_DatiVettore_DataConsegna.mrAlignment = 0
        Me.txt_DatiVettore_DataConsegna.mrAppearance = 0
        Me.txt_DatiVettore_DataConsegna.mrBorderStyle = 2
        Me.txt_DatiVettore_DataConsegna.mrTextType = 0
        Me.txt_DatiVettore_DataConsegna.Name = StringTable.GetString2(911030)
        Me.txt_DatiVettore_DataConsegna.NegativeAllowed = False
        Me.txt_DatiVettore_DataConsegna.Range = False
        Me.txt_DatiVettore_DataConsegna.RangeMax = 0R
        Me.txt_DatiVettore_DataConsegna.RangeMin = 0R
        Me.txt_DatiVettore_DataConsegna.ShortcutsEnabled = False
        Me.txt_DatiVettore_DataConsegna.Size = New System.Drawing.Size(91, 21)
        Me.txt_DatiVettore_DataConsegna.TabIndex = 66
        Me.txt_DatiVettore_DataConsegna.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_DataConsegna.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_DataConsegna.WhatType = 0
        '
        'txt_DatiVettore_DataIniTrasp
        '
        Me.txt_DatiVettore_DataIniTrasp.AllowNegative = False
        Me.txt_DatiVettore_DataIniTrasp.AutoTab = False
        Me.txt_DatiVettore_DataIniTrasp.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_DataIniTrasp.BP = False
        Me.txt_DatiVettore_DataIniTrasp.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_DataIniTrasp.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_DataIniTrasp.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_DataIniTrasp.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_DataIniTrasp.CtlEnabled = True
        Me.txt_DatiVettore_DataIniTrasp.DecimalPlaces = 0
        Me.txt_DatiVettore_DataIniTrasp.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_DataIniTrasp.ErrorBeep = False
        Me.txt_DatiVettore_DataIniTrasp.Flash = False
        Me.txt_DatiVettore_DataIniTrasp.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_DataIniTrasp.IsTextToBeSelected = False
        Me.txt_DatiVettore_DataIniTrasp.Location = New System.Drawing.Point(203, 291)
        Me.txt_DatiVettore_DataIniTrasp.MaxLength = 15
        Me.txt_DatiVettore_DataIniTrasp.MaxNumber = 0L
        Me.txt_DatiVettore_DataIniTrasp.MinNumber = 0L
        Me.txt_DatiVettore_DataIniTrasp.mrAlignment = 0
        Me.txt_DatiVettore_DataIniTrasp.mrAppearance = 0
        Me.txt_DatiVettore_DataIniTrasp.mrBorderStyle = 2
        Me.txt_DatiVettore_DataIniTrasp.mrTextType = 0
        Me.txt_DatiVettore_DataIniTrasp.Name = StringTable.GetString2(911090)
        Me.txt_DatiVettore_DataIniTrasp.NegativeAllowed = False
        Me.txt_DatiVettore_DataIniTrasp.Range = False
        Me.txt_DatiVettore_DataIniTrasp.RangeMax = 0R
        Me.txt_DatiVettore_DataIniTrasp.RangeMin = 0R
        Me.txt_DatiVettore_DataIniTrasp.ShortcutsEnabled = False
        Me.txt_DatiVettore_DataIniTrasp.Size = New System.Drawing.Size(93, 21)
        Me.txt_DatiVettore_DataIniTrasp.TabIndex = 65
        Me.txt_DatiVettore_DataIniTrasp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_DataIniTrasp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_DataIniTrasp.WhatType = 0
        '
        'txt_DatiVettore_DataRitiro
        '
        Me.txt_DatiVettore_DataRitiro.AllowNegative = False
        Me.txt_DatiVettore_DataRitiro.AutoTab = False
        Me.txt_DatiVettore_DataRitiro.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_DataRitiro.BP = False
        Me.txt_DatiVettore_DataRitiro.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_DataRitiro.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_DataRitiro.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_DataRitiro.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_DataRitiro.CtlEnabled = True
        Me.txt_DatiVettore_DataRitiro.DecimalPlaces = 0
        Me.txt_DatiVettore_DataRitiro.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_DataRitiro.ErrorBeep = False
        Me.txt_DatiVettore_DataRitiro.Flash = False
        Me.txt_DatiVettore_DataRitiro.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_DataRitiro.IsTextToBeSelected = False
        Me.txt_DatiVettore_DataRitiro.Location = New System.Drawing.Point(11, 291)
        Me.txt_DatiVettore_DataRitiro.MaxLength = 15
        Me.txt_DatiVettore_DataRitiro.MaxNumber = 0L
        Me.txt_DatiVettore_DataRitiro.MinNumber = 0L
        Me.txt_DatiVettore_DataRitiro.mrAlignment = 0
        Me.txt_DatiVettore_DataRitiro.mrAppearance = 0
        Me.txt_DatiVettore_DataRitiro.mrBorderStyle = 2
        Me.txt_DatiVettore_DataRitiro.mrTextType = 0
        Me.txt_DatiVettore_DataRitiro.Name = StringTable.GetString2(911150)
        Me.txt_DatiVettore_DataRitiro.NegativeAllowed = False
        Me.txt_DatiVettore_DataRitiro.Range = False
        Me.txt_DatiVettore_DataRitiro.RangeMax = 0R
        Me.txt_DatiVettore_DataRitiro.RangeMin = 0R
        Me.txt_DatiVettore_DataRitiro.ShortcutsEnabled = False
        Me.txt_DatiVettore_DataRitiro.Size = New System.Drawing.Size(78, 21)
        Me.txt_DatiVettore_DataRitiro.TabIndex = 64
        Me.txt_DatiVettore_DataRitiro.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_DataRitiro.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_DataRitiro.WhatType = 0
        '
        'txt_DatiVettore_PesoNetto
        '
        Me.txt_DatiVettore_PesoNetto.AllowNegative = False
        Me.txt_DatiVettore_PesoNetto.AutoTab = False
        Me.txt_DatiVettore_PesoNetto.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_PesoNetto.BP = False
        Me.txt_DatiVettore_PesoNetto.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_PesoNetto.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_PesoNetto.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_PesoNetto.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_PesoNetto.CtlEnabled = True
        Me.txt_DatiVettore_PesoNetto.DecimalPlaces = 0
        Me.txt_DatiVettore_PesoNetto.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_PesoNetto.ErrorBeep = False
        Me.txt_DatiVettore_PesoNetto.Flash = False
        Me.txt_DatiVettore_PesoNetto.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_PesoNetto.IsTextToBeSelected = False
        Me.txt_DatiVettore_PesoNetto.Location = New System.Drawing.Point(563, 233)
        Me.txt_DatiVettore_PesoNetto.MaxLength = 10
        Me.txt_DatiVettore_PesoNetto.MaxNumber = 0L
        Me.txt_DatiVettore_PesoNetto.MinNumber = 0L
        Me.txt_DatiVettore_PesoNetto.mrAlignment = 0
        Me.txt_DatiVettore_PesoNetto.mrAppearance = 0
        Me.txt_DatiVettore_PesoNetto.mrBorderStyle = 2
        Me.txt_DatiVettore_PesoNetto.mrTextType = 0
        Me.txt_DatiVettore_PesoNetto.Name = StringTable.GetString2(911206)
        Me.txt_DatiVettore_PesoNetto.NegativeAllowed = False
        Me.txt_DatiVettore_PesoNetto.Range = False
        Me.txt_DatiVettore_PesoNetto.RangeMax = 0R
        Me.txt_DatiVettore_PesoNetto.RangeMin = 0R
        Me.txt_DatiVettore_PesoNetto.ShortcutsEnabled = False
        Me.txt_DatiVettore_PesoNetto.Size = New System.Drawing.Size(78, 21)
        Me.txt_DatiVettore_PesoNetto.TabIndex = 63
        Me.txt_DatiVettore_PesoNetto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_PesoNetto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_PesoNetto.WhatType = 0
        '
        'txt_DatiVettore_PesoLordo
        '
        Me.txt_DatiVettore_PesoLordo.AllowNegative = False
        Me.txt_DatiVettore_PesoLordo.AutoTab = False
        Me.txt_DatiVettore_PesoLordo.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_PesoLordo.BP = False
        Me.txt_DatiVettore_PesoLordo.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_PesoLordo.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_PesoLordo.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_PesoLordo.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_PesoLordo.CtlEnabled = True
        Me.txt_DatiVettore_PesoLordo.DecimalPlaces = 0
        Me.txt_DatiVettore_PesoLordo.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_PesoLordo.ErrorBeep = False
        Me.txt_DatiVettore_PesoLordo.Flash = False
        Me.txt_DatiVettore_PesoLordo.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_PesoLordo.IsTextToBeSelected = False
        Me.txt_DatiVettore_PesoLordo.Location = New System.Drawing.Point(459, 233)
        Me.txt_DatiVettore_PesoLordo.MaxLength = 10
        Me.txt_DatiVettore_PesoLordo.MaxNumber = 0L
        Me.txt_DatiVettore_PesoLordo.MinNumber = 0L
        Me.txt_DatiVettore_PesoLordo.mrAlignment = 0
        Me.txt_DatiVettore_PesoLordo.mrAppearance = 0
        Me.txt_DatiVettore_PesoLordo.mrBorderStyle = 2
        Me.txt_DatiVettore_PesoLordo.mrTextType = 0
        Me.txt_DatiVettore_PesoLordo.Name = StringTable.GetString2(911260)
        Me.txt_DatiVettore_PesoLordo.NegativeAllowed = False
        Me.txt_DatiVettore_PesoLordo.Range = False
        Me.txt_DatiVettore_PesoLordo.RangeMax = 0R
        Me.txt_DatiVettore_PesoLordo.RangeMin = 0R
        Me.txt_DatiVettore_PesoLordo.ShortcutsEnabled = False
        Me.txt_DatiVettore_PesoLordo.Size = New System.Drawing.Size(78, 21)
        Me.txt_DatiVettore_PesoLordo.TabIndex = 62
        Me.txt_DatiVettore_PesoLordo.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_PesoLordo.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_PesoLordo.WhatType = 0
        '
        'txt_DatiVettore_UniMis
        '
        Me.txt_DatiVettore_UniMis.AllowNegative = False
        Me.txt_DatiVettore_UniMis.AutoTab = False
        Me.txt_DatiVettore_UniMis.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_UniMis.BP = False
        Me.txt_DatiVettore_UniMis.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_UniMis.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_UniMis.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_UniMis.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_UniMis.CtlEnabled = True
        Me.txt_DatiVettore_UniMis.DecimalPlaces = 0
        Me.txt_DatiVettore_UniMis.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_UniMis.ErrorBeep = False
        Me.txt_DatiVettore_UniMis.Flash = False
        Me.txt_DatiVettore_UniMis.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_UniMis.IsTextToBeSelected = False
        Me.txt_DatiVettore_UniMis.Location = New System.Drawing.Point(369, 233)
        Me.txt_DatiVettore_UniMis.MaxLength = 2
        Me.txt_DatiVettore_UniMis.MaxNumber = 0L
        Me.txt_DatiVettore_UniMis.MinNumber = 0L
        Me.txt_DatiVettore_UniMis.mrAlignment = 0
        Me.txt_DatiVettore_UniMis.mrAppearance = 0
        Me.txt_DatiVettore_UniMis.mrBorderStyle = 2
        Me.txt_DatiVettore_UniMis.mrTextType = 0
        Me.txt_DatiVettore_UniMis.Name = StringTable.GetString2(911314)
        Me.txt_DatiVettore_UniMis.NegativeAllowed = False
        Me.txt_DatiVettore_UniMis.Range = False
        Me.txt_DatiVettore_UniMis.RangeMax = 0R
        Me.txt_DatiVettore_UniMis.RangeMin = 0R
        Me.txt_DatiVettore_UniMis.ShortcutsEnabled = False
        Me.txt_DatiVettore_UniMis.Size = New System.Drawing.Size(45, 21)
        Me.txt_DatiVettore_UniMis.TabIndex = 61
        Me.txt_DatiVettore_UniMis.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_UniMis.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_UniMis.WhatType = 0
        '
        'txt_DatiVettore_Descrizione
        '
        Me.txt_DatiVettore_Descrizione.AllowNegative = False
        Me.txt_DatiVettore_Descrizione.AutoTab = False
        Me.txt_DatiVettore_Descrizione.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_Descrizione.BP = False
        Me.txt_DatiVettore_Descrizione.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_Descrizione.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_Descrizione.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_Descrizione.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_Descrizione.CtlEnabled = True
        Me.txt_DatiVettore_Descrizione.DecimalPlaces = 0
        Me.txt_DatiVettore_Descrizione.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_Descrizione.ErrorBeep = False
        Me.txt_DatiVettore_Descrizione.Flash = False
        Me.txt_DatiVettore_Descrizione.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_Descrizione.IsTextToBeSelected = False
        Me.txt_DatiVettore_Descrizione.Location = New System.Drawing.Point(131, 233)
        Me.txt_DatiVettore_Descrizione.MaxLength = 50
        Me.txt_DatiVettore_Descrizione.MaxNumber = 0L
        Me.txt_DatiVettore_Descrizione.MinNumber = 0L
        Me.txt_DatiVettore_Descrizione.mrAlignment = 0
        Me.txt_DatiVettore_Descrizione.mrAppearance = 0
        Me.txt_DatiVettore_Descrizione.mrBorderStyle = 2
        Me.txt_DatiVettore_Descrizione.mrTextType = 0
        Me.txt_DatiVettore_Descrizione.Name = StringTable.GetString2(911362)
        Me.txt_DatiVettore_Descrizione.NegativeAllowed = False
        Me.txt_DatiVettore_Descrizione.Range = False
        Me.txt_DatiVettore_Descrizione.RangeMax = 0R
        Me.txt_DatiVettore_Descrizione.RangeMin = 0R
        Me.txt_DatiVettore_Descrizione.ShortcutsEnabled = False
        Me.txt_DatiVettore_Descrizione.Size = New System.Drawing.Size(206, 21)
        Me.txt_DatiVettore_Descrizione.TabIndex = 60
        Me.txt_DatiVettore_Descrizione.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_Descrizione.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_Descrizione.WhatType = 0
        '
        'txt_DatiVettore_NumColli
        '
        Me.txt_DatiVettore_NumColli.AllowNegative = False
        Me.txt_DatiVettore_NumColli.AutoTab = False
        Me.txt_DatiVettore_NumColli.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_NumColli.BP = False
        Me.txt_DatiVettore_NumColli.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_NumColli.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_NumColli.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_NumColli.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_NumColli.CtlEnabled = True
        Me.txt_DatiVettore_NumColli.DecimalPlaces = 0
        Me.txt_DatiVettore_NumColli.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_NumColli.ErrorBeep = False
        Me.txt_DatiVettore_NumColli.Flash = False
        Me.txt_DatiVettore_NumColli.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_NumColli.IsTextToBeSelected = False
        Me.txt_DatiVettore_NumColli.Location = New System.Drawing.Point(11, 233)
        Me.txt_DatiVettore_NumColli.MaxLength = 10
        Me.txt_DatiVettore_NumColli.MaxNumber = 0L
        Me.txt_DatiVettore_NumColli.MinNumber = 0L
        Me.txt_DatiVettore_NumColli.mrAlignment = 0
        Me.txt_DatiVettore_NumColli.mrAppearance = 0
        Me.txt_DatiVettore_NumColli.mrBorderStyle = 2
        Me.txt_DatiVettore_NumColli.mrTextType = 0
        Me.txt_DatiVettore_NumColli.Name = StringTable.GetString2(911420)
        Me.txt_DatiVettore_NumColli.NegativeAllowed = False
        Me.txt_DatiVettore_NumColli.Range = False
        Me.txt_DatiVettore_NumColli.RangeMax = 0R
        Me.txt_DatiVettore_NumColli.RangeMin = 0R
        Me.txt_DatiVettore_NumColli.ShortcutsEnabled = False
        Me.txt_DatiVettore_NumColli.Size = New System.Drawing.Size(78, 21)
        Me.txt_DatiVettore_NumColli.TabIndex = 59
        Me.txt_DatiVettore_NumColli.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_NumColli.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_NumColli.WhatType = 0
        '
        'txt_DatiVettore_CausTrasp
        '
        Me.txt_DatiVettore_CausTrasp.AllowNegative = False
        Me.txt_DatiVettore_CausTrasp.AutoTab = False
        Me.txt_DatiVettore_CausTrasp.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_CausTrasp.BP = False
        Me.txt_DatiVettore_CausTrasp.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_CausTrasp.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_CausTrasp.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_CausTrasp.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_CausTrasp.CtlEnabled = True
        Me.txt_DatiVettore_CausTrasp.DecimalPlaces = 0
        Me.txt_DatiVettore_CausTrasp.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_CausTrasp.ErrorBeep = False
        Me.txt_DatiVettore_CausTrasp.Flash = False
        Me.txt_DatiVettore_CausTrasp.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_CausTrasp.IsTextToBeSelected = False
        Me.txt_DatiVettore_CausTrasp.Location = New System.Drawing.Point(331, 179)
        Me.txt_DatiVettore_CausTrasp.MaxLength = 50
        Me.txt_DatiVettore_CausTrasp.MaxNumber = 0L
        Me.txt_DatiVettore_CausTrasp.MinNumber = 0L
        Me.txt_DatiVettore_CausTrasp.mrAlignment = 0
        Me.txt_DatiVettore_CausTrasp.mrAppearance = 0
        Me.txt_DatiVettore_CausTrasp.mrBorderStyle = 2
        Me.txt_DatiVettore_CausTrasp.mrTextType = 0
        Me.txt_DatiVettore_CausTrasp.Name = StringTable.GetString2(911472)
        Me.txt_DatiVettore_CausTrasp.NegativeAllowed = False
        Me.txt_DatiVettore_CausTrasp.Range = False
        Me.txt_DatiVettore_CausTrasp.RangeMax = 0R
        Me.txt_DatiVettore_CausTrasp.RangeMin = 0R
        Me.txt_DatiVettore_CausTrasp.ShortcutsEnabled = False
        Me.txt_DatiVettore_CausTrasp.Size = New System.Drawing.Size(177, 21)
        Me.txt_DatiVettore_CausTrasp.TabIndex = 58
        Me.txt_DatiVettore_CausTrasp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_CausTrasp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_CausTrasp.WhatType = 0
        '
        'txt_DatiVettore_MezzoTrasporto
        '
        Me.txt_DatiVettore_MezzoTrasporto.AllowNegative = False
        Me.txt_DatiVettore_MezzoTrasporto.AutoTab = False
        Me.txt_DatiVettore_MezzoTrasporto.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_MezzoTrasporto.BP = False
        Me.txt_DatiVettore_MezzoTrasporto.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_MezzoTrasporto.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_MezzoTrasporto.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_MezzoTrasporto.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_MezzoTrasporto.CtlEnabled = True
        Me.txt_DatiVettore_MezzoTrasporto.DecimalPlaces = 0
        Me.txt_DatiVettore_MezzoTrasporto.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_MezzoTrasporto.ErrorBeep = False
        Me.txt_DatiVettore_MezzoTrasporto.Flash = False
        Me.txt_DatiVettore_MezzoTrasporto.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_MezzoTrasporto.IsTextToBeSelected = False
        Me.txt_DatiVettore_MezzoTrasporto.Location = New System.Drawing.Point(11, 179)
        Me.txt_DatiVettore_MezzoTrasporto.MaxLength = 50
        Me.txt_DatiVettore_MezzoTrasporto.MaxNumber = 0L
        Me.txt_DatiVettore_MezzoTrasporto.MinNumber = 0L
        Me.txt_DatiVettore_MezzoTrasporto.mrAlignment = 0
        Me.txt_DatiVettore_MezzoTrasporto.mrAppearance = 0
        Me.txt_DatiVettore_MezzoTrasporto.mrBorderStyle = 2
        Me.txt_DatiVettore_MezzoTrasporto.mrTextType = 0
        Me.txt_DatiVettore_MezzoTrasporto.Name = StringTable.GetString2(911526)
        Me.txt_DatiVettore_MezzoTrasporto.NegativeAllowed = False
        Me.txt_DatiVettore_MezzoTrasporto.Range = False
        Me.txt_DatiVettore_MezzoTrasporto.RangeMax = 0R
        Me.txt_DatiVettore_MezzoTrasporto.RangeMin = 0R
        Me.txt_DatiVettore_MezzoTrasporto.ShortcutsEnabled = False
        Me.txt_DatiVettore_MezzoTrasporto.Size = New System.Drawing.Size(201, 21)
        Me.txt_DatiVettore_MezzoTrasporto.TabIndex = 57
        Me.txt_DatiVettore_MezzoTrasporto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_MezzoTrasporto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_MezzoTrasporto.WhatType = 0
        '
        'txt_DatiVettore_NumLicGuida
        '
        Me.txt_DatiVettore_NumLicGuida.AllowNegative = False
        Me.txt_DatiVettore_NumLicGuida.AutoTab = False
        Me.txt_DatiVettore_NumLicGuida.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_NumLicGuida.BP = False
        Me.txt_DatiVettore_NumLicGuida.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_NumLicGuida.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_NumLicGuida.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_NumLicGuida.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_NumLicGuida.CtlEnabled = True
        Me.txt_DatiVettore_NumLicGuida.DecimalPlaces = 0
        Me.txt_DatiVettore_NumLicGuida.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_NumLicGuida.ErrorBeep = False
        Me.txt_DatiVettore_NumLicGuida.Flash = False
        Me.txt_DatiVettore_NumLicGuida.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_NumLicGuida.IsTextToBeSelected = False
        Me.txt_DatiVettore_NumLicGuida.Location = New System.Drawing.Point(515, 125)
        Me.txt_DatiVettore_NumLicGuida.MaxLength = 20
        Me.txt_DatiVettore_NumLicGuida.MaxNumber = 0L
        Me.txt_DatiVettore_NumLicGuida.MinNumber = 0L
        Me.txt_DatiVettore_NumLicGuida.mrAlignment = 0
        Me.txt_DatiVettore_NumLicGuida.mrAppearance = 0
        Me.txt_DatiVettore_NumLicGuida.mrBorderStyle = 2
        Me.txt_DatiVettore_NumLicGuida.mrTextType = 0
        Me.txt_DatiVettore_NumLicGuida.Name = StringTable.GetString2(911590)
        Me.txt_DatiVettore_NumLicGuida.NegativeAllowed = False
        Me.txt_DatiVettore_NumLicGuida.Range = False
        Me.txt_DatiVettore_NumLicGuida.RangeMax = 0R
        Me.txt_DatiVettore_NumLicGuida.RangeMin = 0R
        Me.txt_DatiVettore_NumLicGuida.ShortcutsEnabled = False
        Me.txt_DatiVettore_NumLicGuida.Size = New System.Drawing.Size(126, 21)
        Me.txt_DatiVettore_NumLicGuida.TabIndex = 56
        Me.txt_DatiVettore_NumLicGuida.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_NumLicGuida.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_NumLicGuida.WhatType = 0
        '
        'txt_DatiVettore_Nome
        '
        Me.txt_DatiVettore_Nome.AllowNegative = False
        Me.txt_DatiVettore_Nome.AutoTab = False
        Me.txt_DatiVettore_Nome.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_Nome.BP = False
        Me.txt_DatiVettore_Nome.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_Nome.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_Nome.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_Nome.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_Nome.CtlEnabled = True
        Me.txt_DatiVettore_Nome.DecimalPlaces = 0
        Me.txt_DatiVettore_Nome.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_Nome.ErrorBeep = False
        Me.txt_DatiVettore_Nome.Flash = False
        Me.txt_DatiVettore_Nome.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_Nome.IsTextToBeSelected = False
        Me.txt_DatiVettore_Nome.Location = New System.Drawing.Point(259, 125)
        Me.txt_DatiVettore_Nome.MaxLength = 50
        Me.txt_DatiVettore_Nome.MaxNumber = 0L
        Me.txt_DatiVettore_Nome.MinNumber = 0L
        Me.txt_DatiVettore_Nome.mrAlignment = 0
        Me.txt_DatiVettore_Nome.mrAppearance = 0
        Me.txt_DatiVettore_Nome.mrBorderStyle = 2
        Me.txt_DatiVettore_Nome.mrTextType = 0
        Me.txt_DatiVettore_Nome.Name = StringTable.GetString2(911648)
        Me.txt_DatiVettore_Nome.NegativeAllowed = False
        Me.txt_DatiVettore_Nome.Range = False
        Me.txt_DatiVettore_Nome.RangeMax = 0R
        Me.txt_DatiVettore_Nome.RangeMin = 0R
        Me.txt_DatiVettore_Nome.ShortcutsEnabled = False
        Me.txt_DatiVettore_Nome.Size = New System.Drawing.Size(205, 21)
        Me.txt_DatiVettore_Nome.TabIndex = 55
        Me.txt_DatiVettore_Nome.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_Nome.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_Nome.WhatType = 0
        '
        'txt_DatiVettore_Cognome
        '
        Me.txt_DatiVettore_Cognome.AllowNegative = False
        Me.txt_DatiVettore_Cognome.AutoTab = False
        Me.txt_DatiVettore_Cognome.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_Cognome.BP = False
        Me.txt_DatiVettore_Cognome.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_Cognome.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_Cognome.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_Cognome.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_Cognome.CtlEnabled = True
        Me.txt_DatiVettore_Cognome.DecimalPlaces = 0
        Me.txt_DatiVettore_Cognome.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_Cognome.ErrorBeep = False
        Me.txt_DatiVettore_Cognome.Flash = False
        Me.txt_DatiVettore_Cognome.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_Cognome.IsTextToBeSelected = False
        Me.txt_DatiVettore_Cognome.Location = New System.Drawing.Point(11, 125)
        Me.txt_DatiVettore_Cognome.MaxLength = 50
        Me.txt_DatiVettore_Cognome.MaxNumber = 0L
        Me.txt_DatiVettore_Cognome.MinNumber = 0L
        Me.txt_DatiVettore_Cognome.mrAlignment = 0
        Me.txt_DatiVettore_Cognome.mrAppearance = 0
        Me.txt_DatiVettore_Cognome.mrBorderStyle = 2
        Me.txt_DatiVettore_Cognome.mrTextType = 0
        Me.txt_DatiVettore_Cognome.Name = StringTable.GetString2(911692)
        Me.txt_DatiVettore_Cognome.NegativeAllowed = False
        Me.txt_DatiVettore_Cognome.Range = False
        Me.txt_DatiVettore_Cognome.RangeMax = 0R
        Me.txt_DatiVettore_Cognome.RangeMin = 0R
        Me.txt_DatiVettore_Cognome.ShortcutsEnabled = False
        Me.txt_DatiVettore_Cognome.Size = New System.Drawing.Size(201, 21)
        Me.txt_DatiVettore_Cognome.TabIndex = 54
        Me.txt_DatiVettore_Cognome.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_Cognome.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_Cognome.WhatType = 0
        '
        'txt_DatiVettore_Denominaz
        '
        Me.txt_DatiVettore_Denominaz.AllowNegative = False
        Me.txt_DatiVettore_Denominaz.AutoTab = False
        Me.txt_DatiVettore_Denominaz.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_Denominaz.BP = False
        Me.txt_DatiVettore_Denominaz.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_Denominaz.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_Denominaz.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_Denominaz.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_Denominaz.CtlEnabled = True
        Me.txt_DatiVettore_Denominaz.DecimalPlaces = 0
        Me.txt_DatiVettore_Denominaz.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_Denominaz.ErrorBeep = False
        Me.txt_DatiVettore_Denominaz.Flash = False
        Me.txt_DatiVettore_Denominaz.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_Denominaz.IsTextToBeSelected = False
        Me.txt_DatiVettore_Denominaz.Location = New System.Drawing.Point(11, 81)
        Me.txt_DatiVettore_Denominaz.MaxLength = 50
        Me.txt_DatiVettore_Denominaz.MaxNumber = 0L
        Me.txt_DatiVettore_Denominaz.MinNumber = 0L
        Me.txt_DatiVettore_Denominaz.mrAlignment = 0
        Me.txt_DatiVettore_Denominaz.mrAppearance = 0
        Me.txt_DatiVettore_Denominaz.mrBorderStyle = 2
        Me.txt_DatiVettore_Denominaz.mrTextType = 0
        Me.txt_DatiVettore_Denominaz.Name = StringTable.GetString2(911742)
        Me.txt_DatiVettore_Denominaz.NegativeAllowed = False
        Me.txt_DatiVettore_Denominaz.Range = False
        Me.txt_DatiVettore_Denominaz.RangeMax = 0R
        Me.txt_DatiVettore_Denominaz.RangeMin = 0R
        Me.txt_DatiVettore_Denominaz.ShortcutsEnabled = False
        Me.txt_DatiVettore_Denominaz.Size = New System.Drawing.Size(318, 21)
        Me.txt_DatiVettore_Denominaz.TabIndex = 53
        Me.txt_DatiVettore_Denominaz.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_Denominaz.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_Denominaz.WhatType = 0
        '
        'txt_DatiVettore_CodFiscale
        '
        Me.txt_DatiVettore_CodFiscale.AllowNegative = False
        Me.txt_DatiVettore_CodFiscale.AutoTab = False
        Me.txt_DatiVettore_CodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_CodFiscale.BP = False
        Me.txt_DatiVettore_CodFiscale.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_CodFiscale.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_CodFiscale.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_CodFiscale.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_CodFiscale.CtlEnabled = True
        Me.txt_DatiVettore_CodFiscale.DecimalPlaces = 0
        Me.txt_DatiVettore_CodFiscale.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_CodFiscale.ErrorBeep = False
        Me.txt_DatiVettore_CodFiscale.Flash = False
        Me.txt_DatiVettore_CodFiscale.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_CodFiscale.IsTextToBeSelected = False
        Me.txt_DatiVettore_CodFiscale.Location = New System.Drawing.Point(309, 34)
        Me.txt_DatiVettore_CodFiscale.MaxLength = 16
        Me.txt_DatiVettore_CodFiscale.MaxNumber = 0L
        Me.txt_DatiVettore_CodFiscale.MinNumber = 0L
        Me.txt_DatiVettore_CodFiscale.mrAlignment = 0
        Me.txt_DatiVettore_CodFiscale.mrAppearance = 0
        Me.txt_DatiVettore_CodFiscale.mrBorderStyle = 2
        Me.txt_DatiVettore_CodFiscale.mrTextType = 0
        Me.txt_DatiVettore_CodFiscale.Name = StringTable.GetString2(911796)
        Me.txt_DatiVettore_CodFiscale.NegativeAllowed = False
        Me.txt_DatiVettore_CodFiscale.Range = False
        Me.txt_DatiVettore_CodFiscale.RangeMax = 0R
        Me.txt_DatiVettore_CodFiscale.RangeMin = 0R
        Me.txt_DatiVettore_CodFiscale.ShortcutsEnabled = False
        Me.txt_DatiVettore_CodFiscale.Size = New System.Drawing.Size(155, 21)
        Me.txt_DatiVettore_CodFiscale.TabIndex = 52
        Me.txt_DatiVettore_CodFiscale.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_CodFiscale.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_CodFiscale.WhatType = 0
        '
        'txt_DatiVettore_CodIdFisc
        '
        Me.txt_DatiVettore_CodIdFisc.AllowNegative = False
        Me.txt_DatiVettore_CodIdFisc.AutoTab = False
        Me.txt_DatiVettore_CodIdFisc.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_CodIdFisc.BP = False
        Me.txt_DatiVettore_CodIdFisc.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_CodIdFisc.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_CodIdFisc.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_CodIdFisc.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_CodIdFisc.CtlEnabled = True
        Me.txt_DatiVettore_CodIdFisc.DecimalPlaces = 0
        Me.txt_DatiVettore_CodIdFisc.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_CodIdFisc.ErrorBeep = False
        Me.txt_DatiVettore_CodIdFisc.Flash = False
        Me.txt_DatiVettore_CodIdFisc.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_CodIdFisc.IsTextToBeSelected = False
        Me.txt_DatiVettore_CodIdFisc.Location = New System.Drawing.Point(107, 34)
        Me.txt_DatiVettore_CodIdFisc.MaxLength = 16
        Me.txt_DatiVettore_CodIdFisc.MaxNumber = 0L
        Me.txt_DatiVettore_CodIdFisc.MinNumber = 0L
        Me.txt_DatiVettore_CodIdFisc.mrAlignment = 0
        Me.txt_DatiVettore_CodIdFisc.mrAppearance = 0
        Me.txt_DatiVettore_CodIdFisc.mrBorderStyle = 2
        Me.txt_DatiVettore_CodIdFisc.mrTextType = 0
        Me.txt_DatiVettore_CodIdFisc.Name = StringTable.GetString2(911852)
        Me.txt_DatiVettore_CodIdFisc.NegativeAllowed = False
        Me.txt_DatiVettore_CodIdFisc.Range = False
        Me.txt_DatiVettore_CodIdFisc.RangeMax = 0R
        Me.txt_DatiVettore_CodIdFisc.RangeMin = 0R
        Me.txt_DatiVettore_CodIdFisc.ShortcutsEnabled = False
        Me.txt_DatiVettore_CodIdFisc.Size = New System.Drawing.Size(158, 21)
        Me.txt_DatiVettore_CodIdFisc.TabIndex = 51
        Me.txt_DatiVettore_CodIdFisc.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_CodIdFisc.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_CodIdFisc.WhatType = 0
        '
        'txt_DatiVettore_IdPaese
        '
        Me.txt_DatiVettore_IdPaese.AllowNegative = False
        Me.txt_DatiVettore_IdPaese.AutoTab = False
        Me.txt_DatiVettore_IdPaese.BorderColor = System.Drawing.Color.Black
        Me.txt_DatiVettore_IdPaese.BP = False
        Me.txt_DatiVettore_IdPaese.CMcopy = StringTable.GetString2(17820)
        Me.txt_DatiVettore_IdPaese.CMcut = StringTable.GetString2(17832)
        Me.txt_DatiVettore_IdPaese.CMdel = StringTable.GetString2(17842)
        Me.txt_DatiVettore_IdPaese.CMpaste = StringTable.GetString2(17852)
        Me.txt_DatiVettore_IdPaese.CtlEnabled = True
        Me.txt_DatiVettore_IdPaese.DecimalPlaces = 0
        Me.txt_DatiVettore_IdPaese.DecimalSign = StringTable.GetString2(584)
        Me.txt_DatiVettore_IdPaese.ErrorBeep = False
        Me.txt_DatiVettore_IdPaese.Flash = False
        Me.txt_DatiVettore_IdPaese.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txt_DatiVettore_IdPaese.IsTextToBeSelected = False
        Me.txt_DatiVettore_IdPaese.Location = New System.Drawing.Point(24, 34)
        Me.txt_DatiVettore_IdPaese.MaxLength = 2
        Me.txt_DatiVettore_IdPaese.MaxNumber = 0L
        Me.txt_DatiVettore_IdPaese.MinNumber = 0L
        Me.txt_DatiVettore_IdPaese.mrAlignment = 0
        Me.txt_DatiVettore_IdPaese.mrAppearance = 0
        Me.txt_DatiVettore_IdPaese.mrBorderStyle = 2
        Me.txt_DatiVettore_IdPaese.mrTextType = 0
        Me.txt_DatiVettore_IdPaese.Name = StringTable.GetString2(911906)
        Me.txt_DatiVettore_IdPaese.NegativeAllowed = False
        Me.txt_DatiVettore_IdPaese.Range = False
        Me.txt_DatiVettore_IdPaese.RangeMax = 0R
        Me.txt_DatiVettore_IdPaese.RangeMin = 0R
        Me.txt_DatiVettore_IdPaese.ShortcutsEnabled = False
        Me.txt_DatiVettore_IdPaese.Size = New System.Drawing.Size(31, 21)
        Me.txt_DatiVettore_IdPaese.TabIndex = 50
        Me.txt_DatiVettore_IdPaese.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txt_DatiVettore_IdPaese.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txt_DatiVettore_IdPaese.WhatType = 0
        '
        'cmb_DatiVettore_TipoResa
        '
        Me.cmb_DatiVettore_TipoResa.BackColor = System.Drawing.Color.White
        Me.cmb_DatiVettore_TipoResa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_DatiVettore_TipoResa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DatiVettore_TipoResa.ForeColor = System.Drawing.Color.Black
        Me.cmb_DatiVettore_TipoResa.Location = New System.Drawing.Point(8, 360)
        Me.cmb_DatiVettore_TipoResa.Name = StringTable.GetString2(911956)
        Me.cmb_DatiVettore_TipoResa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_DatiVettore_TipoResa.Size = New System.Drawing.Size(329, 21)
        Me.cmb_DatiVettore_TipoResa.TabIndex = 18
        '
        '_Label8_13
        '
        Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_13, 13)
        Me._Label8_13.Location = New System.Drawing.Point(360, 216)
        Me._Label8_13.Name = StringTable.GetString2(338920)
        Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_13.Size = New System.Drawing.Size(81, 17)
        Me._Label8_13.TabIndex = 48
        Me._Label8_13.Text = StringTable.GetString2(869350)
        '
        '_Label8_14
        '
        Me._Label8_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_14, 14)
        Me._Label8_14.Location = New System.Drawing.Point(328, 160)
        Me._Label8_14.Name = StringTable.GetString2(342620)
        Me._Label8_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_14.Size = New System.Drawing.Size(121, 17)
        Me._Label8_14.TabIndex = 47
        Me._Label8_14.Text = StringTable.GetString2(912008)
        '
        '_Label8_15
        '
        Me._Label8_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_15, 15)
        Me._Label8_15.Location = New System.Drawing.Point(8, 216)
        Me._Label8_15.Name = StringTable.GetString2(342518)
        Me._Label8_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_15.Size = New System.Drawing.Size(105, 17)
        Me._Label8_15.TabIndex = 46
        Me._Label8_15.Text = StringTable.GetString2(912052)
        '
        '_Label8_16
        '
        Me._Label8_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_16, 16)
        Me._Label8_16.Location = New System.Drawing.Point(512, 108)
        Me._Label8_16.Name = StringTable.GetString2(333998)
        Me._Label8_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_16.Size = New System.Drawing.Size(193, 14)
        Me._Label8_16.TabIndex = 45
        Me._Label8_16.Text = StringTable.GetString2(912088)
        '
        '_Label8_17
        '
        Me._Label8_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_17, 17)
        Me._Label8_17.Location = New System.Drawing.Point(8, 160)
        Me._Label8_17.Name = StringTable.GetString2(333844)
        Me._Label8_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_17.Size = New System.Drawing.Size(225, 17)
        Me._Label8_17.TabIndex = 44
        Me._Label8_17.Text = StringTable.GetString2(912158)
        '
        'Label15
        '
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 64)
        Me.Label15.Name = StringTable.GetString2(39364)
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(473, 17)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = StringTable.GetString2(861334)
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(256, 108)
        Me.Label16.Name = StringTable.GetString2(39318)
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(137, 14)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = StringTable.GetString2(4570)
        '
        'Label17
        '
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(8, 108)
        Me.Label17.Name = StringTable.GetString2(39274)
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(241, 14)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = StringTable.GetString2(4582)
        '
        'Label18
        '
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(8, 16)
        Me.Label18.Name = StringTable.GetString2(42124)
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(81, 17)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = StringTable.GetString2(859094)
        '
        'Label51
        '
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(104, 16)
        Me.Label51.Name = StringTable.GetString2(84860)
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(177, 17)
        Me.Label51.TabIndex = 39
        Me.Label51.Text = StringTable.GetString2(861470)
        '
        'Label52
        '
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(312, 16)
        Me.Label52.Name = StringTable.GetString2(56240)
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(177, 17)
        Me.Label52.TabIndex = 38
        Me.Label52.Text = StringTable.GetString2(347832)
        '
        '_Label8_28
        '
        Me._Label8_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_28, 28)
        Me._Label8_28.Location = New System.Drawing.Point(456, 216)
        Me._Label8_28.Name = StringTable.GetString2(442718)
        Me._Label8_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_28.Size = New System.Drawing.Size(81, 17)
        Me._Label8_28.TabIndex = 37
        Me._Label8_28.Text = StringTable.GetString2(912228)
        '
        '_Label8_30
        '
        Me._Label8_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_30, 30)
        Me._Label8_30.Location = New System.Drawing.Point(560, 216)
        Me._Label8_30.Name = StringTable.GetString2(302308)
        Me._Label8_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_30.Size = New System.Drawing.Size(81, 17)
        Me._Label8_30.TabIndex = 36
        Me._Label8_30.Text = StringTable.GetString2(912252)
        '
        '_Label8_31
        '
        Me._Label8_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_31, 31)
        Me._Label8_31.Location = New System.Drawing.Point(8, 272)
        Me._Label8_31.Name = StringTable.GetString2(170586)
        Me._Label8_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_31.Size = New System.Drawing.Size(177, 17)
        Me._Label8_31.TabIndex = 35
        Me._Label8_31.Text = StringTable.GetString2(912276)
        '
        '_Label8_32
        '
        Me._Label8_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_32, 32)
        Me._Label8_32.Location = New System.Drawing.Point(200, 272)
        Me._Label8_32.Name = StringTable.GetString2(71706)
        Me._Label8_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_32.Size = New System.Drawing.Size(105, 17)
        Me._Label8_32.TabIndex = 34
        Me._Label8_32.Text = StringTable.GetString2(912348)
        '
        '_Label8_33
        '
        Me._Label8_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_33, 33)
        Me._Label8_33.Location = New System.Drawing.Point(8, 344)
        Me._Label8_33.Name = StringTable.GetString2(412400)
        Me._Label8_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_33.Size = New System.Drawing.Size(81, 17)
        Me._Label8_33.TabIndex = 33
        Me._Label8_33.Text = StringTable.GetString2(912394)
        '
        '_Label8_34
        '
        Me._Label8_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_34, 34)
        Me._Label8_34.Location = New System.Drawing.Point(320, 272)
        Me._Label8_34.Name = StringTable.GetString2(434634)
        Me._Label8_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_34.Size = New System.Drawing.Size(201, 17)
        Me._Label8_34.TabIndex = 32
        Me._Label8_34.Text = StringTable.GetString2(912416)
        '
        '_Label8_35
        '
        Me._Label8_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_35, 35)
        Me._Label8_35.Location = New System.Drawing.Point(321, 446)
        Me._Label8_35.Name = StringTable.GetString2(434736)
        Me._Label8_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_35.Size = New System.Drawing.Size(81, 12)
        Me._Label8_35.TabIndex = 30
        Me._Label8_35.Text = StringTable.GetString2(4928)
        '
        '_Label8_36
        '
        Me._Label8_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_36, 36)
        Me._Label8_36.Location = New System.Drawing.Point(366, 400)
        Me._Label8_36.Name = StringTable.GetString2(411908)
        Me._Label8_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_36.Size = New System.Drawing.Size(57, 17)
        Me._Label8_36.TabIndex = 29
        Me._Label8_36.Text = StringTable.GetString2(4880)
        '
        '_Label8_37
        '
        Me._Label8_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_37, 37)
        Me._Label8_37.Location = New System.Drawing.Point(8, 446)
        Me._Label8_37.Name = StringTable.GetString2(445390)
        Me._Label8_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_37.Size = New System.Drawing.Size(193, 12)
        Me._Label8_37.TabIndex = 28
        Me._Label8_37.Text = StringTable.GetString2(912492)
        '
        '_Label8_38
        '
        Me._Label8_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_38, 38)
        Me._Label8_38.Location = New System.Drawing.Point(8, 400)
        Me._Label8_38.Name = StringTable.GetString2(445366)
        Me._Label8_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_38.Size = New System.Drawing.Size(193, 17)
        Me._Label8_38.TabIndex = 27
        Me._Label8_38.Text = StringTable.GetString2(912524)
        '
        '_Label8_39
        '
        Me._Label8_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_39, 39)
        Me._Label8_39.Location = New System.Drawing.Point(272, 400)
        Me._Label8_39.Name = StringTable.GetString2(444970)
        Me._Label8_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_39.Size = New System.Drawing.Size(65, 17)
        Me._Label8_39.TabIndex = 26
        Me._Label8_39.Text = StringTable.GetString2(912562)
        '
        'cmdChiudi
        '
        Me.cmdChiudi.BorderColor = System.Drawing.Color.Gray
        Me.cmdChiudi.ColorFillSolid = System.Drawing.Color.White
        Me.cmdChiudi.Corners.All = 3
        Me.cmdChiudi.Corners.LowerLeft = 3
        Me.cmdChiudi.Corners.LowerRight = 3
        Me.cmdChiudi.Corners.UpperLeft = 3
        Me.cmdChiudi.Corners.UpperRight = 3
        Me.cmdChiudi.DesignerSelected = False
        Me.cmdChiudi.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdChiudi.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChiudi.ForeColor = System.Drawing.Color.Black
        Me.cmdChiudi.Image = CType(resources.GetObject(StringTable.GetString2(775886)), System.Drawing.Image)
        Me.cmdChiudi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdChiudi.ImageIndex = 0
        Me.cmdChiudi.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdChiudi.Location = New System.Drawing.Point(736, 18)
        Me.cmdChiudi.Name = StringTable.GetString2(63742)
        Me.cmdChiudi.Size = New System.Drawing.Size(57, 50)
        Me.cmdChiudi.TabIndex = 221
        Me.cmdChiudi.Text = StringTable.GetString2(18176)
        Me.cmdChiudi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdChiudi.TextShadow = System.Drawing.Color.White
        Me.cmdChiudi.TextShadowShow = False
        '
        'CarrierDetailsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(804, 531)
        Me.Controls.Add(Me.cmdChiudi)
        Me.Controls.Add(Me.Frame24)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(912588)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(912636)
        Me.Frame24.ResumeLayout(False)
        Me.Frame24.PerformLayout()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
