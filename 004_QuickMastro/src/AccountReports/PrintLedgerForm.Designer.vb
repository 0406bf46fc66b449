Namespace AccountReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintLedgerForm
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

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ExportExcelButton As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents chkRiscoClosed As System.Windows.Forms.CheckBox
    Public WithEvents chkRicavi As System.Windows.Forms.CheckBox
    Public WithEvents chkCosti As System.Windows.Forms.CheckBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents lblDeskConto As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents frameFiltro As System.Windows.Forms.GroupBox
    Public SaveExportDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents lblTotCompPassivi As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents lblCompAnnoPassivi As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents lblCompResiduePassivi As System.Windows.Forms.Label
    Public WithEvents lblCompPrecPassivi As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblTotCompAttivi As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents lblCompAnnoAttivi As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents lblTrovatePassivi As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblTrovateAttivi As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblCompPrecAttivi As System.Windows.Forms.Label
    Public WithEvents lblValIniAttivi As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblCompResidueAttivi As System.Windows.Forms.Label
    Public WithEvents lblValIniPassivi As System.Windows.Forms.Label
    Public WithEvents FrameBottom As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintLedgerForm))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.ExportExcelButton = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.frameFiltro = New System.Windows.Forms.GroupBox()
        Me.chkRiscoClosed = New System.Windows.Forms.CheckBox()
        Me.chkRicavi = New System.Windows.Forms.CheckBox()
        Me.chkCosti = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.lblDeskConto = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SaveExportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FrameBottom = New System.Windows.Forms.GroupBox()
        Me.lblTotCompPassivi = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblCompAnnoPassivi = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblCompResiduePassivi = New System.Windows.Forms.Label()
        Me.lblCompPrecPassivi = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTotCompAttivi = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblCompAnnoAttivi = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblTrovatePassivi = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTrovateAttivi = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCompPrecAttivi = New System.Windows.Forms.Label()
        Me.lblValIniAttivi = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCompResidueAttivi = New System.Windows.Forms.Label()
        Me.lblValIniPassivi = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.frameFiltro.SuspendLayout()
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.FrameBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(75, 12)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(48, 45)
        Me.cmdPrint.TabIndex = 24
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOk.Location = New System.Drawing.Point(518, 44)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(47, 30)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdOk, "Scegli")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.ExportExcelButton)
        Me.Frame2.Controls.Add(Me.cmdPrint)
        Me.Frame2.Controls.Add(Me.cmdExit)
        Me.Frame2.ForeColor = System.Drawing.Color.Black
        Me.Frame2.Location = New System.Drawing.Point(8, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(185, 64)
        Me.Frame2.TabIndex = 22
        Me.Frame2.TabStop = False
        '
        'ExportExcelButton
        '
        Me.ExportExcelButton.BackColor = System.Drawing.Color.White
        Me.ExportExcelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportExcelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportExcelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportExcelButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportExcelButton.Location = New System.Drawing.Point(129, 12)
        Me.ExportExcelButton.Name = "ExportExcelButton"
        Me.ExportExcelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportExcelButton.Size = New System.Drawing.Size(48, 45)
        Me.ExportExcelButton.TabIndex = 25
        Me.ExportExcelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportExcelButton.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(7, 12)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 45)
        Me.cmdExit.TabIndex = 23
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.ForeColor = System.Drawing.Color.Black
        Me.Frame1.Location = New System.Drawing.Point(851, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(145, 64)
        Me.Frame1.TabIndex = 18
        Me.Frame1.TabStop = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(8, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(129, 44)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Piano dei conti"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameFiltro
        '
        Me.frameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.frameFiltro.Controls.Add(Me.chkRiscoClosed)
        Me.frameFiltro.Controls.Add(Me.chkRicavi)
        Me.frameFiltro.Controls.Add(Me.chkCosti)
        Me.frameFiltro.Controls.Add(Me.cmdOk)
        Me.frameFiltro.Controls.Add(Me.mskData2)
        Me.frameFiltro.Controls.Add(Me.mskData1)
        Me.frameFiltro.Controls.Add(Me.mskConto)
        Me.frameFiltro.Controls.Add(Me.lblDeskConto)
        Me.frameFiltro.Controls.Add(Me.Label11)
        Me.frameFiltro.Controls.Add(Me.Label9)
        Me.frameFiltro.Controls.Add(Me.Label8)
        Me.frameFiltro.ForeColor = System.Drawing.Color.Black
        Me.frameFiltro.Location = New System.Drawing.Point(247, 0)
        Me.frameFiltro.Name = "frameFiltro"
        Me.frameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.frameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameFiltro.Size = New System.Drawing.Size(577, 83)
        Me.frameFiltro.TabIndex = 15
        Me.frameFiltro.TabStop = False
        Me.frameFiltro.Text = "Filtri"
        '
        'chkRiscoClosed
        '
        Me.chkRiscoClosed.BackColor = System.Drawing.Color.Transparent
        Me.chkRiscoClosed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRiscoClosed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRiscoClosed.Location = New System.Drawing.Point(431, 12)
        Me.chkRiscoClosed.Name = "chkRiscoClosed"
        Me.chkRiscoClosed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRiscoClosed.Size = New System.Drawing.Size(143, 17)
        Me.chkRiscoClosed.TabIndex = 30
        Me.chkRiscoClosed.Text = "Escludi chiusi"
        Me.chkRiscoClosed.UseVisualStyleBackColor = False
        '
        'chkRicavi
        '
        Me.chkRicavi.BackColor = System.Drawing.Color.Transparent
        Me.chkRicavi.Checked = True
        Me.chkRicavi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRicavi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRicavi.Location = New System.Drawing.Point(264, 33)
        Me.chkRicavi.Name = "chkRicavi"
        Me.chkRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRicavi.Size = New System.Drawing.Size(169, 17)
        Me.chkRicavi.TabIndex = 27
        Me.chkRicavi.Text = "Mostra solo RICAVI"
        Me.chkRicavi.UseVisualStyleBackColor = False
        '
        'chkCosti
        '
        Me.chkCosti.BackColor = System.Drawing.Color.Transparent
        Me.chkCosti.Checked = True
        Me.chkCosti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCosti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCosti.Location = New System.Drawing.Point(264, 12)
        Me.chkCosti.Name = "chkCosti"
        Me.chkCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCosti.Size = New System.Drawing.Size(161, 17)
        Me.chkCosti.TabIndex = 26
        Me.chkCosti.Text = "Mostra solo COSTI"
        Me.chkCosti.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = ""
        Me.mskData2.CMcut = ""
        Me.mskData2.CMdel = ""
        Me.mskData2.CMpaste = ""
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 2
        Me.mskData2.DecimalSign = "."
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.MRDATE
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(155, 19)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0.0R
        Me.mskData2.RangeMin = 0.0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(87, 20)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = "__/__/____"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Out
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = ""
        Me.mskData1.CMcut = ""
        Me.mskData1.CMdel = ""
        Me.mskData1.CMpaste = ""
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = "."
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.MRDATE
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(48, 19)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0.0R
        Me.mskData1.RangeMin = 0.0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(87, 20)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = "__/__/____"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Out
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'mskConto
        '
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = ""
        Me.mskConto.CMcut = ""
        Me.mskConto.CMdel = ""
        Me.mskConto.CMpaste = ""
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = "."
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.All
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(104, 55)
        Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MaxLength = 50
        Me.mskConto.MaxNumber = CType(0, Long)
        Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MinNumber = CType(0, Long)
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = 2
        Me.mskConto.mrTextType = 0
        Me.mskConto.Name = "mskConto"
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0.0R
        Me.mskConto.RangeMin = 0.0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.ShowCalendar = False
        Me.mskConto.Size = New System.Drawing.Size(105, 20)
        Me.mskConto.TabIndex = 3
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Out
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 10, 17, 49, 46, 900)
        Me.mskConto.WhatType = 0
        '
        'lblDeskConto
        '
        Me.lblDeskConto.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeskConto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDeskConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskConto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeskConto.Location = New System.Drawing.Point(216, 57)
        Me.lblDeskConto.Name = "lblDeskConto"
        Me.lblDeskConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskConto.Size = New System.Drawing.Size(289, 17)
        Me.lblDeskConto.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(89, 17)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Codice"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(136, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(19, 15)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "A"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(16, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Dal"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlexRatei
        '
        Me.FlexRatei.AllowUserToAddRows = False
        Me.FlexRatei.AllowUserToDeleteRows = False
        Me.FlexRatei.AllowUserToResizeColumns = False
        Me.FlexRatei.AllowUserToResizeRows = False
        Me.FlexRatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexRatei.CausesValidation = False
        Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexRatei.ClipSeparators = ""
        Me.FlexRatei.ColSel = 0
        Me.FlexRatei.ColumCount = 0
        Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexRatei.DecimalSeparator = "."
        Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexRatei.EnableHeadersVisualStyles = False
        Me.FlexRatei.ExtendLastCol = False
        Me.FlexRatei.FixedCols = 0
        Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.ControlText
        Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexRatei.IsNewTable = False
        Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexRatei.LeftCol = 0
        Me.FlexRatei.Location = New System.Drawing.Point(8, 89)
        Me.FlexRatei.Name = "FlexRatei"
        Me.FlexRatei.NextCurrentCol = -1
        Me.FlexRatei.NextCurrentRow = -1
        Me.FlexRatei.OnEnterGoNextCol = True
        Me.FlexRatei.Row = 0
        Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.FlexRatei.RowHeadersVisible = False
        Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexRatei.RowSel = 0
        Me.FlexRatei.ScrollTrack = True
        Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexRatei.SetGridStyle = 7
        Me.FlexRatei.ShowCellToolTips = False
        Me.FlexRatei.Size = New System.Drawing.Size(988, 105)
        Me.FlexRatei.StandardTab = True
        Me.FlexRatei.StopPaint = False
        Me.FlexRatei.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 14
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Label18"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(100, 22)
        Me._StatusBar1_Panel2.Text = "Label19"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(320, 22)
        Me._StatusBar1_Panel4.Text = "ToolStripStatusLabel4"
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(113, 22)
        Me._StatusBar1_Panel6.Text = "Label15"
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameBottom
        '
        Me.FrameBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameBottom.BackColor = System.Drawing.Color.Transparent
        Me.FrameBottom.Controls.Add(Me.lblTotCompPassivi)
        Me.FrameBottom.Controls.Add(Me.Label20)
        Me.FrameBottom.Controls.Add(Me.lblCompAnnoPassivi)
        Me.FrameBottom.Controls.Add(Me.Label18)
        Me.FrameBottom.Controls.Add(Me.lblCompResiduePassivi)
        Me.FrameBottom.Controls.Add(Me.lblCompPrecPassivi)
        Me.FrameBottom.Controls.Add(Me.Label12)
        Me.FrameBottom.Controls.Add(Me.Label5)
        Me.FrameBottom.Controls.Add(Me.lblTotCompAttivi)
        Me.FrameBottom.Controls.Add(Me.Label16)
        Me.FrameBottom.Controls.Add(Me.lblCompAnnoAttivi)
        Me.FrameBottom.Controls.Add(Me.Label14)
        Me.FrameBottom.Controls.Add(Me.Label13)
        Me.FrameBottom.Controls.Add(Me.lblTrovatePassivi)
        Me.FrameBottom.Controls.Add(Me.Label4)
        Me.FrameBottom.Controls.Add(Me.Label3)
        Me.FrameBottom.Controls.Add(Me.lblTrovateAttivi)
        Me.FrameBottom.Controls.Add(Me.Label7)
        Me.FrameBottom.Controls.Add(Me.lblCompPrecAttivi)
        Me.FrameBottom.Controls.Add(Me.lblValIniAttivi)
        Me.FrameBottom.Controls.Add(Me.Label2)
        Me.FrameBottom.Controls.Add(Me.Label1)
        Me.FrameBottom.Controls.Add(Me.lblCompResidueAttivi)
        Me.FrameBottom.Controls.Add(Me.lblValIniPassivi)
        Me.FrameBottom.ForeColor = System.Drawing.Color.Black
        Me.FrameBottom.Location = New System.Drawing.Point(8, 547)
        Me.FrameBottom.Name = "FrameBottom"
        Me.FrameBottom.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameBottom.Size = New System.Drawing.Size(945, 89)
        Me.FrameBottom.TabIndex = 5
        Me.FrameBottom.TabStop = False
        '
        'lblTotCompPassivi
        '
        Me.lblTotCompPassivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotCompPassivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotCompPassivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotCompPassivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotCompPassivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotCompPassivi.Location = New System.Drawing.Point(808, 64)
        Me.lblTotCompPassivi.Name = "lblTotCompPassivi"
        Me.lblTotCompPassivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotCompPassivi.Size = New System.Drawing.Size(129, 17)
        Me.lblTotCompPassivi.TabIndex = 47
        Me.lblTotCompPassivi.Text = "0"
        Me.lblTotCompPassivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(616, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(185, 17)
        Me.Label20.TabIndex = 46
        Me.Label20.Text = "Totale comp periodo Passivi"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompAnnoPassivi
        '
        Me.lblCompAnnoPassivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompAnnoPassivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompAnnoPassivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompAnnoPassivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompAnnoPassivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompAnnoPassivi.Location = New System.Drawing.Point(808, 48)
        Me.lblCompAnnoPassivi.Name = "lblCompAnnoPassivi"
        Me.lblCompAnnoPassivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompAnnoPassivi.Size = New System.Drawing.Size(129, 17)
        Me.lblCompAnnoPassivi.TabIndex = 45
        Me.lblCompAnnoPassivi.Text = "0"
        Me.lblCompAnnoPassivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(616, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(185, 17)
        Me.Label18.TabIndex = 44
        Me.Label18.Text = "Comp dell'anno: Passivi"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompResiduePassivi
        '
        Me.lblCompResiduePassivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompResiduePassivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompResiduePassivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompResiduePassivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompResiduePassivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompResiduePassivi.Location = New System.Drawing.Point(808, 32)
        Me.lblCompResiduePassivi.Name = "lblCompResiduePassivi"
        Me.lblCompResiduePassivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompResiduePassivi.Size = New System.Drawing.Size(129, 17)
        Me.lblCompResiduePassivi.TabIndex = 43
        Me.lblCompResiduePassivi.Text = "0"
        Me.lblCompResiduePassivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompPrecPassivi
        '
        Me.lblCompPrecPassivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompPrecPassivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompPrecPassivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompPrecPassivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompPrecPassivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompPrecPassivi.Location = New System.Drawing.Point(808, 16)
        Me.lblCompPrecPassivi.Name = "lblCompPrecPassivi"
        Me.lblCompPrecPassivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompPrecPassivi.Size = New System.Drawing.Size(129, 17)
        Me.lblCompPrecPassivi.TabIndex = 42
        Me.lblCompPrecPassivi.Text = "0"
        Me.lblCompPrecPassivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(616, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(185, 17)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Comp anni precedenti: Passivi"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(616, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(185, 17)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Comp residue: Passivi"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotCompAttivi
        '
        Me.lblTotCompAttivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotCompAttivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotCompAttivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotCompAttivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotCompAttivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotCompAttivi.Location = New System.Drawing.Point(448, 64)
        Me.lblTotCompAttivi.Name = "lblTotCompAttivi"
        Me.lblTotCompAttivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotCompAttivi.Size = New System.Drawing.Size(129, 17)
        Me.lblTotCompAttivi.TabIndex = 39
        Me.lblTotCompAttivi.Text = "0"
        Me.lblTotCompAttivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(256, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(185, 17)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "Totale comp periodo Attivi"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompAnnoAttivi
        '
        Me.lblCompAnnoAttivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompAnnoAttivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompAnnoAttivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompAnnoAttivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompAnnoAttivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompAnnoAttivi.Location = New System.Drawing.Point(448, 48)
        Me.lblCompAnnoAttivi.Name = "lblCompAnnoAttivi"
        Me.lblCompAnnoAttivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompAnnoAttivi.Size = New System.Drawing.Size(129, 17)
        Me.lblCompAnnoAttivi.TabIndex = 37
        Me.lblCompAnnoAttivi.Text = "0"
        Me.lblCompAnnoAttivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(256, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(185, 17)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Comp dell'anno: Attivi"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(8, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(129, 17)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Trovate dal periodo ►"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTrovatePassivi
        '
        Me.lblTrovatePassivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblTrovatePassivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrovatePassivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrovatePassivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrovatePassivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTrovatePassivi.Location = New System.Drawing.Point(144, 48)
        Me.lblTrovatePassivi.Name = "lblTrovatePassivi"
        Me.lblTrovatePassivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrovatePassivi.Size = New System.Drawing.Size(41, 17)
        Me.lblTrovatePassivi.TabIndex = 34
        Me.lblTrovatePassivi.Text = "0"
        Me.lblTrovatePassivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(264, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(177, 17)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Comp dell'anno: Residuo(2)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(272, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(169, 17)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Comp anni precedenti (1)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTrovateAttivi
        '
        Me.lblTrovateAttivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblTrovateAttivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrovateAttivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrovateAttivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrovateAttivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTrovateAttivi.Location = New System.Drawing.Point(144, 16)
        Me.lblTrovateAttivi.Name = "lblTrovateAttivi"
        Me.lblTrovateAttivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrovateAttivi.Size = New System.Drawing.Size(41, 17)
        Me.lblTrovateAttivi.TabIndex = 13
        Me.lblTrovateAttivi.Text = "0"
        Me.lblTrovateAttivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(129, 17)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Trovate fino al periodo ►"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompPrecAttivi
        '
        Me.lblCompPrecAttivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompPrecAttivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompPrecAttivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompPrecAttivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompPrecAttivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompPrecAttivi.Location = New System.Drawing.Point(448, 16)
        Me.lblCompPrecAttivi.Name = "lblCompPrecAttivi"
        Me.lblCompPrecAttivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompPrecAttivi.Size = New System.Drawing.Size(129, 17)
        Me.lblCompPrecAttivi.TabIndex = 11
        Me.lblCompPrecAttivi.Text = "0"
        Me.lblCompPrecAttivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValIniAttivi
        '
        Me.lblValIniAttivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblValIniAttivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblValIniAttivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblValIniAttivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValIniAttivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValIniAttivi.Location = New System.Drawing.Point(144, 32)
        Me.lblValIniAttivi.Name = "lblValIniAttivi"
        Me.lblValIniAttivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblValIniAttivi.Size = New System.Drawing.Size(97, 17)
        Me.lblValIniAttivi.TabIndex = 10
        Me.lblValIniAttivi.Text = "0"
        Me.lblValIniAttivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Valore a inizio periodo (3)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Residuo precedente Attivi(1)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompResidueAttivi
        '
        Me.lblCompResidueAttivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblCompResidueAttivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompResidueAttivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompResidueAttivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompResidueAttivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompResidueAttivi.Location = New System.Drawing.Point(448, 32)
        Me.lblCompResidueAttivi.Name = "lblCompResidueAttivi"
        Me.lblCompResidueAttivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompResidueAttivi.Size = New System.Drawing.Size(129, 17)
        Me.lblCompResidueAttivi.TabIndex = 7
        Me.lblCompResidueAttivi.Text = "0"
        Me.lblCompResidueAttivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValIniPassivi
        '
        Me.lblValIniPassivi.BackColor = System.Drawing.SystemColors.Window
        Me.lblValIniPassivi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblValIniPassivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblValIniPassivi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValIniPassivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValIniPassivi.Location = New System.Drawing.Point(144, 64)
        Me.lblValIniPassivi.Name = "lblValIniPassivi"
        Me.lblValIniPassivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblValIniPassivi.Size = New System.Drawing.Size(97, 17)
        Me.lblValIniPassivi.TabIndex = 6
        Me.lblValIniPassivi.Text = "0"
        Me.lblValIniPassivi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 240)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(937, 25)
        Me.ProgressBar.TabIndex = 31
        Me.ProgressBar.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(8, 272)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 33
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(8, 216)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 32
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'PrintLedgerForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.frameFiltro)
        Me.Controls.Add(Me.FlexRatei)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FrameBottom)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frmdettaglioconto"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Frmdettaglioconto"
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.frameFiltro.ResumeLayout(False)
        Me.frameFiltro.PerformLayout()
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.FrameBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
