Namespace PenaltyReductionForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RavvedimentoForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public HelpTooltip As System.Windows.Forms.ToolTip
    Public WithEvents chkChangeManual As System.Windows.Forms.CheckBox
    Public WithEvents cmbCodInt As System.Windows.Forms.ComboBox
    Public WithEvents cmbCodSanz As System.Windows.Forms.ComboBox
    Public WithEvents cmbCodTrib As System.Windows.Forms.ComboBox
    Public WithEvents cmdCodiciTributo As System.Windows.Forms.Button
    Public WithEvents cmdElaboraRavv As System.Windows.Forms.Button
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents btnUscita As System.Windows.Forms.Button
    Public WithEvents cmdAggRavv As System.Windows.Forms.Button
    Public WithEvents cmbSezione As System.Windows.Forms.ComboBox
    Public WithEvents txtAliqSanz As mrTextbox.mrTextbox
    Public WithEvents txtDataRavv As mrTextbox.mrTextbox
    Public WithEvents txtDataScadenza As mrTextbox.mrTextbox
    Public WithEvents txtRate As mrTextbox.mrTextbox
    Public WithEvents txtAnnoRif As mrTextbox.mrTextbox
    Public WithEvents txtDebito As mrTextbox.mrTextbox
    Public WithEvents txtInter1 As mrTextbox.mrTextbox
    Public WithEvents txtRateSanz As mrTextbox.mrTextbox
    Public WithEvents txtRateInt As mrTextbox.mrTextbox
    Public WithEvents txtImportoSanz As mrTextbox.mrTextbox
    Public WithEvents txtImportoInt As mrTextbox.mrTextbox
    Public WithEvents txtImportoDaRavvedere As mrTextbox.mrTextbox
    Public WithEvents txtGiorniRavv1 As mrTextbox.mrTextbox
    Public WithEvents txtInter2 As mrTextbox.mrTextbox
    Public WithEvents txtGiorniRavv2 As mrTextbox.mrTextbox
    Public WithEvents txtCodRegCom As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblCodRegComune As System.Windows.Forms.Label
    Public WithEvents LabelInt2 As System.Windows.Forms.Label
    Public WithEvents LabelInt1 As System.Windows.Forms.Label
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _Label5_6 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label5 As FormControls.ControlCollections.LabelCollection
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RavvedimentoForm))
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkChangeManual = New System.Windows.Forms.CheckBox()
        Me.cmbCodInt = New System.Windows.Forms.ComboBox()
        Me.cmbCodSanz = New System.Windows.Forms.ComboBox()
        Me.cmbCodTrib = New System.Windows.Forms.ComboBox()
        Me.cmdCodiciTributo = New System.Windows.Forms.Button()
        Me.cmdElaboraRavv = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.btnUscita = New System.Windows.Forms.Button()
        Me.cmdAggRavv = New System.Windows.Forms.Button()
        Me.cmbSezione = New System.Windows.Forms.ComboBox()
        Me.txtAliqSanz = New mrTextbox.mrTextbox()
        Me.txtDataRavv = New mrTextbox.mrTextbox()
        Me.txtDataScadenza = New mrTextbox.mrTextbox()
        Me.txtRate = New mrTextbox.mrTextbox()
        Me.txtAnnoRif = New mrTextbox.mrTextbox()
        Me.txtDebito = New mrTextbox.mrTextbox()
        Me.txtInter1 = New mrTextbox.mrTextbox()
        Me.txtRateSanz = New mrTextbox.mrTextbox()
        Me.txtRateInt = New mrTextbox.mrTextbox()
        Me.txtImportoSanz = New mrTextbox.mrTextbox()
        Me.txtImportoInt = New mrTextbox.mrTextbox()
        Me.txtImportoDaRavvedere = New mrTextbox.mrTextbox()
        Me.txtGiorniRavv1 = New mrTextbox.mrTextbox()
        Me.txtInter2 = New mrTextbox.mrTextbox()
        Me.txtGiorniRavv2 = New mrTextbox.mrTextbox()
        Me.txtCodRegCom = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCodRegComune = New System.Windows.Forms.Label()
        Me.LabelInt2 = New System.Windows.Forms.Label()
        Me.LabelInt1 = New System.Windows.Forms.Label()
        Me._Label5_1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._Label5_6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.SuspendLayout()
        '
        'chkChangeManual
        '
        Me.chkChangeManual.BackColor = System.Drawing.Color.Transparent
        Me.chkChangeManual.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkChangeManual.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkChangeManual.Location = New System.Drawing.Point(184, 102)
        Me.chkChangeManual.Name = "chkChangeManual"
        Me.chkChangeManual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkChangeManual.Size = New System.Drawing.Size(344, 17)
        Me.chkChangeManual.TabIndex = 45
        Me.chkChangeManual.Text = "Attiva modifica manuale dell'aliquota di sanzione"
        Me.chkChangeManual.UseVisualStyleBackColor = False
        '
        'cmbCodInt
        '
        Me.cmbCodInt.BackColor = System.Drawing.Color.White
        Me.cmbCodInt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCodInt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCodInt.Location = New System.Drawing.Point(120, 224)
        Me.cmbCodInt.Name = "cmbCodInt"
        Me.cmbCodInt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCodInt.Size = New System.Drawing.Size(233, 21)
        Me.cmbCodInt.TabIndex = 13
        Me.cmbCodInt.Text = "CodiceTributo"
        '
        'cmbCodSanz
        '
        Me.cmbCodSanz.BackColor = System.Drawing.Color.White
        Me.cmbCodSanz.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCodSanz.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCodSanz.Location = New System.Drawing.Point(120, 192)
        Me.cmbCodSanz.Name = "cmbCodSanz"
        Me.cmbCodSanz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCodSanz.Size = New System.Drawing.Size(233, 21)
        Me.cmbCodSanz.TabIndex = 10
        Me.cmbCodSanz.Text = "CodiceTributo"
        '
        'cmbCodTrib
        '
        Me.cmbCodTrib.BackColor = System.Drawing.Color.White
        Me.cmbCodTrib.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCodTrib.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCodTrib.Location = New System.Drawing.Point(120, 160)
        Me.cmbCodTrib.Name = "cmbCodTrib"
        Me.cmbCodTrib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCodTrib.Size = New System.Drawing.Size(233, 21)
        Me.cmbCodTrib.TabIndex = 6
        Me.cmbCodTrib.Text = "CodiceTributo"
        '
        'cmdCodiciTributo
        '
        Me.cmdCodiciTributo.BackColor = System.Drawing.Color.White
        Me.cmdCodiciTributo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCodiciTributo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCodiciTributo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCodiciTributo.Image = CType(resources.GetObject("cmdCodiciTributo.Image"), System.Drawing.Image)
        Me.cmdCodiciTributo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCodiciTributo.Location = New System.Drawing.Point(111, 344)
        Me.cmdCodiciTributo.Name = "cmdCodiciTributo"
        Me.cmdCodiciTributo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCodiciTributo.Size = New System.Drawing.Size(114, 45)
        Me.cmdCodiciTributo.TabIndex = 21
        Me.cmdCodiciTributo.Text = "   Codici tributo"
        Me.cmdCodiciTributo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCodiciTributo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCodiciTributo.UseVisualStyleBackColor = False
        '
        'cmdElaboraRavv
        '
        Me.cmdElaboraRavv.BackColor = System.Drawing.Color.White
        Me.cmdElaboraRavv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdElaboraRavv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdElaboraRavv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdElaboraRavv.Image = CType(resources.GetObject("cmdElaboraRavv.Image"), System.Drawing.Image)
        Me.cmdElaboraRavv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdElaboraRavv.Location = New System.Drawing.Point(567, 256)
        Me.cmdElaboraRavv.Name = "cmdElaboraRavv"
        Me.cmdElaboraRavv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdElaboraRavv.Size = New System.Drawing.Size(82, 36)
        Me.cmdElaboraRavv.TabIndex = 17
        Me.cmdElaboraRavv.Text = "Elabora"
        Me.cmdElaboraRavv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdElaboraRavv.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdElaboraRavv.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClear.Image = CType(resources.GetObject("cmdClear.Image"), System.Drawing.Image)
        Me.cmdClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClear.Location = New System.Drawing.Point(16, 344)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClear.Size = New System.Drawing.Size(74, 45)
        Me.cmdClear.TabIndex = 20
        Me.cmdClear.Text = "Azzera"
        Me.cmdClear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'btnUscita
        '
        Me.btnUscita.BackColor = System.Drawing.Color.White
        Me.btnUscita.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUscita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUscita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUscita.Image = CType(resources.GetObject("btnUscita.Image"), System.Drawing.Image)
        Me.btnUscita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUscita.Location = New System.Drawing.Point(452, 344)
        Me.btnUscita.Name = "btnUscita"
        Me.btnUscita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUscita.Size = New System.Drawing.Size(76, 45)
        Me.btnUscita.TabIndex = 19
        Me.btnUscita.Text = "Esci"
        Me.btnUscita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUscita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUscita.UseVisualStyleBackColor = False
        '
        'cmdAggRavv
        '
        Me.cmdAggRavv.BackColor = System.Drawing.Color.White
        Me.cmdAggRavv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAggRavv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAggRavv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAggRavv.Image = CType(resources.GetObject("cmdAggRavv.Image"), System.Drawing.Image)
        Me.cmdAggRavv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAggRavv.Location = New System.Drawing.Point(551, 344)
        Me.cmdAggRavv.Name = "cmdAggRavv"
        Me.cmdAggRavv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAggRavv.Size = New System.Drawing.Size(98, 45)
        Me.cmdAggRavv.TabIndex = 18
        Me.cmdAggRavv.Text = "Aggiungi"
        Me.cmdAggRavv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAggRavv.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAggRavv.UseVisualStyleBackColor = False
        '
        'cmbSezione
        '
        Me.cmbSezione.BackColor = System.Drawing.Color.White
        Me.cmbSezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSezione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSezione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSezione.Location = New System.Drawing.Point(8, 160)
        Me.cmbSezione.Name = "cmbSezione"
        Me.cmbSezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSezione.Size = New System.Drawing.Size(97, 24)
        Me.cmbSezione.TabIndex = 5
        Me.cmbSezione.Text = "CodiceTributo"
        '
        'txtAliqSanz
        '
        Me.txtAliqSanz.AllowNegative = False
        Me.txtAliqSanz.AutoTab = False
        Me.txtAliqSanz.BorderColor = System.Drawing.Color.Black
        Me.txtAliqSanz.BP = False
        Me.txtAliqSanz.CMcopy = "Copy"
        Me.txtAliqSanz.CMcut = "Cut"
        Me.txtAliqSanz.CMdel = "Cancel"
        Me.txtAliqSanz.CMpaste = "Paste"
        Me.txtAliqSanz.CtlEnabled = True
        Me.txtAliqSanz.DecimalPlaces = 0
        Me.txtAliqSanz.DecimalSign = ","
        Me.txtAliqSanz.ErrorBeep = False
        Me.txtAliqSanz.Flash = False
        Me.txtAliqSanz.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtAliqSanz.IsTextToBeSelected = False
        Me.txtAliqSanz.Location = New System.Drawing.Point(456, 72)
        Me.txtAliqSanz.MaxLength = 50
        Me.txtAliqSanz.MaxNumber = 0
        Me.txtAliqSanz.MinNumber = 0
        Me.txtAliqSanz.mrAlignment = 0
        Me.txtAliqSanz.mrAppearance = 0
        Me.txtAliqSanz.mrBorderStyle = 2
        Me.txtAliqSanz.mrTextType = 0
        Me.txtAliqSanz.Name = "txtAliqSanz"
        Me.txtAliqSanz.NegativeAllowed = False
        Me.txtAliqSanz.Range = False
        Me.txtAliqSanz.RangeMax = 0.0R
        Me.txtAliqSanz.RangeMin = 0.0R
        Me.txtAliqSanz.ShortcutsEnabled = False
        Me.txtAliqSanz.Size = New System.Drawing.Size(49, 20)
        Me.txtAliqSanz.TabIndex = 4
        Me.txtAliqSanz.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtAliqSanz.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtAliqSanz.WhatType = 0
        '
        'txtDataRavv
        '
        Me.txtDataRavv.AllowNegative = False
        Me.txtDataRavv.AutoTab = False
        Me.txtDataRavv.BorderColor = System.Drawing.Color.Black
        Me.txtDataRavv.BP = True
        Me.txtDataRavv.CMcopy = "Copy"
        Me.txtDataRavv.CMcut = "Cut"
        Me.txtDataRavv.CMdel = "Cancel"
        Me.txtDataRavv.CMpaste = "Paste"
        Me.txtDataRavv.CtlEnabled = True
        Me.txtDataRavv.DecimalPlaces = 0
        Me.txtDataRavv.DecimalSign = ","
        Me.txtDataRavv.ErrorBeep = True
        Me.txtDataRavv.Flash = False
        Me.txtDataRavv.InputType = mrTextbox.mrTextbox._IType.Data
        Me.txtDataRavv.IsTextToBeSelected = False
        Me.txtDataRavv.Location = New System.Drawing.Point(184, 40)
        Me.txtDataRavv.MaxLength = 10
        Me.txtDataRavv.MaxNumber = 0
        Me.txtDataRavv.MinNumber = 0
        Me.txtDataRavv.mrAlignment = 0
        Me.txtDataRavv.mrAppearance = 0
        Me.txtDataRavv.mrBorderStyle = 2
        Me.txtDataRavv.mrTextType = 2
        Me.txtDataRavv.Name = "txtDataRavv"
        Me.txtDataRavv.NegativeAllowed = False
        Me.txtDataRavv.Range = False
        Me.txtDataRavv.RangeMax = 0.0R
        Me.txtDataRavv.RangeMin = 0.0R
        Me.txtDataRavv.ShortcutsEnabled = False
        Me.txtDataRavv.Size = New System.Drawing.Size(73, 20)
        Me.txtDataRavv.TabIndex = 1
        Me.txtDataRavv.Text = "__/__/____"
        Me.txtDataRavv.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtDataRavv.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtDataRavv.WhatType = 2
        '
        'txtDataScadenza
        '
        Me.txtDataScadenza.AllowNegative = False
        Me.txtDataScadenza.AutoTab = False
        Me.txtDataScadenza.BorderColor = System.Drawing.Color.Black
        Me.txtDataScadenza.BP = True
        Me.txtDataScadenza.CMcopy = "Copy"
        Me.txtDataScadenza.CMcut = "Cut"
        Me.txtDataScadenza.CMdel = "Cancel"
        Me.txtDataScadenza.CMpaste = "Paste"
        Me.txtDataScadenza.CtlEnabled = True
        Me.txtDataScadenza.DecimalPlaces = 0
        Me.txtDataScadenza.DecimalSign = ","
        Me.txtDataScadenza.ErrorBeep = True
        Me.txtDataScadenza.Flash = False
        Me.txtDataScadenza.InputType = mrTextbox.mrTextbox._IType.Data
        Me.txtDataScadenza.IsTextToBeSelected = False
        Me.txtDataScadenza.Location = New System.Drawing.Point(184, 8)
        Me.txtDataScadenza.MaxLength = 10
        Me.txtDataScadenza.MaxNumber = 0
        Me.txtDataScadenza.MinNumber = 0
        Me.txtDataScadenza.mrAlignment = 0
        Me.txtDataScadenza.mrAppearance = 0
        Me.txtDataScadenza.mrBorderStyle = 2
        Me.txtDataScadenza.mrTextType = 2
        Me.txtDataScadenza.Name = "txtDataScadenza"
        Me.txtDataScadenza.NegativeAllowed = False
        Me.txtDataScadenza.Range = False
        Me.txtDataScadenza.RangeMax = 0.0R
        Me.txtDataScadenza.RangeMin = 0.0R
        Me.txtDataScadenza.ShortcutsEnabled = False
        Me.txtDataScadenza.Size = New System.Drawing.Size(73, 20)
        Me.txtDataScadenza.TabIndex = 0
        Me.txtDataScadenza.Text = "__/__/____"
        Me.txtDataScadenza.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtDataScadenza.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtDataScadenza.WhatType = 2
        '
        'txtRate
        '
        Me.txtRate.AllowNegative = False
        Me.txtRate.AutoTab = False
        Me.txtRate.BorderColor = System.Drawing.Color.Black
        Me.txtRate.BP = False
        Me.txtRate.CMcopy = "Copy"
        Me.txtRate.CMcut = "Cut"
        Me.txtRate.CMdel = "Cancel"
        Me.txtRate.CMpaste = "Paste"
        Me.txtRate.CtlEnabled = True
        Me.txtRate.DecimalPlaces = 0
        Me.txtRate.DecimalSign = ","
        Me.txtRate.ErrorBeep = False
        Me.txtRate.Flash = False
        Me.txtRate.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtRate.IsTextToBeSelected = False
        Me.txtRate.Location = New System.Drawing.Point(368, 160)
        Me.txtRate.MaxLength = 50
        Me.txtRate.MaxNumber = 0
        Me.txtRate.MinNumber = 0
        Me.txtRate.mrAlignment = 0
        Me.txtRate.mrAppearance = 0
        Me.txtRate.mrBorderStyle = 2
        Me.txtRate.mrTextType = 0
        Me.txtRate.Name = "txtRate"
        Me.txtRate.NegativeAllowed = False
        Me.txtRate.Range = False
        Me.txtRate.RangeMax = 0.0R
        Me.txtRate.RangeMin = 0.0R
        Me.txtRate.ShortcutsEnabled = False
        Me.txtRate.Size = New System.Drawing.Size(73, 20)
        Me.txtRate.TabIndex = 7
        Me.txtRate.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtRate.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtRate.WhatType = 0
        '
        'txtAnnoRif
        '
        Me.txtAnnoRif.AllowNegative = False
        Me.txtAnnoRif.AutoTab = False
        Me.txtAnnoRif.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoRif.BP = False
        Me.txtAnnoRif.CMcopy = "Copy"
        Me.txtAnnoRif.CMcut = "Cut"
        Me.txtAnnoRif.CMdel = "Cancel"
        Me.txtAnnoRif.CMpaste = "Paste"
        Me.txtAnnoRif.CtlEnabled = True
        Me.txtAnnoRif.DecimalPlaces = 0
        Me.txtAnnoRif.DecimalSign = ","
        Me.txtAnnoRif.ErrorBeep = False
        Me.txtAnnoRif.Flash = False
        Me.txtAnnoRif.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtAnnoRif.IsTextToBeSelected = False
        Me.txtAnnoRif.Location = New System.Drawing.Point(472, 160)
        Me.txtAnnoRif.MaxLength = 50
        Me.txtAnnoRif.MaxNumber = 0
        Me.txtAnnoRif.MinNumber = 0
        Me.txtAnnoRif.mrAlignment = 0
        Me.txtAnnoRif.mrAppearance = 0
        Me.txtAnnoRif.mrBorderStyle = 2
        Me.txtAnnoRif.mrTextType = 0
        Me.txtAnnoRif.Name = "txtAnnoRif"
        Me.txtAnnoRif.NegativeAllowed = False
        Me.txtAnnoRif.Range = False
        Me.txtAnnoRif.RangeMax = 0.0R
        Me.txtAnnoRif.RangeMin = 0.0R
        Me.txtAnnoRif.ShortcutsEnabled = False
        Me.txtAnnoRif.Size = New System.Drawing.Size(65, 20)
        Me.txtAnnoRif.TabIndex = 8
        Me.txtAnnoRif.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtAnnoRif.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtAnnoRif.WhatType = 0
        '
        'txtDebito
        '
        Me.txtDebito.AllowNegative = False
        Me.txtDebito.AutoTab = False
        Me.txtDebito.BorderColor = System.Drawing.Color.Black
        Me.txtDebito.BP = False
        Me.txtDebito.CMcopy = "Copy"
        Me.txtDebito.CMcut = "Cut"
        Me.txtDebito.CMdel = "Cancel"
        Me.txtDebito.CMpaste = "Paste"
        Me.txtDebito.CtlEnabled = True
        Me.txtDebito.DecimalPlaces = 0
        Me.txtDebito.DecimalSign = ","
        Me.txtDebito.ErrorBeep = False
        Me.txtDebito.Flash = False
        Me.txtDebito.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtDebito.IsTextToBeSelected = False
        Me.txtDebito.Location = New System.Drawing.Point(552, 160)
        Me.txtDebito.MaxLength = 50
        Me.txtDebito.MaxNumber = 0
        Me.txtDebito.MinNumber = 0
        Me.txtDebito.mrAlignment = 0
        Me.txtDebito.mrAppearance = 0
        Me.txtDebito.mrBorderStyle = 2
        Me.txtDebito.mrTextType = 0
        Me.txtDebito.Name = "txtDebito"
        Me.txtDebito.NegativeAllowed = False
        Me.txtDebito.Range = False
        Me.txtDebito.RangeMax = 0.0R
        Me.txtDebito.RangeMin = 0.0R
        Me.txtDebito.ShortcutsEnabled = False
        Me.txtDebito.Size = New System.Drawing.Size(97, 20)
        Me.txtDebito.TabIndex = 9
        Me.txtDebito.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtDebito.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtDebito.WhatType = 0
        '
        'txtInter1
        '
        Me.txtInter1.AllowNegative = False
        Me.txtInter1.AutoTab = False
        Me.txtInter1.BorderColor = System.Drawing.Color.Black
        Me.txtInter1.BP = False
        Me.txtInter1.CMcopy = "Copy"
        Me.txtInter1.CMcut = "Cut"
        Me.txtInter1.CMdel = "Cancel"
        Me.txtInter1.CMpaste = "Paste"
        Me.txtInter1.CtlEnabled = True
        Me.txtInter1.DecimalPlaces = 0
        Me.txtInter1.DecimalSign = ","
        Me.txtInter1.ErrorBeep = False
        Me.txtInter1.Flash = False
        Me.txtInter1.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtInter1.IsTextToBeSelected = False
        Me.txtInter1.Location = New System.Drawing.Point(456, 16)
        Me.txtInter1.MaxLength = 50
        Me.txtInter1.MaxNumber = 0
        Me.txtInter1.MinNumber = 0
        Me.txtInter1.mrAlignment = 0
        Me.txtInter1.mrAppearance = 0
        Me.txtInter1.mrBorderStyle = 2
        Me.txtInter1.mrTextType = 0
        Me.txtInter1.Name = "txtInter1"
        Me.txtInter1.NegativeAllowed = False
        Me.txtInter1.Range = False
        Me.txtInter1.RangeMax = 0.0R
        Me.txtInter1.RangeMin = 0.0R
        Me.txtInter1.ShortcutsEnabled = False
        Me.txtInter1.Size = New System.Drawing.Size(49, 20)
        Me.txtInter1.TabIndex = 3
        Me.txtInter1.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtInter1.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtInter1.WhatType = 0
        '
        'txtRateSanz
        '
        Me.txtRateSanz.AllowNegative = False
        Me.txtRateSanz.AutoTab = False
        Me.txtRateSanz.BorderColor = System.Drawing.Color.Black
        Me.txtRateSanz.BP = False
        Me.txtRateSanz.CMcopy = "Copy"
        Me.txtRateSanz.CMcut = "Cut"
        Me.txtRateSanz.CMdel = "Cancel"
        Me.txtRateSanz.CMpaste = "Paste"
        Me.txtRateSanz.CtlEnabled = True
        Me.txtRateSanz.DecimalPlaces = 0
        Me.txtRateSanz.DecimalSign = ","
        Me.txtRateSanz.ErrorBeep = False
        Me.txtRateSanz.Flash = False
        Me.txtRateSanz.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtRateSanz.IsTextToBeSelected = False
        Me.txtRateSanz.Location = New System.Drawing.Point(368, 192)
        Me.txtRateSanz.MaxLength = 50
        Me.txtRateSanz.MaxNumber = 0
        Me.txtRateSanz.MinNumber = 0
        Me.txtRateSanz.mrAlignment = 0
        Me.txtRateSanz.mrAppearance = 0
        Me.txtRateSanz.mrBorderStyle = 2
        Me.txtRateSanz.mrTextType = 0
        Me.txtRateSanz.Name = "txtRateSanz"
        Me.txtRateSanz.NegativeAllowed = False
        Me.txtRateSanz.Range = False
        Me.txtRateSanz.RangeMax = 0.0R
        Me.txtRateSanz.RangeMin = 0.0R
        Me.txtRateSanz.ShortcutsEnabled = False
        Me.txtRateSanz.Size = New System.Drawing.Size(73, 20)
        Me.txtRateSanz.TabIndex = 11
        Me.txtRateSanz.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtRateSanz.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtRateSanz.WhatType = 0
        '
        'txtRateInt
        '
        Me.txtRateInt.AllowNegative = False
        Me.txtRateInt.AutoTab = False
        Me.txtRateInt.BorderColor = System.Drawing.Color.Black
        Me.txtRateInt.BP = False
        Me.txtRateInt.CMcopy = "Copy"
        Me.txtRateInt.CMcut = "Cut"
        Me.txtRateInt.CMdel = "Cancel"
        Me.txtRateInt.CMpaste = "Paste"
        Me.txtRateInt.CtlEnabled = True
        Me.txtRateInt.DecimalPlaces = 0
        Me.txtRateInt.DecimalSign = ","
        Me.txtRateInt.ErrorBeep = False
        Me.txtRateInt.Flash = False
        Me.txtRateInt.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtRateInt.IsTextToBeSelected = False
        Me.txtRateInt.Location = New System.Drawing.Point(368, 224)
        Me.txtRateInt.MaxLength = 50
        Me.txtRateInt.MaxNumber = 0
        Me.txtRateInt.MinNumber = 0
        Me.txtRateInt.mrAlignment = 0
        Me.txtRateInt.mrAppearance = 0
        Me.txtRateInt.mrBorderStyle = 2
        Me.txtRateInt.mrTextType = 0
        Me.txtRateInt.Name = "txtRateInt"
        Me.txtRateInt.NegativeAllowed = False
        Me.txtRateInt.Range = False
        Me.txtRateInt.RangeMax = 0.0R
        Me.txtRateInt.RangeMin = 0.0R
        Me.txtRateInt.ShortcutsEnabled = False
        Me.txtRateInt.Size = New System.Drawing.Size(73, 20)
        Me.txtRateInt.TabIndex = 14
        Me.txtRateInt.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtRateInt.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtRateInt.WhatType = 0
        '
        'txtImportoSanz
        '
        Me.txtImportoSanz.AllowNegative = False
        Me.txtImportoSanz.AutoTab = False
        Me.txtImportoSanz.BorderColor = System.Drawing.Color.Black
        Me.txtImportoSanz.BP = False
        Me.txtImportoSanz.CMcopy = "Copy"
        Me.txtImportoSanz.CMcut = "Cut"
        Me.txtImportoSanz.CMdel = "Cancel"
        Me.txtImportoSanz.CMpaste = "Paste"
        Me.txtImportoSanz.CtlEnabled = True
        Me.txtImportoSanz.DecimalPlaces = 0
        Me.txtImportoSanz.DecimalSign = ","
        Me.txtImportoSanz.ErrorBeep = False
        Me.txtImportoSanz.Flash = False
        Me.txtImportoSanz.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtImportoSanz.IsTextToBeSelected = False
        Me.txtImportoSanz.Location = New System.Drawing.Point(552, 192)
        Me.txtImportoSanz.MaxLength = 50
        Me.txtImportoSanz.MaxNumber = 0
        Me.txtImportoSanz.MinNumber = 0
        Me.txtImportoSanz.mrAlignment = 0
        Me.txtImportoSanz.mrAppearance = 0
        Me.txtImportoSanz.mrBorderStyle = 2
        Me.txtImportoSanz.mrTextType = 0
        Me.txtImportoSanz.Name = "txtImportoSanz"
        Me.txtImportoSanz.NegativeAllowed = False
        Me.txtImportoSanz.Range = False
        Me.txtImportoSanz.RangeMax = 0.0R
        Me.txtImportoSanz.RangeMin = 0.0R
        Me.txtImportoSanz.ShortcutsEnabled = False
        Me.txtImportoSanz.Size = New System.Drawing.Size(97, 20)
        Me.txtImportoSanz.TabIndex = 12
        Me.txtImportoSanz.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtImportoSanz.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtImportoSanz.WhatType = 0
        '
        'txtImportoInt
        '
        Me.txtImportoInt.AllowNegative = False
        Me.txtImportoInt.AutoTab = False
        Me.txtImportoInt.BorderColor = System.Drawing.Color.Black
        Me.txtImportoInt.BP = False
        Me.txtImportoInt.CMcopy = "Copy"
        Me.txtImportoInt.CMcut = "Cut"
        Me.txtImportoInt.CMdel = "Cancel"
        Me.txtImportoInt.CMpaste = "Paste"
        Me.txtImportoInt.CtlEnabled = True
        Me.txtImportoInt.DecimalPlaces = 0
        Me.txtImportoInt.DecimalSign = ","
        Me.txtImportoInt.ErrorBeep = False
        Me.txtImportoInt.Flash = False
        Me.txtImportoInt.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtImportoInt.IsTextToBeSelected = False
        Me.txtImportoInt.Location = New System.Drawing.Point(552, 224)
        Me.txtImportoInt.MaxLength = 50
        Me.txtImportoInt.MaxNumber = 0
        Me.txtImportoInt.MinNumber = 0
        Me.txtImportoInt.mrAlignment = 0
        Me.txtImportoInt.mrAppearance = 0
        Me.txtImportoInt.mrBorderStyle = 2
        Me.txtImportoInt.mrTextType = 0
        Me.txtImportoInt.Name = "txtImportoInt"
        Me.txtImportoInt.NegativeAllowed = False
        Me.txtImportoInt.Range = False
        Me.txtImportoInt.RangeMax = 0.0R
        Me.txtImportoInt.RangeMin = 0.0R
        Me.txtImportoInt.ShortcutsEnabled = False
        Me.txtImportoInt.Size = New System.Drawing.Size(97, 20)
        Me.txtImportoInt.TabIndex = 15
        Me.txtImportoInt.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtImportoInt.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtImportoInt.WhatType = 0
        '
        'txtImportoDaRavvedere
        '
        Me.txtImportoDaRavvedere.AllowNegative = False
        Me.txtImportoDaRavvedere.AutoTab = False
        Me.txtImportoDaRavvedere.BorderColor = System.Drawing.Color.Black
        Me.txtImportoDaRavvedere.BP = False
        Me.txtImportoDaRavvedere.CMcopy = "Copy"
        Me.txtImportoDaRavvedere.CMcut = "Cut"
        Me.txtImportoDaRavvedere.CMdel = "Cancel"
        Me.txtImportoDaRavvedere.CMpaste = "Paste"
        Me.txtImportoDaRavvedere.CtlEnabled = True
        Me.txtImportoDaRavvedere.DecimalPlaces = 0
        Me.txtImportoDaRavvedere.DecimalSign = ","
        Me.txtImportoDaRavvedere.ErrorBeep = False
        Me.txtImportoDaRavvedere.Flash = False
        Me.txtImportoDaRavvedere.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtImportoDaRavvedere.IsTextToBeSelected = False
        Me.txtImportoDaRavvedere.Location = New System.Drawing.Point(184, 72)
        Me.txtImportoDaRavvedere.MaxLength = 50
        Me.txtImportoDaRavvedere.MaxNumber = 0
        Me.txtImportoDaRavvedere.MinNumber = 0
        Me.txtImportoDaRavvedere.mrAlignment = 0
        Me.txtImportoDaRavvedere.mrAppearance = 0
        Me.txtImportoDaRavvedere.mrBorderStyle = 2
        Me.txtImportoDaRavvedere.mrTextType = 0
        Me.txtImportoDaRavvedere.Name = "txtImportoDaRavvedere"
        Me.txtImportoDaRavvedere.NegativeAllowed = False
        Me.txtImportoDaRavvedere.Range = False
        Me.txtImportoDaRavvedere.RangeMax = 0.0R
        Me.txtImportoDaRavvedere.RangeMin = 0.0R
        Me.txtImportoDaRavvedere.ShortcutsEnabled = False
        Me.txtImportoDaRavvedere.Size = New System.Drawing.Size(97, 20)
        Me.txtImportoDaRavvedere.TabIndex = 2
        Me.txtImportoDaRavvedere.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtImportoDaRavvedere.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtImportoDaRavvedere.WhatType = 0
        '
        'txtGiorniRavv1
        '
        Me.txtGiorniRavv1.AllowNegative = False
        Me.txtGiorniRavv1.AutoTab = False
        Me.txtGiorniRavv1.BorderColor = System.Drawing.Color.Black
        Me.txtGiorniRavv1.BP = False
        Me.txtGiorniRavv1.CMcopy = "Copy"
        Me.txtGiorniRavv1.CMcut = "Cut"
        Me.txtGiorniRavv1.CMdel = "Cancel"
        Me.txtGiorniRavv1.CMpaste = "Paste"
        Me.txtGiorniRavv1.CtlEnabled = True
        Me.txtGiorniRavv1.DecimalPlaces = 0
        Me.txtGiorniRavv1.DecimalSign = ","
        Me.txtGiorniRavv1.ErrorBeep = False
        Me.txtGiorniRavv1.Flash = False
        Me.txtGiorniRavv1.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtGiorniRavv1.IsTextToBeSelected = False
        Me.txtGiorniRavv1.Location = New System.Drawing.Point(528, 16)
        Me.txtGiorniRavv1.MaxLength = 50
        Me.txtGiorniRavv1.MaxNumber = 0
        Me.txtGiorniRavv1.MinNumber = 0
        Me.txtGiorniRavv1.mrAlignment = 0
        Me.txtGiorniRavv1.mrAppearance = 0
        Me.txtGiorniRavv1.mrBorderStyle = 2
        Me.txtGiorniRavv1.mrTextType = 0
        Me.txtGiorniRavv1.Name = "txtGiorniRavv1"
        Me.txtGiorniRavv1.NegativeAllowed = False
        Me.txtGiorniRavv1.Range = False
        Me.txtGiorniRavv1.RangeMax = 0.0R
        Me.txtGiorniRavv1.RangeMin = 0.0R
        Me.txtGiorniRavv1.ShortcutsEnabled = False
        Me.txtGiorniRavv1.Size = New System.Drawing.Size(41, 20)
        Me.txtGiorniRavv1.TabIndex = 37
        Me.txtGiorniRavv1.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtGiorniRavv1.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtGiorniRavv1.WhatType = 0
        '
        'txtInter2
        '
        Me.txtInter2.AllowNegative = False
        Me.txtInter2.AutoTab = False
        Me.txtInter2.BorderColor = System.Drawing.Color.Black
        Me.txtInter2.BP = False
        Me.txtInter2.CMcopy = "Copy"
        Me.txtInter2.CMcut = "Cut"
        Me.txtInter2.CMdel = "Cancel"
        Me.txtInter2.CMpaste = "Paste"
        Me.txtInter2.CtlEnabled = True
        Me.txtInter2.DecimalPlaces = 0
        Me.txtInter2.DecimalSign = ","
        Me.txtInter2.ErrorBeep = False
        Me.txtInter2.Flash = False
        Me.txtInter2.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtInter2.IsTextToBeSelected = False
        Me.txtInter2.Location = New System.Drawing.Point(456, 40)
        Me.txtInter2.MaxLength = 50
        Me.txtInter2.MaxNumber = 0
        Me.txtInter2.MinNumber = 0
        Me.txtInter2.mrAlignment = 0
        Me.txtInter2.mrAppearance = 0
        Me.txtInter2.mrBorderStyle = 2
        Me.txtInter2.mrTextType = 0
        Me.txtInter2.Name = "txtInter2"
        Me.txtInter2.NegativeAllowed = False
        Me.txtInter2.Range = False
        Me.txtInter2.RangeMax = 0.0R
        Me.txtInter2.RangeMin = 0.0R
        Me.txtInter2.ShortcutsEnabled = False
        Me.txtInter2.Size = New System.Drawing.Size(49, 20)
        Me.txtInter2.TabIndex = 38
        Me.txtInter2.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtInter2.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtInter2.WhatType = 0
        '
        'txtGiorniRavv2
        '
        Me.txtGiorniRavv2.AllowNegative = False
        Me.txtGiorniRavv2.AutoTab = False
        Me.txtGiorniRavv2.BorderColor = System.Drawing.Color.Black
        Me.txtGiorniRavv2.BP = False
        Me.txtGiorniRavv2.CMcopy = "Copy"
        Me.txtGiorniRavv2.CMcut = "Cut"
        Me.txtGiorniRavv2.CMdel = "Cancel"
        Me.txtGiorniRavv2.CMpaste = "Paste"
        Me.txtGiorniRavv2.CtlEnabled = True
        Me.txtGiorniRavv2.DecimalPlaces = 0
        Me.txtGiorniRavv2.DecimalSign = ","
        Me.txtGiorniRavv2.ErrorBeep = False
        Me.txtGiorniRavv2.Flash = False
        Me.txtGiorniRavv2.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtGiorniRavv2.IsTextToBeSelected = False
        Me.txtGiorniRavv2.Location = New System.Drawing.Point(528, 40)
        Me.txtGiorniRavv2.MaxLength = 50
        Me.txtGiorniRavv2.MaxNumber = 0
        Me.txtGiorniRavv2.MinNumber = 0
        Me.txtGiorniRavv2.mrAlignment = 0
        Me.txtGiorniRavv2.mrAppearance = 0
        Me.txtGiorniRavv2.mrBorderStyle = 2
        Me.txtGiorniRavv2.mrTextType = 0
        Me.txtGiorniRavv2.Name = "txtGiorniRavv2"
        Me.txtGiorniRavv2.NegativeAllowed = False
        Me.txtGiorniRavv2.Range = False
        Me.txtGiorniRavv2.RangeMax = 0.0R
        Me.txtGiorniRavv2.RangeMin = 0.0R
        Me.txtGiorniRavv2.ShortcutsEnabled = False
        Me.txtGiorniRavv2.Size = New System.Drawing.Size(41, 20)
        Me.txtGiorniRavv2.TabIndex = 39
        Me.txtGiorniRavv2.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtGiorniRavv2.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtGiorniRavv2.WhatType = 0
        '
        'txtCodRegCom
        '
        Me.txtCodRegCom.AllowNegative = False
        Me.txtCodRegCom.AutoTab = False
        Me.txtCodRegCom.BorderColor = System.Drawing.Color.Black
        Me.txtCodRegCom.BP = False
        Me.txtCodRegCom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodRegCom.CMcopy = "Copy"
        Me.txtCodRegCom.CMcut = "Cut"
        Me.txtCodRegCom.CMdel = "Cancel"
        Me.txtCodRegCom.CMpaste = "Paste"
        Me.txtCodRegCom.CtlEnabled = True
        Me.txtCodRegCom.DecimalPlaces = 0
        Me.txtCodRegCom.DecimalSign = ","
        Me.txtCodRegCom.ErrorBeep = False
        Me.txtCodRegCom.Flash = False
        Me.txtCodRegCom.InputType = mrTextbox.mrTextbox._IType.NN
        Me.txtCodRegCom.IsTextToBeSelected = False
        Me.txtCodRegCom.Location = New System.Drawing.Point(120, 256)
        Me.txtCodRegCom.MaxLength = 50
        Me.txtCodRegCom.MaxNumber = 0
        Me.txtCodRegCom.MinNumber = 0
        Me.txtCodRegCom.mrAlignment = 0
        Me.txtCodRegCom.mrAppearance = 0
        Me.txtCodRegCom.mrBorderStyle = 2
        Me.txtCodRegCom.mrTextType = 0
        Me.txtCodRegCom.Name = "txtCodRegCom"
        Me.txtCodRegCom.NegativeAllowed = False
        Me.txtCodRegCom.Range = False
        Me.txtCodRegCom.RangeMax = 0.0R
        Me.txtCodRegCom.RangeMin = 0.0R
        Me.txtCodRegCom.ShortcutsEnabled = False
        Me.txtCodRegCom.Size = New System.Drawing.Size(57, 20)
        Me.txtCodRegCom.TabIndex = 16
        Me.txtCodRegCom.TriangleColor = mrTextbox.mrTextbox._TriColor.eNone
        Me.txtCodRegCom.TriPosition = mrTextbox.mrTextbox._TriPos.eLeft
        Me.txtCodRegCom.WhatType = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 320)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(385, 17)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Riduzione sanzioni per remissioni in bonis"
        '
        'lblCodRegComune
        '
        Me.lblCodRegComune.BackColor = System.Drawing.Color.Transparent
        Me.lblCodRegComune.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCodRegComune.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodRegComune.Location = New System.Drawing.Point(13, 259)
        Me.lblCodRegComune.Name = "lblCodRegComune"
        Me.lblCodRegComune.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCodRegComune.Size = New System.Drawing.Size(105, 17)
        Me.lblCodRegComune.TabIndex = 43
        Me.lblCodRegComune.Text = "CodiceRegComune"
        Me.lblCodRegComune.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelInt2
        '
        Me.LabelInt2.BackColor = System.Drawing.Color.Transparent
        Me.LabelInt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelInt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelInt2.Location = New System.Drawing.Point(296, 44)
        Me.LabelInt2.Name = "LabelInt2"
        Me.LabelInt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelInt2.Size = New System.Drawing.Size(161, 17)
        Me.LabelInt2.TabIndex = 42
        Me.LabelInt2.Text = "interessi dal 01/01/2012 al 00/00/0000"
        Me.LabelInt2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelInt1
        '
        Me.LabelInt1.BackColor = System.Drawing.Color.Transparent
        Me.LabelInt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelInt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelInt1.Location = New System.Drawing.Point(304, 20)
        Me.LabelInt1.Name = "LabelInt1"
        Me.LabelInt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelInt1.Size = New System.Drawing.Size(153, 17)
        Me.LabelInt1.TabIndex = 41
        Me.LabelInt1.Text = "interessi dal 01/01/2012 al 31/12/2012"
        Me.LabelInt1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.Color.Transparent
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetOrAppend(Me._Label5_1, CType(1, Short))
        Me._Label5_1.Location = New System.Drawing.Point(504, 44)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(17, 17)
        Me._Label5_1.TabIndex = 40
        Me._Label5_1.Text = "%"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(61, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(121, 17)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Imp. sanz.da ravvedere"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(53, 228)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(65, 17)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Cod. Interessi:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(53, 196)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(65, 17)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Cod. Sanzioni:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.Transparent
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetOrAppend(Me._Label5_0, CType(0, Short))
        Me._Label5_0.Location = New System.Drawing.Point(504, 19)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(17, 17)
        Me._Label5_0.TabIndex = 32
        Me._Label5_0.Text = "%"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(432, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(97, 17)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "TASSO LEGALE"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(97, 23)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Erario"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(552, 136)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(97, 23)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Debito Residuo"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(464, 136)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(81, 23)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Anno riferim."
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(352, 128)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(106, 30)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Aliq. (%) o Importi>>"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(120, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(226, 23)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Codice Tributo"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(5, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(180, 17)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "scad. versamento (GG/MM/AAAA):"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(53, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Data Ravvedimento:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(401, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Cod. Sanzioni:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label5_6
        '
        Me._Label5_6.BackColor = System.Drawing.Color.Transparent
        Me._Label5_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetOrAppend(Me._Label5_6, CType(6, Short))
        Me._Label5_6.Location = New System.Drawing.Point(504, 75)
        Me._Label5_6.Name = "_Label5_6"
        Me._Label5_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_6.Size = New System.Drawing.Size(17, 17)
        Me._Label5_6.TabIndex = 22
        Me._Label5_6.Text = "%"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(520, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(57, 17)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Gg Interessi"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RavvedimentoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(655, 410)
        Me.Controls.Add(Me.chkChangeManual)
        Me.Controls.Add(Me.cmbCodInt)
        Me.Controls.Add(Me.cmbCodSanz)
        Me.Controls.Add(Me.cmbCodTrib)
        Me.Controls.Add(Me.cmdCodiciTributo)
        Me.Controls.Add(Me.cmdElaboraRavv)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.btnUscita)
        Me.Controls.Add(Me.cmdAggRavv)
        Me.Controls.Add(Me.cmbSezione)
        Me.Controls.Add(Me.txtAliqSanz)
        Me.Controls.Add(Me.txtDataRavv)
        Me.Controls.Add(Me.txtDataScadenza)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.txtAnnoRif)
        Me.Controls.Add(Me.txtDebito)
        Me.Controls.Add(Me.txtInter1)
        Me.Controls.Add(Me.txtRateSanz)
        Me.Controls.Add(Me.txtRateInt)
        Me.Controls.Add(Me.txtImportoSanz)
        Me.Controls.Add(Me.txtImportoInt)
        Me.Controls.Add(Me.txtImportoDaRavvedere)
        Me.Controls.Add(Me.txtGiorniRavv1)
        Me.Controls.Add(Me.txtInter2)
        Me.Controls.Add(Me.txtGiorniRavv2)
        Me.Controls.Add(Me.txtCodRegCom)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblCodRegComune)
        Me.Controls.Add(Me.LabelInt2)
        Me.Controls.Add(Me.LabelInt1)
        Me.Controls.Add(Me._Label5_1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me._Label5_0)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me._Label5_6)
        Me.Controls.Add(Me.Label12)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RavvedimentoForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ravvedimenti"
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
