Namespace TaxReportForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FiscalRepresentativeForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents chkSoggEmitt As System.Windows.Forms.CheckBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Opt_SoggEmit_CC As System.Windows.Forms.RadioButton
    Public WithEvents Opt_SoggEmit_TERZO As System.Windows.Forms.RadioButton
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents Label79 As System.Windows.Forms.Label
    Public WithEvents FrameSoggEmittente As System.Windows.Forms.GroupBox
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents _Label8_14 As System.Windows.Forms.Label
    Public WithEvents _Label8_15 As System.Windows.Forms.Label
    Public WithEvents _Label8_16 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents _Label8_17 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents cmdChiudi As CButtonLib.CButton
    Friend WithEvents txt_RappFisc_Nome As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_Cognome As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_Denominaz As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_CodFiscale As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_CodId As mrTextbox.mrTextbox
    Friend WithEvents txt_RappFisc_CodPaese As mrTextbox.mrTextbox
    Friend WithEvents txt_SoggEmi_Denominaz As mrTextbox.mrTextbox
    Friend WithEvents txt_SoggEmi_CodFiscale As mrTextbox.mrTextbox
    Friend WithEvents txt_SoggEmi_CodId As mrTextbox.mrTextbox
    Friend WithEvents txt_SoggEmi_Paese As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Nazione As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Prov As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Comune As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_CAP As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_NumCivico As mrTextbox.mrTextbox
    Friend WithEvents txt_StabOrg_Indirizzo As mrTextbox.mrTextbox
    Friend WithEvents txt_SoggEmi_Nome As mrTextbox.mrTextbox
    Friend WithEvents txt_SoggEmi_Cognome As mrTextbox.mrTextbox

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FiscalRepresentativeForm))
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label51 = New System.Windows.Forms.Label()
        Me.chkSoggEmitt = New System.Windows.Forms.CheckBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.txt_RappFisc_Nome = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_Cognome = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_Denominaz = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_CodFiscale = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_CodId = New mrTextbox.mrTextbox()
        Me.txt_RappFisc_CodPaese = New mrTextbox.mrTextbox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.FrameSoggEmittente = New System.Windows.Forms.GroupBox()
        Me.txt_SoggEmi_Nome = New mrTextbox.mrTextbox()
        Me.txt_SoggEmi_Cognome = New mrTextbox.mrTextbox()
        Me.txt_SoggEmi_Denominaz = New mrTextbox.mrTextbox()
        Me.txt_SoggEmi_CodFiscale = New mrTextbox.mrTextbox()
        Me.txt_SoggEmi_CodId = New mrTextbox.mrTextbox()
        Me.txt_SoggEmi_Paese = New mrTextbox.mrTextbox()
        Me.Opt_SoggEmit_CC = New System.Windows.Forms.RadioButton()
        Me.Opt_SoggEmit_TERZO = New System.Windows.Forms.RadioButton()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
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
        Me.FrameSoggEmittente.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label51
        '
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(264, 64)
        Me.Label51.Name = Resources2.StringTable.GetString2(84860)
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(81, 17)
        Me.Label51.TabIndex = 23
        Me.Label51.Text = Resources2.StringTable.GetString2(184742)
        Me._toolTip.SetToolTip(Me.Label51, Resources2.StringTable.GetString2(377914))
        '
        'chkSoggEmitt
        '
        Me.chkSoggEmitt.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoggEmitt.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoggEmitt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSoggEmitt.Location = New System.Drawing.Point(8, 296)
        Me.chkSoggEmitt.Name = Resources2.StringTable.GetString2(913718)
        Me.chkSoggEmitt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoggEmitt.Size = New System.Drawing.Size(409, 17)
        Me.chkSoggEmitt.TabIndex = 51
        Me.chkSoggEmitt.Text = Resources2.StringTable.GetString2(913746)
        Me.chkSoggEmitt.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.Controls.Add(Me.txt_RappFisc_Nome)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_Cognome)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_Denominaz)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_CodFiscale)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_CodId)
        Me.Frame7.Controls.Add(Me.txt_RappFisc_CodPaese)
        Me.Frame7.Controls.Add(Me.Label14)
        Me.Frame7.Controls.Add(Me.Label15)
        Me.Frame7.Controls.Add(Me.Label16)
        Me.Frame7.Controls.Add(Me.Label17)
        Me.Frame7.Controls.Add(Me.Label18)
        Me.Frame7.Controls.Add(Me.Label52)
        Me.Frame7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(8, 128)
        Me.Frame7.Name = Resources2.StringTable.GetString2(74378)
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(513, 153)
        Me.Frame7.TabIndex = 35
        Me.Frame7.TabStop = False
        Me.Frame7.Text = Resources2.StringTable.GetString2(913852)
        '
        'txt_RappFisc_Nome
        '
        Me.txt_RappFisc_Nome.AllowNegative = False
        Me.txt_RappFisc_Nome.AutoTab = False
        Me.txt_RappFisc_Nome.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_Nome.BP = False
        Me.txt_RappFisc_Nome.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_RappFisc_Nome.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_RappFisc_Nome.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_RappFisc_Nome.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_RappFisc_Nome.CtlEnabled = True
        Me.txt_RappFisc_Nome.DecimalPlaces = 0
        Me.txt_RappFisc_Nome.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_RappFisc_Nome.ErrorBeep = False
        Me.txt_RappFisc_Nome.Flash = False
        Me.txt_RappFisc_Nome.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_RappFisc_Nome.IsTextToBeSelected = False
        Me.txt_RappFisc_Nome.Location = New System.Drawing.Point(259, 122)
        Me.txt_RappFisc_Nome.MaxLength = 50
        Me.txt_RappFisc_Nome.MaxNumber = 0L
        Me.txt_RappFisc_Nome.MinNumber = 0L
        Me.txt_RappFisc_Nome.mrAlignment = 0
        Me.txt_RappFisc_Nome.mrAppearance = 0
        Me.txt_RappFisc_Nome.mrBorderStyle = 2
        Me.txt_RappFisc_Nome.mrTextType = 0
        Me.txt_RappFisc_Nome.Name = Resources2.StringTable.GetString2(909882)
        Me.txt_RappFisc_Nome.NegativeAllowed = False
        Me.txt_RappFisc_Nome.Range = False
        Me.txt_RappFisc_Nome.RangeMax = 0R
        Me.txt_RappFisc_Nome.RangeMin = 0R
        Me.txt_RappFisc_Nome.ShortcutsEnabled = False
        Me.txt_RappFisc_Nome.Size = New System.Drawing.Size(214, 20)
        Me.txt_RappFisc_Nome.TabIndex = 47
        Me.txt_RappFisc_Nome.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_RappFisc_Nome.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_RappFisc_Nome.WhatType = 0
        '
        'txt_RappFisc_Cognome
        '
        Me.txt_RappFisc_Cognome.AllowNegative = False
        Me.txt_RappFisc_Cognome.AutoTab = False
        Me.txt_RappFisc_Cognome.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_Cognome.BP = False
        Me.txt_RappFisc_Cognome.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_RappFisc_Cognome.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_RappFisc_Cognome.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_RappFisc_Cognome.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_RappFisc_Cognome.CtlEnabled = True
        Me.txt_RappFisc_Cognome.DecimalPlaces = 0
        Me.txt_RappFisc_Cognome.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_RappFisc_Cognome.ErrorBeep = False
        Me.txt_RappFisc_Cognome.Flash = False
        Me.txt_RappFisc_Cognome.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_RappFisc_Cognome.IsTextToBeSelected = False
        Me.txt_RappFisc_Cognome.Location = New System.Drawing.Point(16, 122)
        Me.txt_RappFisc_Cognome.MaxLength = 50
        Me.txt_RappFisc_Cognome.MaxNumber = 0L
        Me.txt_RappFisc_Cognome.MinNumber = 0L
        Me.txt_RappFisc_Cognome.mrAlignment = 0
        Me.txt_RappFisc_Cognome.mrAppearance = 0
        Me.txt_RappFisc_Cognome.mrBorderStyle = 2
        Me.txt_RappFisc_Cognome.mrTextType = 0
        Me.txt_RappFisc_Cognome.Name = Resources2.StringTable.GetString2(909920)
        Me.txt_RappFisc_Cognome.NegativeAllowed = False
        Me.txt_RappFisc_Cognome.Range = False
        Me.txt_RappFisc_Cognome.RangeMax = 0R
        Me.txt_RappFisc_Cognome.RangeMin = 0R
        Me.txt_RappFisc_Cognome.ShortcutsEnabled = False
        Me.txt_RappFisc_Cognome.Size = New System.Drawing.Size(230, 20)
        Me.txt_RappFisc_Cognome.TabIndex = 46
        Me.txt_RappFisc_Cognome.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_RappFisc_Cognome.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_RappFisc_Cognome.WhatType = 0
        '
        'txt_RappFisc_Denominaz
        '
        Me.txt_RappFisc_Denominaz.AllowNegative = False
        Me.txt_RappFisc_Denominaz.AutoTab = False
        Me.txt_RappFisc_Denominaz.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_Denominaz.BP = False
        Me.txt_RappFisc_Denominaz.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_RappFisc_Denominaz.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_RappFisc_Denominaz.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_RappFisc_Denominaz.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_RappFisc_Denominaz.CtlEnabled = True
        Me.txt_RappFisc_Denominaz.DecimalPlaces = 0
        Me.txt_RappFisc_Denominaz.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_RappFisc_Denominaz.ErrorBeep = False
        Me.txt_RappFisc_Denominaz.Flash = False
        Me.txt_RappFisc_Denominaz.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_RappFisc_Denominaz.IsTextToBeSelected = False
        Me.txt_RappFisc_Denominaz.Location = New System.Drawing.Point(16, 81)
        Me.txt_RappFisc_Denominaz.MaxLength = 50
        Me.txt_RappFisc_Denominaz.MaxNumber = 0L
        Me.txt_RappFisc_Denominaz.MinNumber = 0L
        Me.txt_RappFisc_Denominaz.mrAlignment = 0
        Me.txt_RappFisc_Denominaz.mrAppearance = 0
        Me.txt_RappFisc_Denominaz.mrBorderStyle = 2
        Me.txt_RappFisc_Denominaz.mrTextType = 0
        Me.txt_RappFisc_Denominaz.Name = Resources2.StringTable.GetString2(909964)
        Me.txt_RappFisc_Denominaz.NegativeAllowed = False
        Me.txt_RappFisc_Denominaz.Range = False
        Me.txt_RappFisc_Denominaz.RangeMax = 0R
        Me.txt_RappFisc_Denominaz.RangeMin = 0R
        Me.txt_RappFisc_Denominaz.ShortcutsEnabled = False
        Me.txt_RappFisc_Denominaz.Size = New System.Drawing.Size(317, 20)
        Me.txt_RappFisc_Denominaz.TabIndex = 45
        Me.txt_RappFisc_Denominaz.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_RappFisc_Denominaz.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_RappFisc_Denominaz.WhatType = 0
        '
        'txt_RappFisc_CodFiscale
        '
        Me.txt_RappFisc_CodFiscale.AllowNegative = False
        Me.txt_RappFisc_CodFiscale.AutoTab = False
        Me.txt_RappFisc_CodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_CodFiscale.BP = False
        Me.txt_RappFisc_CodFiscale.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_RappFisc_CodFiscale.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_RappFisc_CodFiscale.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_RappFisc_CodFiscale.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_RappFisc_CodFiscale.CtlEnabled = True
        Me.txt_RappFisc_CodFiscale.DecimalPlaces = 0
        Me.txt_RappFisc_CodFiscale.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_RappFisc_CodFiscale.ErrorBeep = False
        Me.txt_RappFisc_CodFiscale.Flash = False
        Me.txt_RappFisc_CodFiscale.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_RappFisc_CodFiscale.IsTextToBeSelected = False
        Me.txt_RappFisc_CodFiscale.Location = New System.Drawing.Point(299, 41)
        Me.txt_RappFisc_CodFiscale.MaxLength = 16
        Me.txt_RappFisc_CodFiscale.MaxNumber = 0L
        Me.txt_RappFisc_CodFiscale.MinNumber = 0L
        Me.txt_RappFisc_CodFiscale.mrAlignment = 0
        Me.txt_RappFisc_CodFiscale.mrAppearance = 0
        Me.txt_RappFisc_CodFiscale.mrBorderStyle = 2
        Me.txt_RappFisc_CodFiscale.mrTextType = 0
        Me.txt_RappFisc_CodFiscale.Name = Resources2.StringTable.GetString2(913976)
        Me.txt_RappFisc_CodFiscale.NegativeAllowed = False
        Me.txt_RappFisc_CodFiscale.Range = False
        Me.txt_RappFisc_CodFiscale.RangeMax = 0R
        Me.txt_RappFisc_CodFiscale.RangeMin = 0R
        Me.txt_RappFisc_CodFiscale.ShortcutsEnabled = False
        Me.txt_RappFisc_CodFiscale.Size = New System.Drawing.Size(144, 20)
        Me.txt_RappFisc_CodFiscale.TabIndex = 44
        Me.txt_RappFisc_CodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_RappFisc_CodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_RappFisc_CodFiscale.WhatType = 0
        '
        'txt_RappFisc_CodId
        '
        Me.txt_RappFisc_CodId.AllowNegative = False
        Me.txt_RappFisc_CodId.AutoTab = False
        Me.txt_RappFisc_CodId.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_CodId.BP = False
        Me.txt_RappFisc_CodId.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_RappFisc_CodId.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_RappFisc_CodId.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_RappFisc_CodId.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_RappFisc_CodId.CtlEnabled = True
        Me.txt_RappFisc_CodId.DecimalPlaces = 0
        Me.txt_RappFisc_CodId.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_RappFisc_CodId.ErrorBeep = False
        Me.txt_RappFisc_CodId.Flash = False
        Me.txt_RappFisc_CodId.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_RappFisc_CodId.IsTextToBeSelected = False
        Me.txt_RappFisc_CodId.Location = New System.Drawing.Point(99, 41)
        Me.txt_RappFisc_CodId.MaxLength = 16
        Me.txt_RappFisc_CodId.MaxNumber = 0L
        Me.txt_RappFisc_CodId.MinNumber = 0L
        Me.txt_RappFisc_CodId.mrAlignment = 0
        Me.txt_RappFisc_CodId.mrAppearance = 0
        Me.txt_RappFisc_CodId.mrBorderStyle = 2
        Me.txt_RappFisc_CodId.mrTextType = 0
        Me.txt_RappFisc_CodId.Name = Resources2.StringTable.GetString2(910012)
        Me.txt_RappFisc_CodId.NegativeAllowed = False
        Me.txt_RappFisc_CodId.Range = False
        Me.txt_RappFisc_CodId.RangeMax = 0R
        Me.txt_RappFisc_CodId.RangeMin = 0R
        Me.txt_RappFisc_CodId.ShortcutsEnabled = False
        Me.txt_RappFisc_CodId.Size = New System.Drawing.Size(161, 20)
        Me.txt_RappFisc_CodId.TabIndex = 43
        Me.txt_RappFisc_CodId.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_RappFisc_CodId.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_RappFisc_CodId.WhatType = 0
        '
        'txt_RappFisc_CodPaese
        '
        Me.txt_RappFisc_CodPaese.AllowNegative = False
        Me.txt_RappFisc_CodPaese.AutoTab = False
        Me.txt_RappFisc_CodPaese.BorderColor = System.Drawing.Color.Black
        Me.txt_RappFisc_CodPaese.BP = False
        Me.txt_RappFisc_CodPaese.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_RappFisc_CodPaese.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_RappFisc_CodPaese.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_RappFisc_CodPaese.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_RappFisc_CodPaese.CtlEnabled = True
        Me.txt_RappFisc_CodPaese.DecimalPlaces = 0
        Me.txt_RappFisc_CodPaese.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_RappFisc_CodPaese.ErrorBeep = False
        Me.txt_RappFisc_CodPaese.Flash = False
        Me.txt_RappFisc_CodPaese.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_RappFisc_CodPaese.IsTextToBeSelected = False
        Me.txt_RappFisc_CodPaese.Location = New System.Drawing.Point(16, 41)
        Me.txt_RappFisc_CodPaese.MaxLength = 2
        Me.txt_RappFisc_CodPaese.MaxNumber = 0L
        Me.txt_RappFisc_CodPaese.MinNumber = 0L
        Me.txt_RappFisc_CodPaese.mrAlignment = 0
        Me.txt_RappFisc_CodPaese.mrAppearance = 0
        Me.txt_RappFisc_CodPaese.mrBorderStyle = 2
        Me.txt_RappFisc_CodPaese.mrTextType = 0
        Me.txt_RappFisc_CodPaese.Name = Resources2.StringTable.GetString2(910052)
        Me.txt_RappFisc_CodPaese.NegativeAllowed = False
        Me.txt_RappFisc_CodPaese.Range = False
        Me.txt_RappFisc_CodPaese.RangeMax = 0R
        Me.txt_RappFisc_CodPaese.RangeMin = 0R
        Me.txt_RappFisc_CodPaese.ShortcutsEnabled = False
        Me.txt_RappFisc_CodPaese.Size = New System.Drawing.Size(36, 20)
        Me.txt_RappFisc_CodPaese.TabIndex = 42
        Me.txt_RappFisc_CodPaese.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_RappFisc_CodPaese.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_RappFisc_CodPaese.WhatType = 0
        '
        'Label14
        '
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(8, 24)
        Me.Label14.Name = Resources2.StringTable.GetString2(27446)
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(81, 17)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = Resources2.StringTable.GetString2(859094)
        '
        'Label15
        '
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(96, 24)
        Me.Label15.Name = Resources2.StringTable.GetString2(39364)
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(177, 17)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = Resources2.StringTable.GetString2(861470)
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(8, 107)
        Me.Label16.Name = Resources2.StringTable.GetString2(39318)
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(241, 13)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = Resources2.StringTable.GetString2(4582)
        '
        'Label17
        '
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(256, 107)
        Me.Label17.Name = Resources2.StringTable.GetString2(39274)
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(137, 13)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = Resources2.StringTable.GetString2(4570)
        '
        'Label18
        '
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(8, 64)
        Me.Label18.Name = Resources2.StringTable.GetString2(42124)
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(473, 17)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = Resources2.StringTable.GetString2(861334)
        '
        'Label52
        '
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(296, 24)
        Me.Label52.Name = Resources2.StringTable.GetString2(56240)
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(177, 17)
        Me.Label52.TabIndex = 36
        Me.Label52.Text = Resources2.StringTable.GetString2(347832)
        '
        'FrameSoggEmittente
        '
        Me.FrameSoggEmittente.Controls.Add(Me.txt_SoggEmi_Nome)
        Me.FrameSoggEmittente.Controls.Add(Me.txt_SoggEmi_Cognome)
        Me.FrameSoggEmittente.Controls.Add(Me.txt_SoggEmi_Denominaz)
        Me.FrameSoggEmittente.Controls.Add(Me.txt_SoggEmi_CodFiscale)
        Me.FrameSoggEmittente.Controls.Add(Me.txt_SoggEmi_CodId)
        Me.FrameSoggEmittente.Controls.Add(Me.txt_SoggEmi_Paese)
        Me.FrameSoggEmittente.Controls.Add(Me.Opt_SoggEmit_CC)
        Me.FrameSoggEmittente.Controls.Add(Me.Opt_SoggEmit_TERZO)
        Me.FrameSoggEmittente.Controls.Add(Me.Label53)
        Me.FrameSoggEmittente.Controls.Add(Me.Label54)
        Me.FrameSoggEmittente.Controls.Add(Me.Label55)
        Me.FrameSoggEmittente.Controls.Add(Me.Label56)
        Me.FrameSoggEmittente.Controls.Add(Me.Label57)
        Me.FrameSoggEmittente.Controls.Add(Me.Label79)
        Me.FrameSoggEmittente.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSoggEmittente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSoggEmittente.Location = New System.Drawing.Point(8, 320)
        Me.FrameSoggEmittente.Name = Resources2.StringTable.GetString2(860510)
        Me.FrameSoggEmittente.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSoggEmittente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSoggEmittente.Size = New System.Drawing.Size(513, 193)
        Me.FrameSoggEmittente.TabIndex = 28
        Me.FrameSoggEmittente.TabStop = False
        Me.FrameSoggEmittente.Text = Resources2.StringTable.GetString2(860550)
        Me.FrameSoggEmittente.Visible = False
        '
        'txt_SoggEmi_Nome
        '
        Me.txt_SoggEmi_Nome.AllowNegative = False
        Me.txt_SoggEmi_Nome.AutoTab = False
        Me.txt_SoggEmi_Nome.BorderColor = System.Drawing.Color.Black
        Me.txt_SoggEmi_Nome.BP = False
        Me.txt_SoggEmi_Nome.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_SoggEmi_Nome.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_SoggEmi_Nome.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_SoggEmi_Nome.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_SoggEmi_Nome.CtlEnabled = True
        Me.txt_SoggEmi_Nome.DecimalPlaces = 0
        Me.txt_SoggEmi_Nome.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_SoggEmi_Nome.ErrorBeep = False
        Me.txt_SoggEmi_Nome.Flash = False
        Me.txt_SoggEmi_Nome.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_SoggEmi_Nome.IsTextToBeSelected = False
        Me.txt_SoggEmi_Nome.Location = New System.Drawing.Point(259, 164)
        Me.txt_SoggEmi_Nome.MaxLength = 50
        Me.txt_SoggEmi_Nome.MaxNumber = 0L
        Me.txt_SoggEmi_Nome.MinNumber = 0L
        Me.txt_SoggEmi_Nome.mrAlignment = 0
        Me.txt_SoggEmi_Nome.mrAppearance = 0
        Me.txt_SoggEmi_Nome.mrBorderStyle = 2
        Me.txt_SoggEmi_Nome.mrTextType = 0
        Me.txt_SoggEmi_Nome.Name = Resources2.StringTable.GetString2(914026)
        Me.txt_SoggEmi_Nome.NegativeAllowed = False
        Me.txt_SoggEmi_Nome.Range = False
        Me.txt_SoggEmi_Nome.RangeMax = 0R
        Me.txt_SoggEmi_Nome.RangeMin = 0R
        Me.txt_SoggEmi_Nome.ShortcutsEnabled = False
        Me.txt_SoggEmi_Nome.Size = New System.Drawing.Size(184, 20)
        Me.txt_SoggEmi_Nome.TabIndex = 59
        Me.txt_SoggEmi_Nome.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_SoggEmi_Nome.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_SoggEmi_Nome.WhatType = 0
        '
        'txt_SoggEmi_Cognome
        '
        Me.txt_SoggEmi_Cognome.AllowNegative = False
        Me.txt_SoggEmi_Cognome.AutoTab = False
        Me.txt_SoggEmi_Cognome.BorderColor = System.Drawing.Color.Black
        Me.txt_SoggEmi_Cognome.BP = False
        Me.txt_SoggEmi_Cognome.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_SoggEmi_Cognome.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_SoggEmi_Cognome.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_SoggEmi_Cognome.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_SoggEmi_Cognome.CtlEnabled = True
        Me.txt_SoggEmi_Cognome.DecimalPlaces = 0
        Me.txt_SoggEmi_Cognome.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_SoggEmi_Cognome.ErrorBeep = False
        Me.txt_SoggEmi_Cognome.Flash = False
        Me.txt_SoggEmi_Cognome.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_SoggEmi_Cognome.IsTextToBeSelected = False
        Me.txt_SoggEmi_Cognome.Location = New System.Drawing.Point(16, 164)
        Me.txt_SoggEmi_Cognome.MaxLength = 50
        Me.txt_SoggEmi_Cognome.MaxNumber = 0L
        Me.txt_SoggEmi_Cognome.MinNumber = 0L
        Me.txt_SoggEmi_Cognome.mrAlignment = 0
        Me.txt_SoggEmi_Cognome.mrAppearance = 0
        Me.txt_SoggEmi_Cognome.mrBorderStyle = 2
        Me.txt_SoggEmi_Cognome.mrTextType = 0
        Me.txt_SoggEmi_Cognome.Name = Resources2.StringTable.GetString2(914062)
        Me.txt_SoggEmi_Cognome.NegativeAllowed = False
        Me.txt_SoggEmi_Cognome.Range = False
        Me.txt_SoggEmi_Cognome.RangeMax = 0R
        Me.txt_SoggEmi_Cognome.RangeMin = 0R
        Me.txt_SoggEmi_Cognome.ShortcutsEnabled = False
        Me.txt_SoggEmi_Cognome.Size = New System.Drawing.Size(230, 20)
        Me.txt_SoggEmi_Cognome.TabIndex = 58
        Me.txt_SoggEmi_Cognome.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_SoggEmi_Cognome.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_SoggEmi_Cognome.WhatType = 0
        '
        'txt_SoggEmi_Denominaz
        '
        Me.txt_SoggEmi_Denominaz.AllowNegative = False
        Me.txt_SoggEmi_Denominaz.AutoTab = False
        Me.txt_SoggEmi_Denominaz.BorderColor = System.Drawing.Color.Black
        Me.txt_SoggEmi_Denominaz.BP = False
        Me.txt_SoggEmi_Denominaz.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_SoggEmi_Denominaz.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_SoggEmi_Denominaz.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_SoggEmi_Denominaz.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_SoggEmi_Denominaz.CtlEnabled = True
        Me.txt_SoggEmi_Denominaz.DecimalPlaces = 0
        Me.txt_SoggEmi_Denominaz.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_SoggEmi_Denominaz.ErrorBeep = False
        Me.txt_SoggEmi_Denominaz.Flash = False
        Me.txt_SoggEmi_Denominaz.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_SoggEmi_Denominaz.IsTextToBeSelected = False
        Me.txt_SoggEmi_Denominaz.Location = New System.Drawing.Point(16, 121)
        Me.txt_SoggEmi_Denominaz.MaxLength = 50
        Me.txt_SoggEmi_Denominaz.MaxNumber = 0L
        Me.txt_SoggEmi_Denominaz.MinNumber = 0L
        Me.txt_SoggEmi_Denominaz.mrAlignment = 0
        Me.txt_SoggEmi_Denominaz.mrAppearance = 0
        Me.txt_SoggEmi_Denominaz.mrBorderStyle = 2
        Me.txt_SoggEmi_Denominaz.mrTextType = 0
        Me.txt_SoggEmi_Denominaz.Name = Resources2.StringTable.GetString2(914104)
        Me.txt_SoggEmi_Denominaz.NegativeAllowed = False
        Me.txt_SoggEmi_Denominaz.Range = False
        Me.txt_SoggEmi_Denominaz.RangeMax = 0R
        Me.txt_SoggEmi_Denominaz.RangeMin = 0R
        Me.txt_SoggEmi_Denominaz.ShortcutsEnabled = False
        Me.txt_SoggEmi_Denominaz.Size = New System.Drawing.Size(230, 20)
        Me.txt_SoggEmi_Denominaz.TabIndex = 57
        Me.txt_SoggEmi_Denominaz.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_SoggEmi_Denominaz.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_SoggEmi_Denominaz.WhatType = 0
        '
        'txt_SoggEmi_CodFiscale
        '
        Me.txt_SoggEmi_CodFiscale.AllowNegative = False
        Me.txt_SoggEmi_CodFiscale.AutoTab = False
        Me.txt_SoggEmi_CodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txt_SoggEmi_CodFiscale.BP = False
        Me.txt_SoggEmi_CodFiscale.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_SoggEmi_CodFiscale.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_SoggEmi_CodFiscale.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_SoggEmi_CodFiscale.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_SoggEmi_CodFiscale.CtlEnabled = True
        Me.txt_SoggEmi_CodFiscale.DecimalPlaces = 0
        Me.txt_SoggEmi_CodFiscale.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_SoggEmi_CodFiscale.ErrorBeep = False
        Me.txt_SoggEmi_CodFiscale.Flash = False
        Me.txt_SoggEmi_CodFiscale.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_SoggEmi_CodFiscale.IsTextToBeSelected = False
        Me.txt_SoggEmi_CodFiscale.Location = New System.Drawing.Point(299, 72)
        Me.txt_SoggEmi_CodFiscale.MaxLength = 16
        Me.txt_SoggEmi_CodFiscale.MaxNumber = 0L
        Me.txt_SoggEmi_CodFiscale.MinNumber = 0L
        Me.txt_SoggEmi_CodFiscale.mrAlignment = 0
        Me.txt_SoggEmi_CodFiscale.mrAppearance = 0
        Me.txt_SoggEmi_CodFiscale.mrBorderStyle = 2
        Me.txt_SoggEmi_CodFiscale.mrTextType = 0
        Me.txt_SoggEmi_CodFiscale.Name = Resources2.StringTable.GetString2(914150)
        Me.txt_SoggEmi_CodFiscale.NegativeAllowed = False
        Me.txt_SoggEmi_CodFiscale.Range = False
        Me.txt_SoggEmi_CodFiscale.RangeMax = 0R
        Me.txt_SoggEmi_CodFiscale.RangeMin = 0R
        Me.txt_SoggEmi_CodFiscale.ShortcutsEnabled = False
        Me.txt_SoggEmi_CodFiscale.Size = New System.Drawing.Size(144, 20)
        Me.txt_SoggEmi_CodFiscale.TabIndex = 56
        Me.txt_SoggEmi_CodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_SoggEmi_CodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_SoggEmi_CodFiscale.WhatType = 0
        '
        'txt_SoggEmi_CodId
        '
        Me.txt_SoggEmi_CodId.AllowNegative = False
        Me.txt_SoggEmi_CodId.AutoTab = False
        Me.txt_SoggEmi_CodId.BorderColor = System.Drawing.Color.Black
        Me.txt_SoggEmi_CodId.BP = False
        Me.txt_SoggEmi_CodId.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_SoggEmi_CodId.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_SoggEmi_CodId.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_SoggEmi_CodId.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_SoggEmi_CodId.CtlEnabled = True
        Me.txt_SoggEmi_CodId.DecimalPlaces = 0
        Me.txt_SoggEmi_CodId.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_SoggEmi_CodId.ErrorBeep = False
        Me.txt_SoggEmi_CodId.Flash = False
        Me.txt_SoggEmi_CodId.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_SoggEmi_CodId.IsTextToBeSelected = False
        Me.txt_SoggEmi_CodId.Location = New System.Drawing.Point(99, 72)
        Me.txt_SoggEmi_CodId.MaxLength = 16
        Me.txt_SoggEmi_CodId.MaxNumber = 0L
        Me.txt_SoggEmi_CodId.MinNumber = 0L
        Me.txt_SoggEmi_CodId.mrAlignment = 0
        Me.txt_SoggEmi_CodId.mrAppearance = 0
        Me.txt_SoggEmi_CodId.mrBorderStyle = 2
        Me.txt_SoggEmi_CodId.mrTextType = 0
        Me.txt_SoggEmi_CodId.Name = Resources2.StringTable.GetString2(914198)
        Me.txt_SoggEmi_CodId.NegativeAllowed = False
        Me.txt_SoggEmi_CodId.Range = False
        Me.txt_SoggEmi_CodId.RangeMax = 0R
        Me.txt_SoggEmi_CodId.RangeMin = 0R
        Me.txt_SoggEmi_CodId.ShortcutsEnabled = False
        Me.txt_SoggEmi_CodId.Size = New System.Drawing.Size(161, 20)
        Me.txt_SoggEmi_CodId.TabIndex = 55
        Me.txt_SoggEmi_CodId.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_SoggEmi_CodId.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_SoggEmi_CodId.WhatType = 0
        '
        'txt_SoggEmi_Paese
        '
        Me.txt_SoggEmi_Paese.AllowNegative = False
        Me.txt_SoggEmi_Paese.AutoTab = False
        Me.txt_SoggEmi_Paese.BorderColor = System.Drawing.Color.Black
        Me.txt_SoggEmi_Paese.BP = False
        Me.txt_SoggEmi_Paese.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_SoggEmi_Paese.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_SoggEmi_Paese.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_SoggEmi_Paese.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_SoggEmi_Paese.CtlEnabled = True
        Me.txt_SoggEmi_Paese.DecimalPlaces = 0
        Me.txt_SoggEmi_Paese.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_SoggEmi_Paese.ErrorBeep = False
        Me.txt_SoggEmi_Paese.Flash = False
        Me.txt_SoggEmi_Paese.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_SoggEmi_Paese.IsTextToBeSelected = False
        Me.txt_SoggEmi_Paese.Location = New System.Drawing.Point(16, 72)
        Me.txt_SoggEmi_Paese.MaxLength = 2
        Me.txt_SoggEmi_Paese.MaxNumber = 0L
        Me.txt_SoggEmi_Paese.MinNumber = 0L
        Me.txt_SoggEmi_Paese.mrAlignment = 0
        Me.txt_SoggEmi_Paese.mrAppearance = 0
        Me.txt_SoggEmi_Paese.mrBorderStyle = 2
        Me.txt_SoggEmi_Paese.mrTextType = 0
        Me.txt_SoggEmi_Paese.Name = Resources2.StringTable.GetString2(914236)
        Me.txt_SoggEmi_Paese.NegativeAllowed = False
        Me.txt_SoggEmi_Paese.Range = False
        Me.txt_SoggEmi_Paese.RangeMax = 0R
        Me.txt_SoggEmi_Paese.RangeMin = 0R
        Me.txt_SoggEmi_Paese.ShortcutsEnabled = False
        Me.txt_SoggEmi_Paese.Size = New System.Drawing.Size(36, 20)
        Me.txt_SoggEmi_Paese.TabIndex = 54
        Me.txt_SoggEmi_Paese.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_SoggEmi_Paese.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_SoggEmi_Paese.WhatType = 0
        '
        'Opt_SoggEmit_CC
        '
        Me.Opt_SoggEmit_CC.Checked = True
        Me.Opt_SoggEmit_CC.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_SoggEmit_CC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt_SoggEmit_CC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_SoggEmit_CC.Location = New System.Drawing.Point(16, 24)
        Me.Opt_SoggEmit_CC.Name = Resources2.StringTable.GetString2(914274)
        Me.Opt_SoggEmit_CC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_SoggEmit_CC.Size = New System.Drawing.Size(177, 17)
        Me.Opt_SoggEmit_CC.TabIndex = 52
        Me.Opt_SoggEmit_CC.TabStop = True
        Me.Opt_SoggEmit_CC.Text = Resources2.StringTable.GetString2(860696)
        Me.Opt_SoggEmit_CC.UseVisualStyleBackColor = False
        '
        'Opt_SoggEmit_TERZO
        '
        Me.Opt_SoggEmit_TERZO.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_SoggEmit_TERZO.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt_SoggEmit_TERZO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_SoggEmit_TERZO.Location = New System.Drawing.Point(208, 24)
        Me.Opt_SoggEmit_TERZO.Name = Resources2.StringTable.GetString2(914308)
        Me.Opt_SoggEmit_TERZO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_SoggEmit_TERZO.Size = New System.Drawing.Size(257, 17)
        Me.Opt_SoggEmit_TERZO.TabIndex = 53
        Me.Opt_SoggEmit_TERZO.TabStop = True
        Me.Opt_SoggEmit_TERZO.Text = Resources2.StringTable.GetString2(914348)
        Me.Opt_SoggEmit_TERZO.UseVisualStyleBackColor = False
        '
        'Label53
        '
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(8, 104)
        Me.Label53.Name = Resources2.StringTable.GetString2(56292)
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(473, 17)
        Me.Label53.TabIndex = 34
        Me.Label53.Text = Resources2.StringTable.GetString2(861334)
        '
        'Label54
        '
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(256, 148)
        Me.Label54.Name = Resources2.StringTable.GetString2(82946)
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(137, 17)
        Me.Label54.TabIndex = 33
        Me.Label54.Text = Resources2.StringTable.GetString2(4570)
        '
        'Label55
        '
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(8, 148)
        Me.Label55.Name = Resources2.StringTable.GetString2(83466)
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(241, 17)
        Me.Label55.TabIndex = 32
        Me.Label55.Text = Resources2.StringTable.GetString2(4582)
        '
        'Label56
        '
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(96, 56)
        Me.Label56.Name = Resources2.StringTable.GetString2(83402)
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(177, 17)
        Me.Label56.TabIndex = 31
        Me.Label56.Text = Resources2.StringTable.GetString2(914362)
        '
        'Label57
        '
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(8, 56)
        Me.Label57.Name = Resources2.StringTable.GetString2(84822)
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(81, 17)
        Me.Label57.TabIndex = 30
        Me.Label57.Text = Resources2.StringTable.GetString2(859094)
        '
        'Label79
        '
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(296, 56)
        Me.Label79.Name = Resources2.StringTable.GetString2(470776)
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(177, 17)
        Me.Label79.TabIndex = 29
        Me.Label79.Text = Resources2.StringTable.GetString2(347832)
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
        Me.Frame4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 8)
        Me.Frame4.Name = Resources2.StringTable.GetString2(58482)
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(513, 113)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = Resources2.StringTable.GetString2(860336)
        '
        'txt_StabOrg_Nazione
        '
        Me.txt_StabOrg_Nazione.AllowNegative = False
        Me.txt_StabOrg_Nazione.AutoTab = False
        Me.txt_StabOrg_Nazione.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Nazione.BP = False
        Me.txt_StabOrg_Nazione.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_StabOrg_Nazione.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_StabOrg_Nazione.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_StabOrg_Nazione.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_StabOrg_Nazione.CtlEnabled = True
        Me.txt_StabOrg_Nazione.DecimalPlaces = 0
        Me.txt_StabOrg_Nazione.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_StabOrg_Nazione.ErrorBeep = False
        Me.txt_StabOrg_Nazione.Flash = False
        Me.txt_StabOrg_Nazione.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_StabOrg_Nazione.IsTextToBeSelected = False
        Me.txt_StabOrg_Nazione.Location = New System.Drawing.Point(355, 81)
        Me.txt_StabOrg_Nazione.MaxLength = 2
        Me.txt_StabOrg_Nazione.MaxNumber = 0L
        Me.txt_StabOrg_Nazione.MinNumber = 0L
        Me.txt_StabOrg_Nazione.mrAlignment = 0
        Me.txt_StabOrg_Nazione.mrAppearance = 0
        Me.txt_StabOrg_Nazione.mrBorderStyle = 2
        Me.txt_StabOrg_Nazione.mrTextType = 0
        Me.txt_StabOrg_Nazione.Name = Resources2.StringTable.GetString2(910202)
        Me.txt_StabOrg_Nazione.NegativeAllowed = False
        Me.txt_StabOrg_Nazione.Range = False
        Me.txt_StabOrg_Nazione.RangeMax = 0R
        Me.txt_StabOrg_Nazione.RangeMin = 0R
        Me.txt_StabOrg_Nazione.ShortcutsEnabled = False
        Me.txt_StabOrg_Nazione.Size = New System.Drawing.Size(38, 20)
        Me.txt_StabOrg_Nazione.TabIndex = 33
        Me.txt_StabOrg_Nazione.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_StabOrg_Nazione.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_StabOrg_Nazione.WhatType = 0
        '
        'txt_StabOrg_Prov
        '
        Me.txt_StabOrg_Prov.AllowNegative = False
        Me.txt_StabOrg_Prov.AutoTab = False
        Me.txt_StabOrg_Prov.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Prov.BP = False
        Me.txt_StabOrg_Prov.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_StabOrg_Prov.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_StabOrg_Prov.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_StabOrg_Prov.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_StabOrg_Prov.CtlEnabled = True
        Me.txt_StabOrg_Prov.DecimalPlaces = 0
        Me.txt_StabOrg_Prov.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_StabOrg_Prov.ErrorBeep = False
        Me.txt_StabOrg_Prov.Flash = False
        Me.txt_StabOrg_Prov.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_StabOrg_Prov.IsTextToBeSelected = False
        Me.txt_StabOrg_Prov.Location = New System.Drawing.Point(267, 81)
        Me.txt_StabOrg_Prov.MaxLength = 2
        Me.txt_StabOrg_Prov.MaxNumber = 0L
        Me.txt_StabOrg_Prov.MinNumber = 0L
        Me.txt_StabOrg_Prov.mrAlignment = 0
        Me.txt_StabOrg_Prov.mrAppearance = 0
        Me.txt_StabOrg_Prov.mrBorderStyle = 2
        Me.txt_StabOrg_Prov.mrTextType = 0
        Me.txt_StabOrg_Prov.Name = Resources2.StringTable.GetString2(910244)
        Me.txt_StabOrg_Prov.NegativeAllowed = False
        Me.txt_StabOrg_Prov.Range = False
        Me.txt_StabOrg_Prov.RangeMax = 0R
        Me.txt_StabOrg_Prov.RangeMin = 0R
        Me.txt_StabOrg_Prov.ShortcutsEnabled = False
        Me.txt_StabOrg_Prov.Size = New System.Drawing.Size(35, 20)
        Me.txt_StabOrg_Prov.TabIndex = 32
        Me.txt_StabOrg_Prov.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_StabOrg_Prov.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_StabOrg_Prov.WhatType = 0
        '
        'txt_StabOrg_Comune
        '
        Me.txt_StabOrg_Comune.AllowNegative = False
        Me.txt_StabOrg_Comune.AutoTab = False
        Me.txt_StabOrg_Comune.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Comune.BP = False
        Me.txt_StabOrg_Comune.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_StabOrg_Comune.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_StabOrg_Comune.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_StabOrg_Comune.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_StabOrg_Comune.CtlEnabled = True
        Me.txt_StabOrg_Comune.DecimalPlaces = 0
        Me.txt_StabOrg_Comune.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_StabOrg_Comune.ErrorBeep = False
        Me.txt_StabOrg_Comune.Flash = False
        Me.txt_StabOrg_Comune.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_StabOrg_Comune.IsTextToBeSelected = False
        Me.txt_StabOrg_Comune.Location = New System.Drawing.Point(16, 81)
        Me.txt_StabOrg_Comune.MaxLength = 50
        Me.txt_StabOrg_Comune.MaxNumber = 0L
        Me.txt_StabOrg_Comune.MinNumber = 0L
        Me.txt_StabOrg_Comune.mrAlignment = 0
        Me.txt_StabOrg_Comune.mrAppearance = 0
        Me.txt_StabOrg_Comune.mrBorderStyle = 2
        Me.txt_StabOrg_Comune.mrTextType = 0
        Me.txt_StabOrg_Comune.Name = Resources2.StringTable.GetString2(910280)
        Me.txt_StabOrg_Comune.NegativeAllowed = False
        Me.txt_StabOrg_Comune.Range = False
        Me.txt_StabOrg_Comune.RangeMax = 0R
        Me.txt_StabOrg_Comune.RangeMin = 0R
        Me.txt_StabOrg_Comune.ShortcutsEnabled = False
        Me.txt_StabOrg_Comune.Size = New System.Drawing.Size(230, 20)
        Me.txt_StabOrg_Comune.TabIndex = 31
        Me.txt_StabOrg_Comune.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_StabOrg_Comune.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_StabOrg_Comune.WhatType = 0
        '
        'txt_StabOrg_CAP
        '
        Me.txt_StabOrg_CAP.AllowNegative = False
        Me.txt_StabOrg_CAP.AutoTab = False
        Me.txt_StabOrg_CAP.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_CAP.BP = False
        Me.txt_StabOrg_CAP.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_StabOrg_CAP.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_StabOrg_CAP.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_StabOrg_CAP.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_StabOrg_CAP.CtlEnabled = True
        Me.txt_StabOrg_CAP.DecimalPlaces = 0
        Me.txt_StabOrg_CAP.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_StabOrg_CAP.ErrorBeep = False
        Me.txt_StabOrg_CAP.Flash = False
        Me.txt_StabOrg_CAP.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_StabOrg_CAP.IsTextToBeSelected = False
        Me.txt_StabOrg_CAP.Location = New System.Drawing.Point(355, 41)
        Me.txt_StabOrg_CAP.MaxLength = 5
        Me.txt_StabOrg_CAP.MaxNumber = 0L
        Me.txt_StabOrg_CAP.MinNumber = 0L
        Me.txt_StabOrg_CAP.mrAlignment = 0
        Me.txt_StabOrg_CAP.mrAppearance = 0
        Me.txt_StabOrg_CAP.mrBorderStyle = 2
        Me.txt_StabOrg_CAP.mrTextType = 0
        Me.txt_StabOrg_CAP.Name = Resources2.StringTable.GetString2(910320)
        Me.txt_StabOrg_CAP.NegativeAllowed = False
        Me.txt_StabOrg_CAP.Range = False
        Me.txt_StabOrg_CAP.RangeMax = 0R
        Me.txt_StabOrg_CAP.RangeMin = 0R
        Me.txt_StabOrg_CAP.ShortcutsEnabled = False
        Me.txt_StabOrg_CAP.Size = New System.Drawing.Size(54, 20)
        Me.txt_StabOrg_CAP.TabIndex = 30
        Me.txt_StabOrg_CAP.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_StabOrg_CAP.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_StabOrg_CAP.WhatType = 0
        '
        'txt_StabOrg_NumCivico
        '
        Me.txt_StabOrg_NumCivico.AllowNegative = False
        Me.txt_StabOrg_NumCivico.AutoTab = False
        Me.txt_StabOrg_NumCivico.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_NumCivico.BP = False
        Me.txt_StabOrg_NumCivico.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_StabOrg_NumCivico.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_StabOrg_NumCivico.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_StabOrg_NumCivico.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_StabOrg_NumCivico.CtlEnabled = True
        Me.txt_StabOrg_NumCivico.DecimalPlaces = 0
        Me.txt_StabOrg_NumCivico.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_StabOrg_NumCivico.ErrorBeep = False
        Me.txt_StabOrg_NumCivico.Flash = False
        Me.txt_StabOrg_NumCivico.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_StabOrg_NumCivico.IsTextToBeSelected = False
        Me.txt_StabOrg_NumCivico.Location = New System.Drawing.Point(267, 41)
        Me.txt_StabOrg_NumCivico.MaxLength = 10
        Me.txt_StabOrg_NumCivico.MaxNumber = 0L
        Me.txt_StabOrg_NumCivico.MinNumber = 0L
        Me.txt_StabOrg_NumCivico.mrAlignment = 0
        Me.txt_StabOrg_NumCivico.mrAppearance = 0
        Me.txt_StabOrg_NumCivico.mrBorderStyle = 2
        Me.txt_StabOrg_NumCivico.mrTextType = 0
        Me.txt_StabOrg_NumCivico.Name = Resources2.StringTable.GetString2(910354)
        Me.txt_StabOrg_NumCivico.NegativeAllowed = False
        Me.txt_StabOrg_NumCivico.Range = False
        Me.txt_StabOrg_NumCivico.RangeMax = 0R
        Me.txt_StabOrg_NumCivico.RangeMin = 0R
        Me.txt_StabOrg_NumCivico.ShortcutsEnabled = False
        Me.txt_StabOrg_NumCivico.Size = New System.Drawing.Size(66, 20)
        Me.txt_StabOrg_NumCivico.TabIndex = 29
        Me.txt_StabOrg_NumCivico.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_StabOrg_NumCivico.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_StabOrg_NumCivico.WhatType = 0
        '
        'txt_StabOrg_Indirizzo
        '
        Me.txt_StabOrg_Indirizzo.AllowNegative = False
        Me.txt_StabOrg_Indirizzo.AutoTab = False
        Me.txt_StabOrg_Indirizzo.BorderColor = System.Drawing.Color.Black
        Me.txt_StabOrg_Indirizzo.BP = False
        Me.txt_StabOrg_Indirizzo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txt_StabOrg_Indirizzo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txt_StabOrg_Indirizzo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txt_StabOrg_Indirizzo.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txt_StabOrg_Indirizzo.CtlEnabled = True
        Me.txt_StabOrg_Indirizzo.DecimalPlaces = 0
        Me.txt_StabOrg_Indirizzo.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txt_StabOrg_Indirizzo.ErrorBeep = False
        Me.txt_StabOrg_Indirizzo.Flash = False
        Me.txt_StabOrg_Indirizzo.InputType = mrTextbox.mrTextbox._IType.Normal
        Me.txt_StabOrg_Indirizzo.IsTextToBeSelected = False
        Me.txt_StabOrg_Indirizzo.Location = New System.Drawing.Point(16, 41)
        Me.txt_StabOrg_Indirizzo.MaxLength = 50
        Me.txt_StabOrg_Indirizzo.MaxNumber = 0L
        Me.txt_StabOrg_Indirizzo.MinNumber = 0L
        Me.txt_StabOrg_Indirizzo.mrAlignment = 0
        Me.txt_StabOrg_Indirizzo.mrAppearance = 0
        Me.txt_StabOrg_Indirizzo.mrBorderStyle = 2
        Me.txt_StabOrg_Indirizzo.mrTextType = 0
        Me.txt_StabOrg_Indirizzo.Name = Resources2.StringTable.GetString2(910400)
        Me.txt_StabOrg_Indirizzo.NegativeAllowed = False
        Me.txt_StabOrg_Indirizzo.Range = False
        Me.txt_StabOrg_Indirizzo.RangeMax = 0R
        Me.txt_StabOrg_Indirizzo.RangeMin = 0R
        Me.txt_StabOrg_Indirizzo.ShortcutsEnabled = False
        Me.txt_StabOrg_Indirizzo.Size = New System.Drawing.Size(230, 20)
        Me.txt_StabOrg_Indirizzo.TabIndex = 28
        Me.txt_StabOrg_Indirizzo.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txt_StabOrg_Indirizzo.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txt_StabOrg_Indirizzo.WhatType = 0
        '
        '_Label8_13
        '
        Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_13, 13)
        Me._Label8_13.Location = New System.Drawing.Point(352, 24)
        Me._Label8_13.Name = Resources2.StringTable.GetString2(338920)
        Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_13.Size = New System.Drawing.Size(57, 17)
        Me._Label8_13.TabIndex = 27
        Me._Label8_13.Text = Resources2.StringTable.GetString2(4880)
        '
        '_Label8_14
        '
        Me._Label8_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_14, 14)
        Me._Label8_14.Location = New System.Drawing.Point(8, 64)
        Me._Label8_14.Name = Resources2.StringTable.GetString2(342620)
        Me._Label8_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_14.Size = New System.Drawing.Size(193, 17)
        Me._Label8_14.TabIndex = 26
        Me._Label8_14.Text = Resources2.StringTable.GetString2(4890)
        '
        '_Label8_15
        '
        Me._Label8_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_15.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_15, 15)
        Me._Label8_15.Location = New System.Drawing.Point(8, 24)
        Me._Label8_15.Name = Resources2.StringTable.GetString2(342518)
        Me._Label8_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_15.Size = New System.Drawing.Size(193, 17)
        Me._Label8_15.TabIndex = 25
        Me._Label8_15.Text = Resources2.StringTable.GetString2(4830)
        '
        '_Label8_16
        '
        Me._Label8_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_16.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_16, 16)
        Me._Label8_16.Location = New System.Drawing.Point(264, 24)
        Me._Label8_16.Name = Resources2.StringTable.GetString2(333998)
        Me._Label8_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_16.Size = New System.Drawing.Size(81, 17)
        Me._Label8_16.TabIndex = 24
        Me._Label8_16.Text = Resources2.StringTable.GetString2(861304)
        '
        '_Label8_17
        '
        Me._Label8_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_17.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_17, 17)
        Me._Label8_17.Location = New System.Drawing.Point(352, 64)
        Me._Label8_17.Name = Resources2.StringTable.GetString2(333844)
        Me._Label8_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_17.Size = New System.Drawing.Size(81, 17)
        Me._Label8_17.TabIndex = 22
        Me._Label8_17.Text = Resources2.StringTable.GetString2(4928)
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
        Me.cmdChiudi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChiudi.ForeColor = System.Drawing.Color.Black
        Me.cmdChiudi.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(775886)), System.Drawing.Image)
        Me.cmdChiudi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdChiudi.ImageIndex = 0
        Me.cmdChiudi.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdChiudi.Location = New System.Drawing.Point(539, 12)
        Me.cmdChiudi.Name = Resources2.StringTable.GetString2(63742)
        Me.cmdChiudi.Size = New System.Drawing.Size(57, 50)
        Me.cmdChiudi.TabIndex = 222
        Me.cmdChiudi.Text = Resources2.StringTable.GetString2(18176)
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
        Me.ClientSize = New System.Drawing.Size(609, 517)
        Me.Controls.Add(Me.cmdChiudi)
        Me.Controls.Add(Me.chkSoggEmitt)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.FrameSoggEmittente)
        Me.Controls.Add(Me.Frame4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(914424)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(914460)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.FrameSoggEmittente.ResumeLayout(False)
        Me.FrameSoggEmittente.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
