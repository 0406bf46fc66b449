Namespace BillingReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportFilterForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdRegUnico As System.Windows.Forms.Button
    Public WithEvents cmdPagamenti As System.Windows.Forms.Button
    Public WithEvents cmdIncassi As System.Windows.Forms.Button
    Public WithEvents ExportXlsButton As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents chkIncludeCO As System.Windows.Forms.CheckBox
    Public WithEvents chkElencoFTNonIncPG As System.Windows.Forms.CheckBox
    Public WithEvents chkEscludeM As System.Windows.Forms.CheckBox
    Public WithEvents chkEscludeFVFA As System.Windows.Forms.CheckBox
    Public WithEvents chkNumProg As System.Windows.Forms.CheckBox
    Public WithEvents chkHideNumOp As System.Windows.Forms.CheckBox
    Public WithEvents chkFatture As System.Windows.Forms.CheckBox
    Public WithEvents chkOPEN As System.Windows.Forms.CheckBox
    Public WithEvents chkRitenute As System.Windows.Forms.CheckBox
    Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtNumPag As mrTextbox.mrTextbox
    Public WithEvents txtNumProgr As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportFilterForm))
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdRegUnico = New System.Windows.Forms.Button()
        Me.cmdPagamenti = New System.Windows.Forms.Button()
        Me.cmdIncassi = New System.Windows.Forms.Button()
        Me.ExportXlsButton = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeCO = New System.Windows.Forms.CheckBox()
        Me.chkElencoFTNonIncPG = New System.Windows.Forms.CheckBox()
        Me.chkEscludeM = New System.Windows.Forms.CheckBox()
        Me.chkEscludeFVFA = New System.Windows.Forms.CheckBox()
        Me.chkNumProg = New System.Windows.Forms.CheckBox()
        Me.chkHideNumOp = New System.Windows.Forms.CheckBox()
        Me.chkFatture = New System.Windows.Forms.CheckBox()
        Me.chkOPEN = New System.Windows.Forms.CheckBox()
        Me.chkRitenute = New System.Windows.Forms.CheckBox()
        Me.chkNumPage = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtNumPag = New mrTextbox.mrTextbox()
        Me.txtNumProgr = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(8, 260)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 49)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = Resources2.StringTable.GetString2(39746)
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintToolTip.SetToolTip(Me.cmdExit, Resources2.StringTable.GetString2(39746))
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdRegUnico
        '
        Me.cmdRegUnico.BackColor = System.Drawing.Color.White
        Me.cmdRegUnico.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegUnico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegUnico.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegUnico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegUnico.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(289644)), System.Drawing.Image)
        Me.cmdRegUnico.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRegUnico.Location = New System.Drawing.Point(192, 260)
        Me.cmdRegUnico.Name = Resources2.StringTable.GetString2(289682)
        Me.cmdRegUnico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegUnico.Size = New System.Drawing.Size(97, 49)
        Me.cmdRegUnico.TabIndex = 23
        Me.cmdRegUnico.Text = Resources2.StringTable.GetString2(289708)
        Me.cmdRegUnico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRegUnico.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRegUnico.UseVisualStyleBackColor = False
        '
        'cmdPagamenti
        '
        Me.cmdPagamenti.BackColor = System.Drawing.Color.White
        Me.cmdPagamenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPagamenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPagamenti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPagamenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPagamenti.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(289732)), System.Drawing.Image)
        Me.cmdPagamenti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPagamenti.Location = New System.Drawing.Point(432, 260)
        Me.cmdPagamenti.Name = Resources2.StringTable.GetString2(289772)
        Me.cmdPagamenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPagamenti.Size = New System.Drawing.Size(97, 49)
        Me.cmdPagamenti.TabIndex = 20
        Me.cmdPagamenti.Text = Resources2.StringTable.GetString2(289800)
        Me.cmdPagamenti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPagamenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdPagamenti.UseVisualStyleBackColor = False
        '
        'cmdIncassi
        '
        Me.cmdIncassi.BackColor = System.Drawing.Color.White
        Me.cmdIncassi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIncassi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIncassi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIncassi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIncassi.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(289830)), System.Drawing.Image)
        Me.cmdIncassi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdIncassi.Location = New System.Drawing.Point(312, 260)
        Me.cmdIncassi.Name = Resources2.StringTable.GetString2(289866)
        Me.cmdIncassi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIncassi.Size = New System.Drawing.Size(97, 49)
        Me.cmdIncassi.TabIndex = 19
        Me.cmdIncassi.Text = Resources2.StringTable.GetString2(289890)
        Me.cmdIncassi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdIncassi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdIncassi.UseVisualStyleBackColor = False
        '
        'ExportXlsButton
        '
        Me.ExportXlsButton.BackColor = System.Drawing.Color.White
        Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportXlsButton.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportXlsButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(32332)), System.Drawing.Image)
        Me.ExportXlsButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExportXlsButton.Location = New System.Drawing.Point(72, 260)
        Me.ExportXlsButton.Name = Resources2.StringTable.GetString2(32360)
        Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportXlsButton.Size = New System.Drawing.Size(54, 49)
        Me.ExportXlsButton.TabIndex = 4
        Me.ExportXlsButton.Text = Resources2.StringTable.GetString2(121936)
        Me.ExportXlsButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ExportXlsButton.UseVisualStyleBackColor = False
        Me.ExportXlsButton.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkIncludeCO)
        Me.Frame1.Controls.Add(Me.chkElencoFTNonIncPG)
        Me.Frame1.Controls.Add(Me.chkEscludeM)
        Me.Frame1.Controls.Add(Me.chkEscludeFVFA)
        Me.Frame1.Controls.Add(Me.chkNumProg)
        Me.Frame1.Controls.Add(Me.chkHideNumOp)
        Me.Frame1.Controls.Add(Me.chkFatture)
        Me.Frame1.Controls.Add(Me.chkOPEN)
        Me.Frame1.Controls.Add(Me.chkRitenute)
        Me.Frame1.Controls.Add(Me.chkNumPage)
        Me.Frame1.Controls.Add(Me.mskData2)
        Me.Frame1.Controls.Add(Me.mskData1)
        Me.Frame1.Controls.Add(Me.txtNumPag)
        Me.Frame1.Controls.Add(Me.txtNumProgr)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(521, 241)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'chkIncludeCO
        '
        Me.chkIncludeCO.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCO.Checked = True
        Me.chkIncludeCO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeCO.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeCO.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeCO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIncludeCO.Location = New System.Drawing.Point(304, 136)
        Me.chkIncludeCO.Name = Resources2.StringTable.GetString2(289916)
        Me.chkIncludeCO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeCO.Size = New System.Drawing.Size(201, 18)
        Me.chkIncludeCO.TabIndex = 22
        Me.chkIncludeCO.Text = Resources2.StringTable.GetString2(289944)
        Me.chkIncludeCO.UseVisualStyleBackColor = False
        '
        'chkElencoFTNonIncPG
        '
        Me.chkElencoFTNonIncPG.BackColor = System.Drawing.Color.Transparent
        Me.chkElencoFTNonIncPG.Checked = True
        Me.chkElencoFTNonIncPG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkElencoFTNonIncPG.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkElencoFTNonIncPG.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkElencoFTNonIncPG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkElencoFTNonIncPG.Location = New System.Drawing.Point(16, 184)
        Me.chkElencoFTNonIncPG.Name = Resources2.StringTable.GetString2(290022)
        Me.chkElencoFTNonIncPG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkElencoFTNonIncPG.Size = New System.Drawing.Size(265, 18)
        Me.chkElencoFTNonIncPG.TabIndex = 21
        Me.chkElencoFTNonIncPG.Text = Resources2.StringTable.GetString2(290064)
        Me.chkElencoFTNonIncPG.UseVisualStyleBackColor = False
        '
        'chkEscludeM
        '
        Me.chkEscludeM.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludeM.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludeM.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludeM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludeM.Location = New System.Drawing.Point(16, 160)
        Me.chkEscludeM.Name = Resources2.StringTable.GetString2(290156)
        Me.chkEscludeM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludeM.Size = New System.Drawing.Size(265, 18)
        Me.chkEscludeM.TabIndex = 18
        Me.chkEscludeM.Text = Resources2.StringTable.GetString2(290182)
        Me.chkEscludeM.UseVisualStyleBackColor = False
        '
        'chkEscludeFVFA
        '
        Me.chkEscludeFVFA.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludeFVFA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludeFVFA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludeFVFA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludeFVFA.Location = New System.Drawing.Point(16, 112)
        Me.chkEscludeFVFA.Name = Resources2.StringTable.GetString2(290226)
        Me.chkEscludeFVFA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludeFVFA.Size = New System.Drawing.Size(465, 18)
        Me.chkEscludeFVFA.TabIndex = 17
        Me.chkEscludeFVFA.Text = Resources2.StringTable.GetString2(290258)
        Me.chkEscludeFVFA.UseVisualStyleBackColor = False
        '
        'chkNumProg
        '
        Me.chkNumProg.BackColor = System.Drawing.Color.Transparent
        Me.chkNumProg.Checked = True
        Me.chkNumProg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumProg.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumProg.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumProg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumProg.Location = New System.Drawing.Point(16, 208)
        Me.chkNumProg.Name = Resources2.StringTable.GetString2(290408)
        Me.chkNumProg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumProg.Size = New System.Drawing.Size(249, 18)
        Me.chkNumProg.TabIndex = 16
        Me.chkNumProg.Text = Resources2.StringTable.GetString2(290432)
        Me.chkNumProg.UseVisualStyleBackColor = False
        '
        'chkHideNumOp
        '
        Me.chkHideNumOp.BackColor = System.Drawing.Color.Transparent
        Me.chkHideNumOp.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideNumOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideNumOp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkHideNumOp.Location = New System.Drawing.Point(16, 136)
        Me.chkHideNumOp.Name = Resources2.StringTable.GetString2(290528)
        Me.chkHideNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideNumOp.Size = New System.Drawing.Size(265, 18)
        Me.chkHideNumOp.TabIndex = 14
        Me.chkHideNumOp.Text = Resources2.StringTable.GetString2(290556)
        Me.chkHideNumOp.UseVisualStyleBackColor = False
        '
        'chkFatture
        '
        Me.chkFatture.BackColor = System.Drawing.Color.Transparent
        Me.chkFatture.Checked = True
        Me.chkFatture.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFatture.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFatture.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFatture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFatture.Location = New System.Drawing.Point(16, 88)
        Me.chkFatture.Name = Resources2.StringTable.GetString2(290642)
        Me.chkFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFatture.Size = New System.Drawing.Size(265, 18)
        Me.chkFatture.TabIndex = 13
        Me.chkFatture.Text = Resources2.StringTable.GetString2(290666)
        Me.chkFatture.UseVisualStyleBackColor = False
        '
        'chkOPEN
        '
        Me.chkOPEN.BackColor = System.Drawing.Color.Transparent
        Me.chkOPEN.Checked = True
        Me.chkOPEN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOPEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOPEN.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOPEN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkOPEN.Location = New System.Drawing.Point(16, 64)
        Me.chkOPEN.Name = Resources2.StringTable.GetString2(290750)
        Me.chkOPEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOPEN.Size = New System.Drawing.Size(265, 18)
        Me.chkOPEN.TabIndex = 12
        Me.chkOPEN.Text = Resources2.StringTable.GetString2(290768)
        Me.chkOPEN.UseVisualStyleBackColor = False
        '
        'chkRitenute
        '
        Me.chkRitenute.BackColor = System.Drawing.Color.Transparent
        Me.chkRitenute.Checked = True
        Me.chkRitenute.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRitenute.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRitenute.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRitenute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRitenute.Location = New System.Drawing.Point(304, 88)
        Me.chkRitenute.Name = Resources2.StringTable.GetString2(290852)
        Me.chkRitenute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRitenute.Size = New System.Drawing.Size(185, 18)
        Me.chkRitenute.TabIndex = 11
        Me.chkRitenute.Text = Resources2.StringTable.GetString2(290878)
        Me.chkRitenute.UseVisualStyleBackColor = False
        '
        'chkNumPage
        '
        Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
        Me.chkNumPage.Checked = True
        Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumPage.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumPage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumPage.Location = New System.Drawing.Point(304, 64)
        Me.chkNumPage.Name = Resources2.StringTable.GetString2(272388)
        Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumPage.Size = New System.Drawing.Size(161, 18)
        Me.chkNumPage.TabIndex = 9
        Me.chkNumPage.Text = Resources2.StringTable.GetString2(272412)
        Me.chkNumPage.UseVisualStyleBackColor = False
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
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.mrTypeDate
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(209, 22)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0L
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = 0L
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
        Me.mskData2.Size = New System.Drawing.Size(93, 21)
        Me.mskData2.TabIndex = 1
        Me.mskData2.Text = Resources2.StringTable.GetString2(282348)
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack2
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.mrTri0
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
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.mrTypeDate
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(88, 22)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0L
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0L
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
        Me.mskData1.Size = New System.Drawing.Size(92, 21)
        Me.mskData1.TabIndex = 0
        Me.mskData1.Text = Resources2.StringTable.GetString2(282348)
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack2
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.mrTri0
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'txtNumPag
        '
        Me.txtNumPag.AllowEmptyDateTextValue = False
        Me.txtNumPag.AllowNegative = True
        Me.txtNumPag.AutoTab = False
        Me.txtNumPag.BorderColor = System.Drawing.Color.Black
        Me.txtNumPag.BP = False
        Me.txtNumPag.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtNumPag.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtNumPag.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtNumPag.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtNumPag.CtlEnabled = True
        Me.txtNumPag.DecimalPlaces = 0
        Me.txtNumPag.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtNumPag.ErrorBeep = False
        Me.txtNumPag.Flash = False
        Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.mrTypeInt
        Me.txtNumPag.IsTextToBeSelected = False
        Me.txtNumPag.Location = New System.Drawing.Point(352, 24)
        Me.txtNumPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MaxLength = 5
        Me.txtNumPag.MaxNumber = 0L
        Me.txtNumPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MinNumber = 0L
        Me.txtNumPag.mrAlignment = 0
        Me.txtNumPag.mrAppearance = 0
        Me.txtNumPag.mrBorderStyle = 2
        Me.txtNumPag.mrTextType = 1
        Me.txtNumPag.Name = Resources2.StringTable.GetString2(272452)
        Me.txtNumPag.NegativeAllowed = True
        Me.txtNumPag.NumericEmptyIsNotZero = False
        Me.txtNumPag.Range = False
        Me.txtNumPag.RangeMax = 0.0R
        Me.txtNumPag.RangeMin = 0.0R
        Me.txtNumPag.ShortcutsEnabled = False
        Me.txtNumPag.ShowCalendar = False
        Me.txtNumPag.Size = New System.Drawing.Size(49, 20)
        Me.txtNumPag.TabIndex = 2
        Me.txtNumPag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack2
        Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.mrTri0
        Me.txtNumPag.ValidCharaters = ""
        Me.txtNumPag.Value = New Date(2024, 7, 9, 17, 35, 16, 887)
        Me.txtNumPag.WhatType = 1
        '
        'txtNumProgr
        '
        Me.txtNumProgr.AllowEmptyDateTextValue = False
        Me.txtNumProgr.AllowNegative = True
        Me.txtNumProgr.AutoTab = False
        Me.txtNumProgr.BorderColor = System.Drawing.Color.Black
        Me.txtNumProgr.BP = False
        Me.txtNumProgr.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtNumProgr.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtNumProgr.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtNumProgr.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtNumProgr.CtlEnabled = True
        Me.txtNumProgr.DecimalPlaces = 0
        Me.txtNumProgr.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtNumProgr.ErrorBeep = False
        Me.txtNumProgr.Flash = False
        Me.txtNumProgr.InputType = mrTextbox.mrTextbox._IType.mrTypeInt
        Me.txtNumProgr.IsTextToBeSelected = False
        Me.txtNumProgr.Location = New System.Drawing.Point(265, 206)
        Me.txtNumProgr.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumProgr.MaxLength = 5
        Me.txtNumProgr.MaxNumber = 0L
        Me.txtNumProgr.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumProgr.MinNumber = 0L
        Me.txtNumProgr.mrAlignment = 0
        Me.txtNumProgr.mrAppearance = 0
        Me.txtNumProgr.mrBorderStyle = 2
        Me.txtNumProgr.mrTextType = 1
        Me.txtNumProgr.Name = Resources2.StringTable.GetString2(290938)
        Me.txtNumProgr.NegativeAllowed = True
        Me.txtNumProgr.NumericEmptyIsNotZero = False
        Me.txtNumProgr.Range = False
        Me.txtNumProgr.RangeMax = 0.0R
        Me.txtNumProgr.RangeMin = 0.0R
        Me.txtNumProgr.ShortcutsEnabled = False
        Me.txtNumProgr.ShowCalendar = False
        Me.txtNumProgr.Size = New System.Drawing.Size(49, 20)
        Me.txtNumProgr.TabIndex = 15
        Me.txtNumProgr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumProgr.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack2
        Me.txtNumProgr.TriPosition = mrTextbox.mrTextbox._TriPos.mrTri0
        Me.txtNumProgr.ValidCharaters = ""
        Me.txtNumProgr.Value = New Date(2024, 7, 9, 17, 35, 16, 892)
        Me.txtNumProgr.WhatType = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(299, 26)
        Me.Label3.Name = Resources2.StringTable.GetString2(40018)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(52, 18)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = Resources2.StringTable.GetString2(272474)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 26)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(77, 18)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = Resources2.StringTable.GetString2(115134)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(187, 26)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(20, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = Resources2.StringTable.GetString2(115124)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 312)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(535, 22)
        Me.StatusBar1.TabIndex = 5
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ReportFilterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(535, 334)
        Me.Controls.Add(Me.cmdRegUnico)
        Me.Controls.Add(Me.cmdPagamenti)
        Me.Controls.Add(Me.cmdIncassi)
        Me.Controls.Add(Me.ExportXlsButton)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(290964)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(290996)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
