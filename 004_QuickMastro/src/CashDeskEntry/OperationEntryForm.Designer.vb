Imports Resources2

Namespace CashDeskEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class OperationEntryForm
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public _hints As System.Windows.Forms.ToolTip
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtDescrizione As mrTextbox.mrTextbox
    Public WithEvents txtDeskCassa As mrTextbox.mrTextbox
    Public WithEvents txtCodCassa As mrTextbox.mrTextbox
    Public WithEvents txtDeskCliForni As mrTextbox.mrTextbox
    Public WithEvents txtCodCliForni As mrTextbox.mrTextbox
    Public WithEvents txtNumOp As mrTextbox.mrTextbox
    Public WithEvents txtNumFatt As mrTextbox.mrTextbox
	Public WithEvents PartnerLabel As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar2_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar2_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar2_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar2_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar2 As System.Windows.Forms.StatusStrip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OperationEntryForm))
        Me._hints = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtDescrizione = New mrTextbox.mrTextbox()
        Me.txtDeskCassa = New mrTextbox.mrTextbox()
        Me.txtCodCassa = New mrTextbox.mrTextbox()
        Me.txtDeskCliForni = New mrTextbox.mrTextbox()
        Me.txtCodCliForni = New mrTextbox.mrTextbox()
        Me.txtNumOp = New mrTextbox.mrTextbox()
        Me.txtNumFatt = New mrTextbox.mrTextbox()
        Me.PartnerLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar2_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1.SuspendLayout()
        Me.StatusBar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject(StringTable.GetString2(28038)), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCancel.Location = New System.Drawing.Point(277, 169)
        Me.cmdCancel.Name = StringTable.GetString2(28072)
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(80, 31)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = StringTable.GetString2(39746)
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._hints.SetToolTip(Me.cmdCancel, StringTable.GetString2(39746))
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject(StringTable.GetString2(26300)), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdOK.Location = New System.Drawing.Point(381, 169)
        Me.cmdOK.Name = StringTable.GetString2(26326)
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(89, 31)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = StringTable.GetString2(28018)
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._hints.SetToolTip(Me.cmdOK, StringTable.GetString2(49470))
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.txtDescrizione)
        Me.Frame1.Controls.Add(Me.txtDeskCassa)
        Me.Frame1.Controls.Add(Me.txtCodCassa)
        Me.Frame1.Controls.Add(Me.txtDeskCliForni)
        Me.Frame1.Controls.Add(Me.txtCodCliForni)
        Me.Frame1.Controls.Add(Me.txtNumOp)
        Me.Frame1.Controls.Add(Me.txtNumFatt)
        Me.Frame1.Controls.Add(Me.PartnerLabel)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 4)
        Me.Frame1.Name = StringTable.GetString2(38780)
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(473, 153)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        '
        'txtDescrizione
        '
        Me.txtDescrizione.AllowEmptyDateTextValue = False
        Me.txtDescrizione.AllowNegative = False
        Me.txtDescrizione.AutoTab = False
        Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizione.BP = False
        Me.txtDescrizione.CMcopy = StringTable.GetString2(17820)
        Me.txtDescrizione.CMcut = StringTable.GetString2(17832)
        Me.txtDescrizione.CMdel = StringTable.GetString2(17842)
        Me.txtDescrizione.CMpaste = StringTable.GetString2(17852)
        Me.txtDescrizione.CtlEnabled = True
        Me.txtDescrizione.DecimalPlaces = 0
        Me.txtDescrizione.DecimalSign = StringTable.GetString2(584)
        Me.txtDescrizione.ErrorBeep = False
        Me.txtDescrizione.Flash = False
        Me.txtDescrizione.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtDescrizione.IsTextToBeSelected = False
        Me.txtDescrizione.Location = New System.Drawing.Point(96, 120)
        Me.txtDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione.MaxLength = 50
        Me.txtDescrizione.MaxNumber = 0L
        Me.txtDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione.MinNumber = 0L
        Me.txtDescrizione.mrAlignment = 0
        Me.txtDescrizione.mrAppearance = 0
        Me.txtDescrizione.mrBorderStyle = 2
        Me.txtDescrizione.mrTextType = 0
        Me.txtDescrizione.Name = StringTable.GetString2(197508)
        Me.txtDescrizione.NegativeAllowed = False
        Me.txtDescrizione.NumericEmptyIsNotZero = False
        Me.txtDescrizione.Range = False
        Me.txtDescrizione.RangeMax = 0R
        Me.txtDescrizione.RangeMin = 0R
        Me.txtDescrizione.ShortcutsEnabled = False
        Me.txtDescrizione.ShowCalendar = False
        Me.txtDescrizione.Size = New System.Drawing.Size(322, 20)
        Me.txtDescrizione.TabIndex = 6
        Me.txtDescrizione.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDescrizione.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDescrizione.ValidCharaters = ""
        Me.txtDescrizione.Value = New Date(2024, 8, 27, 16, 15, 2, 392)
        Me.txtDescrizione.WhatType = 0
        '
        'txtDeskCassa
        '
        Me.txtDeskCassa.AllowEmptyDateTextValue = False
        Me.txtDeskCassa.AllowNegative = False
        Me.txtDeskCassa.AutoTab = False
        Me.txtDeskCassa.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCassa.BP = False
        Me.txtDeskCassa.CMcopy = StringTable.GetString2(17820)
        Me.txtDeskCassa.CMcut = StringTable.GetString2(17832)
        Me.txtDeskCassa.CMdel = StringTable.GetString2(17842)
        Me.txtDeskCassa.CMpaste = StringTable.GetString2(17852)
        Me.txtDeskCassa.CtlEnabled = True
        Me.txtDeskCassa.DecimalPlaces = 0
        Me.txtDeskCassa.DecimalSign = StringTable.GetString2(584)
        Me.txtDeskCassa.ErrorBeep = False
        Me.txtDeskCassa.Flash = False
        Me.txtDeskCassa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtDeskCassa.IsTextToBeSelected = False
        Me.txtDeskCassa.Location = New System.Drawing.Point(168, 88)
        Me.txtDeskCassa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCassa.MaxLength = 50
        Me.txtDeskCassa.MaxNumber = 0L
        Me.txtDeskCassa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCassa.MinNumber = 0L
        Me.txtDeskCassa.mrAlignment = 0
        Me.txtDeskCassa.mrAppearance = 0
        Me.txtDeskCassa.mrBorderStyle = 2
        Me.txtDeskCassa.mrTextType = 0
        Me.txtDeskCassa.Name = StringTable.GetString2(416992)
        Me.txtDeskCassa.NegativeAllowed = False
        Me.txtDeskCassa.NumericEmptyIsNotZero = False
        Me.txtDeskCassa.Range = False
        Me.txtDeskCassa.RangeMax = 0R
        Me.txtDeskCassa.RangeMin = 0R
        Me.txtDeskCassa.ShortcutsEnabled = False
        Me.txtDeskCassa.ShowCalendar = False
        Me.txtDeskCassa.Size = New System.Drawing.Size(290, 20)
        Me.txtDeskCassa.TabIndex = 5
        Me.txtDeskCassa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDeskCassa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDeskCassa.ValidCharaters = ""
        Me.txtDeskCassa.Value = New Date(2024, 8, 27, 16, 15, 2, 396)
        Me.txtDeskCassa.WhatType = 0
        '
        'txtCodCassa
        '
        Me.txtCodCassa.AllowEmptyDateTextValue = False
        Me.txtCodCassa.AllowNegative = False
        Me.txtCodCassa.AutoTab = False
        Me.txtCodCassa.BorderColor = System.Drawing.Color.Black
        Me.txtCodCassa.BP = False
        Me.txtCodCassa.CMcopy = StringTable.GetString2(17820)
        Me.txtCodCassa.CMcut = StringTable.GetString2(17832)
        Me.txtCodCassa.CMdel = StringTable.GetString2(17842)
        Me.txtCodCassa.CMpaste = StringTable.GetString2(17852)
        Me.txtCodCassa.CtlEnabled = True
        Me.txtCodCassa.DecimalPlaces = 0
        Me.txtCodCassa.DecimalSign = StringTable.GetString2(584)
        Me.txtCodCassa.ErrorBeep = False
        Me.txtCodCassa.Flash = False
        Me.txtCodCassa.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodCassa.IsTextToBeSelected = False
        Me.txtCodCassa.Location = New System.Drawing.Point(96, 88)
        Me.txtCodCassa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCassa.MaxLength = 50
        Me.txtCodCassa.MaxNumber = 0L
        Me.txtCodCassa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCassa.MinNumber = 0L
        Me.txtCodCassa.mrAlignment = 0
        Me.txtCodCassa.mrAppearance = 0
        Me.txtCodCassa.mrBorderStyle = 2
        Me.txtCodCassa.mrTextType = 0
        Me.txtCodCassa.Name = "txtCodCassa"
        Me.txtCodCassa.NegativeAllowed = False
        Me.txtCodCassa.NumericEmptyIsNotZero = False
        Me.txtCodCassa.Range = False
        Me.txtCodCassa.RangeMax = 0R
        Me.txtCodCassa.RangeMin = 0R
        Me.txtCodCassa.ShortcutsEnabled = False
        Me.txtCodCassa.ShowCalendar = False
        Me.txtCodCassa.Size = New System.Drawing.Size(66, 20)
        Me.txtCodCassa.TabIndex = 4
        Me.txtCodCassa.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodCassa.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodCassa.ValidCharaters = ""
        Me.txtCodCassa.Value = New Date(2024, 8, 27, 16, 15, 2, 400)
        Me.txtCodCassa.WhatType = 0
        '
        'txtDeskCliForni
        '
        Me.txtDeskCliForni.AllowEmptyDateTextValue = False
        Me.txtDeskCliForni.AllowNegative = False
        Me.txtDeskCliForni.AutoTab = False
        Me.txtDeskCliForni.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliForni.BP = False
        Me.txtDeskCliForni.CMcopy = StringTable.GetString2(17820)
        Me.txtDeskCliForni.CMcut = StringTable.GetString2(17832)
        Me.txtDeskCliForni.CMdel = StringTable.GetString2(17842)
        Me.txtDeskCliForni.CMpaste = StringTable.GetString2(17852)
        Me.txtDeskCliForni.CtlEnabled = True
        Me.txtDeskCliForni.DecimalPlaces = 0
        Me.txtDeskCliForni.DecimalSign = StringTable.GetString2(584)
        Me.txtDeskCliForni.ErrorBeep = False
        Me.txtDeskCliForni.Flash = False
        Me.txtDeskCliForni.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtDeskCliForni.IsTextToBeSelected = False
        Me.txtDeskCliForni.Location = New System.Drawing.Point(168, 64)
        Me.txtDeskCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliForni.MaxLength = 50
        Me.txtDeskCliForni.MaxNumber = 0L
        Me.txtDeskCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliForni.MinNumber = 0L
        Me.txtDeskCliForni.mrAlignment = 0
        Me.txtDeskCliForni.mrAppearance = 0
        Me.txtDeskCliForni.mrBorderStyle = 2
        Me.txtDeskCliForni.mrTextType = 0
        Me.txtDeskCliForni.Name = StringTable.GetString2(417020)
        Me.txtDeskCliForni.NegativeAllowed = False
        Me.txtDeskCliForni.NumericEmptyIsNotZero = False
        Me.txtDeskCliForni.Range = False
        Me.txtDeskCliForni.RangeMax = 0R
        Me.txtDeskCliForni.RangeMin = 0R
        Me.txtDeskCliForni.ShortcutsEnabled = False
        Me.txtDeskCliForni.ShowCalendar = False
        Me.txtDeskCliForni.Size = New System.Drawing.Size(290, 20)
        Me.txtDeskCliForni.TabIndex = 3
        Me.txtDeskCliForni.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDeskCliForni.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDeskCliForni.ValidCharaters = ""
        Me.txtDeskCliForni.Value = New Date(2024, 8, 27, 16, 15, 2, 405)
        Me.txtDeskCliForni.WhatType = 0
        '
        'txtCodCliForni
        '
        Me.txtCodCliForni.AllowEmptyDateTextValue = False
        Me.txtCodCliForni.AllowNegative = False
        Me.txtCodCliForni.AutoTab = False
        Me.txtCodCliForni.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliForni.BP = False
        Me.txtCodCliForni.CMcopy = StringTable.GetString2(17820)
        Me.txtCodCliForni.CMcut = StringTable.GetString2(17832)
        Me.txtCodCliForni.CMdel = StringTable.GetString2(17842)
        Me.txtCodCliForni.CMpaste = StringTable.GetString2(17852)
        Me.txtCodCliForni.CtlEnabled = True
        Me.txtCodCliForni.DecimalPlaces = 0
        Me.txtCodCliForni.DecimalSign = StringTable.GetString2(584)
        Me.txtCodCliForni.ErrorBeep = False
        Me.txtCodCliForni.Flash = False
        Me.txtCodCliForni.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodCliForni.IsTextToBeSelected = False
        Me.txtCodCliForni.Location = New System.Drawing.Point(96, 64)
        Me.txtCodCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliForni.MaxLength = 50
        Me.txtCodCliForni.MaxNumber = 0L
        Me.txtCodCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliForni.MinNumber = 0L
        Me.txtCodCliForni.mrAlignment = 0
        Me.txtCodCliForni.mrAppearance = 0
        Me.txtCodCliForni.mrBorderStyle = 2
        Me.txtCodCliForni.mrTextType = 0
        Me.txtCodCliForni.Name = "txtCodCliForni"
        Me.txtCodCliForni.NegativeAllowed = False
        Me.txtCodCliForni.NumericEmptyIsNotZero = False
        Me.txtCodCliForni.Range = False
        Me.txtCodCliForni.RangeMax = 0R
        Me.txtCodCliForni.RangeMin = 0R
        Me.txtCodCliForni.ShortcutsEnabled = False
        Me.txtCodCliForni.ShowCalendar = False
        Me.txtCodCliForni.Size = New System.Drawing.Size(66, 20)
        Me.txtCodCliForni.TabIndex = 2
        Me.txtCodCliForni.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodCliForni.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodCliForni.ValidCharaters = ""
        Me.txtCodCliForni.Value = New Date(2024, 8, 27, 16, 15, 2, 408)
        Me.txtCodCliForni.WhatType = 0
        '
        'txtNumOp
        '
        Me.txtNumOp.AllowEmptyDateTextValue = False
        Me.txtNumOp.AllowNegative = False
        Me.txtNumOp.AutoTab = False
        Me.txtNumOp.BorderColor = System.Drawing.Color.Black
        Me.txtNumOp.BP = False
        Me.txtNumOp.CMcopy = StringTable.GetString2(17820)
        Me.txtNumOp.CMcut = StringTable.GetString2(17832)
        Me.txtNumOp.CMdel = StringTable.GetString2(17842)
        Me.txtNumOp.CMpaste = StringTable.GetString2(17852)
        Me.txtNumOp.CtlEnabled = True
        Me.txtNumOp.DecimalPlaces = 0
        Me.txtNumOp.DecimalSign = StringTable.GetString2(584)
        Me.txtNumOp.ErrorBeep = False
        Me.txtNumOp.Flash = False
        Me.txtNumOp.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtNumOp.IsTextToBeSelected = False
        Me.txtNumOp.Location = New System.Drawing.Point(80, 14)
        Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumOp.MaxLength = 50
        Me.txtNumOp.MaxNumber = 0L
        Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumOp.MinNumber = 0L
        Me.txtNumOp.mrAlignment = 0
        Me.txtNumOp.mrAppearance = 0
        Me.txtNumOp.mrBorderStyle = 2
        Me.txtNumOp.mrTextType = 0
        Me.txtNumOp.Name = StringTable.GetString2(53526)
        Me.txtNumOp.NegativeAllowed = False
        Me.txtNumOp.NumericEmptyIsNotZero = False
        Me.txtNumOp.Range = False
        Me.txtNumOp.RangeMax = 0R
        Me.txtNumOp.RangeMin = 0R
        Me.txtNumOp.ShortcutsEnabled = False
        Me.txtNumOp.ShowCalendar = False
        Me.txtNumOp.Size = New System.Drawing.Size(58, 20)
        Me.txtNumOp.TabIndex = 0
        Me.txtNumOp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtNumOp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtNumOp.ValidCharaters = ""
        Me.txtNumOp.Value = New Date(2024, 8, 27, 16, 15, 2, 421)
        Me.txtNumOp.WhatType = 0
        '
        'txtNumFatt
        '
        Me.txtNumFatt.AllowEmptyDateTextValue = False
        Me.txtNumFatt.AllowNegative = False
        Me.txtNumFatt.AutoTab = False
        Me.txtNumFatt.BorderColor = System.Drawing.Color.Black
        Me.txtNumFatt.BP = False
        Me.txtNumFatt.CMcopy = StringTable.GetString2(17820)
        Me.txtNumFatt.CMcut = StringTable.GetString2(17832)
        Me.txtNumFatt.CMdel = StringTable.GetString2(17842)
        Me.txtNumFatt.CMpaste = StringTable.GetString2(17852)
        Me.txtNumFatt.CtlEnabled = True
        Me.txtNumFatt.DecimalPlaces = 0
        Me.txtNumFatt.DecimalSign = StringTable.GetString2(584)
        Me.txtNumFatt.ErrorBeep = False
        Me.txtNumFatt.Flash = False
        Me.txtNumFatt.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtNumFatt.IsTextToBeSelected = False
        Me.txtNumFatt.Location = New System.Drawing.Point(264, 14)
        Me.txtNumFatt.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumFatt.MaxLength = 50
        Me.txtNumFatt.MaxNumber = 0L
        Me.txtNumFatt.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumFatt.MinNumber = 0L
        Me.txtNumFatt.mrAlignment = 0
        Me.txtNumFatt.mrAppearance = 0
        Me.txtNumFatt.mrBorderStyle = 2
        Me.txtNumFatt.mrTextType = 0
        Me.txtNumFatt.Name = StringTable.GetString2(417086)
        Me.txtNumFatt.NegativeAllowed = False
        Me.txtNumFatt.NumericEmptyIsNotZero = False
        Me.txtNumFatt.Range = False
        Me.txtNumFatt.RangeMax = 0R
        Me.txtNumFatt.RangeMin = 0R
        Me.txtNumFatt.ShortcutsEnabled = False
        Me.txtNumFatt.ShowCalendar = False
        Me.txtNumFatt.Size = New System.Drawing.Size(58, 20)
        Me.txtNumFatt.TabIndex = 1
        Me.txtNumFatt.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtNumFatt.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtNumFatt.ValidCharaters = ""
        Me.txtNumFatt.Value = New Date(2024, 8, 27, 16, 15, 2, 425)
        Me.txtNumFatt.WhatType = 0
        '
        'PartnerLabel
        '
        Me.PartnerLabel.BackColor = System.Drawing.Color.Transparent
        Me.PartnerLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PartnerLabel.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PartnerLabel.ForeColor = System.Drawing.Color.Black
        Me.PartnerLabel.Location = New System.Drawing.Point(18, 65)
        Me.PartnerLabel.Name = StringTable.GetString2(417110)
        Me.PartnerLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PartnerLabel.Size = New System.Drawing.Size(78, 17)
        Me.PartnerLabel.TabIndex = 16
        Me.PartnerLabel.Text = "Cliente"
        Me.PartnerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(168, 48)
        Me.Label9.Name = StringTable.GetString2(39558)
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(177, 17)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = StringTable.GetString2(330870)
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(88, 48)
        Me.Label13.Name = StringTable.GetString2(27412)
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 17)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = StringTable.GetString2(330908)
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 120)
        Me.Label5.Name = StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(86, 17)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = StringTable.GetString2(232066)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(18, 88)
        Me.Label4.Name = StringTable.GetString2(26920)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(78, 17)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = StringTable.GetString2(417132)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(176, 16)
        Me.Label2.Name = StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(81, 17)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = StringTable.GetString2(417158)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(StringTable.GetString2(26478), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = StringTable.GetString2(417186)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar2
        '
        Me.StatusBar2.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1, Me._StatusBar2_Panel2, Me._StatusBar2_Panel3, Me._StatusBar2_Panel4, Me._StatusBar2_Panel5})
        Me.StatusBar2.Location = New System.Drawing.Point(0, 219)
        Me.StatusBar2.Name = StringTable.GetString2(187538)
        Me.StatusBar2.Size = New System.Drawing.Size(497, 22)
        Me.StatusBar2.TabIndex = 17
        '
        '_StatusBar2_Panel1
        '
        Me._StatusBar2_Panel1.AutoSize = False
        Me._StatusBar2_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel1.Name = StringTable.GetString2(187562)
        Me._StatusBar2_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel1.Text = StringTable.GetString2(50198)
        Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel2
        '
        Me._StatusBar2_Panel2.AutoSize = False
        Me._StatusBar2_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel2.Name = StringTable.GetString2(187602)
        Me._StatusBar2_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel3
        '
        Me._StatusBar2_Panel3.AutoSize = False
        Me._StatusBar2_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel3.Name = StringTable.GetString2(187686)
        Me._StatusBar2_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel4
        '
        Me._StatusBar2_Panel4.AutoSize = False
        Me._StatusBar2_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel4.Name = StringTable.GetString2(187726)
        Me._StatusBar2_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar2_Panel5
        '
        Me._StatusBar2_Panel5.AutoSize = False
        Me._StatusBar2_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar2_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel5.Name = StringTable.GetString2(187826)
        Me._StatusBar2_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel5.Text = StringTable.GetString2(232406)
        Me._StatusBar2_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OperationEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(497, 241)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString2(417206)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString2(417244)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar2.ResumeLayout(False)
        Me.StatusBar2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
