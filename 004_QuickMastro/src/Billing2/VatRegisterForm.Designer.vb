Imports Resources2

Namespace Billing2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents OptFornitori As System.Windows.Forms.RadioButton
    Public WithEvents OptCliente As System.Windows.Forms.RadioButton
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents mskImporto1 As mrTextbox.mrTextbox
    Public WithEvents mskImporto2 As mrTextbox.mrTextbox
    Public WithEvents txtFiltroTesto As mrTextbox.mrTextbox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents FrameConferma As System.Windows.Forms.GroupBox
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents chkNoFAE As CheckBox
    Public WithEvents btnConfermaSelezione As Button
    Public WithEvents myProgressBar As ProgressBar
    Public WithEvents labeltop As Label
    Public WithEvents labelfondo As Label
    Friend WithEvents chkSelAll As CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.chkNoFAE = New System.Windows.Forms.CheckBox()
        Me.OptFornitori = New System.Windows.Forms.RadioButton()
        Me.OptCliente = New System.Windows.Forms.RadioButton()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.mskImporto1 = New mrTextbox.mrTextbox()
        Me.mskImporto2 = New mrTextbox.mrTextbox()
        Me.txtFiltroTesto = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FrameConferma = New System.Windows.Forms.GroupBox()
        Me.chkSelAll = New System.Windows.Forms.CheckBox()
        Me.btnConfermaSelezione = New System.Windows.Forms.Button()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me.myProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.StatusBar1.SuspendLayout()
        Me.FrameFiltro.SuspendLayout()
        Me.FrameConferma.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject(StringTable.GetString2(123754)), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(632, 46)
        Me.cmdOk.Name = StringTable.GetString2(47576)
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(55, 30)
        Me.cmdOk.TabIndex = 7
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.cmdOk, StringTable.GetString2(199146))
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject(StringTable.GetString2(63306)), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(10, 19)
        Me.cmdAnnulla.Name = StringTable.GetString2(63342)
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(73, 33)
        Me.cmdAnnulla.TabIndex = 21
        Me.cmdAnnulla.Text = StringTable.GetString2(18176)
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HintToolTip.SetToolTip(Me.cmdAnnulla, StringTable.GetString2(39746))
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 512)
        Me.StatusBar1.Name = StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 10
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = StringTable.GetString2(129266)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.chkNoFAE)
        Me.FrameFiltro.Controls.Add(Me.OptFornitori)
        Me.FrameFiltro.Controls.Add(Me.OptCliente)
        Me.FrameFiltro.Controls.Add(Me.cmdOk)
        Me.FrameFiltro.Controls.Add(Me.txtCliente)
        Me.FrameFiltro.Controls.Add(Me.mskData2)
        Me.FrameFiltro.Controls.Add(Me.mskData1)
        Me.FrameFiltro.Controls.Add(Me.mskImporto1)
        Me.FrameFiltro.Controls.Add(Me.mskImporto2)
        Me.FrameFiltro.Controls.Add(Me.txtFiltroTesto)
        Me.FrameFiltro.Controls.Add(Me.Label7)
        Me.FrameFiltro.Controls.Add(Me.Label9)
        Me.FrameFiltro.Controls.Add(Me.Label5)
        Me.FrameFiltro.Controls.Add(Me.Label6)
        Me.FrameFiltro.Controls.Add(Me.Label4)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.Controls.Add(Me.Label2)
        Me.FrameFiltro.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFiltro.ForeColor = System.Drawing.Color.Black
        Me.FrameFiltro.Location = New System.Drawing.Point(290, -1)
        Me.FrameFiltro.Name = StringTable.GetString2(183878)
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(700, 81)
        Me.FrameFiltro.TabIndex = 13
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = StringTable.GetString2(185478)
        '
        'chkNoFAE
        '
        Me.chkNoFAE.AutoSize = True
        Me.chkNoFAE.Checked = True
        Me.chkNoFAE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoFAE.Location = New System.Drawing.Point(431, 52)
        Me.chkNoFAE.Name = StringTable.GetString2(622128)
        Me.chkNoFAE.Size = New System.Drawing.Size(119, 17)
        Me.chkNoFAE.TabIndex = 21
        Me.chkNoFAE.Text = StringTable.GetString2(622148)
        Me.chkNoFAE.UseVisualStyleBackColor = True
        '
        'OptFornitori
        '
        Me.OptFornitori.BackColor = System.Drawing.Color.Transparent
        Me.OptFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptFornitori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptFornitori.Location = New System.Drawing.Point(8, 36)
        Me.OptFornitori.Name = StringTable.GetString2(558926)
        Me.OptFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptFornitori.Size = New System.Drawing.Size(81, 17)
        Me.OptFornitori.TabIndex = 8
        Me.OptFornitori.TabStop = True
        Me.OptFornitori.Text = StringTable.GetString2(270986)
        Me.OptFornitori.UseVisualStyleBackColor = False
        '
        'OptCliente
        '
        Me.OptCliente.BackColor = System.Drawing.Color.Transparent
        Me.OptCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptCliente.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptCliente.Location = New System.Drawing.Point(8, 16)
        Me.OptCliente.Name = StringTable.GetString2(622188)
        Me.OptCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptCliente.Size = New System.Drawing.Size(81, 17)
        Me.OptCliente.TabIndex = 2
        Me.OptCliente.TabStop = True
        Me.OptCliente.Text = StringTable.GetString2(271040)
        Me.OptCliente.UseVisualStyleBackColor = False
        '
        'txtCliente
        '
        Me.txtCliente.AllowEmptyDateTextValue = False
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = StringTable.GetString2(17820)
        Me.txtCliente.CMcut = StringTable.GetString2(17832)
        Me.txtCliente.CMdel = StringTable.GetString2(17842)
        Me.txtCliente.CMpaste = StringTable.GetString2(17852)
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = StringTable.GetString2(584)
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(96, 24)
        Me.txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = 0L
        Me.txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MinNumber = 0L
        Me.txtCliente.mrAlignment = 0
        Me.txtCliente.mrAppearance = 0
        Me.txtCliente.mrBorderStyle = 2
        Me.txtCliente.mrTextType = 0
        Me.txtCliente.Name = StringTable.GetString2(27152)
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0R
        Me.txtCliente.RangeMin = 0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.ShowCalendar = False
        Me.txtCliente.Size = New System.Drawing.Size(65, 21)
        Me.txtCliente.TabIndex = 0
        Me.txtCliente.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCliente.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.Value = New Date(2024, 7, 9, 17, 39, 46, 617)
        Me.txtCliente.WhatType = 0
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = StringTable.GetString2(17820)
        Me.mskData2.CMcut = StringTable.GetString2(17832)
        Me.mskData2.CMdel = StringTable.GetString2(17842)
        Me.mskData2.CMpaste = StringTable.GetString2(17852)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = StringTable.GetString2(584)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font(StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData2.IsTextToBeSelected = True
        Me.mskData2.Location = New System.Drawing.Point(322, 46)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0L
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = 0L
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(98, 22)
        Me.mskData2.TabIndex = 6
        Me.mskData2.Text = StringTable.GetString2(199790)
        Me.mskData2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 1, 12, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = StringTable.GetString2(17820)
        Me.mskData1.CMcut = StringTable.GetString2(17832)
        Me.mskData1.CMdel = StringTable.GetString2(17842)
        Me.mskData1.CMpaste = StringTable.GetString2(17852)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = StringTable.GetString2(584)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font(StringTable.GetString2(14926), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData1.IsTextToBeSelected = True
        Me.mskData1.Location = New System.Drawing.Point(322, 24)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0L
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0L
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(98, 22)
        Me.mskData1.TabIndex = 5
        Me.mskData1.Text = StringTable.GetString2(199790)
        Me.mskData1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 1, 12, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'mskImporto1
        '
        Me.mskImporto1.AllowEmptyDateTextValue = False
        Me.mskImporto1.AllowNegative = False
        Me.mskImporto1.AutoTab = False
        Me.mskImporto1.BorderColor = System.Drawing.Color.Black
        Me.mskImporto1.BP = False
        Me.mskImporto1.CMcopy = StringTable.GetString2(17820)
        Me.mskImporto1.CMcut = StringTable.GetString2(17832)
        Me.mskImporto1.CMdel = StringTable.GetString2(17842)
        Me.mskImporto1.CMpaste = StringTable.GetString2(17852)
        Me.mskImporto1.CtlEnabled = True
        Me.mskImporto1.DecimalPlaces = 0
        Me.mskImporto1.DecimalSign = StringTable.GetString2(584)
        Me.mskImporto1.ErrorBeep = False
        Me.mskImporto1.Flash = False
        Me.mskImporto1.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.mskImporto1.IsTextToBeSelected = False
        Me.mskImporto1.Location = New System.Drawing.Point(199, 24)
        Me.mskImporto1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskImporto1.MaxLength = 50
        Me.mskImporto1.MaxNumber = 0L
        Me.mskImporto1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskImporto1.MinNumber = 0L
        Me.mskImporto1.mrAlignment = 0
        Me.mskImporto1.mrAppearance = 0
        Me.mskImporto1.mrBorderStyle = 2
        Me.mskImporto1.mrTextType = 0
        Me.mskImporto1.Name = StringTable.GetString2(281050)
        Me.mskImporto1.NegativeAllowed = False
        Me.mskImporto1.NumericEmptyIsNotZero = False
        Me.mskImporto1.Range = False
        Me.mskImporto1.RangeMax = 0R
        Me.mskImporto1.RangeMin = 0R
        Me.mskImporto1.ShortcutsEnabled = False
        Me.mskImporto1.ShowCalendar = False
        Me.mskImporto1.Size = New System.Drawing.Size(81, 21)
        Me.mskImporto1.TabIndex = 1
        Me.mskImporto1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskImporto1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskImporto1.ValidCharaters = ""
        Me.mskImporto1.Value = New Date(2024, 7, 9, 17, 39, 46, 630)
        Me.mskImporto1.WhatType = 0
        '
        'mskImporto2
        '
        Me.mskImporto2.AllowEmptyDateTextValue = False
        Me.mskImporto2.AllowNegative = False
        Me.mskImporto2.AutoTab = False
        Me.mskImporto2.BorderColor = System.Drawing.Color.Black
        Me.mskImporto2.BP = False
        Me.mskImporto2.CMcopy = StringTable.GetString2(17820)
        Me.mskImporto2.CMcut = StringTable.GetString2(17832)
        Me.mskImporto2.CMdel = StringTable.GetString2(17842)
        Me.mskImporto2.CMpaste = StringTable.GetString2(17852)
        Me.mskImporto2.CtlEnabled = True
        Me.mskImporto2.DecimalPlaces = 0
        Me.mskImporto2.DecimalSign = StringTable.GetString2(584)
        Me.mskImporto2.ErrorBeep = False
        Me.mskImporto2.Flash = False
        Me.mskImporto2.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.mskImporto2.IsTextToBeSelected = False
        Me.mskImporto2.Location = New System.Drawing.Point(199, 46)
        Me.mskImporto2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskImporto2.MaxLength = 50
        Me.mskImporto2.MaxNumber = 0L
        Me.mskImporto2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskImporto2.MinNumber = 0L
        Me.mskImporto2.mrAlignment = 0
        Me.mskImporto2.mrAppearance = 0
        Me.mskImporto2.mrBorderStyle = 2
        Me.mskImporto2.mrTextType = 0
        Me.mskImporto2.Name = StringTable.GetString2(281076)
        Me.mskImporto2.NegativeAllowed = False
        Me.mskImporto2.NumericEmptyIsNotZero = False
        Me.mskImporto2.Range = False
        Me.mskImporto2.RangeMax = 0R
        Me.mskImporto2.RangeMin = 0R
        Me.mskImporto2.ShortcutsEnabled = False
        Me.mskImporto2.ShowCalendar = False
        Me.mskImporto2.Size = New System.Drawing.Size(81, 21)
        Me.mskImporto2.TabIndex = 3
        Me.mskImporto2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskImporto2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskImporto2.ValidCharaters = ""
        Me.mskImporto2.Value = New Date(2024, 7, 9, 17, 39, 46, 634)
        Me.mskImporto2.WhatType = 0
        '
        'txtFiltroTesto
        '
        Me.txtFiltroTesto.AllowEmptyDateTextValue = False
        Me.txtFiltroTesto.AllowNegative = False
        Me.txtFiltroTesto.AutoTab = False
        Me.txtFiltroTesto.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroTesto.BP = False
        Me.txtFiltroTesto.CMcopy = StringTable.GetString2(17820)
        Me.txtFiltroTesto.CMcut = StringTable.GetString2(17832)
        Me.txtFiltroTesto.CMdel = StringTable.GetString2(17842)
        Me.txtFiltroTesto.CMpaste = StringTable.GetString2(17852)
        Me.txtFiltroTesto.CtlEnabled = True
        Me.txtFiltroTesto.DecimalPlaces = 0
        Me.txtFiltroTesto.DecimalSign = StringTable.GetString2(584)
        Me.txtFiltroTesto.ErrorBeep = False
        Me.txtFiltroTesto.Flash = False
        Me.txtFiltroTesto.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtFiltroTesto.IsTextToBeSelected = False
        Me.txtFiltroTesto.Location = New System.Drawing.Point(431, 24)
        Me.txtFiltroTesto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MaxLength = 50
        Me.txtFiltroTesto.MaxNumber = 0L
        Me.txtFiltroTesto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MinNumber = 0L
        Me.txtFiltroTesto.mrAlignment = 0
        Me.txtFiltroTesto.mrAppearance = 0
        Me.txtFiltroTesto.mrBorderStyle = 2
        Me.txtFiltroTesto.mrTextType = 0
        Me.txtFiltroTesto.Name = StringTable.GetString2(622212)
        Me.txtFiltroTesto.NegativeAllowed = False
        Me.txtFiltroTesto.NumericEmptyIsNotZero = False
        Me.txtFiltroTesto.Range = False
        Me.txtFiltroTesto.RangeMax = 0R
        Me.txtFiltroTesto.RangeMin = 0R
        Me.txtFiltroTesto.ShortcutsEnabled = False
        Me.txtFiltroTesto.ShowCalendar = False
        Me.txtFiltroTesto.Size = New System.Drawing.Size(199, 21)
        Me.txtFiltroTesto.TabIndex = 4
        Me.txtFiltroTesto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtFiltroTesto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtFiltroTesto.ValidCharaters = ""
        Me.txtFiltroTesto.Value = New Date(2024, 7, 9, 17, 39, 46, 637)
        Me.txtFiltroTesto.WhatType = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(431, 8)
        Me.Label7.Name = StringTable.GetString2(39706)
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(169, 15)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = StringTable.GetString2(622244)
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(175, 32)
        Me.Label9.Name = StringTable.GetString2(39558)
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(25, 17)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = StringTable.GetString2(207080)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(175, 8)
        Me.Label5.Name = StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(233, 17)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = StringTable.GetString2(622286)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(180, 52)
        Me.Label6.Name = StringTable.GetString2(48020)
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(17, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = StringTable.GetString2(207170)
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(96, 8)
        Me.Label4.Name = StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 18)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = StringTable.GetString2(330908)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(299, 30)
        Me.Label3.Name = StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(25, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = StringTable.GetString2(462162)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(304, 50)
        Me.Label2.Name = StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = StringTable.GetString2(115124)
        '
        'FrameConferma
        '
        Me.FrameConferma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConferma.Controls.Add(Me.chkSelAll)
        Me.FrameConferma.Controls.Add(Me.btnConfermaSelezione)
        Me.FrameConferma.ForeColor = System.Drawing.Color.Black
        Me.FrameConferma.Location = New System.Drawing.Point(144, 0)
        Me.FrameConferma.Name = StringTable.GetString2(622346)
        Me.FrameConferma.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameConferma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameConferma.Size = New System.Drawing.Size(131, 80)
        Me.FrameConferma.TabIndex = 11
        Me.FrameConferma.TabStop = False
        '
        'chkSelAll
        '
        Me.chkSelAll.AutoSize = True
        Me.chkSelAll.Location = New System.Drawing.Point(3, 58)
        Me.chkSelAll.Name = StringTable.GetString2(194926)
        Me.chkSelAll.Size = New System.Drawing.Size(119, 17)
        Me.chkSelAll.TabIndex = 22
        Me.chkSelAll.Text = StringTable.GetString2(622376)
        Me.chkSelAll.UseVisualStyleBackColor = True
        '
        'btnConfermaSelezione
        '
        Me.btnConfermaSelezione.BackColor = System.Drawing.Color.White
        Me.btnConfermaSelezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnConfermaSelezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfermaSelezione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnConfermaSelezione.Image = CType(resources.GetObject(StringTable.GetString2(622422)), System.Drawing.Image)
        Me.btnConfermaSelezione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfermaSelezione.Location = New System.Drawing.Point(15, 11)
        Me.btnConfermaSelezione.Name = StringTable.GetString2(622478)
        Me.btnConfermaSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnConfermaSelezione.Size = New System.Drawing.Size(102, 40)
        Me.btnConfermaSelezione.TabIndex = 13
        Me.btnConfermaSelezione.Text = StringTable.GetString2(102308)
        Me.btnConfermaSelezione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnConfermaSelezione.UseVisualStyleBackColor = False
        Me.btnConfermaSelezione.Visible = False
        '
        'gridRegIVA
        '
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DateFormat = StringTable.GetString2(99166)
        Me.gridRegIVA.DecimalSeparator = StringTable.GetString2(584)
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(11, 86)
        Me.gridRegIVA.Name = StringTable.GetString2(122164)
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(979, 421)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 0
        '
        'myProgressBar
        '
        Me.myProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myProgressBar.Location = New System.Drawing.Point(12, 179)
        Me.myProgressBar.Name = StringTable.GetString2(253556)
        Me.myProgressBar.Size = New System.Drawing.Size(953, 27)
        Me.myProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.myProgressBar.TabIndex = 22
        Me.myProgressBar.Value = 30
        Me.myProgressBar.Visible = False
        '
        'labeltop
        '
        Me.labeltop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(14, 161)
        Me.labeltop.Name = StringTable.GetString2(115636)
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 24
        Me.labeltop.Text = StringTable.GetString2(684)
        Me.labeltop.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(12, 208)
        Me.labelfondo.Name = StringTable.GetString2(115612)
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 23
        Me.labelfondo.Text = StringTable.GetString2(684)
        Me.labelfondo.Visible = False
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 534)
        Me.Controls.Add(Me.gridRegIVA)
        Me.Controls.Add(Me.myProgressBar)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.FrameConferma)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(622522)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(622558)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.FrameConferma.ResumeLayout(False)
        Me.FrameConferma.PerformLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
