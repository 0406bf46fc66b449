Namespace LedgerFilterApp
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedgerFilterForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerFilterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.FrameTop = New System.Windows.Forms.GroupBox()
        Me.LabelDeskConto = New System.Windows.Forms.Label()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkSelUnSelAll = New System.Windows.Forms.CheckBox()
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtCausale = New mrTextbox.mrTextbox()
        Me.txtExtraCee2 = New mrTextbox.mrTextbox()
        Me.txtCausale2 = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.GridLibGio = New UC_FLEXGRID.UC_DataGridView()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.FrameTop.SuspendLayout()
        CType(Me.GridLibGio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(8, 12)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(72, 38)
        Me.cmdExit.TabIndex = 14
        Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FrameTop
        '
        Me.FrameTop.BackColor = System.Drawing.Color.Transparent
        Me.FrameTop.Controls.Add(Me.LabelDeskConto)
        Me.FrameTop.Controls.Add(Me.mskConto)
        Me.FrameTop.Controls.Add(Me.Label5)
        Me.FrameTop.Controls.Add(Me.chkSelUnSelAll)
        Me.FrameTop.Controls.Add(Me.cmdFiltro)
        Me.FrameTop.Controls.Add(Me.cmdCancella)
        Me.FrameTop.Controls.Add(Me.mskData2)
        Me.FrameTop.Controls.Add(Me.mskData1)
        Me.FrameTop.Controls.Add(Me.txtCausale)
        Me.FrameTop.Controls.Add(Me.txtExtraCee2)
        Me.FrameTop.Controls.Add(Me.txtCausale2)
        Me.FrameTop.Controls.Add(Me.Label4)
        Me.FrameTop.Controls.Add(Me.Label2)
        Me.FrameTop.Controls.Add(Me.Label8)
        Me.FrameTop.Controls.Add(Me.Label3)
        Me.FrameTop.Controls.Add(Me.Label1)
        Me.FrameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTop.Location = New System.Drawing.Point(86, 0)
        Me.FrameTop.Name = Resources2.StringTable.GetString2(626134)
        Me.FrameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTop.Size = New System.Drawing.Size(915, 61)
        Me.FrameTop.TabIndex = 4
        Me.FrameTop.TabStop = False
        '
        'LabelDeskConto
        '
        Me.LabelDeskConto.BackColor = System.Drawing.Color.Transparent
        Me.LabelDeskConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDeskConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDeskConto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDeskConto.Location = New System.Drawing.Point(441, 8)
        Me.LabelDeskConto.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDeskConto.Name = Resources2.StringTable.GetString2(626154)
        Me.LabelDeskConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDeskConto.Size = New System.Drawing.Size(145, 26)
        Me.LabelDeskConto.TabIndex = 21
        Me.LabelDeskConto.Text = Resources2.StringTable.GetString2(626186)
        '
        'mskConto
        '
        Me.mskConto.AllowEmptyDateTextValue = False
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BackColor = System.Drawing.Color.White
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.mskConto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskConto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskConto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskConto.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.CharacterValue
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(381, 13)
        Me.mskConto.Margin = New System.Windows.Forms.Padding(2)
        Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MaxLength = 7
        Me.mskConto.MaxNumber = CType(0, Long)
        Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MinNumber = CType(0, Long)
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = 2
        Me.mskConto.mrTextType = 0
        Me.mskConto.Name = Resources2.StringTable.GetString2(203246)
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0.0R
        Me.mskConto.RangeMin = 0.0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.ShowCalendar = False
        Me.mskConto.Size = New System.Drawing.Size(57, 20)
        Me.mskConto.TabIndex = 19
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Light
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 9, 17, 32, 36, 986)
        Me.mskConto.WhatType = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(309, 14)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = Resources2.StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(68, 18)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = Resources2.StringTable.GetString2(626186)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSelUnSelAll
        '
        Me.chkSelUnSelAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelUnSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelUnSelAll.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelUnSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSelUnSelAll.Location = New System.Drawing.Point(689, 18)
        Me.chkSelUnSelAll.Name = Resources2.StringTable.GetString2(626210)
        Me.chkSelUnSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelUnSelAll.Size = New System.Drawing.Size(96, 31)
        Me.chkSelUnSelAll.TabIndex = 11
        Me.chkSelUnSelAll.Text = Resources2.StringTable.GetString2(626242)
        Me.chkSelUnSelAll.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(40784)), System.Drawing.Image)
        Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFiltro.Location = New System.Drawing.Point(597, 15)
        Me.cmdFiltro.Name = Resources2.StringTable.GetString2(40818)
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(82, 38)
        Me.cmdFiltro.TabIndex = 10
        Me.cmdFiltro.Text = Resources2.StringTable.GetString2(626304)
        Me.cmdFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(80286)), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.Location = New System.Drawing.Point(795, 15)
        Me.cmdCancella.Name = Resources2.StringTable.GetString2(80324)
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(112, 38)
        Me.cmdCancella.TabIndex = 12
        Me.cmdCancella.Text = Resources2.StringTable.GetString2(626342)
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancella.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.DateValue
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(80, 36)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0.0R
        Me.mskData2.RangeMin = 0.0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(94, 21)
        Me.mskData2.TabIndex = 7
        Me.mskData2.Text = Resources2.StringTable.GetString2(282348)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Light
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.DateValue
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(80, 12)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0.0R
        Me.mskData1.RangeMin = 0.0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(94, 21)
        Me.mskData1.TabIndex = 5
        Me.mskData1.Text = Resources2.StringTable.GetString2(282348)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Light
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'txtCausale
        '
        Me.txtCausale.AllowEmptyDateTextValue = False
        Me.txtCausale.AllowNegative = False
        Me.txtCausale.AutoTab = False
        Me.txtCausale.BorderColor = System.Drawing.Color.Black
        Me.txtCausale.BP = False
        Me.txtCausale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCausale.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCausale.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCausale.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCausale.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCausale.CtlEnabled = True
        Me.txtCausale.DecimalPlaces = 0
        Me.txtCausale.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCausale.ErrorBeep = False
        Me.txtCausale.Flash = False
        Me.txtCausale.InputType = mrTextbox.mrTextbox._IType.CharacterValue
        Me.txtCausale.IsTextToBeSelected = False
        Me.txtCausale.Location = New System.Drawing.Point(254, 12)
        Me.txtCausale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCausale.MaxLength = 50
        Me.txtCausale.MaxNumber = CType(0, Long)
        Me.txtCausale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCausale.MinNumber = CType(0, Long)
        Me.txtCausale.mrAlignment = 0
        Me.txtCausale.mrAppearance = 0
        Me.txtCausale.mrBorderStyle = 2
        Me.txtCausale.mrTextType = 0
        Me.txtCausale.Name = Resources2.StringTable.GetString2(551304)
        Me.txtCausale.NegativeAllowed = False
        Me.txtCausale.NumericEmptyIsNotZero = False
        Me.txtCausale.Range = False
        Me.txtCausale.RangeMax = 0.0R
        Me.txtCausale.RangeMin = 0.0R
        Me.txtCausale.ShortcutsEnabled = False
        Me.txtCausale.ShowCalendar = False
        Me.txtCausale.Size = New System.Drawing.Size(49, 20)
        Me.txtCausale.TabIndex = 8
        Me.txtCausale.TriangleColor = mrTextbox.mrTextbox._TriColor.Light
        Me.txtCausale.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.txtCausale.ValidCharaters = ""
        Me.txtCausale.Value = New Date(2024, 7, 9, 17, 43, 26, 587)
        Me.txtCausale.WhatType = 0
        '
        'txtExtraCee2
        '
        Me.txtExtraCee2.AllowEmptyDateTextValue = False
        Me.txtExtraCee2.AllowNegative = False
        Me.txtExtraCee2.AutoTab = False
        Me.txtExtraCee2.BorderColor = System.Drawing.Color.Black
        Me.txtExtraCee2.BP = False
        Me.txtExtraCee2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtExtraCee2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtExtraCee2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtExtraCee2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtExtraCee2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtExtraCee2.CtlEnabled = True
        Me.txtExtraCee2.DecimalPlaces = 0
        Me.txtExtraCee2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtExtraCee2.ErrorBeep = False
        Me.txtExtraCee2.Flash = False
        Me.txtExtraCee2.InputType = mrTextbox.mrTextbox._IType.CharacterValue
        Me.txtExtraCee2.IsTextToBeSelected = False
        Me.txtExtraCee2.Location = New System.Drawing.Point(540, 36)
        Me.txtExtraCee2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtExtraCee2.MaxLength = 50
        Me.txtExtraCee2.MaxNumber = CType(0, Long)
        Me.txtExtraCee2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtExtraCee2.MinNumber = CType(0, Long)
        Me.txtExtraCee2.mrAlignment = 0
        Me.txtExtraCee2.mrAppearance = 0
        Me.txtExtraCee2.mrBorderStyle = 2
        Me.txtExtraCee2.mrTextType = 0
        Me.txtExtraCee2.Name = Resources2.StringTable.GetString2(626396)
        Me.txtExtraCee2.NegativeAllowed = False
        Me.txtExtraCee2.NumericEmptyIsNotZero = False
        Me.txtExtraCee2.Range = False
        Me.txtExtraCee2.RangeMax = 0.0R
        Me.txtExtraCee2.RangeMin = 0.0R
        Me.txtExtraCee2.ShortcutsEnabled = False
        Me.txtExtraCee2.ShowCalendar = False
        Me.txtExtraCee2.Size = New System.Drawing.Size(33, 20)
        Me.txtExtraCee2.TabIndex = 15
        Me.txtExtraCee2.TriangleColor = mrTextbox.mrTextbox._TriColor.Light
        Me.txtExtraCee2.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.txtExtraCee2.ValidCharaters = ""
        Me.txtExtraCee2.Value = New Date(2024, 7, 9, 17, 43, 26, 593)
        Me.txtExtraCee2.WhatType = 0
        '
        'txtCausale2
        '
        Me.txtCausale2.AllowEmptyDateTextValue = False
        Me.txtCausale2.AllowNegative = False
        Me.txtCausale2.AutoTab = False
        Me.txtCausale2.BorderColor = System.Drawing.Color.Black
        Me.txtCausale2.BP = False
        Me.txtCausale2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCausale2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCausale2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCausale2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCausale2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCausale2.CtlEnabled = True
        Me.txtCausale2.DecimalPlaces = 0
        Me.txtCausale2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCausale2.ErrorBeep = False
        Me.txtCausale2.Flash = False
        Me.txtCausale2.InputType = mrTextbox.mrTextbox._IType.CharacterValue
        Me.txtCausale2.IsTextToBeSelected = False
        Me.txtCausale2.Location = New System.Drawing.Point(254, 36)
        Me.txtCausale2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCausale2.MaxLength = 50
        Me.txtCausale2.MaxNumber = CType(0, Long)
        Me.txtCausale2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCausale2.MinNumber = CType(0, Long)
        Me.txtCausale2.mrAlignment = 0
        Me.txtCausale2.mrAppearance = 0
        Me.txtCausale2.mrBorderStyle = 2
        Me.txtCausale2.mrTextType = 0
        Me.txtCausale2.Name = Resources2.StringTable.GetString2(626424)
        Me.txtCausale2.NegativeAllowed = False
        Me.txtCausale2.NumericEmptyIsNotZero = False
        Me.txtCausale2.Range = False
        Me.txtCausale2.RangeMax = 0.0R
        Me.txtCausale2.RangeMin = 0.0R
        Me.txtCausale2.ShortcutsEnabled = False
        Me.txtCausale2.ShowCalendar = False
        Me.txtCausale2.Size = New System.Drawing.Size(49, 20)
        Me.txtCausale2.TabIndex = 17
        Me.txtCausale2.TriangleColor = mrTextbox.mrTextbox._TriColor.Light
        Me.txtCausale2.TriPosition = mrTextbox.mrTextbox._TriPos.Up
        Me.txtCausale2.ValidCharaters = ""
        Me.txtCausale2.Value = New Date(2024, 7, 9, 17, 43, 26, 599)
        Me.txtCausale2.WhatType = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(170, 39)
        Me.Label4.Name = Resources2.StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(82, 15)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = Resources2.StringTable.GetString2(626450)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(306, 39)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(227, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = Resources2.StringTable.GetString2(626478)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(183, 17)
        Me.Label8.Name = Resources2.StringTable.GetString2(39408)
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(69, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = Resources2.StringTable.GetString2(626574)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(56, 39)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(17, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = Resources2.StringTable.GetString2(115124)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(70, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = Resources2.StringTable.GetString2(115134)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 160)
        Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
        Me.ProgressBar.Size = New System.Drawing.Size(985, 25)
        Me.ProgressBar.TabIndex = 0
        Me.ProgressBar.Visible = False
        '
        'GridLibGio
        '
        Me.GridLibGio.AllowUserToAddRows = False
        Me.GridLibGio.AllowUserToDeleteRows = False
        Me.GridLibGio.AllowUserToResizeColumns = False
        Me.GridLibGio.AllowUserToResizeRows = False
        Me.GridLibGio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridLibGio.BackColorFixed = System.Drawing.SystemColors.Control
        Me.GridLibGio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridLibGio.CausesValidation = False
        Me.GridLibGio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.GridLibGio.ClipSeparators = ""
        Me.GridLibGio.ColSel = 0
        Me.GridLibGio.ColumCount = 0
        Me.GridLibGio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GridLibGio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridLibGio.DateFormat = Resources2.StringTable.GetString2(1114)
        Me.GridLibGio.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.GridLibGio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.GridLibGio.EnableHeadersVisualStyles = False
        Me.GridLibGio.ExtendLastCol = False
        Me.GridLibGio.FixedCols = 0
        Me.GridLibGio.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.GridLibGio.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.GridLibGio.IsNewTable = False
        Me.GridLibGio.IsOnHeaderClick_AvvisoRiordina = False
        Me.GridLibGio.LeftCol = 0
        Me.GridLibGio.Location = New System.Drawing.Point(5, 68)
        Me.GridLibGio.Name = Resources2.StringTable.GetString2(594356)
        Me.GridLibGio.NextCurrentCol = -1
        Me.GridLibGio.NextCurrentRow = -1
        Me.GridLibGio.OnEnterGoNextCol = False
        Me.GridLibGio.Row = 0
        Me.GridLibGio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridLibGio.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridLibGio.RowHeadersVisible = False
        Me.GridLibGio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridLibGio.RowSel = 0
        Me.GridLibGio.ScrollTrack = True
        Me.GridLibGio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridLibGio.SetGridStyle = 7
        Me.GridLibGio.ShowCellToolTips = False
        Me.GridLibGio.Size = New System.Drawing.Size(996, 333)
        Me.GridLibGio.StandardTab = True
        Me.GridLibGio.StopPaint = False
        Me.GridLibGio.TabIndex = 1
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(8, 192)
        Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 3
        Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(8, 144)
        Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 2
        Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
        Me.labeltop.Visible = False
        '
        'LedgerFilterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1008, 413)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.FrameTop)
        Me.Controls.Add(Me.GridLibGio)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(8, 31)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(626602)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(626638)
        Me.FrameTop.ResumeLayout(False)
        Me.FrameTop.PerformLayout()
        CType(Me.GridLibGio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public ToolTipHelp As System.Windows.Forms.ToolTip
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents chkSelUnSelAll As System.Windows.Forms.CheckBox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtCausale As mrTextbox.mrTextbox
    Public WithEvents txtExtraCee2 As mrTextbox.mrTextbox
    Public WithEvents txtCausale2 As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameTop As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents GridLibGio As UC_FLEXGRID.UC_DataGridView
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents LabelDeskConto As System.Windows.Forms.Label

End Class
End Namespace
