Namespace ReceiptExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceiptFileForm
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents lblTotRicevute As System.Windows.Forms.Label
    Public WithEvents lblRecords As System.Windows.Forms.Label
    Public WithEvents FrameRiepilogo As System.Windows.Forms.GroupBox
    Public WithEvents cmdNomeFile As System.Windows.Forms.Button
    Public WithEvents txtCodSIA_1 As mrTextbox.mrTextbox
    Public WithEvents txtABI_Ric_1 As mrTextbox.mrTextbox
    Public WithEvents txtDataFlusso_1 As mrTextbox.mrTextbox
    Public WithEvents txtNumSupporto_1 As mrTextbox.mrTextbox
    Public WithEvents txt_A_Disposizione_1 As mrTextbox.mrTextbox
    Public WithEvents txtCodDivisa_1 As mrTextbox.mrTextbox
    Public WithEvents txtCentroApplicativo As mrTextbox.mrTextbox
    Public WithEvents txtFlagTipoDoc As mrTextbox.mrTextbox
    Public WithEvents txtFlagEsito As mrTextbox.mrTextbox
    Public WithEvents txtFlagStampaAvviso As mrTextbox.mrTextbox
    Public WithEvents txtCAB_Ric As mrTextbox.mrTextbox
    Public WithEvents txt_RicevCC As mrTextbox.mrTextbox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents frameColor3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCreaFile As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceiptFileForm))
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrameRiepilogo = New System.Windows.Forms.GroupBox()
        Me.lblTotRicevute = New System.Windows.Forms.Label()
        Me.lblRecords = New System.Windows.Forms.Label()
        Me.frameColor3 = New System.Windows.Forms.GroupBox()
        Me.txtNomeFile = New mrTextbox.mrTextbox()
        Me.cmdNomeFile = New System.Windows.Forms.Button()
        Me.txtCodSIA_1 = New mrTextbox.mrTextbox()
        Me.txtABI_Ric_1 = New mrTextbox.mrTextbox()
        Me.txtDataFlusso_1 = New mrTextbox.mrTextbox()
        Me.txtNumSupporto_1 = New mrTextbox.mrTextbox()
        Me.txt_A_Disposizione_1 = New mrTextbox.mrTextbox()
        Me.txtCodDivisa_1 = New mrTextbox.mrTextbox()
        Me.txtCentroApplicativo = New mrTextbox.mrTextbox()
        Me.txtFlagTipoDoc = New mrTextbox.mrTextbox()
        Me.txtFlagEsito = New mrTextbox.mrTextbox()
        Me.txtFlagStampaAvviso = New mrTextbox.mrTextbox()
        Me.txtCAB_Ric = New mrTextbox.mrTextbox()
        Me.txt_RicevCC = New mrTextbox.mrTextbox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me._Label8_0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmdCreaFile = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FrameRiepilogo.SuspendLayout()
        Me.frameColor3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameRiepilogo
        '
        Me.FrameRiepilogo.BackColor = System.Drawing.Color.Transparent
        Me.FrameRiepilogo.Controls.Add(Me.lblTotRicevute)
        Me.FrameRiepilogo.Controls.Add(Me.lblRecords)
        Me.FrameRiepilogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameRiepilogo.Location = New System.Drawing.Point(16, 352)
        Me.FrameRiepilogo.Name = "FrameRiepilogo"
        Me.FrameRiepilogo.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRiepilogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRiepilogo.Size = New System.Drawing.Size(433, 51)
        Me.FrameRiepilogo.TabIndex = 25
        Me.FrameRiepilogo.TabStop = False
        Me.FrameRiepilogo.Text = "Riepilogo"
        '
        'lblTotRicevute
        '
        Me.lblTotRicevute.BackColor = System.Drawing.Color.Transparent
        Me.lblTotRicevute.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotRicevute.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotRicevute.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTotRicevute.Location = New System.Drawing.Point(245, 19)
        Me.lblTotRicevute.Name = "lblTotRicevute"
        Me.lblTotRicevute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotRicevute.Size = New System.Drawing.Size(59, 18)
        Me.lblTotRicevute.TabIndex = 27
        Me.lblTotRicevute.Text = "0"
        Me.lblTotRicevute.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRecords
        '
        Me.lblRecords.BackColor = System.Drawing.Color.Transparent
        Me.lblRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecords.ForeColor = System.Drawing.Color.Black
        Me.lblRecords.Location = New System.Drawing.Point(16, 20)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecords.Size = New System.Drawing.Size(225, 17)
        Me.lblRecords.TabIndex = 26
        Me.lblRecords.Text = "Numero Righe da inserire"
        Me.lblRecords.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameColor3
        '
        Me.frameColor3.BackColor = System.Drawing.Color.Transparent
        Me.frameColor3.Controls.Add(Me.txtNomeFile)
        Me.frameColor3.Controls.Add(Me.cmdNomeFile)
        Me.frameColor3.Controls.Add(Me.txtCodSIA_1)
        Me.frameColor3.Controls.Add(Me.txtABI_Ric_1)
        Me.frameColor3.Controls.Add(Me.txtDataFlusso_1)
        Me.frameColor3.Controls.Add(Me.txtNumSupporto_1)
        Me.frameColor3.Controls.Add(Me.txt_A_Disposizione_1)
        Me.frameColor3.Controls.Add(Me.txtCodDivisa_1)
        Me.frameColor3.Controls.Add(Me.txtCentroApplicativo)
        Me.frameColor3.Controls.Add(Me.txtFlagTipoDoc)
        Me.frameColor3.Controls.Add(Me.txtFlagEsito)
        Me.frameColor3.Controls.Add(Me.txtFlagStampaAvviso)
        Me.frameColor3.Controls.Add(Me.txtCAB_Ric)
        Me.frameColor3.Controls.Add(Me.txt_RicevCC)
        Me.frameColor3.Controls.Add(Me.Label12)
        Me.frameColor3.Controls.Add(Me.Label11)
        Me.frameColor3.Controls.Add(Me.Label10)
        Me.frameColor3.Controls.Add(Me.Label9)
        Me.frameColor3.Controls.Add(Me._Label8_0)
        Me.frameColor3.Controls.Add(Me.Label1)
        Me.frameColor3.Controls.Add(Me.Label2)
        Me.frameColor3.Controls.Add(Me.Label3)
        Me.frameColor3.Controls.Add(Me.Label4)
        Me.frameColor3.Controls.Add(Me.Label5)
        Me.frameColor3.Controls.Add(Me.Label6)
        Me.frameColor3.Controls.Add(Me.Label7)
        Me.frameColor3.Controls.Add(Me.Label13)
        Me.frameColor3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameColor3.Location = New System.Drawing.Point(16, 0)
        Me.frameColor3.Name = "frameColor3"
        Me.frameColor3.Padding = New System.Windows.Forms.Padding(0)
        Me.frameColor3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameColor3.Size = New System.Drawing.Size(649, 339)
        Me.frameColor3.TabIndex = 16
        Me.frameColor3.TabStop = False
        '
        'txtNomeFile
        '
        Me.txtNomeFile.AllowEmptyDateTextValue = False
        Me.txtNomeFile.AllowNegative = False
        Me.txtNomeFile.AutoTab = False
        Me.txtNomeFile.BorderColor = System.Drawing.Color.Black
        Me.txtNomeFile.BP = False
        Me.txtNomeFile.CMcopy = "Copia"
        Me.txtNomeFile.CMcut = "Taglia"
        Me.txtNomeFile.CMdel = "Cancella"
        Me.txtNomeFile.CMpaste = "Incolla"
        Me.txtNomeFile.CtlEnabled = True
        Me.txtNomeFile.DecimalPlaces = 0
        Me.txtNomeFile.DecimalSign = "."
        Me.txtNomeFile.ErrorBeep = False
        Me.txtNomeFile.Flash = False
        Me.txtNomeFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeFile.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtNomeFile.IsTextToBeSelected = False
        Me.txtNomeFile.Location = New System.Drawing.Point(156, 287)
        Me.txtNomeFile.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNomeFile.MaxLength = 50
        Me.txtNomeFile.MaxNumber = 0
        Me.txtNomeFile.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNomeFile.MinNumber = 0
        Me.txtNomeFile.mrAlignment = 0
        Me.txtNomeFile.mrAppearance = 0
        Me.txtNomeFile.mrBorderStyle = 2
        Me.txtNomeFile.mrTextType = 0
        Me.txtNomeFile.Name = "txtNomeFile"
        Me.txtNomeFile.NegativeAllowed = False
        Me.txtNomeFile.NumericEmptyIsNotZero = False
        Me.txtNomeFile.Range = False
        Me.txtNomeFile.RangeMax = 0R
        Me.txtNomeFile.RangeMin = 0R
        Me.txtNomeFile.ShortcutsEnabled = False
        Me.txtNomeFile.ShowCalendar = False
        Me.txtNomeFile.Size = New System.Drawing.Size(253, 22)
        Me.txtNomeFile.TabIndex = 9
        Me.txtNomeFile.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNomeFile.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtNomeFile.ValidCharaters = ""
        Me.txtNomeFile.Value = New Date(2025, 1, 15, 21, 0, 49, 360)
        Me.txtNomeFile.WhatType = 0
        '
        'cmdNomeFile
        '
        Me.cmdNomeFile.BackColor = System.Drawing.Color.White
        Me.cmdNomeFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNomeFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNomeFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNomeFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNomeFile.Location = New System.Drawing.Point(417, 286)
        Me.cmdNomeFile.Name = "cmdNomeFile"
        Me.cmdNomeFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNomeFile.Size = New System.Drawing.Size(30, 21)
        Me.cmdNomeFile.TabIndex = 10
        Me.cmdNomeFile.Text = "..."
        Me.cmdNomeFile.UseVisualStyleBackColor = False
        '
        'txtCodSIA_1
        '
        Me.txtCodSIA_1.AllowEmptyDateTextValue = False
        Me.txtCodSIA_1.AllowNegative = False
        Me.txtCodSIA_1.AutoTab = False
        Me.txtCodSIA_1.BorderColor = System.Drawing.Color.Black
        Me.txtCodSIA_1.BP = False
        Me.txtCodSIA_1.CMcopy = "Copia"
        Me.txtCodSIA_1.CMcut = "Taglia"
        Me.txtCodSIA_1.CMdel = "Cancella"
        Me.txtCodSIA_1.CMpaste = "Incolla"
        Me.txtCodSIA_1.CtlEnabled = True
        Me.txtCodSIA_1.DecimalPlaces = 0
        Me.txtCodSIA_1.DecimalSign = "."
        Me.txtCodSIA_1.ErrorBeep = False
        Me.txtCodSIA_1.Flash = False
        Me.txtCodSIA_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodSIA_1.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtCodSIA_1.IsTextToBeSelected = False
        Me.txtCodSIA_1.Location = New System.Drawing.Point(156, 16)
        Me.txtCodSIA_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodSIA_1.MaxLength = 5
        Me.txtCodSIA_1.MaxNumber = 0
        Me.txtCodSIA_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodSIA_1.MinNumber = 0
        Me.txtCodSIA_1.mrAlignment = 0
        Me.txtCodSIA_1.mrAppearance = 0
        Me.txtCodSIA_1.mrBorderStyle = 2
        Me.txtCodSIA_1.mrTextType = 0
        Me.txtCodSIA_1.Name = "txtCodSIA_1"
        Me.txtCodSIA_1.NegativeAllowed = False
        Me.txtCodSIA_1.NumericEmptyIsNotZero = False
        Me.txtCodSIA_1.Range = False
        Me.txtCodSIA_1.RangeMax = 0R
        Me.txtCodSIA_1.RangeMin = 0R
        Me.txtCodSIA_1.ShortcutsEnabled = False
        Me.txtCodSIA_1.ShowCalendar = False
        Me.txtCodSIA_1.Size = New System.Drawing.Size(65, 22)
        Me.txtCodSIA_1.TabIndex = 0
        Me.txtCodSIA_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodSIA_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCodSIA_1.ValidCharaters = ""
        Me.txtCodSIA_1.Value = New Date(2025, 1, 15, 21, 0, 49, 366)
        Me.txtCodSIA_1.WhatType = 0
        '
        'txtABI_Ric_1
        '
        Me.txtABI_Ric_1.AllowEmptyDateTextValue = False
        Me.txtABI_Ric_1.AllowNegative = False
        Me.txtABI_Ric_1.AutoTab = False
        Me.txtABI_Ric_1.BorderColor = System.Drawing.Color.Black
        Me.txtABI_Ric_1.BP = False
        Me.txtABI_Ric_1.CMcopy = "Copia"
        Me.txtABI_Ric_1.CMcut = "Taglia"
        Me.txtABI_Ric_1.CMdel = "Cancella"
        Me.txtABI_Ric_1.CMpaste = "Incolla"
        Me.txtABI_Ric_1.CtlEnabled = True
        Me.txtABI_Ric_1.DecimalPlaces = 0
        Me.txtABI_Ric_1.DecimalSign = "."
        Me.txtABI_Ric_1.ErrorBeep = False
        Me.txtABI_Ric_1.Flash = False
        Me.txtABI_Ric_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtABI_Ric_1.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtABI_Ric_1.IsTextToBeSelected = False
        Me.txtABI_Ric_1.Location = New System.Drawing.Point(156, 64)
        Me.txtABI_Ric_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtABI_Ric_1.MaxLength = 5
        Me.txtABI_Ric_1.MaxNumber = 0
        Me.txtABI_Ric_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtABI_Ric_1.MinNumber = 0
        Me.txtABI_Ric_1.mrAlignment = 0
        Me.txtABI_Ric_1.mrAppearance = 0
        Me.txtABI_Ric_1.mrBorderStyle = 2
        Me.txtABI_Ric_1.mrTextType = 0
        Me.txtABI_Ric_1.Name = "txtABI_Ric_1"
        Me.txtABI_Ric_1.NegativeAllowed = False
        Me.txtABI_Ric_1.NumericEmptyIsNotZero = False
        Me.txtABI_Ric_1.Range = False
        Me.txtABI_Ric_1.RangeMax = 0R
        Me.txtABI_Ric_1.RangeMin = 0R
        Me.txtABI_Ric_1.ShortcutsEnabled = False
        Me.txtABI_Ric_1.ShowCalendar = False
        Me.txtABI_Ric_1.Size = New System.Drawing.Size(65, 22)
        Me.txtABI_Ric_1.TabIndex = 2
        Me.txtABI_Ric_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtABI_Ric_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtABI_Ric_1.ValidCharaters = ""
        Me.txtABI_Ric_1.Value = New Date(2025, 1, 15, 21, 0, 49, 369)
        Me.txtABI_Ric_1.WhatType = 0
        '
        'txtDataFlusso_1
        '
        Me.txtDataFlusso_1.AllowEmptyDateTextValue = False
        Me.txtDataFlusso_1.AllowNegative = False
        Me.txtDataFlusso_1.AutoTab = False
        Me.txtDataFlusso_1.BorderColor = System.Drawing.Color.Black
        Me.txtDataFlusso_1.BP = False
        Me.txtDataFlusso_1.CMcopy = "Copia"
        Me.txtDataFlusso_1.CMcut = "Taglia"
        Me.txtDataFlusso_1.CMdel = "Cancella"
        Me.txtDataFlusso_1.CMpaste = "Incolla"
        Me.txtDataFlusso_1.CtlEnabled = True
        Me.txtDataFlusso_1.DecimalPlaces = 0
        Me.txtDataFlusso_1.DecimalSign = "."
        Me.txtDataFlusso_1.ErrorBeep = False
        Me.txtDataFlusso_1.Flash = False
        Me.txtDataFlusso_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFlusso_1.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtDataFlusso_1.IsTextToBeSelected = False
        Me.txtDataFlusso_1.Location = New System.Drawing.Point(336, 152)
        Me.txtDataFlusso_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFlusso_1.MaxLength = 10
        Me.txtDataFlusso_1.MaxNumber = 0
        Me.txtDataFlusso_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFlusso_1.MinNumber = 0
        Me.txtDataFlusso_1.mrAlignment = 0
        Me.txtDataFlusso_1.mrAppearance = 0
        Me.txtDataFlusso_1.mrBorderStyle = 2
        Me.txtDataFlusso_1.mrTextType = 0
        Me.txtDataFlusso_1.Name = "txtDataFlusso_1"
        Me.txtDataFlusso_1.NegativeAllowed = False
        Me.txtDataFlusso_1.NumericEmptyIsNotZero = False
        Me.txtDataFlusso_1.Range = False
        Me.txtDataFlusso_1.RangeMax = 0R
        Me.txtDataFlusso_1.RangeMin = 0R
        Me.txtDataFlusso_1.ShortcutsEnabled = False
        Me.txtDataFlusso_1.ShowCalendar = False
        Me.txtDataFlusso_1.Size = New System.Drawing.Size(73, 22)
        Me.txtDataFlusso_1.TabIndex = 6
        Me.txtDataFlusso_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtDataFlusso_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDataFlusso_1.ValidCharaters = ""
        Me.txtDataFlusso_1.Value = New Date(2025, 1, 15, 21, 0, 49, 372)
        Me.txtDataFlusso_1.WhatType = 0
        '
        'txtNumSupporto_1
        '
        Me.txtNumSupporto_1.AllowEmptyDateTextValue = False
        Me.txtNumSupporto_1.AllowNegative = False
        Me.txtNumSupporto_1.AutoTab = False
        Me.txtNumSupporto_1.BorderColor = System.Drawing.Color.Black
        Me.txtNumSupporto_1.BP = False
        Me.txtNumSupporto_1.CMcopy = "Copia"
        Me.txtNumSupporto_1.CMcut = "Taglia"
        Me.txtNumSupporto_1.CMdel = "Cancella"
        Me.txtNumSupporto_1.CMpaste = "Incolla"
        Me.txtNumSupporto_1.CtlEnabled = True
        Me.txtNumSupporto_1.DecimalPlaces = 0
        Me.txtNumSupporto_1.DecimalSign = "."
        Me.txtNumSupporto_1.ErrorBeep = False
        Me.txtNumSupporto_1.Flash = False
        Me.txtNumSupporto_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumSupporto_1.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtNumSupporto_1.IsTextToBeSelected = False
        Me.txtNumSupporto_1.Location = New System.Drawing.Point(156, 240)
        Me.txtNumSupporto_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumSupporto_1.MaxLength = 20
        Me.txtNumSupporto_1.MaxNumber = 0
        Me.txtNumSupporto_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumSupporto_1.MinNumber = 0
        Me.txtNumSupporto_1.mrAlignment = 0
        Me.txtNumSupporto_1.mrAppearance = 0
        Me.txtNumSupporto_1.mrBorderStyle = 2
        Me.txtNumSupporto_1.mrTextType = 0
        Me.txtNumSupporto_1.Name = "txtNumSupporto_1"
        Me.txtNumSupporto_1.NegativeAllowed = False
        Me.txtNumSupporto_1.NumericEmptyIsNotZero = False
        Me.txtNumSupporto_1.Range = False
        Me.txtNumSupporto_1.RangeMax = 0R
        Me.txtNumSupporto_1.RangeMin = 0R
        Me.txtNumSupporto_1.ShortcutsEnabled = False
        Me.txtNumSupporto_1.ShowCalendar = False
        Me.txtNumSupporto_1.Size = New System.Drawing.Size(227, 22)
        Me.txtNumSupporto_1.TabIndex = 8
        Me.txtNumSupporto_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNumSupporto_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtNumSupporto_1.ValidCharaters = ""
        Me.txtNumSupporto_1.Value = New Date(2025, 1, 15, 21, 0, 49, 374)
        Me.txtNumSupporto_1.WhatType = 0
        '
        'txt_A_Disposizione_1
        '
        Me.txt_A_Disposizione_1.AllowEmptyDateTextValue = False
        Me.txt_A_Disposizione_1.AllowNegative = False
        Me.txt_A_Disposizione_1.AutoTab = False
        Me.txt_A_Disposizione_1.BorderColor = System.Drawing.Color.Black
        Me.txt_A_Disposizione_1.BP = False
        Me.txt_A_Disposizione_1.CMcopy = "Copia"
        Me.txt_A_Disposizione_1.CMcut = "Taglia"
        Me.txt_A_Disposizione_1.CMdel = "Cancella"
        Me.txt_A_Disposizione_1.CMpaste = "Incolla"
        Me.txt_A_Disposizione_1.CtlEnabled = True
        Me.txt_A_Disposizione_1.DecimalPlaces = 0
        Me.txt_A_Disposizione_1.DecimalSign = "."
        Me.txt_A_Disposizione_1.ErrorBeep = False
        Me.txt_A_Disposizione_1.Flash = False
        Me.txt_A_Disposizione_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_A_Disposizione_1.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txt_A_Disposizione_1.IsTextToBeSelected = False
        Me.txt_A_Disposizione_1.Location = New System.Drawing.Point(156, 208)
        Me.txt_A_Disposizione_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txt_A_Disposizione_1.MaxLength = 6
        Me.txt_A_Disposizione_1.MaxNumber = 0
        Me.txt_A_Disposizione_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txt_A_Disposizione_1.MinNumber = 0
        Me.txt_A_Disposizione_1.mrAlignment = 0
        Me.txt_A_Disposizione_1.mrAppearance = 0
        Me.txt_A_Disposizione_1.mrBorderStyle = 2
        Me.txt_A_Disposizione_1.mrTextType = 0
        Me.txt_A_Disposizione_1.Name = "txt_A_Disposizione_1"
        Me.txt_A_Disposizione_1.NegativeAllowed = False
        Me.txt_A_Disposizione_1.NumericEmptyIsNotZero = False
        Me.txt_A_Disposizione_1.Range = False
        Me.txt_A_Disposizione_1.RangeMax = 0R
        Me.txt_A_Disposizione_1.RangeMin = 0R
        Me.txt_A_Disposizione_1.ShortcutsEnabled = False
        Me.txt_A_Disposizione_1.ShowCalendar = False
        Me.txt_A_Disposizione_1.Size = New System.Drawing.Size(89, 22)
        Me.txt_A_Disposizione_1.TabIndex = 7
        Me.txt_A_Disposizione_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txt_A_Disposizione_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txt_A_Disposizione_1.ValidCharaters = ""
        Me.txt_A_Disposizione_1.Value = New Date(2025, 1, 15, 21, 0, 49, 377)
        Me.txt_A_Disposizione_1.WhatType = 0
        '
        'txtCodDivisa_1
        '
        Me.txtCodDivisa_1.AllowEmptyDateTextValue = False
        Me.txtCodDivisa_1.AllowNegative = False
        Me.txtCodDivisa_1.AutoTab = False
        Me.txtCodDivisa_1.BorderColor = System.Drawing.Color.Black
        Me.txtCodDivisa_1.BP = False
        Me.txtCodDivisa_1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodDivisa_1.CMcopy = "Copia"
        Me.txtCodDivisa_1.CMcut = "Taglia"
        Me.txtCodDivisa_1.CMdel = "Cancella"
        Me.txtCodDivisa_1.CMpaste = "Incolla"
        Me.txtCodDivisa_1.CtlEnabled = True
        Me.txtCodDivisa_1.DecimalPlaces = 0
        Me.txtCodDivisa_1.DecimalSign = "."
        Me.txtCodDivisa_1.ErrorBeep = False
        Me.txtCodDivisa_1.Flash = False
        Me.txtCodDivisa_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodDivisa_1.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtCodDivisa_1.IsTextToBeSelected = False
        Me.txtCodDivisa_1.Location = New System.Drawing.Point(336, 16)
        Me.txtCodDivisa_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodDivisa_1.MaxLength = 1
        Me.txtCodDivisa_1.MaxNumber = 0
        Me.txtCodDivisa_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodDivisa_1.MinNumber = 0
        Me.txtCodDivisa_1.mrAlignment = 0
        Me.txtCodDivisa_1.mrAppearance = 0
        Me.txtCodDivisa_1.mrBorderStyle = 2
        Me.txtCodDivisa_1.mrTextType = 0
        Me.txtCodDivisa_1.Name = "txtCodDivisa_1"
        Me.txtCodDivisa_1.NegativeAllowed = False
        Me.txtCodDivisa_1.NumericEmptyIsNotZero = False
        Me.txtCodDivisa_1.Range = False
        Me.txtCodDivisa_1.RangeMax = 0R
        Me.txtCodDivisa_1.RangeMin = 0R
        Me.txtCodDivisa_1.ShortcutsEnabled = False
        Me.txtCodDivisa_1.ShowCalendar = False
        Me.txtCodDivisa_1.Size = New System.Drawing.Size(19, 22)
        Me.txtCodDivisa_1.TabIndex = 1
        Me.txtCodDivisa_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodDivisa_1.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCodDivisa_1.ValidCharaters = ""
        Me.txtCodDivisa_1.Value = New Date(2025, 1, 15, 21, 0, 49, 379)
        Me.txtCodDivisa_1.WhatType = 0
        '
        'txtCentroApplicativo
        '
        Me.txtCentroApplicativo.AllowEmptyDateTextValue = False
        Me.txtCentroApplicativo.AllowNegative = False
        Me.txtCentroApplicativo.AutoTab = False
        Me.txtCentroApplicativo.BorderColor = System.Drawing.Color.Black
        Me.txtCentroApplicativo.BP = False
        Me.txtCentroApplicativo.CMcopy = "Copia"
        Me.txtCentroApplicativo.CMcut = "Taglia"
        Me.txtCentroApplicativo.CMdel = "Cancella"
        Me.txtCentroApplicativo.CMpaste = "Incolla"
        Me.txtCentroApplicativo.CtlEnabled = True
        Me.txtCentroApplicativo.DecimalPlaces = 0
        Me.txtCentroApplicativo.DecimalSign = "."
        Me.txtCentroApplicativo.ErrorBeep = False
        Me.txtCentroApplicativo.Flash = False
        Me.txtCentroApplicativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroApplicativo.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtCentroApplicativo.IsTextToBeSelected = False
        Me.txtCentroApplicativo.Location = New System.Drawing.Point(156, 152)
        Me.txtCentroApplicativo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCentroApplicativo.MaxLength = 5
        Me.txtCentroApplicativo.MaxNumber = 0
        Me.txtCentroApplicativo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCentroApplicativo.MinNumber = 0
        Me.txtCentroApplicativo.mrAlignment = 0
        Me.txtCentroApplicativo.mrAppearance = 0
        Me.txtCentroApplicativo.mrBorderStyle = 2
        Me.txtCentroApplicativo.mrTextType = 0
        Me.txtCentroApplicativo.Name = "txtCentroApplicativo"
        Me.txtCentroApplicativo.NegativeAllowed = False
        Me.txtCentroApplicativo.NumericEmptyIsNotZero = False
        Me.txtCentroApplicativo.Range = False
        Me.txtCentroApplicativo.RangeMax = 0R
        Me.txtCentroApplicativo.RangeMin = 0R
        Me.txtCentroApplicativo.ShortcutsEnabled = False
        Me.txtCentroApplicativo.ShowCalendar = False
        Me.txtCentroApplicativo.Size = New System.Drawing.Size(49, 22)
        Me.txtCentroApplicativo.TabIndex = 5
        Me.txtCentroApplicativo.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCentroApplicativo.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCentroApplicativo.ValidCharaters = ""
        Me.txtCentroApplicativo.Value = New Date(2025, 1, 15, 21, 0, 49, 383)
        Me.txtCentroApplicativo.WhatType = 0
        '
        'txtFlagTipoDoc
        '
        Me.txtFlagTipoDoc.AllowEmptyDateTextValue = False
        Me.txtFlagTipoDoc.AllowNegative = False
        Me.txtFlagTipoDoc.AutoTab = False
        Me.txtFlagTipoDoc.BorderColor = System.Drawing.Color.Black
        Me.txtFlagTipoDoc.BP = False
        Me.txtFlagTipoDoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFlagTipoDoc.CMcopy = "Copia"
        Me.txtFlagTipoDoc.CMcut = "Taglia"
        Me.txtFlagTipoDoc.CMdel = "Cancella"
        Me.txtFlagTipoDoc.CMpaste = "Incolla"
        Me.txtFlagTipoDoc.CtlEnabled = True
        Me.txtFlagTipoDoc.DecimalPlaces = 0
        Me.txtFlagTipoDoc.DecimalSign = "."
        Me.txtFlagTipoDoc.ErrorBeep = False
        Me.txtFlagTipoDoc.Flash = False
        Me.txtFlagTipoDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFlagTipoDoc.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtFlagTipoDoc.IsTextToBeSelected = False
        Me.txtFlagTipoDoc.Location = New System.Drawing.Point(616, 16)
        Me.txtFlagTipoDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFlagTipoDoc.MaxLength = 1
        Me.txtFlagTipoDoc.MaxNumber = 0
        Me.txtFlagTipoDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFlagTipoDoc.MinNumber = 0
        Me.txtFlagTipoDoc.mrAlignment = 0
        Me.txtFlagTipoDoc.mrAppearance = 0
        Me.txtFlagTipoDoc.mrBorderStyle = 2
        Me.txtFlagTipoDoc.mrTextType = 0
        Me.txtFlagTipoDoc.Name = "txtFlagTipoDoc"
        Me.txtFlagTipoDoc.NegativeAllowed = False
        Me.txtFlagTipoDoc.NumericEmptyIsNotZero = False
        Me.txtFlagTipoDoc.Range = False
        Me.txtFlagTipoDoc.RangeMax = 0R
        Me.txtFlagTipoDoc.RangeMin = 0R
        Me.txtFlagTipoDoc.ShortcutsEnabled = False
        Me.txtFlagTipoDoc.ShowCalendar = False
        Me.txtFlagTipoDoc.Size = New System.Drawing.Size(19, 22)
        Me.txtFlagTipoDoc.TabIndex = 9
        Me.txtFlagTipoDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFlagTipoDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtFlagTipoDoc.ValidCharaters = ""
        Me.txtFlagTipoDoc.Value = New Date(2025, 1, 15, 21, 0, 49, 386)
        Me.txtFlagTipoDoc.WhatType = 0
        '
        'txtFlagEsito
        '
        Me.txtFlagEsito.AllowEmptyDateTextValue = False
        Me.txtFlagEsito.AllowNegative = False
        Me.txtFlagEsito.AutoTab = False
        Me.txtFlagEsito.BorderColor = System.Drawing.Color.Black
        Me.txtFlagEsito.BP = False
        Me.txtFlagEsito.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFlagEsito.CMcopy = "Copia"
        Me.txtFlagEsito.CMcut = "Taglia"
        Me.txtFlagEsito.CMdel = "Cancella"
        Me.txtFlagEsito.CMpaste = "Incolla"
        Me.txtFlagEsito.CtlEnabled = True
        Me.txtFlagEsito.DecimalPlaces = 0
        Me.txtFlagEsito.DecimalSign = "."
        Me.txtFlagEsito.ErrorBeep = False
        Me.txtFlagEsito.Flash = False
        Me.txtFlagEsito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFlagEsito.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtFlagEsito.IsTextToBeSelected = False
        Me.txtFlagEsito.Location = New System.Drawing.Point(616, 48)
        Me.txtFlagEsito.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFlagEsito.MaxLength = 1
        Me.txtFlagEsito.MaxNumber = 0
        Me.txtFlagEsito.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFlagEsito.MinNumber = 0
        Me.txtFlagEsito.mrAlignment = 0
        Me.txtFlagEsito.mrAppearance = 0
        Me.txtFlagEsito.mrBorderStyle = 2
        Me.txtFlagEsito.mrTextType = 0
        Me.txtFlagEsito.Name = "txtFlagEsito"
        Me.txtFlagEsito.NegativeAllowed = False
        Me.txtFlagEsito.NumericEmptyIsNotZero = False
        Me.txtFlagEsito.Range = False
        Me.txtFlagEsito.RangeMax = 0R
        Me.txtFlagEsito.RangeMin = 0R
        Me.txtFlagEsito.ShortcutsEnabled = False
        Me.txtFlagEsito.ShowCalendar = False
        Me.txtFlagEsito.Size = New System.Drawing.Size(19, 22)
        Me.txtFlagEsito.TabIndex = 10
        Me.txtFlagEsito.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFlagEsito.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtFlagEsito.ValidCharaters = ""
        Me.txtFlagEsito.Value = New Date(2025, 1, 15, 21, 0, 49, 390)
        Me.txtFlagEsito.WhatType = 0
        '
        'txtFlagStampaAvviso
        '
        Me.txtFlagStampaAvviso.AllowEmptyDateTextValue = False
        Me.txtFlagStampaAvviso.AllowNegative = False
        Me.txtFlagStampaAvviso.AutoTab = False
        Me.txtFlagStampaAvviso.BorderColor = System.Drawing.Color.Black
        Me.txtFlagStampaAvviso.BP = False
        Me.txtFlagStampaAvviso.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFlagStampaAvviso.CMcopy = "Copia"
        Me.txtFlagStampaAvviso.CMcut = "Taglia"
        Me.txtFlagStampaAvviso.CMdel = "Cancella"
        Me.txtFlagStampaAvviso.CMpaste = "Incolla"
        Me.txtFlagStampaAvviso.CtlEnabled = True
        Me.txtFlagStampaAvviso.DecimalPlaces = 0
        Me.txtFlagStampaAvviso.DecimalSign = "."
        Me.txtFlagStampaAvviso.ErrorBeep = False
        Me.txtFlagStampaAvviso.Flash = False
        Me.txtFlagStampaAvviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFlagStampaAvviso.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtFlagStampaAvviso.IsTextToBeSelected = False
        Me.txtFlagStampaAvviso.Location = New System.Drawing.Point(616, 80)
        Me.txtFlagStampaAvviso.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFlagStampaAvviso.MaxLength = 1
        Me.txtFlagStampaAvviso.MaxNumber = 0
        Me.txtFlagStampaAvviso.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFlagStampaAvviso.MinNumber = 0
        Me.txtFlagStampaAvviso.mrAlignment = 0
        Me.txtFlagStampaAvviso.mrAppearance = 0
        Me.txtFlagStampaAvviso.mrBorderStyle = 2
        Me.txtFlagStampaAvviso.mrTextType = 0
        Me.txtFlagStampaAvviso.Name = "txtFlagStampaAvviso"
        Me.txtFlagStampaAvviso.NegativeAllowed = False
        Me.txtFlagStampaAvviso.NumericEmptyIsNotZero = False
        Me.txtFlagStampaAvviso.Range = False
        Me.txtFlagStampaAvviso.RangeMax = 0R
        Me.txtFlagStampaAvviso.RangeMin = 0R
        Me.txtFlagStampaAvviso.ShortcutsEnabled = False
        Me.txtFlagStampaAvviso.ShowCalendar = False
        Me.txtFlagStampaAvviso.Size = New System.Drawing.Size(19, 22)
        Me.txtFlagStampaAvviso.TabIndex = 11
        Me.txtFlagStampaAvviso.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFlagStampaAvviso.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtFlagStampaAvviso.ValidCharaters = ""
        Me.txtFlagStampaAvviso.Value = New Date(2025, 1, 15, 21, 0, 49, 393)
        Me.txtFlagStampaAvviso.WhatType = 0
        '
        'txtCAB_Ric
        '
        Me.txtCAB_Ric.AllowEmptyDateTextValue = False
        Me.txtCAB_Ric.AllowNegative = False
        Me.txtCAB_Ric.AutoTab = False
        Me.txtCAB_Ric.BorderColor = System.Drawing.Color.Black
        Me.txtCAB_Ric.BP = False
        Me.txtCAB_Ric.CMcopy = "Copia"
        Me.txtCAB_Ric.CMcut = "Taglia"
        Me.txtCAB_Ric.CMdel = "Cancella"
        Me.txtCAB_Ric.CMpaste = "Incolla"
        Me.txtCAB_Ric.CtlEnabled = True
        Me.txtCAB_Ric.DecimalPlaces = 0
        Me.txtCAB_Ric.DecimalSign = "."
        Me.txtCAB_Ric.ErrorBeep = False
        Me.txtCAB_Ric.Flash = False
        Me.txtCAB_Ric.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAB_Ric.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txtCAB_Ric.IsTextToBeSelected = False
        Me.txtCAB_Ric.Location = New System.Drawing.Point(336, 64)
        Me.txtCAB_Ric.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCAB_Ric.MaxLength = 5
        Me.txtCAB_Ric.MaxNumber = 0
        Me.txtCAB_Ric.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCAB_Ric.MinNumber = 0
        Me.txtCAB_Ric.mrAlignment = 0
        Me.txtCAB_Ric.mrAppearance = 0
        Me.txtCAB_Ric.mrBorderStyle = 2
        Me.txtCAB_Ric.mrTextType = 0
        Me.txtCAB_Ric.Name = "txtCAB_Ric"
        Me.txtCAB_Ric.NegativeAllowed = False
        Me.txtCAB_Ric.NumericEmptyIsNotZero = False
        Me.txtCAB_Ric.Range = False
        Me.txtCAB_Ric.RangeMax = 0R
        Me.txtCAB_Ric.RangeMin = 0R
        Me.txtCAB_Ric.ShortcutsEnabled = False
        Me.txtCAB_Ric.ShowCalendar = False
        Me.txtCAB_Ric.Size = New System.Drawing.Size(65, 22)
        Me.txtCAB_Ric.TabIndex = 3
        Me.txtCAB_Ric.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCAB_Ric.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCAB_Ric.ValidCharaters = ""
        Me.txtCAB_Ric.Value = New Date(2025, 1, 15, 21, 0, 49, 465)
        Me.txtCAB_Ric.WhatType = 0
        '
        'txt_RicevCC
        '
        Me.txt_RicevCC.AllowEmptyDateTextValue = False
        Me.txt_RicevCC.AllowNegative = False
        Me.txt_RicevCC.AutoTab = False
        Me.txt_RicevCC.BorderColor = System.Drawing.Color.Black
        Me.txt_RicevCC.BP = False
        Me.txt_RicevCC.CMcopy = "Copia"
        Me.txt_RicevCC.CMcut = "Taglia"
        Me.txt_RicevCC.CMdel = "Cancella"
        Me.txt_RicevCC.CMpaste = "Incolla"
        Me.txt_RicevCC.CtlEnabled = True
        Me.txt_RicevCC.DecimalPlaces = 0
        Me.txt_RicevCC.DecimalSign = "."
        Me.txt_RicevCC.ErrorBeep = False
        Me.txt_RicevCC.Flash = False
        Me.txt_RicevCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RicevCC.InputType = mrTextbox.mrTextbox._IType.I_Text
        Me.txt_RicevCC.IsTextToBeSelected = False
        Me.txt_RicevCC.Location = New System.Drawing.Point(156, 94)
        Me.txt_RicevCC.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txt_RicevCC.MaxLength = 12
        Me.txt_RicevCC.MaxNumber = 0
        Me.txt_RicevCC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txt_RicevCC.MinNumber = 0
        Me.txt_RicevCC.mrAlignment = 0
        Me.txt_RicevCC.mrAppearance = 0
        Me.txt_RicevCC.mrBorderStyle = 2
        Me.txt_RicevCC.mrTextType = 0
        Me.txt_RicevCC.Name = "txt_RicevCC"
        Me.txt_RicevCC.NegativeAllowed = False
        Me.txt_RicevCC.NumericEmptyIsNotZero = False
        Me.txt_RicevCC.Range = False
        Me.txt_RicevCC.RangeMax = 0R
        Me.txt_RicevCC.RangeMin = 0R
        Me.txt_RicevCC.ShortcutsEnabled = False
        Me.txt_RicevCC.ShowCalendar = False
        Me.txt_RicevCC.Size = New System.Drawing.Size(108, 22)
        Me.txt_RicevCC.TabIndex = 4
        Me.txt_RicevCC.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txt_RicevCC.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txt_RicevCC.ValidCharaters = ""
        Me.txt_RicevCC.Value = New Date(2025, 1, 15, 21, 0, 49, 468)
        Me.txt_RicevCC.WhatType = 0
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(216, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(121, 17)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "CAB Ricevente"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(512, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(103, 17)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Nuova Facsimile Tipo Doc"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(512, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(103, 17)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Esito"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(489, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(127, 16)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Flag Tipo Documento"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_0
        '
        Me._Label8_0.BackColor = System.Drawing.Color.Transparent
        Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_0.ForeColor = System.Drawing.Color.Black
        Me._Label8_0.Location = New System.Drawing.Point(43, 291)
        Me._Label8_0.Name = "_Label8_0"
        Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_0.Size = New System.Drawing.Size(113, 15)
        Me._Label8_0.TabIndex = 24
        Me._Label8_0.Text = "Nome File"
        Me._Label8_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(148, 17)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Codice SIA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(140, 17)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Debtor Bank"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(237, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(97, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Data Regolazione"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(140, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "N° Distinta"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 211)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(140, 17)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "A Disposizione"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(232, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(106, 17)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Codice Divisa"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(148, 19)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Centro Applicativo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(5, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(151, 17)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Riferimento al Debitore"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCreaFile
        '
        Me.cmdCreaFile.BackColor = System.Drawing.Color.White
        Me.cmdCreaFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreaFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCreaFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreaFile.Image = CType(resources.GetObject("cmdCreaFile.Image"), System.Drawing.Image)
        Me.cmdCreaFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCreaFile.Location = New System.Drawing.Point(550, 360)
        Me.cmdCreaFile.Name = "cmdCreaFile"
        Me.cmdCreaFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreaFile.Size = New System.Drawing.Size(115, 39)
        Me.cmdCreaFile.TabIndex = 15
        Me.cmdCreaFile.Text = "&GENERA"
        Me.cmdCreaFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCreaFile.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(464, 360)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(73, 39)
        Me.cmdExit.TabIndex = 14
        Me.cmdExit.Text = " &ESCI"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'ReceiptFileForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(682, 434)
        Me.Controls.Add(Me.FrameRiepilogo)
        Me.Controls.Add(Me.frameColor3)
        Me.Controls.Add(Me.cmdCreaFile)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReceiptFileForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SDD - Creazione File da Inviare alle Banche"
        Me.FrameRiepilogo.ResumeLayout(False)
        Me.frameColor3.ResumeLayout(False)
        Me.frameColor3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents txtNomeFile As mrTextbox.mrTextbox
End Class
End Namespace
