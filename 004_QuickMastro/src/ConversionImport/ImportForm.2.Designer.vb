Namespace ConversionImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdCheckConv = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.FrameXLS = New System.Windows.Forms.GroupBox()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.chkAnnoPrec5 = New System.Windows.Forms.CheckBox()
        Me.chkAnnoPrec4 = New System.Windows.Forms.CheckBox()
        Me.chkAnnoPrec3 = New System.Windows.Forms.CheckBox()
        Me.chkAnnoPrec2 = New System.Windows.Forms.CheckBox()
        Me.chkAnnoPrec = New System.Windows.Forms.CheckBox()
        Me.chkConvertite = New System.Windows.Forms.CheckBox()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.FrameImport = New System.Windows.Forms.GroupBox()
        Me.chkShowOnlyDocParz = New System.Windows.Forms.CheckBox()
        Me.cmdImportParz = New System.Windows.Forms.Button()
        Me.ChkSelAll = New System.Windows.Forms.CheckBox()
        Me.chkRipresaEstremiDDT = New System.Windows.Forms.CheckBox()
        Me.cmdImporta = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.flexGriglia = New UC_FLEXGRID.UC_DataGridView()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameXLS.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.FrameImport.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.flexGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCheckConv
        '
        Me.cmdCheckConv.BackColor = System.Drawing.Color.White
        Me.cmdCheckConv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCheckConv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCheckConv.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckConv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCheckConv.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(198974)), System.Drawing.Image)
        Me.cmdCheckConv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCheckConv.Location = New System.Drawing.Point(8, 60)
        Me.cmdCheckConv.Name = Resources2.StringTable.GetString2(199014)
        Me.cmdCheckConv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCheckConv.Size = New System.Drawing.Size(77, 41)
        Me.cmdCheckConv.TabIndex = 23
        Me.cmdCheckConv.Text = Resources2.StringTable.GetString2(199042)
        Me.cmdCheckConv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCheckConv.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCheckConv, Resources2.StringTable.GetString2(199068))
        Me.cmdCheckConv.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPrint.Location = New System.Drawing.Point(8, 14)
        Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(37, 41)
        Me.cmdPrint.TabIndex = 21
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(123754)), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOk.Location = New System.Drawing.Point(371, 61)
        Me.cmdOk.Name = Resources2.StringTable.GetString2(47576)
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(54, 40)
        Me.cmdOk.TabIndex = 9
        Me.cmdOk.Text = Resources2.StringTable.GetString2(199128)
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdOk, Resources2.StringTable.GetString2(199146))
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(63306)), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnulla.Location = New System.Drawing.Point(900, 14)
        Me.cmdAnnulla.Name = Resources2.StringTable.GetString2(63342)
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(47, 49)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTip.SetToolTip(Me.cmdAnnulla, Resources2.StringTable.GetString2(39746))
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'FrameXLS
        '
        Me.FrameXLS.BackColor = System.Drawing.Color.Transparent
        Me.FrameXLS.Controls.Add(Me.cmdCheckConv)
        Me.FrameXLS.Controls.Add(Me.cmdXLS)
        Me.FrameXLS.Controls.Add(Me.cmdPrint)
        Me.FrameXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameXLS.Location = New System.Drawing.Point(808, 0)
        Me.FrameXLS.Name = Resources2.StringTable.GetString2(199246)
        Me.FrameXLS.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameXLS.Size = New System.Drawing.Size(89, 107)
        Me.FrameXLS.TabIndex = 20
        Me.FrameXLS.TabStop = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdXLS.Location = New System.Drawing.Point(48, 14)
        Me.cmdXLS.Name = Resources2.StringTable.GetString2(32360)
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(37, 41)
        Me.cmdXLS.TabIndex = 22
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.chkAnnoPrec5)
        Me.Frame2.Controls.Add(Me.chkAnnoPrec4)
        Me.Frame2.Controls.Add(Me.chkAnnoPrec3)
        Me.Frame2.Controls.Add(Me.chkAnnoPrec2)
        Me.Frame2.Controls.Add(Me.chkAnnoPrec)
        Me.Frame2.Controls.Add(Me.chkConvertite)
        Me.Frame2.Controls.Add(Me.cmdOk)
        Me.Frame2.Controls.Add(Me.txtCliente)
        Me.Frame2.Controls.Add(Me.mskData2)
        Me.Frame2.Controls.Add(Me.mskData1)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.lblConto)
        Me.Frame2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(433, 107)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = Resources2.StringTable.GetString2(185478)
        '
        'chkAnnoPrec5
        '
        Me.chkAnnoPrec5.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnoPrec5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnoPrec5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnoPrec5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnnoPrec5.Location = New System.Drawing.Point(192, 88)
        Me.chkAnnoPrec5.Name = Resources2.StringTable.GetString2(199266)
        Me.chkAnnoPrec5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnoPrec5.Size = New System.Drawing.Size(178, 16)
        Me.chkAnnoPrec5.TabIndex = 27
        Me.chkAnnoPrec5.Text = Resources2.StringTable.GetString2(199294)
        Me.chkAnnoPrec5.UseVisualStyleBackColor = False
        '
        'chkAnnoPrec4
        '
        Me.chkAnnoPrec4.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnoPrec4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnoPrec4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnoPrec4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnnoPrec4.Location = New System.Drawing.Point(192, 70)
        Me.chkAnnoPrec4.Name = Resources2.StringTable.GetString2(199356)
        Me.chkAnnoPrec4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnoPrec4.Size = New System.Drawing.Size(175, 16)
        Me.chkAnnoPrec4.TabIndex = 26
        Me.chkAnnoPrec4.Text = Resources2.StringTable.GetString2(199384)
        Me.chkAnnoPrec4.UseVisualStyleBackColor = False
        '
        'chkAnnoPrec3
        '
        Me.chkAnnoPrec3.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnoPrec3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnoPrec3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnoPrec3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnnoPrec3.Location = New System.Drawing.Point(8, 88)
        Me.chkAnnoPrec3.Name = Resources2.StringTable.GetString2(199446)
        Me.chkAnnoPrec3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnoPrec3.Size = New System.Drawing.Size(179, 16)
        Me.chkAnnoPrec3.TabIndex = 18
        Me.chkAnnoPrec3.Text = Resources2.StringTable.GetString2(199474)
        Me.chkAnnoPrec3.UseVisualStyleBackColor = False
        '
        'chkAnnoPrec2
        '
        Me.chkAnnoPrec2.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnoPrec2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnoPrec2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnoPrec2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnnoPrec2.Location = New System.Drawing.Point(8, 69)
        Me.chkAnnoPrec2.Name = Resources2.StringTable.GetString2(199536)
        Me.chkAnnoPrec2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnoPrec2.Size = New System.Drawing.Size(178, 16)
        Me.chkAnnoPrec2.TabIndex = 17
        Me.chkAnnoPrec2.Text = Resources2.StringTable.GetString2(199564)
        Me.chkAnnoPrec2.UseVisualStyleBackColor = False
        '
        'chkAnnoPrec
        '
        Me.chkAnnoPrec.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnoPrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnnoPrec.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnoPrec.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAnnoPrec.Location = New System.Drawing.Point(8, 51)
        Me.chkAnnoPrec.Name = Resources2.StringTable.GetString2(199626)
        Me.chkAnnoPrec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnnoPrec.Size = New System.Drawing.Size(190, 16)
        Me.chkAnnoPrec.TabIndex = 13
        Me.chkAnnoPrec.Text = Resources2.StringTable.GetString2(199652)
        Me.chkAnnoPrec.UseVisualStyleBackColor = False
        '
        'chkConvertite
        '
        Me.chkConvertite.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertite.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertite.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkConvertite.Location = New System.Drawing.Point(8, 33)
        Me.chkConvertite.Name = Resources2.StringTable.GetString2(199710)
        Me.chkConvertite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertite.Size = New System.Drawing.Size(180, 17)
        Me.chkConvertite.TabIndex = 11
        Me.chkConvertite.Text = Resources2.StringTable.GetString2(199740)
        Me.chkConvertite.UseVisualStyleBackColor = False
        '
        'txtCliente
        '
        Me.txtCliente.AllowEmptyDateTextValue = False
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCliente.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCliente.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCliente.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(72, 10)
        Me.txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = CType(0, Long)
        Me.txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MinNumber = CType(0, Long)
        Me.txtCliente.mrAlignment = mrTextbox.mrTextbox._Algin.mrLeft
        Me.txtCliente.mrAppearance = mrTextbox.mrTextbox._ATypes.mr3D
        Me.txtCliente.mrBorderStyle = mrTextbox.mrTextbox._BType.mrFlat
        Me.txtCliente.mrTextType = mrTextbox.mrTextbox._Type.mrSingleLetter
        Me.txtCliente.Name = Resources2.StringTable.GetString2(27152)
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0.0R
        Me.txtCliente.RangeMin = 0.0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.ShowCalendar = False
        Me.txtCliente.Size = New System.Drawing.Size(73, 20)
        Me.txtCliente.TabIndex = 6
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.Value = New Date(2024, 9, 16, 11, 25, 6, 787)
        Me.txtCliente.WhatType = mrTextbox.mrTextbox._WhatType.mrWhatText
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData2.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 2
        Me.mskData2.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.mskData2.IsTextToBeSelected = True
        Me.mskData2.Location = New System.Drawing.Point(336, 12)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = mrTextbox.mrTextbox._Algin.mrLeft
        Me.mskData2.mrAppearance = mrTextbox.mrTextbox._ATypes.mr3D
        Me.mskData2.mrBorderStyle = mrTextbox.mrTextbox._BType.mrFlat
        Me.mskData2.mrTextType = mrTextbox.mrTextbox._Type.mrDate
        Me.mskData2.Name = Resources2.StringTable.GetString2(50154)
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0.0R
        Me.mskData2.RangeMin = 0.0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = False
        Me.mskData2.Size = New System.Drawing.Size(73, 20)
        Me.mskData2.TabIndex = 8
        Me.mskData2.Text = Resources2.StringTable.GetString2(199790)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 1, 12, 0, 0, 0, 0)
        Me.mskData2.WhatType = mrTextbox.mrTextbox._WhatType.mrWhatBoth
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData1.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.mskData1.IsTextToBeSelected = True
        Me.mskData1.Location = New System.Drawing.Point(240, 12)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = mrTextbox.mrTextbox._Algin.mrLeft
        Me.mskData1.mrAppearance = mrTextbox.mrTextbox._ATypes.mr3D
        Me.mskData1.mrBorderStyle = mrTextbox.mrTextbox._BType.mrFlat
        Me.mskData1.mrTextType = mrTextbox.mrTextbox._Type.mrDate
        Me.mskData1.Name = Resources2.StringTable.GetString2(50228)
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0.0R
        Me.mskData1.RangeMin = 0.0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = False
        Me.mskData1.Size = New System.Drawing.Size(73, 20)
        Me.mskData1.TabIndex = 7
        Me.mskData1.Text = Resources2.StringTable.GetString2(199790)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 1, 12, 0, 0, 0, 0)
        Me.mskData1.WhatType = mrTextbox.mrTextbox._WhatType.mrWhatBoth
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(176, 13)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = Resources2.StringTable.GetString2(115134)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(316, 15)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(21, 17)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = Resources2.StringTable.GetString2(115124)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(8, 13)
        Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(66, 17)
        Me.lblConto.TabIndex = 10
        Me.lblConto.Text = Resources2.StringTable.GetString2(27392)
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameImport
        '
        Me.FrameImport.BackColor = System.Drawing.Color.Transparent
        Me.FrameImport.Controls.Add(Me.chkShowOnlyDocParz)
        Me.FrameImport.Controls.Add(Me.cmdImportParz)
        Me.FrameImport.Controls.Add(Me.ChkSelAll)
        Me.FrameImport.Controls.Add(Me.chkRipresaEstremiDDT)
        Me.FrameImport.Controls.Add(Me.cmdImporta)
        Me.FrameImport.Controls.Add(Me.Label1)
        Me.FrameImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameImport.Location = New System.Drawing.Point(436, 0)
        Me.FrameImport.Name = Resources2.StringTable.GetString2(199814)
        Me.FrameImport.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameImport.Size = New System.Drawing.Size(369, 107)
        Me.FrameImport.TabIndex = 3
        Me.FrameImport.TabStop = False
        '
        'chkShowOnlyDocParz
        '
        Me.chkShowOnlyDocParz.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOnlyDocParz.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowOnlyDocParz.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowOnlyDocParz.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowOnlyDocParz.Location = New System.Drawing.Point(8, 56)
        Me.chkShowOnlyDocParz.Name = Resources2.StringTable.GetString2(199840)
        Me.chkShowOnlyDocParz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowOnlyDocParz.Size = New System.Drawing.Size(241, 17)
        Me.chkShowOnlyDocParz.TabIndex = 25
        Me.chkShowOnlyDocParz.Text = Resources2.StringTable.GetString2(199880)
        Me.chkShowOnlyDocParz.UseVisualStyleBackColor = False
        '
        'cmdImportParz
        '
        Me.cmdImportParz.BackColor = System.Drawing.Color.White
        Me.cmdImportParz.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportParz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportParz.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportParz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportParz.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(199954)), System.Drawing.Image)
        Me.cmdImportParz.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImportParz.Location = New System.Drawing.Point(272, 8)
        Me.cmdImportParz.Name = Resources2.StringTable.GetString2(199996)
        Me.cmdImportParz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportParz.Size = New System.Drawing.Size(89, 44)
        Me.cmdImportParz.TabIndex = 24
        Me.cmdImportParz.Text = Resources2.StringTable.GetString2(200026)
        Me.cmdImportParz.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImportParz.UseVisualStyleBackColor = False
        '
        'ChkSelAll
        '
        Me.ChkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.ChkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSelAll.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkSelAll.Location = New System.Drawing.Point(8, 88)
        Me.ChkSelAll.Name = Resources2.StringTable.GetString2(158758)
        Me.ChkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSelAll.Size = New System.Drawing.Size(209, 17)
        Me.ChkSelAll.TabIndex = 19
        Me.ChkSelAll.Text = Resources2.StringTable.GetString2(200062)
        Me.ChkSelAll.UseVisualStyleBackColor = False
        '
        'chkRipresaEstremiDDT
        '
        Me.chkRipresaEstremiDDT.BackColor = System.Drawing.Color.Transparent
        Me.chkRipresaEstremiDDT.Checked = True
        Me.chkRipresaEstremiDDT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRipresaEstremiDDT.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRipresaEstremiDDT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRipresaEstremiDDT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRipresaEstremiDDT.Location = New System.Drawing.Point(8, 72)
        Me.chkRipresaEstremiDDT.Name = Resources2.StringTable.GetString2(200120)
        Me.chkRipresaEstremiDDT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRipresaEstremiDDT.Size = New System.Drawing.Size(217, 17)
        Me.chkRipresaEstremiDDT.TabIndex = 14
        Me.chkRipresaEstremiDDT.Text = Resources2.StringTable.GetString2(200164)
        Me.chkRipresaEstremiDDT.UseVisualStyleBackColor = False
        '
        'cmdImporta
        '
        Me.cmdImporta.BackColor = System.Drawing.Color.White
        Me.cmdImporta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImporta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImporta.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(158838)), System.Drawing.Image)
        Me.cmdImporta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImporta.Location = New System.Drawing.Point(256, 54)
        Me.cmdImporta.Name = Resources2.StringTable.GetString2(158874)
        Me.cmdImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImporta.Size = New System.Drawing.Size(105, 50)
        Me.cmdImporta.TabIndex = 12
        Me.cmdImporta.Text = Resources2.StringTable.GetString2(200248)
        Me.cmdImporta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImporta.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(249, 41)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = Resources2.StringTable.GetString2(200286)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 512)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(952, 22)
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
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(129266)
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
        Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(151, 22)
        Me._StatusBar1_Panel7.Text = Resources2.StringTable.GetString2(200572)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flexGriglia
        '
        Me.flexGriglia.AllowUserToAddRows = False
        Me.flexGriglia.AllowUserToDeleteRows = False
        Me.flexGriglia.AllowUserToResizeColumns = False
        Me.flexGriglia.AllowUserToResizeRows = False
        Me.flexGriglia.Anchor = CType(((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.flexGriglia.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGriglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGriglia.CausesValidation = False
        Me.flexGriglia.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGriglia.ClipSeparators = ""
        Me.flexGriglia.ColSel = 0
        Me.flexGriglia.ColumCount = 0
        Me.flexGriglia.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGriglia.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGriglia.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexGriglia.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGriglia.EnableHeadersVisualStyles = False
        Me.flexGriglia.ExtendLastCol = False
        Me.flexGriglia.FixedCols = 0
        Me.flexGriglia.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGriglia.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGriglia.IsNewTable = False
        Me.flexGriglia.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGriglia.LeftCol = 0
        Me.flexGriglia.Location = New System.Drawing.Point(10, 112)
        Me.flexGriglia.Name = Resources2.StringTable.GetString2(200638)
        Me.flexGriglia.NextCurrentCol = -1
        Me.flexGriglia.NextCurrentRow = -1
        Me.flexGriglia.OnEnterGoNextCol = True
        Me.flexGriglia.Row = 0
        Me.flexGriglia.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGriglia.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexGriglia.RowHeadersVisible = False
        Me.flexGriglia.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGriglia.RowSel = 0
        Me.flexGriglia.ScrollTrack = True
        Me.flexGriglia.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGriglia.SetGridStyle = 7
        Me.flexGriglia.ShowCellToolTips = False
        Me.flexGriglia.Size = New System.Drawing.Size(931, 393)
        Me.flexGriglia.StandardTab = True
        Me.flexGriglia.StopPaint = False
        Me.flexGriglia.TabIndex = 2
        Me.flexGriglia.Visible = False
        '
        'ImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(952, 534)
        Me.Controls.Add(Me.FrameXLS)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FrameImport)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.flexGriglia)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(200664)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(200696)
        Me.FrameXLS.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.FrameImport.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.flexGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
