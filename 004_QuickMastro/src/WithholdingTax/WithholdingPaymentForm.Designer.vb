Namespace WithholdingTax
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WithholdingPaymentForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public HintTips As System.Windows.Forms.ToolTip
    Public WithEvents cmdRegistraEContabilizza As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents lblPercipiente As System.Windows.Forms.Label
    Public WithEvents framePercipiente As System.Windows.Forms.GroupBox
    Public WithEvents txtFiscale As mrTextbox.mrTextbox
    Public WithEvents txtVersato As mrTextbox.mrTextbox
    Public WithEvents txtInteressi As mrTextbox.mrTextbox
    Public WithEvents txtANNO As mrTextbox.mrTextbox
    Public WithEvents txtDataVersamento As mrTextbox.mrTextbox
    Public WithEvents txtTRIBUTO As mrTextbox.mrTextbox
    Public WithEvents txtABI As mrTextbox.mrTextbox
    Public WithEvents txtMese As mrTextbox.mrTextbox
    Public WithEvents txtCAB As mrTextbox.mrTextbox
    Public WithEvents txtNOTE As mrTextbox.mrTextbox
    Public WithEvents txtContrCaricoErogante As mrTextbox.mrTextbox
    Public WithEvents txtContrCaricoPercipiente As mrTextbox.mrTextbox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblTITOLO As System.Windows.Forms.Label
    Public WithEvents lblDataAcc As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblIVAVersata As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WithholdingPaymentForm))
        Me.HintTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdRegistraEContabilizza = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame = New System.Windows.Forms.GroupBox()
        Me.framePercipiente = New System.Windows.Forms.GroupBox()
        Me.lblPercipiente = New System.Windows.Forms.Label()
        Me.txtFiscale = New mrTextbox.mrTextbox()
        Me.txtVersato = New mrTextbox.mrTextbox()
        Me.txtInteressi = New mrTextbox.mrTextbox()
        Me.txtANNO = New mrTextbox.mrTextbox()
        Me.txtDataVersamento = New mrTextbox.mrTextbox()
        Me.txtTRIBUTO = New mrTextbox.mrTextbox()
        Me.txtABI = New mrTextbox.mrTextbox()
        Me.txtMese = New mrTextbox.mrTextbox()
        Me.txtCAB = New mrTextbox.mrTextbox()
        Me.txtNOTE = New mrTextbox.mrTextbox()
        Me.txtContrCaricoErogante = New mrTextbox.mrTextbox()
        Me.txtContrCaricoPercipiente = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTITOLO = New System.Windows.Forms.Label()
        Me.lblDataAcc = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblIVAVersata = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame.SuspendLayout()
        Me.framePercipiente.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRegistraEContabilizza
        '
        Me.cmdRegistraEContabilizza.BackColor = System.Drawing.Color.White
        Me.cmdRegistraEContabilizza.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistraEContabilizza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistraEContabilizza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistraEContabilizza.Image = CType(resources.GetObject("cmdRegistraEContabilizza.Image"), System.Drawing.Image)
        Me.cmdRegistraEContabilizza.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistraEContabilizza.Location = New System.Drawing.Point(662, 285)
        Me.cmdRegistraEContabilizza.Name = "cmdRegistraEContabilizza"
        Me.cmdRegistraEContabilizza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistraEContabilizza.Size = New System.Drawing.Size(138, 50)
        Me.cmdRegistraEContabilizza.TabIndex = 27
        Me.cmdRegistraEContabilizza.Text = "I&mposta Pagamento e Contabilizza"
        Me.cmdRegistraEContabilizza.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdRegistraEContabilizza, "Utilizza Dati Inseriti per Registrazione Contabile")
        Me.cmdRegistraEContabilizza.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(662, 205)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(138, 49)
        Me.cmdOK.TabIndex = 26
        Me.cmdOK.Text = "Accetta e Vai avanti"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdOK, "Accetta le modifiche e chiudi")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(721, 16)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(79, 39)
        Me.cmdCancel.TabIndex = 25
        Me.cmdCancel.Text = "Annulla"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintTips.SetToolTip(Me.cmdCancel, "Annulla")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Frame
        '
        Me.Frame.BackColor = System.Drawing.Color.Transparent
        Me.Frame.Controls.Add(Me.framePercipiente)
        Me.Frame.Controls.Add(Me.txtFiscale)
        Me.Frame.Controls.Add(Me.txtVersato)
        Me.Frame.Controls.Add(Me.txtInteressi)
        Me.Frame.Controls.Add(Me.txtANNO)
        Me.Frame.Controls.Add(Me.txtDataVersamento)
        Me.Frame.Controls.Add(Me.txtTRIBUTO)
        Me.Frame.Controls.Add(Me.txtABI)
        Me.Frame.Controls.Add(Me.txtMese)
        Me.Frame.Controls.Add(Me.txtCAB)
        Me.Frame.Controls.Add(Me.txtNOTE)
        Me.Frame.Controls.Add(Me.txtContrCaricoErogante)
        Me.Frame.Controls.Add(Me.txtContrCaricoPercipiente)
        Me.Frame.Controls.Add(Me.Label10)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.lblTITOLO)
        Me.Frame.Controls.Add(Me.lblDataAcc)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.lblIVAVersata)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame.Location = New System.Drawing.Point(22, 10)
        Me.Frame.Name = "Frame"
        Me.Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame.Size = New System.Drawing.Size(625, 337)
        Me.Frame.TabIndex = 12
        Me.Frame.TabStop = False
        '
        'framePercipiente
        '
        Me.framePercipiente.BackColor = System.Drawing.Color.Transparent
        Me.framePercipiente.Controls.Add(Me.lblPercipiente)
        Me.framePercipiente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framePercipiente.Location = New System.Drawing.Point(263, 52)
        Me.framePercipiente.Name = "framePercipiente"
        Me.framePercipiente.Padding = New System.Windows.Forms.Padding(0)
        Me.framePercipiente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePercipiente.Size = New System.Drawing.Size(353, 40)
        Me.framePercipiente.TabIndex = 28
        Me.framePercipiente.TabStop = False
        '
        'lblPercipiente
        '
        Me.lblPercipiente.BackColor = System.Drawing.Color.Transparent
        Me.lblPercipiente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercipiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercipiente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPercipiente.Location = New System.Drawing.Point(8, 16)
        Me.lblPercipiente.Name = "lblPercipiente"
        Me.lblPercipiente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercipiente.Size = New System.Drawing.Size(337, 17)
        Me.lblPercipiente.TabIndex = 29
        Me.lblPercipiente.Text = "18 - PAOLO BIANCHI"
        Me.lblPercipiente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtFiscale
        '
        Me.txtFiscale.AllowNegative = False
        Me.txtFiscale.AutoTab = False
        Me.txtFiscale.BorderColor = System.Drawing.Color.Black
        Me.txtFiscale.BP = False
        Me.txtFiscale.CMcopy = "Copia"
        Me.txtFiscale.CMcut = "Taglia"
        Me.txtFiscale.CMdel = "Cancella"
        Me.txtFiscale.CMpaste = "Incolla"
        Me.txtFiscale.CtlEnabled = True
        Me.txtFiscale.DecimalPlaces = CType(0, Short)
        Me.txtFiscale.DecimalSign = ""
        Me.txtFiscale.ErrorBeep = False
        Me.txtFiscale.Flash = False
        Me.txtFiscale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiscale.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtFiscale.IsTextToBeSelected = False
        Me.txtFiscale.Location = New System.Drawing.Point(200, 136)
        Me.txtFiscale.MaxLength = 50
        Me.txtFiscale.MaxNumber = 0R
        Me.txtFiscale.MinNumber = 0R
        Me.txtFiscale.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtFiscale.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtFiscale.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtFiscale.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtFiscale.Name = "txtFiscale"
        Me.txtFiscale.NegativeAllowed = False
        Me.txtFiscale.Range = False
        Me.txtFiscale.RangeMax = 0.0R
        Me.txtFiscale.RangeMin = 0.0R
        Me.txtFiscale.ShortcutsEnabled = False
        Me.txtFiscale.Size = New System.Drawing.Size(97, 22)
        Me.txtFiscale.TabIndex = 3
        Me.txtFiscale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtFiscale.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtVersato
        '
        Me.txtVersato.AllowNegative = False
        Me.txtVersato.AutoTab = False
        Me.txtVersato.BorderColor = System.Drawing.Color.Black
        Me.txtVersato.BP = False
        Me.txtVersato.CMcopy = "Copia"
        Me.txtVersato.CMcut = "Taglia"
        Me.txtVersato.CMdel = "Cancella"
        Me.txtVersato.CMpaste = "Incolla"
        Me.txtVersato.CtlEnabled = True
        Me.txtVersato.DecimalPlaces = CType(0, Short)
        Me.txtVersato.DecimalSign = ""
        Me.txtVersato.ErrorBeep = False
        Me.txtVersato.Flash = False
        Me.txtVersato.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersato.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtVersato.IsTextToBeSelected = False
        Me.txtVersato.Location = New System.Drawing.Point(200, 168)
        Me.txtVersato.MaxLength = 50
        Me.txtVersato.MaxNumber = 0R
        Me.txtVersato.MinNumber = 0R
        Me.txtVersato.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtVersato.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtVersato.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtVersato.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtVersato.Name = "txtVersato"
        Me.txtVersato.NegativeAllowed = False
        Me.txtVersato.Range = False
        Me.txtVersato.RangeMax = 0.0R
        Me.txtVersato.RangeMin = 0.0R
        Me.txtVersato.ShortcutsEnabled = False
        Me.txtVersato.Size = New System.Drawing.Size(97, 22)
        Me.txtVersato.TabIndex = 4
        Me.txtVersato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVersato.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtVersato.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtVersato.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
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
        Me.txtInteressi.DecimalPlaces = CType(0, Short)
        Me.txtInteressi.DecimalSign = ""
        Me.txtInteressi.ErrorBeep = False
        Me.txtInteressi.Flash = False
        Me.txtInteressi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInteressi.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtInteressi.IsTextToBeSelected = False
        Me.txtInteressi.Location = New System.Drawing.Point(200, 240)
        Me.txtInteressi.MaxLength = 50
        Me.txtInteressi.MaxNumber = 0R
        Me.txtInteressi.MinNumber = 0R
        Me.txtInteressi.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtInteressi.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtInteressi.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtInteressi.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtInteressi.Name = "txtInteressi"
        Me.txtInteressi.NegativeAllowed = False
        Me.txtInteressi.Range = False
        Me.txtInteressi.RangeMax = 0.0R
        Me.txtInteressi.RangeMin = 0.0R
        Me.txtInteressi.ShortcutsEnabled = False
        Me.txtInteressi.Size = New System.Drawing.Size(97, 22)
        Me.txtInteressi.TabIndex = 8
        Me.txtInteressi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInteressi.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtInteressi.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtInteressi.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtANNO
        '
        Me.txtANNO.AllowNegative = False
        Me.txtANNO.AutoTab = False
        Me.txtANNO.BorderColor = System.Drawing.Color.Black
        Me.txtANNO.BP = False
        Me.txtANNO.CMcopy = "Copia"
        Me.txtANNO.CMcut = "Taglia"
        Me.txtANNO.CMdel = "Cancella"
        Me.txtANNO.CMpaste = "Incolla"
        Me.txtANNO.CtlEnabled = True
        Me.txtANNO.DecimalPlaces = CType(0, Short)
        Me.txtANNO.DecimalSign = ""
        Me.txtANNO.ErrorBeep = False
        Me.txtANNO.Flash = False
        Me.txtANNO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtANNO.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtANNO.IsTextToBeSelected = False
        Me.txtANNO.Location = New System.Drawing.Point(440, 96)
        Me.txtANNO.MaxLength = 50
        Me.txtANNO.MaxNumber = 0R
        Me.txtANNO.MinNumber = 0R
        Me.txtANNO.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtANNO.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtANNO.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtANNO.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtANNO.Name = "txtANNO"
        Me.txtANNO.NegativeAllowed = False
        Me.txtANNO.Range = False
        Me.txtANNO.RangeMax = 0.0R
        Me.txtANNO.RangeMin = 0.0R
        Me.txtANNO.ShortcutsEnabled = False
        Me.txtANNO.Size = New System.Drawing.Size(49, 22)
        Me.txtANNO.TabIndex = 2
        Me.txtANNO.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtANNO.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtANNO.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtDataVersamento
        '
        Me.txtDataVersamento.AllowNegative = False
        Me.txtDataVersamento.AutoTab = False
        Me.txtDataVersamento.BorderColor = System.Drawing.Color.Black
        Me.txtDataVersamento.BP = True
        Me.txtDataVersamento.CMcopy = "Copia"
        Me.txtDataVersamento.CMcut = "Taglia"
        Me.txtDataVersamento.CMdel = "Cancella"
        Me.txtDataVersamento.CMpaste = "Incolla"
        Me.txtDataVersamento.CtlEnabled = True
        Me.txtDataVersamento.DecimalPlaces = CType(0, Short)
        Me.txtDataVersamento.DecimalSign = ""
        Me.txtDataVersamento.ErrorBeep = True
        Me.txtDataVersamento.Flash = False
        Me.txtDataVersamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataVersamento.InputType = mrTextbox.mrTextbox._IType.itDataSql
        Me.txtDataVersamento.IsTextToBeSelected = False
        Me.txtDataVersamento.Location = New System.Drawing.Point(184, 64)
        Me.txtDataVersamento.MaxLength = 10
        Me.txtDataVersamento.MaxNumber = 0R
        Me.txtDataVersamento.MinNumber = 0R
        Me.txtDataVersamento.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtDataVersamento.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtDataVersamento.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtDataVersamento.mrTextType = mrTextbox.mrTextbox._TextType.txtDateSql
        Me.txtDataVersamento.Name = "txtDataVersamento"
        Me.txtDataVersamento.NegativeAllowed = False
        Me.txtDataVersamento.Range = False
        Me.txtDataVersamento.RangeMax = 0.0R
        Me.txtDataVersamento.RangeMin = 0.0R
        Me.txtDataVersamento.ShortcutsEnabled = False
        Me.txtDataVersamento.Size = New System.Drawing.Size(73, 22)
        Me.txtDataVersamento.TabIndex = 0
        Me.txtDataVersamento.Text = "31/12/2002"
        Me.txtDataVersamento.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtDataVersamento.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtDataVersamento.WhatType = mrTextbox.mrTextbox._Comportamento.mrDateSql
        '
        'txtTRIBUTO
        '
        Me.txtTRIBUTO.AllowNegative = False
        Me.txtTRIBUTO.AutoTab = False
        Me.txtTRIBUTO.BorderColor = System.Drawing.Color.Black
        Me.txtTRIBUTO.BP = False
        Me.txtTRIBUTO.CMcopy = "Copia"
        Me.txtTRIBUTO.CMcut = "Taglia"
        Me.txtTRIBUTO.CMdel = "Cancella"
        Me.txtTRIBUTO.CMpaste = "Incolla"
        Me.txtTRIBUTO.CtlEnabled = True
        Me.txtTRIBUTO.DecimalPlaces = CType(0, Short)
        Me.txtTRIBUTO.DecimalSign = ""
        Me.txtTRIBUTO.ErrorBeep = False
        Me.txtTRIBUTO.Flash = False
        Me.txtTRIBUTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTRIBUTO.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtTRIBUTO.IsTextToBeSelected = False
        Me.txtTRIBUTO.Location = New System.Drawing.Point(200, 208)
        Me.txtTRIBUTO.MaxLength = 50
        Me.txtTRIBUTO.MaxNumber = 0R
        Me.txtTRIBUTO.MinNumber = 0R
        Me.txtTRIBUTO.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtTRIBUTO.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtTRIBUTO.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtTRIBUTO.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtTRIBUTO.Name = "txtTRIBUTO"
        Me.txtTRIBUTO.NegativeAllowed = False
        Me.txtTRIBUTO.Range = False
        Me.txtTRIBUTO.RangeMax = 0.0R
        Me.txtTRIBUTO.RangeMin = 0.0R
        Me.txtTRIBUTO.ShortcutsEnabled = False
        Me.txtTRIBUTO.Size = New System.Drawing.Size(41, 22)
        Me.txtTRIBUTO.TabIndex = 5
        Me.txtTRIBUTO.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtTRIBUTO.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtTRIBUTO.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtABI
        '
        Me.txtABI.AllowNegative = False
        Me.txtABI.AutoTab = False
        Me.txtABI.BorderColor = System.Drawing.Color.Black
        Me.txtABI.BP = False
        Me.txtABI.CMcopy = "Copia"
        Me.txtABI.CMcut = "Taglia"
        Me.txtABI.CMdel = "Cancella"
        Me.txtABI.CMpaste = "Incolla"
        Me.txtABI.CtlEnabled = True
        Me.txtABI.DecimalPlaces = CType(0, Short)
        Me.txtABI.DecimalSign = ""
        Me.txtABI.ErrorBeep = False
        Me.txtABI.Flash = False
        Me.txtABI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtABI.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtABI.IsTextToBeSelected = False
        Me.txtABI.Location = New System.Drawing.Point(312, 208)
        Me.txtABI.MaxLength = 50
        Me.txtABI.MaxNumber = 0R
        Me.txtABI.MinNumber = 0R
        Me.txtABI.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtABI.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtABI.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtABI.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtABI.Name = "txtABI"
        Me.txtABI.NegativeAllowed = False
        Me.txtABI.Range = False
        Me.txtABI.RangeMax = 0.0R
        Me.txtABI.RangeMin = 0.0R
        Me.txtABI.ShortcutsEnabled = False
        Me.txtABI.Size = New System.Drawing.Size(49, 22)
        Me.txtABI.TabIndex = 6
        Me.txtABI.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtABI.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtABI.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtMese
        '
        Me.txtMese.AllowNegative = False
        Me.txtMese.AutoTab = False
        Me.txtMese.BorderColor = System.Drawing.Color.Black
        Me.txtMese.BP = False
        Me.txtMese.CMcopy = "Copia"
        Me.txtMese.CMcut = "Taglia"
        Me.txtMese.CMdel = "Cancella"
        Me.txtMese.CMpaste = "Incolla"
        Me.txtMese.CtlEnabled = True
        Me.txtMese.DecimalPlaces = CType(0, Short)
        Me.txtMese.DecimalSign = ""
        Me.txtMese.ErrorBeep = False
        Me.txtMese.Flash = False
        Me.txtMese.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMese.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtMese.IsTextToBeSelected = False
        Me.txtMese.Location = New System.Drawing.Point(184, 96)
        Me.txtMese.MaxLength = 50
        Me.txtMese.MaxNumber = 0R
        Me.txtMese.MinNumber = 0R
        Me.txtMese.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtMese.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtMese.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtMese.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtMese.Name = "txtMese"
        Me.txtMese.NegativeAllowed = False
        Me.txtMese.Range = False
        Me.txtMese.RangeMax = 0.0R
        Me.txtMese.RangeMin = 0.0R
        Me.txtMese.ShortcutsEnabled = False
        Me.txtMese.Size = New System.Drawing.Size(33, 22)
        Me.txtMese.TabIndex = 1
        Me.txtMese.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtMese.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtMese.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtCAB
        '
        Me.txtCAB.AllowNegative = False
        Me.txtCAB.AutoTab = False
        Me.txtCAB.BorderColor = System.Drawing.Color.Black
        Me.txtCAB.BP = False
        Me.txtCAB.CMcopy = "Copia"
        Me.txtCAB.CMcut = "Taglia"
        Me.txtCAB.CMdel = "Cancella"
        Me.txtCAB.CMpaste = "Incolla"
        Me.txtCAB.CtlEnabled = True
        Me.txtCAB.DecimalPlaces = CType(0, Short)
        Me.txtCAB.DecimalSign = ""
        Me.txtCAB.ErrorBeep = False
        Me.txtCAB.Flash = False
        Me.txtCAB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAB.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtCAB.IsTextToBeSelected = False
        Me.txtCAB.Location = New System.Drawing.Point(440, 208)
        Me.txtCAB.MaxLength = 50
        Me.txtCAB.MaxNumber = 0R
        Me.txtCAB.MinNumber = 0R
        Me.txtCAB.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtCAB.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtCAB.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtCAB.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtCAB.Name = "txtCAB"
        Me.txtCAB.NegativeAllowed = False
        Me.txtCAB.Range = False
        Me.txtCAB.RangeMax = 0.0R
        Me.txtCAB.RangeMin = 0.0R
        Me.txtCAB.ShortcutsEnabled = False
        Me.txtCAB.Size = New System.Drawing.Size(49, 22)
        Me.txtCAB.TabIndex = 7
        Me.txtCAB.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtCAB.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtCAB.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtNOTE
        '
        Me.txtNOTE.AllowNegative = False
        Me.txtNOTE.AutoTab = False
        Me.txtNOTE.BorderColor = System.Drawing.Color.Black
        Me.txtNOTE.BP = False
        Me.txtNOTE.CMcopy = "Copia"
        Me.txtNOTE.CMcut = "Taglia"
        Me.txtNOTE.CMdel = "Cancella"
        Me.txtNOTE.CMpaste = "Incolla"
        Me.txtNOTE.CtlEnabled = True
        Me.txtNOTE.DecimalPlaces = CType(0, Short)
        Me.txtNOTE.DecimalSign = ""
        Me.txtNOTE.ErrorBeep = False
        Me.txtNOTE.Flash = False
        Me.txtNOTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNOTE.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtNOTE.IsTextToBeSelected = False
        Me.txtNOTE.Location = New System.Drawing.Point(424, 240)
        Me.txtNOTE.MaxLength = 50
        Me.txtNOTE.MaxNumber = 0R
        Me.txtNOTE.MinNumber = 0R
        Me.txtNOTE.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtNOTE.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtNOTE.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtNOTE.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtNOTE.Name = "txtNOTE"
        Me.txtNOTE.NegativeAllowed = False
        Me.txtNOTE.Range = False
        Me.txtNOTE.RangeMax = 0.0R
        Me.txtNOTE.RangeMin = 0.0R
        Me.txtNOTE.ShortcutsEnabled = False
        Me.txtNOTE.Size = New System.Drawing.Size(185, 22)
        Me.txtNOTE.TabIndex = 9
        Me.txtNOTE.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtNOTE.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtNOTE.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtContrCaricoErogante
        '
        Me.txtContrCaricoErogante.AllowNegative = False
        Me.txtContrCaricoErogante.AutoTab = False
        Me.txtContrCaricoErogante.BorderColor = System.Drawing.Color.Black
        Me.txtContrCaricoErogante.BP = False
        Me.txtContrCaricoErogante.CMcopy = "Copia"
        Me.txtContrCaricoErogante.CMcut = "Taglia"
        Me.txtContrCaricoErogante.CMdel = "Cancella"
        Me.txtContrCaricoErogante.CMpaste = "Incolla"
        Me.txtContrCaricoErogante.CtlEnabled = True
        Me.txtContrCaricoErogante.DecimalPlaces = CType(0, Short)
        Me.txtContrCaricoErogante.DecimalSign = ""
        Me.txtContrCaricoErogante.ErrorBeep = False
        Me.txtContrCaricoErogante.Flash = False
        Me.txtContrCaricoErogante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrCaricoErogante.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtContrCaricoErogante.IsTextToBeSelected = False
        Me.txtContrCaricoErogante.Location = New System.Drawing.Point(352, 272)
        Me.txtContrCaricoErogante.MaxLength = 50
        Me.txtContrCaricoErogante.MaxNumber = 0R
        Me.txtContrCaricoErogante.MinNumber = 0R
        Me.txtContrCaricoErogante.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtContrCaricoErogante.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtContrCaricoErogante.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtContrCaricoErogante.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtContrCaricoErogante.Name = "txtContrCaricoErogante"
        Me.txtContrCaricoErogante.NegativeAllowed = False
        Me.txtContrCaricoErogante.Range = False
        Me.txtContrCaricoErogante.RangeMax = 0.0R
        Me.txtContrCaricoErogante.RangeMin = 0.0R
        Me.txtContrCaricoErogante.ShortcutsEnabled = False
        Me.txtContrCaricoErogante.Size = New System.Drawing.Size(97, 22)
        Me.txtContrCaricoErogante.TabIndex = 10
        Me.txtContrCaricoErogante.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtContrCaricoErogante.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtContrCaricoErogante.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtContrCaricoErogante.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'txtContrCaricoPercipiente
        '
        Me.txtContrCaricoPercipiente.AllowNegative = False
        Me.txtContrCaricoPercipiente.AutoTab = False
        Me.txtContrCaricoPercipiente.BorderColor = System.Drawing.Color.Black
        Me.txtContrCaricoPercipiente.BP = False
        Me.txtContrCaricoPercipiente.CMcopy = "Copia"
        Me.txtContrCaricoPercipiente.CMcut = "Taglia"
        Me.txtContrCaricoPercipiente.CMdel = "Cancella"
        Me.txtContrCaricoPercipiente.CMpaste = "Incolla"
        Me.txtContrCaricoPercipiente.CtlEnabled = True
        Me.txtContrCaricoPercipiente.DecimalPlaces = CType(0, Short)
        Me.txtContrCaricoPercipiente.DecimalSign = ""
        Me.txtContrCaricoPercipiente.ErrorBeep = False
        Me.txtContrCaricoPercipiente.Flash = False
        Me.txtContrCaricoPercipiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrCaricoPercipiente.InputType = mrTextbox.mrTextbox._IType.itString
        Me.txtContrCaricoPercipiente.IsTextToBeSelected = False
        Me.txtContrCaricoPercipiente.Location = New System.Drawing.Point(352, 304)
        Me.txtContrCaricoPercipiente.MaxLength = 50
        Me.txtContrCaricoPercipiente.MaxNumber = 0R
        Me.txtContrCaricoPercipiente.MinNumber = 0R
        Me.txtContrCaricoPercipiente.mrAlignment = mrTextbox.mrTextbox._Alignment.ASRight
        Me.txtContrCaricoPercipiente.mrAppearance = mrTextbox.mrTextbox._mrAppear.mr2D
        Me.txtContrCaricoPercipiente.mrBorderStyle = mrTextbox.mrTextbox._BDStyle.UnderLine
        Me.txtContrCaricoPercipiente.mrTextType = mrTextbox.mrTextbox._TextType.txtString
        Me.txtContrCaricoPercipiente.Name = "txtContrCaricoPercipiente"
        Me.txtContrCaricoPercipiente.NegativeAllowed = False
        Me.txtContrCaricoPercipiente.Range = False
        Me.txtContrCaricoPercipiente.RangeMax = 0.0R
        Me.txtContrCaricoPercipiente.RangeMin = 0.0R
        Me.txtContrCaricoPercipiente.ShortcutsEnabled = False
        Me.txtContrCaricoPercipiente.Size = New System.Drawing.Size(97, 22)
        Me.txtContrCaricoPercipiente.TabIndex = 11
        Me.txtContrCaricoPercipiente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtContrCaricoPercipiente.TriangleColor = mrTextbox.mrTextbox._TriColor.trNone
        Me.txtContrCaricoPercipiente.TriPosition = mrTextbox.mrTextbox._TriPos.RightOrDown
        Me.txtContrCaricoPercipiente.WhatType = mrTextbox.mrTextbox._Comportamento.mrNone
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(13, 275)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(337, 17)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Ragioneria                                                       Conto:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(13, 307)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(337, 17)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Percipiente                                                    Conto:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(357, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "NOTE:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(253, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(183, 17)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "anno in segno sul 770 :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(387, 211)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(49, 17)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "CAB:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(275, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(33, 17)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "ABI:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(36, 211)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(161, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Codice Tributo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTITOLO
        '
        Me.lblTITOLO.BackColor = System.Drawing.Color.Transparent
        Me.lblTITOLO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTITOLO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITOLO.ForeColor = System.Drawing.Color.Black
        Me.lblTITOLO.Location = New System.Drawing.Point(4, 19)
        Me.lblTITOLO.Name = "lblTITOLO"
        Me.lblTITOLO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTITOLO.Size = New System.Drawing.Size(614, 24)
        Me.lblTITOLO.TabIndex = 19
        Me.lblTITOLO.Text = "REGISTRAZIONE DATI VERSAMENTI/RITENUTE  F 24"
        Me.lblTITOLO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDataAcc
        '
        Me.lblDataAcc.BackColor = System.Drawing.Color.Transparent
        Me.lblDataAcc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataAcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAcc.ForeColor = System.Drawing.Color.Black
        Me.lblDataAcc.Location = New System.Drawing.Point(4, 67)
        Me.lblDataAcc.Name = "lblDataAcc"
        Me.lblDataAcc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDataAcc.Size = New System.Drawing.Size(178, 17)
        Me.lblDataAcc.TabIndex = 18
        Me.lblDataAcc.Text = "DATA ACCREDITO:"
        Me.lblDataAcc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(4, 99)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(179, 17)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "MESE PER CUI VIENE EFFETTUATO IL VERSAMENTO:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIVAVersata
        '
        Me.lblIVAVersata.BackColor = System.Drawing.Color.Transparent
        Me.lblIVAVersata.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVAVersata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVAVersata.ForeColor = System.Drawing.Color.Black
        Me.lblIVAVersata.Location = New System.Drawing.Point(36, 243)
        Me.lblIVAVersata.Name = "lblIVAVersata"
        Me.lblIVAVersata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVAVersata.Size = New System.Drawing.Size(161, 17)
        Me.lblIVAVersata.TabIndex = 15
        Me.lblIVAVersata.Text = "ESTREMI VERSAMENTO"
        Me.lblIVAVersata.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(14, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(185, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "IMPORTO VERSATO (euro):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(14, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(185, 17)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "CODICE FISCALE DEL PERCIPIENTE:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 369)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(824, 22)
        Me.StatusBar1.TabIndex = 17
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Inserimento"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WithholdingPaymentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(824, 391)
        Me.Controls.Add(Me.cmdRegistraEContabilizza)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WithholdingPaymentForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Versamenti Ritenute"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.framePercipiente.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
End Namespace
