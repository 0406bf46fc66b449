Namespace CostAccounts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CostAccountForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
  End Sub
	
	'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
	Public HintToolTips As System.Windows.Forms.ToolTip
  Public WithEvents cmdExit As System.Windows.Forms.Button
  Public WithEvents chkOneLine As System.Windows.Forms.CheckBox
	Public WithEvents cmdRegistra As System.Windows.Forms.Button
	Public WithEvents txtUnitaMisura As mrTextbox.mrTextbox
	Public WithEvents txtCodCosto As mrTextbox.mrTextbox
	Public WithEvents txtDeskCosto As mrTextbox.mrTextbox
	Public WithEvents txtaliquota As mrTextbox.mrTextbox
	Public WithEvents txtCodConta As mrTextbox.mrTextbox
	Public WithEvents txtDeskConta As mrTextbox.mrTextbox
	Public WithEvents txtColli As mrTextbox.mrTextbox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents chkTutto As System.Windows.Forms.CheckBox
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
	Public WithEvents txtFiltro As mrTextbox.mrTextbox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblConto As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
  Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
  Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
  Public WithEvents Label1 As System.Windows.Forms.Label
  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostAccountForm))
        Me.HintToolTips = New System.Windows.Forms.ToolTip(components)
        Me.cmdRegistra = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.chkOneLine = New System.Windows.Forms.CheckBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.txtUnitaMisura = New mrTextbox.mrTextbox
        Me.txtCodCosto = New mrTextbox.mrTextbox
        Me.txtDeskCosto = New mrTextbox.mrTextbox
        Me.txtaliquota = New mrTextbox.mrTextbox
        Me.txtCodConta = New mrTextbox.mrTextbox
        Me.txtDeskConta = New mrTextbox.mrTextbox
        Me.txtColli = New mrTextbox.mrTextbox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkTutto = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmbGruppo = New System.Windows.Forms.ComboBox
        Me.txtFiltro = New mrTextbox.mrTextbox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblConto = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRegistra
        '
        Me.cmdRegistra.BackColor = System.Drawing.Color.White
        Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistra.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistra.Image = CType(resources.GetObject("cmdRegistra.Image"), System.Drawing.Image)
        Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRegistra.Location = New System.Drawing.Point(515, 16)
        Me.cmdRegistra.Name = "cmdRegistra"
        Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistra.Size = New System.Drawing.Size(68, 56)
        Me.cmdRegistra.TabIndex = 24
        Me.cmdRegistra.Text = "Registra"
        Me.cmdRegistra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTips.SetToolTip(Me.cmdRegistra, "Registra le modifiche fatte alla cornice corrente")
        Me.cmdRegistra.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOk.Location = New System.Drawing.Point(296, 48)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(73, 27)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "&Cerca"
        Me.HintToolTips.SetToolTip(Me.cmdOk, "Registra le modifiche fatte alla cornice corrente")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(968, 18)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 53)
        Me.cmdExit.TabIndex = 26
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'chkOneLine
        '
        Me.chkOneLine.BackColor = System.Drawing.Color.Transparent
        Me.chkOneLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOneLine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkOneLine.Location = New System.Drawing.Point(552, 83)
        Me.chkOneLine.Name = "chkOneLine"
        Me.chkOneLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOneLine.Size = New System.Drawing.Size(177, 17)
        Me.chkOneLine.TabIndex = 17
        Me.chkOneLine.Text = "Visualizza solo conti ricavo"
        Me.chkOneLine.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdRegistra)
        Me.Frame1.Controls.Add(Me.txtUnitaMisura)
        Me.Frame1.Controls.Add(Me.txtCodCosto)
        Me.Frame1.Controls.Add(Me.txtDeskCosto)
        Me.Frame1.Controls.Add(Me.txtaliquota)
        Me.Frame1.Controls.Add(Me.txtCodConta)
        Me.Frame1.Controls.Add(Me.txtDeskConta)
        Me.Frame1.Controls.Add(Me.txtColli)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(376, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(587, 81)
        Me.Frame1.TabIndex = 16
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Assegnamento conto e costo ai conti ricavo"
        '
        'txtUnitaMisura
        '
        Me.txtUnitaMisura.AllowNegative = False
        Me.txtUnitaMisura.AutoTab = False
        Me.txtUnitaMisura.BorderColor = System.Drawing.Color.Black
        Me.txtUnitaMisura.BP = False
        Me.txtUnitaMisura.CMcopy = "Copia"
        Me.txtUnitaMisura.CMcut = "Taglia"
        Me.txtUnitaMisura.CMdel = "Cancella"
        Me.txtUnitaMisura.CMpaste = "Incolla"
        Me.txtUnitaMisura.CtlEnabled = True
        Me.txtUnitaMisura.DecimalPlaces = 0
        Me.txtUnitaMisura.DecimalSign = ","
        Me.txtUnitaMisura.ErrorBeep = False
        Me.txtUnitaMisura.Flash = False
        Me.txtUnitaMisura.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtUnitaMisura.IsTextToBeSelected = False
        Me.txtUnitaMisura.Location = New System.Drawing.Point(64, 49)
        Me.txtUnitaMisura.MaxLength = 50
        Me.txtUnitaMisura.MaxNumber = 0
        Me.txtUnitaMisura.MinNumber = 0
        Me.txtUnitaMisura.mrAlignment = 0
        Me.txtUnitaMisura.mrAppearance = 0
        Me.txtUnitaMisura.mrBorderStyle = 2
        Me.txtUnitaMisura.mrTextType = 0
        Me.txtUnitaMisura.Name = "txtUnitaMisura"
        Me.txtUnitaMisura.NegativeAllowed = False
        Me.txtUnitaMisura.Range = False
        Me.txtUnitaMisura.RangeMax = 0
        Me.txtUnitaMisura.RangeMin = 0
        Me.txtUnitaMisura.ShortcutsEnabled = False
        Me.txtUnitaMisura.Size = New System.Drawing.Size(33, 20)
        Me.txtUnitaMisura.TabIndex = 7
        Me.txtUnitaMisura.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtUnitaMisura.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtUnitaMisura.WhatType = 0
        '
        'txtCodCosto
        '
        Me.txtCodCosto.AllowNegative = False
        Me.txtCodCosto.AutoTab = False
        Me.txtCodCosto.BorderColor = System.Drawing.Color.Black
        Me.txtCodCosto.BP = False
        Me.txtCodCosto.CMcopy = "Copia"
        Me.txtCodCosto.CMcut = "Taglia"
        Me.txtCodCosto.CMdel = "Cancella"
        Me.txtCodCosto.CMpaste = "Incolla"
        Me.txtCodCosto.CtlEnabled = True
        Me.txtCodCosto.DecimalPlaces = 0
        Me.txtCodCosto.DecimalSign = ","
        Me.txtCodCosto.ErrorBeep = False
        Me.txtCodCosto.Flash = False
        Me.txtCodCosto.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtCodCosto.IsTextToBeSelected = False
        Me.txtCodCosto.Location = New System.Drawing.Point(268, 20)
        Me.txtCodCosto.MaxLength = 50
        Me.txtCodCosto.MaxNumber = 0
        Me.txtCodCosto.MinNumber = 0
        Me.txtCodCosto.mrAlignment = 0
        Me.txtCodCosto.mrAppearance = 0
        Me.txtCodCosto.mrBorderStyle = 2
        Me.txtCodCosto.mrTextType = 0
        Me.txtCodCosto.Name = "txtCodCosto"
        Me.txtCodCosto.NegativeAllowed = False
        Me.txtCodCosto.Range = False
        Me.txtCodCosto.RangeMax = 0
        Me.txtCodCosto.RangeMin = 0
        Me.txtCodCosto.ShortcutsEnabled = False
        Me.txtCodCosto.Size = New System.Drawing.Size(57, 20)
        Me.txtCodCosto.TabIndex = 9
        Me.txtCodCosto.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtCodCosto.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtCodCosto.WhatType = 0
        '
        'txtDeskCosto
        '
        Me.txtDeskCosto.AllowNegative = False
        Me.txtDeskCosto.AutoTab = False
        Me.txtDeskCosto.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCosto.BP = False
        Me.txtDeskCosto.CMcopy = "Copia"
        Me.txtDeskCosto.CMcut = "Taglia"
        Me.txtDeskCosto.CMdel = "Cancella"
        Me.txtDeskCosto.CMpaste = "Incolla"
        Me.txtDeskCosto.CtlEnabled = True
        Me.txtDeskCosto.DecimalPlaces = 0
        Me.txtDeskCosto.DecimalSign = ","
        Me.txtDeskCosto.ErrorBeep = False
        Me.txtDeskCosto.Flash = False
        Me.txtDeskCosto.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtDeskCosto.IsTextToBeSelected = False
        Me.txtDeskCosto.Location = New System.Drawing.Point(324, 20)
        Me.txtDeskCosto.MaxLength = 50
        Me.txtDeskCosto.MaxNumber = 0
        Me.txtDeskCosto.MinNumber = 0
        Me.txtDeskCosto.mrAlignment = 0
        Me.txtDeskCosto.mrAppearance = 0
        Me.txtDeskCosto.mrBorderStyle = 2
        Me.txtDeskCosto.mrTextType = 0
        Me.txtDeskCosto.Name = "txtDeskCosto"
        Me.txtDeskCosto.NegativeAllowed = False
        Me.txtDeskCosto.Range = False
        Me.txtDeskCosto.RangeMax = 0
        Me.txtDeskCosto.RangeMin = 0
        Me.txtDeskCosto.ShortcutsEnabled = False
        Me.txtDeskCosto.Size = New System.Drawing.Size(185, 20)
        Me.txtDeskCosto.TabIndex = 18
        Me.txtDeskCosto.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtDeskCosto.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtDeskCosto.WhatType = 0
        '
        'txtaliquota
        '
        Me.txtaliquota.AllowNegative = False
        Me.txtaliquota.AutoTab = False
        Me.txtaliquota.BorderColor = System.Drawing.Color.Black
        Me.txtaliquota.BP = False
        Me.txtaliquota.CMcopy = "Copia"
        Me.txtaliquota.CMcut = "Taglia"
        Me.txtaliquota.CMdel = "Cancella"
        Me.txtaliquota.CMpaste = "Incolla"
        Me.txtaliquota.CtlEnabled = True
        Me.txtaliquota.DecimalPlaces = 0
        Me.txtaliquota.DecimalSign = ","
        Me.txtaliquota.ErrorBeep = False
        Me.txtaliquota.Flash = False
        Me.txtaliquota.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtaliquota.IsTextToBeSelected = False
        Me.txtaliquota.Location = New System.Drawing.Point(64, 17)
        Me.txtaliquota.MaxLength = 50
        Me.txtaliquota.MaxNumber = 0
        Me.txtaliquota.MinNumber = 0
        Me.txtaliquota.mrAlignment = 0
        Me.txtaliquota.mrAppearance = 0
        Me.txtaliquota.mrBorderStyle = 2
        Me.txtaliquota.mrTextType = 0
        Me.txtaliquota.Name = "txtaliquota"
        Me.txtaliquota.NegativeAllowed = False
        Me.txtaliquota.Range = False
        Me.txtaliquota.RangeMax = 0
        Me.txtaliquota.RangeMin = 0
        Me.txtaliquota.ShortcutsEnabled = False
        Me.txtaliquota.Size = New System.Drawing.Size(49, 20)
        Me.txtaliquota.TabIndex = 6
        Me.txtaliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtaliquota.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtaliquota.WhatType = 0
        '
        'txtCodConta
        '
        Me.txtCodConta.AllowNegative = False
        Me.txtCodConta.AutoTab = False
        Me.txtCodConta.BorderColor = System.Drawing.Color.Black
        Me.txtCodConta.BP = False
        Me.txtCodConta.CMcopy = "Copia"
        Me.txtCodConta.CMcut = "Taglia"
        Me.txtCodConta.CMdel = "Cancella"
        Me.txtCodConta.CMpaste = "Incolla"
        Me.txtCodConta.CtlEnabled = True
        Me.txtCodConta.DecimalPlaces = 0
        Me.txtCodConta.DecimalSign = ","
        Me.txtCodConta.ErrorBeep = False
        Me.txtCodConta.Flash = False
        Me.txtCodConta.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtCodConta.IsTextToBeSelected = False
        Me.txtCodConta.Location = New System.Drawing.Point(268, 52)
        Me.txtCodConta.MaxLength = 50
        Me.txtCodConta.MaxNumber = 0
        Me.txtCodConta.MinNumber = 0
        Me.txtCodConta.mrAlignment = 0
        Me.txtCodConta.mrAppearance = 0
        Me.txtCodConta.mrBorderStyle = 2
        Me.txtCodConta.mrTextType = 0
        Me.txtCodConta.Name = "txtCodConta"
        Me.txtCodConta.NegativeAllowed = False
        Me.txtCodConta.Range = False
        Me.txtCodConta.RangeMax = 0
        Me.txtCodConta.RangeMin = 0
        Me.txtCodConta.ShortcutsEnabled = False
        Me.txtCodConta.Size = New System.Drawing.Size(57, 20)
        Me.txtCodConta.TabIndex = 10
        Me.txtCodConta.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtCodConta.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtCodConta.WhatType = 0
        '
        'txtDeskConta
        '
        Me.txtDeskConta.AllowNegative = False
        Me.txtDeskConta.AutoTab = False
        Me.txtDeskConta.BorderColor = System.Drawing.Color.Black
        Me.txtDeskConta.BP = False
        Me.txtDeskConta.CMcopy = "Copia"
        Me.txtDeskConta.CMcut = "Taglia"
        Me.txtDeskConta.CMdel = "Cancella"
        Me.txtDeskConta.CMpaste = "Incolla"
        Me.txtDeskConta.CtlEnabled = True
        Me.txtDeskConta.DecimalPlaces = 0
        Me.txtDeskConta.DecimalSign = ","
        Me.txtDeskConta.ErrorBeep = False
        Me.txtDeskConta.Flash = False
        Me.txtDeskConta.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtDeskConta.IsTextToBeSelected = False
        Me.txtDeskConta.Location = New System.Drawing.Point(324, 52)
        Me.txtDeskConta.MaxLength = 50
        Me.txtDeskConta.MaxNumber = 0
        Me.txtDeskConta.MinNumber = 0
        Me.txtDeskConta.mrAlignment = 0
        Me.txtDeskConta.mrAppearance = 0
        Me.txtDeskConta.mrBorderStyle = 2
        Me.txtDeskConta.mrTextType = 0
        Me.txtDeskConta.Name = "txtDeskConta"
        Me.txtDeskConta.NegativeAllowed = False
        Me.txtDeskConta.Range = False
        Me.txtDeskConta.RangeMax = 0
        Me.txtDeskConta.RangeMin = 0
        Me.txtDeskConta.ShortcutsEnabled = False
        Me.txtDeskConta.Size = New System.Drawing.Size(185, 20)
        Me.txtDeskConta.TabIndex = 22
        Me.txtDeskConta.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtDeskConta.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtDeskConta.WhatType = 0
        '
        'txtColli
        '
        Me.txtColli.AllowNegative = False
        Me.txtColli.AutoTab = False
        Me.txtColli.BorderColor = System.Drawing.Color.Black
        Me.txtColli.BP = False
        Me.txtColli.CMcopy = "Copia"
        Me.txtColli.CMcut = "Taglia"
        Me.txtColli.CMdel = "Cancella"
        Me.txtColli.CMpaste = "Incolla"
        Me.txtColli.CtlEnabled = True
        Me.txtColli.DecimalPlaces = 0
        Me.txtColli.DecimalSign = ","
        Me.txtColli.ErrorBeep = False
        Me.txtColli.Flash = False
        Me.txtColli.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtColli.IsTextToBeSelected = False
        Me.txtColli.Location = New System.Drawing.Point(148, 48)
        Me.txtColli.MaxLength = 50
        Me.txtColli.MaxNumber = 0
        Me.txtColli.MinNumber = 0
        Me.txtColli.mrAlignment = 0
        Me.txtColli.mrAppearance = 0
        Me.txtColli.mrBorderStyle = 2
        Me.txtColli.mrTextType = 0
        Me.txtColli.Name = "txtColli"
        Me.txtColli.NegativeAllowed = False
        Me.txtColli.Range = False
        Me.txtColli.RangeMax = 0
        Me.txtColli.RangeMin = 0
        Me.txtColli.ShortcutsEnabled = False
        Me.txtColli.Size = New System.Drawing.Size(41, 20)
        Me.txtColli.TabIndex = 8
        Me.txtColli.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtColli.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtColli.WhatType = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(104, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(41, 17)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Colli"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(197, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(69, 26)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Unit. di misura"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(5, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(57, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Conto"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Conto"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(204, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(63, 26)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Costo"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkTutto
        '
        Me.chkTutto.BackColor = System.Drawing.Color.Transparent
        Me.chkTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTutto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTutto.Location = New System.Drawing.Point(400, 83)
        Me.chkTutto.Name = "chkTutto"
        Me.chkTutto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTutto.Size = New System.Drawing.Size(153, 17)
        Me.chkTutto.TabIndex = 15
        Me.chkTutto.Text = "Visualizza solo assegnati"
        Me.chkTutto.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdOk)
        Me.Frame2.Controls.Add(Me.cmbGruppo)
        Me.Frame2.Controls.Add(Me.txtFiltro)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.lblConto)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(377, 81)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Ricerca Conto"
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGruppo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(64, 21)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(161, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 3
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowNegative = False
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = "Copia"
        Me.txtFiltro.CMcut = "Taglia"
        Me.txtFiltro.CMdel = "Cancella"
        Me.txtFiltro.CMpaste = "Incolla"
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = ","
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.TypeString
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(240, 24)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = 0
        Me.txtFiltro.MinNumber = 0
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0
        Me.txtFiltro.RangeMin = 0
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.Size = New System.Drawing.Size(129, 20)
        Me.txtFiltro.TabIndex = 4
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Blu
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtFiltro.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(240, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(129, 17)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Filtro"
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(5, 23)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(57, 17)
        Me.lblConto.TabIndex = 12
        Me.lblConto.Text = "Gruppo"
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(217, 29)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Seleziona un conto  (oppure digitare parte del nome) e premere il pulsante 'Cerc" & _
            "a'"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DecimalSeparator = ","
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(9, 104)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(991, 457)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1022, 22)
        Me.StatusBar1.TabIndex = 1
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
        Me._StatusBar1_Panel1.Text = "Fatt. di costo:"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(911, 22)
        Me._StatusBar1_Panel2.Spring = True
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(486, 17)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(401, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Selezionare il record corrente e poi il pulsante Registra"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CostAccountForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1022, 586)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.chkOneLine)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.chkTutto)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CostAccountForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Assegnamento conti costo e ricavo"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
