Namespace AccountSelection2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountSelectionForm
	Inherits System.Windows.Forms.Form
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
	Public ToolTips As System.Windows.Forms.ToolTip
	Public WithEvents cmdSelNumerico As System.Windows.Forms.Button
	Public WithEvents chkSelAll As System.Windows.Forms.CheckBox
	Public WithEvents txtCod2 As mrTextbox.mrTextbox
	Public WithEvents txtCod1 As mrTextbox.mrTextbox
	Public WithEvents labelSelezione As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents FrameSelezione As System.Windows.Forms.GroupBox
	Public WithEvents chkFornitori As System.Windows.Forms.CheckBox
	Public WithEvents cmdMastro As System.Windows.Forms.Button
	Public WithEvents comboMastro As System.Windows.Forms.ComboBox
	Public WithEvents cmdFiltro As System.Windows.Forms.Button
	Public WithEvents txtFiltro As mrTextbox.mrTextbox
	Public WithEvents txtFiltroPIVA As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents frameRicerca As System.Windows.Forms.GroupBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdSalva As System.Windows.Forms.Button
	Public WithEvents chkSoloSelezionati As System.Windows.Forms.CheckBox
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
	Public WithEvents labelSelezionati As System.Windows.Forms.Label
	Public WithEvents lblConto As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountSelectionForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSelNumerico = New System.Windows.Forms.Button()
        Me.cmdMastro = New System.Windows.Forms.Button()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.FrameSelezione = New System.Windows.Forms.GroupBox()
        Me.chkSelAll = New System.Windows.Forms.CheckBox()
        Me.txtCod2 = New mrTextbox.mrTextbox()
        Me.txtCod1 = New mrTextbox.mrTextbox()
        Me.labelSelezione = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.frameRicerca = New System.Windows.Forms.GroupBox()
        Me.chkFornitori = New System.Windows.Forms.CheckBox()
        Me.comboMastro = New System.Windows.Forms.ComboBox()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.txtFiltroPIVA = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdSalva = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.chkSoloSelezionati = New System.Windows.Forms.CheckBox()
        Me.cmbGruppo = New System.Windows.Forms.ComboBox()
        Me.labelSelezionati = New System.Windows.Forms.Label()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelProgressBar = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LabelProgressTop = New System.Windows.Forms.Label()
        Me.FrameSelezione.SuspendLayout()
        Me.frameRicerca.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.PanelProgressBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSelNumerico
        '
        Me.cmdSelNumerico.BackColor = System.Drawing.Color.White
        Me.cmdSelNumerico.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelNumerico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelNumerico.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelNumerico.Image = CType(resources.GetObject("cmdSelNumerico.Image"), System.Drawing.Image)
        Me.cmdSelNumerico.Location = New System.Drawing.Point(136, 28)
        Me.cmdSelNumerico.Name = "cmdSelNumerico"
        Me.cmdSelNumerico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelNumerico.Size = New System.Drawing.Size(28, 27)
        Me.cmdSelNumerico.TabIndex = 24
        Me.cmdSelNumerico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTips.SetToolTip(Me.cmdSelNumerico, "Seleziona per numerico")
        Me.cmdSelNumerico.UseVisualStyleBackColor = False
        '
        'cmdMastro
        '
        Me.cmdMastro.BackColor = System.Drawing.Color.White
        Me.cmdMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMastro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMastro.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMastro.Image = CType(resources.GetObject("cmdMastro.Image"), System.Drawing.Image)
        Me.cmdMastro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMastro.Location = New System.Drawing.Point(384, 10)
        Me.cmdMastro.Name = "cmdMastro"
        Me.cmdMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMastro.Size = New System.Drawing.Size(72, 43)
        Me.cmdMastro.TabIndex = 14
        Me.cmdMastro.Text = "Mastro"
        Me.cmdMastro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdMastro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTips.SetToolTip(Me.cmdMastro, "Cerca e posiziona mastro")
        Me.cmdMastro.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(296, 81)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(36, 27)
        Me.cmdFiltro.TabIndex = 12
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTips.SetToolTip(Me.cmdFiltro, "Cerca e posiziona")
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(181, 20)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(75, 37)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTips.SetToolTip(Me.cmdOk, "Esci dal prima nota")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'FrameSelezione
        '
        Me.FrameSelezione.BackColor = System.Drawing.Color.Transparent
        Me.FrameSelezione.Controls.Add(Me.cmdSelNumerico)
        Me.FrameSelezione.Controls.Add(Me.chkSelAll)
        Me.FrameSelezione.Controls.Add(Me.txtCod2)
        Me.FrameSelezione.Controls.Add(Me.txtCod1)
        Me.FrameSelezione.Controls.Add(Me.labelSelezione)
        Me.FrameSelezione.Controls.Add(Me.Label4)
        Me.FrameSelezione.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSelezione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSelezione.Location = New System.Drawing.Point(738, 0)
        Me.FrameSelezione.Name = "FrameSelezione"
        Me.FrameSelezione.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSelezione.Size = New System.Drawing.Size(169, 113)
        Me.FrameSelezione.TabIndex = 19
        Me.FrameSelezione.TabStop = False
        Me.FrameSelezione.Text = "Selezione numerica"
        '
        'chkSelAll
        '
        Me.chkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelAll.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSelAll.Location = New System.Drawing.Point(8, 80)
        Me.chkSelAll.Name = "chkSelAll"
        Me.chkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelAll.Size = New System.Drawing.Size(145, 29)
        Me.chkSelAll.TabIndex = 20
        Me.chkSelAll.Text = "Seleziona tutto"
        Me.chkSelAll.UseVisualStyleBackColor = False
        '
        'txtCod2
        '
        Me.txtCod2.AllowNegative = False
        Me.txtCod2.AutoTab = False
        Me.txtCod2.BorderColor = System.Drawing.Color.Black
        Me.txtCod2.BP = False
        Me.txtCod2.CMcopy = "Copia"
        Me.txtCod2.CMcut = "Taglia"
        Me.txtCod2.CMdel = "Cancella"
        Me.txtCod2.CMpaste = "Incolla"
        Me.txtCod2.CtlEnabled = True
        Me.txtCod2.DecimalPlaces = 0
        Me.txtCod2.DecimalSign = ","
        Me.txtCod2.ErrorBeep = False
        Me.txtCod2.Flash = False
        Me.txtCod2.InputType = mrTextbox.mrTextbox._IType.iString
        Me.txtCod2.IsTextToBeSelected = False
        Me.txtCod2.Location = New System.Drawing.Point(72, 35)
        Me.txtCod2.MaxLength = 50
        Me.txtCod2.MaxNumber = 0
        Me.txtCod2.MinNumber = 0
        Me.txtCod2.mrAlignment = 0
        Me.txtCod2.mrAppearance = 0
        Me.txtCod2.mrBorderStyle = 2
        Me.txtCod2.mrTextType = 0
        Me.txtCod2.Name = "txtCod2"
        Me.txtCod2.NegativeAllowed = False
        Me.txtCod2.NumericEmptyIsNotZero = False
        Me.txtCod2.Range = False
        Me.txtCod2.RangeMax = 0.0R
        Me.txtCod2.RangeMin = 0.0R
        Me.txtCod2.ShortcutsEnabled = False
        Me.txtCod2.Size = New System.Drawing.Size(57, 20)
        Me.txtCod2.TabIndex = 22
        Me.txtCod2.TriangleColor = mrTextbox.mrTextbox._TriColor.Cyan
        Me.txtCod2.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.txtCod2.ValidCharaters = ""
        Me.txtCod2.WhatType = mrTextbox.mrTextbox._WType.fString
        '
        'txtCod1
        '
        Me.txtCod1.AllowNegative = False
        Me.txtCod1.AutoTab = False
        Me.txtCod1.BorderColor = System.Drawing.Color.Black
        Me.txtCod1.BP = False
        Me.txtCod1.CMcopy = "Copia"
        Me.txtCod1.CMcut = "Taglia"
        Me.txtCod1.CMdel = "Cancella"
        Me.txtCod1.CMpaste = "Incolla"
        Me.txtCod1.CtlEnabled = True
        Me.txtCod1.DecimalPlaces = 0
        Me.txtCod1.DecimalSign = ","
        Me.txtCod1.ErrorBeep = False
        Me.txtCod1.Flash = False
        Me.txtCod1.InputType = mrTextbox.mrTextbox._IType.iString
        Me.txtCod1.IsTextToBeSelected = False
        Me.txtCod1.Location = New System.Drawing.Point(8, 35)
        Me.txtCod1.MaxLength = 50
        Me.txtCod1.MaxNumber = 0
        Me.txtCod1.MinNumber = 0
        Me.txtCod1.mrAlignment = 0
        Me.txtCod1.mrAppearance = 0
        Me.txtCod1.mrBorderStyle = 2
        Me.txtCod1.mrTextType = 0
        Me.txtCod1.Name = "txtCod1"
        Me.txtCod1.NegativeAllowed = False
        Me.txtCod1.NumericEmptyIsNotZero = False
        Me.txtCod1.Range = False
        Me.txtCod1.RangeMax = 0.0R
        Me.txtCod1.RangeMin = 0.0R
        Me.txtCod1.ShortcutsEnabled = False
        Me.txtCod1.Size = New System.Drawing.Size(57, 20)
        Me.txtCod1.TabIndex = 21
        Me.txtCod1.TriangleColor = mrTextbox.mrTextbox._TriColor.Cyan
        Me.txtCod1.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.txtCod1.ValidCharaters = ""
        Me.txtCod1.WhatType = mrTextbox.mrTextbox._WType.fString
        '
        'labelSelezione
        '
        Me.labelSelezione.BackColor = System.Drawing.Color.Transparent
        Me.labelSelezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelSelezione.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSelezione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelSelezione.Location = New System.Drawing.Point(8, 59)
        Me.labelSelezione.Name = "labelSelezione"
        Me.labelSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelSelezione.Size = New System.Drawing.Size(145, 17)
        Me.labelSelezione.TabIndex = 26
        Me.labelSelezione.Text = "N. Clienti selezionati"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(121, 17)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Selezione numerica"
        '
        'frameRicerca
        '
        Me.frameRicerca.BackColor = System.Drawing.Color.Transparent
        Me.frameRicerca.Controls.Add(Me.chkFornitori)
        Me.frameRicerca.Controls.Add(Me.cmdMastro)
        Me.frameRicerca.Controls.Add(Me.comboMastro)
        Me.frameRicerca.Controls.Add(Me.cmdFiltro)
        Me.frameRicerca.Controls.Add(Me.txtFiltro)
        Me.frameRicerca.Controls.Add(Me.txtFiltroPIVA)
        Me.frameRicerca.Controls.Add(Me.Label3)
        Me.frameRicerca.Controls.Add(Me.Label2)
        Me.frameRicerca.Controls.Add(Me.Label6)
        Me.frameRicerca.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameRicerca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameRicerca.Location = New System.Drawing.Point(0, 0)
        Me.frameRicerca.Name = "frameRicerca"
        Me.frameRicerca.Padding = New System.Windows.Forms.Padding(0)
        Me.frameRicerca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRicerca.Size = New System.Drawing.Size(463, 113)
        Me.frameRicerca.TabIndex = 9
        Me.frameRicerca.TabStop = False
        Me.frameRicerca.Text = "Ricerca clienti"
        '
        'chkFornitori
        '
        Me.chkFornitori.BackColor = System.Drawing.Color.Transparent
        Me.chkFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFornitori.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFornitori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFornitori.Location = New System.Drawing.Point(8, 54)
        Me.chkFornitori.Name = "chkFornitori"
        Me.chkFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFornitori.Size = New System.Drawing.Size(185, 17)
        Me.chkFornitori.TabIndex = 18
        Me.chkFornitori.Text = "Visu. solo i fornitori"
        Me.chkFornitori.UseVisualStyleBackColor = False
        Me.chkFornitori.Visible = False
        '
        'comboMastro
        '
        Me.comboMastro.BackColor = System.Drawing.Color.White
        Me.comboMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboMastro.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMastro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboMastro.Location = New System.Drawing.Point(8, 32)
        Me.comboMastro.Name = "comboMastro"
        Me.comboMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboMastro.Size = New System.Drawing.Size(369, 21)
        Me.comboMastro.TabIndex = 13
        Me.comboMastro.TabStop = False
        Me.comboMastro.Text = " "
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
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.iString
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(22, 88)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = 0
        Me.txtFiltro.MinNumber = 0
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0.0R
        Me.txtFiltro.RangeMin = 0.0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.Size = New System.Drawing.Size(147, 20)
        Me.txtFiltro.TabIndex = 10
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Cyan
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.WhatType = mrTextbox.mrTextbox._WType.fString
        '
        'txtFiltroPIVA
        '
        Me.txtFiltroPIVA.AllowNegative = False
        Me.txtFiltroPIVA.AutoTab = False
        Me.txtFiltroPIVA.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroPIVA.BP = False
        Me.txtFiltroPIVA.CMcopy = "Copia"
        Me.txtFiltroPIVA.CMcut = "Taglia"
        Me.txtFiltroPIVA.CMdel = "Cancella"
        Me.txtFiltroPIVA.CMpaste = "Incolla"
        Me.txtFiltroPIVA.CtlEnabled = True
        Me.txtFiltroPIVA.DecimalPlaces = 0
        Me.txtFiltroPIVA.DecimalSign = ","
        Me.txtFiltroPIVA.ErrorBeep = False
        Me.txtFiltroPIVA.Flash = False
        Me.txtFiltroPIVA.InputType = mrTextbox.mrTextbox._IType.iString
        Me.txtFiltroPIVA.IsTextToBeSelected = False
        Me.txtFiltroPIVA.Location = New System.Drawing.Point(184, 88)
        Me.txtFiltroPIVA.MaxLength = 50
        Me.txtFiltroPIVA.MaxNumber = 0
        Me.txtFiltroPIVA.MinNumber = 0
        Me.txtFiltroPIVA.mrAlignment = 0
        Me.txtFiltroPIVA.mrAppearance = 0
        Me.txtFiltroPIVA.mrBorderStyle = 2
        Me.txtFiltroPIVA.mrTextType = 0
        Me.txtFiltroPIVA.Name = "txtFiltroPIVA"
        Me.txtFiltroPIVA.NegativeAllowed = False
        Me.txtFiltroPIVA.NumericEmptyIsNotZero = False
        Me.txtFiltroPIVA.Range = False
        Me.txtFiltroPIVA.RangeMax = 0.0R
        Me.txtFiltroPIVA.RangeMin = 0.0R
        Me.txtFiltroPIVA.ShortcutsEnabled = False
        Me.txtFiltroPIVA.Size = New System.Drawing.Size(105, 20)
        Me.txtFiltroPIVA.TabIndex = 11
        Me.txtFiltroPIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Cyan
        Me.txtFiltroPIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom
        Me.txtFiltroPIVA.ValidCharaters = ""
        Me.txtFiltroPIVA.WhatType = mrTextbox.mrTextbox._WType.fString
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(184, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(105, 17)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Partita IVA"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(193, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Selezionare un mastro dall'elenco"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(22, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(145, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Inserisci ricerca"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(911, 20)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(89, 35)
        Me.cmdExit.TabIndex = 8
        Me.cmdExit.Text = "Uscita"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdSalva
        '
        Me.cmdSalva.BackColor = System.Drawing.Color.White
        Me.cmdSalva.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalva.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSalva.Location = New System.Drawing.Point(911, 74)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSalva.Size = New System.Drawing.Size(89, 34)
        Me.cmdSalva.TabIndex = 7
        Me.cmdSalva.Text = "Salva"
        Me.cmdSalva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSalva.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.chkSoloSelezionati)
        Me.Frame2.Controls.Add(Me.cmdOk)
        Me.Frame2.Controls.Add(Me.cmbGruppo)
        Me.Frame2.Controls.Add(Me.labelSelezionati)
        Me.Frame2.Controls.Add(Me.lblConto)
        Me.Frame2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(471, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(260, 113)
        Me.Frame2.TabIndex = 3
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Gruppi di appartenenza"
        '
        'chkSoloSelezionati
        '
        Me.chkSoloSelezionati.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloSelezionati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloSelezionati.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloSelezionati.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSoloSelezionati.Location = New System.Drawing.Point(8, 65)
        Me.chkSoloSelezionati.Name = "chkSoloSelezionati"
        Me.chkSoloSelezionati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloSelezionati.Size = New System.Drawing.Size(169, 17)
        Me.chkSoloSelezionati.TabIndex = 27
        Me.chkSoloSelezionati.Text = "Visualizza solo selezionati"
        Me.chkSoloSelezionati.UseVisualStyleBackColor = False
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGruppo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(8, 36)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(169, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 4
        '
        'labelSelezionati
        '
        Me.labelSelezionati.BackColor = System.Drawing.Color.Transparent
        Me.labelSelezionati.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelSelezionati.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSelezionati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelSelezionati.Location = New System.Drawing.Point(16, 88)
        Me.labelSelezionati.Name = "labelSelezionati"
        Me.labelSelezionati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelSelezionati.Size = New System.Drawing.Size(161, 17)
        Me.labelSelezionati.TabIndex = 25
        Me.labelSelezionati.Text = "N. Clienti selezionati"
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(8, 21)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(169, 13)
        Me.lblConto.TabIndex = 6
        Me.lblConto.Text = "Label5"
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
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
        Me.FlexConti.Location = New System.Drawing.Point(0, 120)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(997, 377)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 526)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel1.Text = "F1: Stampa"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(130, 22)
        Me._StatusBar1_Panel2.Text = "Alt+P: Seleziona conti"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(104, 22)
        Me._StatusBar1_Panel3.Text = "Invio su Importo"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(132, 22)
        Me._StatusBar1_Panel4.Text = "Esc: Esci senza salvare "
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.Text = "F7 filtro visu"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 504)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(868, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Trascinare una colonna nell'intestazione per raggruppare"
        '
        'PanelProgressBar
        '
        Me.PanelProgressBar.Controls.Add(Me.ProgressBar1)
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressTop)
        Me.PanelProgressBar.Location = New System.Drawing.Point(77, 229)
        Me.PanelProgressBar.Name = "PanelProgressBar"
        Me.PanelProgressBar.Size = New System.Drawing.Size(850, 91)
        Me.PanelProgressBar.TabIndex = 20
        Me.PanelProgressBar.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.BackColor = System.Drawing.Color.LightSlateGray
        Me.ProgressBar1.Location = New System.Drawing.Point(23, 42)
        Me.ProgressBar1.MarqueeAnimationSpeed = 60
        Me.ProgressBar1.Minimum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(809, 22)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 17
        Me.ProgressBar1.Value = 30
        '
        'LabelProgressTop
        '
        Me.LabelProgressTop.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelProgressTop.AutoSize = True
        Me.LabelProgressTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgressTop.ForeColor = System.Drawing.Color.Black
        Me.LabelProgressTop.Location = New System.Drawing.Point(21, 19)
        Me.LabelProgressTop.Name = "LabelProgressTop"
        Me.LabelProgressTop.Size = New System.Drawing.Size(146, 16)
        Me.LabelProgressTop.TabIndex = 18
        Me.LabelProgressTop.Text = "Caricamento lista clienti:"
        '
        'AccountSelectionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 548)
        Me.Controls.Add(Me.PanelProgressBar)
        Me.Controls.Add(Me.FrameSelezione)
        Me.Controls.Add(Me.frameRicerca)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSalva)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prima nota per selezione di mastro"
        Me.FrameSelezione.ResumeLayout(False)
        Me.FrameSelezione.PerformLayout()
        Me.frameRicerca.ResumeLayout(False)
        Me.frameRicerca.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.PanelProgressBar.ResumeLayout(False)
        Me.PanelProgressBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelProgressBar As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelProgressTop As System.Windows.Forms.Label
#End Region
End Class
End Namespace
