Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace VatCsvImport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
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
	Public InfoTooltip As System.Windows.Forms.ToolTip
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents FrameProgress As System.Windows.Forms.GroupBox
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public FileChooser As System.Windows.Forms.OpenFileDialog
    Public WithEvents FrameHeader As System.Windows.Forms.GroupBox
    Public WithEvents chkSovrascrivi As System.Windows.Forms.CheckBox
    Public WithEvents _cmbField_9 As System.Windows.Forms.ComboBox
    Public WithEvents cmbAliqIVA As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_8 As System.Windows.Forms.ComboBox
    Public WithEvents chkIgnoraRiga As System.Windows.Forms.CheckBox
    Public WithEvents _cmbField_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_0 As System.Windows.Forms.ComboBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdRegistra As System.Windows.Forms.Button
    Public WithEvents RowLabel9 As System.Windows.Forms.Label
    Public WithEvents _lblSepara_1 As System.Windows.Forms.Label
    Public WithEvents RowLabel8 As System.Windows.Forms.Label
    Public WithEvents RowLabel7 As System.Windows.Forms.Label
    Public WithEvents RowLabel6 As System.Windows.Forms.Label
    Public WithEvents RowLabel3 As System.Windows.Forms.Label
    Public WithEvents RowLabel5 As System.Windows.Forms.Label
    Public WithEvents RowLabel4 As System.Windows.Forms.Label
    Public WithEvents RowLabel2 As System.Windows.Forms.Label
    Public WithEvents RowLabel1 As System.Windows.Forms.Label
    Public WithEvents RowLabel0 As System.Windows.Forms.Label
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexLista As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmbField As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents FirstLabelItem As FormControls.ControlCollections.LabelCollection
    Public WithEvents lblSepara As FormControls.ControlCollections.LabelCollection
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtSepDecimali As mrTextbox.mrTextbox
    Public WithEvents txtSeparaCSV As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.InfoTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrameHeader = New System.Windows.Forms.GroupBox()
        Me.txtSeparaCSV = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSepDecimali = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FrameProgress = New System.Windows.Forms.GroupBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.FileChooser = New System.Windows.Forms.OpenFileDialog()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.chkSovrascrivi = New System.Windows.Forms.CheckBox()
        Me._cmbField_9 = New System.Windows.Forms.ComboBox()
        Me.cmbAliqIVA = New System.Windows.Forms.ComboBox()
        Me._cmbField_8 = New System.Windows.Forms.ComboBox()
        Me.chkIgnoraRiga = New System.Windows.Forms.CheckBox()
        Me._cmbField_7 = New System.Windows.Forms.ComboBox()
        Me._cmbField_6 = New System.Windows.Forms.ComboBox()
        Me._cmbField_3 = New System.Windows.Forms.ComboBox()
        Me._cmbField_5 = New System.Windows.Forms.ComboBox()
        Me._cmbField_4 = New System.Windows.Forms.ComboBox()
        Me._cmbField_2 = New System.Windows.Forms.ComboBox()
        Me._cmbField_1 = New System.Windows.Forms.ComboBox()
        Me._cmbField_0 = New System.Windows.Forms.ComboBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdRegistra = New System.Windows.Forms.Button()
        Me.RowLabel9 = New System.Windows.Forms.Label()
        Me._lblSepara_1 = New System.Windows.Forms.Label()
        Me.RowLabel8 = New System.Windows.Forms.Label()
        Me.RowLabel7 = New System.Windows.Forms.Label()
        Me.RowLabel6 = New System.Windows.Forms.Label()
        Me.RowLabel3 = New System.Windows.Forms.Label()
        Me.RowLabel5 = New System.Windows.Forms.Label()
        Me.RowLabel4 = New System.Windows.Forms.Label()
        Me.RowLabel2 = New System.Windows.Forms.Label()
        Me.RowLabel1 = New System.Windows.Forms.Label()
        Me.RowLabel0 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.flexLista = New UC_FLEXGRID.UC_DataGridView()
        Me.cmbField = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.FrameHeader.SuspendLayout()
        Me.FrameProgress.SuspendLayout()
        Me.frameTop.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameHeader
        '
        Me.FrameHeader.BackColor = System.Drawing.Color.Transparent
        Me.FrameHeader.Controls.Add(Me.txtSeparaCSV)
        Me.FrameHeader.Controls.Add(Me.Label2)
        Me.FrameHeader.Controls.Add(Me.txtSepDecimali)
        Me.FrameHeader.Controls.Add(Me.Label1)
        Me.FrameHeader.Controls.Add(Me.FrameProgress)
        Me.FrameHeader.Controls.Add(Me.cmdFile)
        Me.FrameHeader.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameHeader.Location = New System.Drawing.Point(0, 0)
        Me.FrameHeader.Name = "FrameHeader"
        Me.FrameHeader.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameHeader.Size = New System.Drawing.Size(793, 70)
        Me.FrameHeader.TabIndex = 17
        Me.FrameHeader.TabStop = False
        '
        'txtSeparaCSV
        '
        Me.txtSeparaCSV.AllowEmptyDateTextValue = False
        Me.txtSeparaCSV.AllowNegative = True
        Me.txtSeparaCSV.AutoTab = False
        Me.txtSeparaCSV.BorderColor = System.Drawing.Color.Black
        Me.txtSeparaCSV.BP = False
        Me.txtSeparaCSV.CMcopy = "Copia"
        Me.txtSeparaCSV.CMcut = "Taglia"
        Me.txtSeparaCSV.CMdel = "Cancella"
        Me.txtSeparaCSV.CMpaste = "Incolla"
        Me.txtSeparaCSV.CtlEnabled = True
        Me.txtSeparaCSV.DecimalPlaces = 0
        Me.txtSeparaCSV.DecimalSign = ","
        Me.txtSeparaCSV.ErrorBeep = False
        Me.txtSeparaCSV.Flash = False
        Me.txtSeparaCSV.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeparaCSV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSeparaCSV.InputType = mrTextbox.mrTextbox._IType.TypeChar
        Me.txtSeparaCSV.IsTextToBeSelected = False
        Me.txtSeparaCSV.Location = New System.Drawing.Point(144, 8)
        Me.txtSeparaCSV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSeparaCSV.MaxLength = 1
        Me.txtSeparaCSV.MaxNumber = 0
        Me.txtSeparaCSV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSeparaCSV.MinNumber = 0
        Me.txtSeparaCSV.mrAlignment = 0
        Me.txtSeparaCSV.mrAppearance = 0
        Me.txtSeparaCSV.mrBorderStyle = 2
        Me.txtSeparaCSV.mrTextType = 0
        Me.txtSeparaCSV.Name = "txtSeparaCSV"
        Me.txtSeparaCSV.NegativeAllowed = True
        Me.txtSeparaCSV.NumericEmptyIsNotZero = False
        Me.txtSeparaCSV.Range = False
        Me.txtSeparaCSV.RangeMax = 0.0R
        Me.txtSeparaCSV.RangeMin = 0.0R
        Me.txtSeparaCSV.ShortcutsEnabled = False
        Me.txtSeparaCSV.ShowCalendar = False
        Me.txtSeparaCSV.Size = New System.Drawing.Size(28, 23)
        Me.txtSeparaCSV.TabIndex = 30
        Me.txtSeparaCSV.Text = ";"
        Me.txtSeparaCSV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSeparaCSV.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtSeparaCSV.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtSeparaCSV.ValidCharaters = ""
        Me.txtSeparaCSV.Value = New Date(2024, 11, 15, 16, 42, 37, 593)
        Me.txtSeparaCSV.WhatType = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(128, 17)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Char. separa.  campo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSepDecimali
        '
        Me.txtSepDecimali.AllowEmptyDateTextValue = False
        Me.txtSepDecimali.AllowNegative = True
        Me.txtSepDecimali.AutoTab = False
        Me.txtSepDecimali.BorderColor = System.Drawing.Color.Black
        Me.txtSepDecimali.BP = False
        Me.txtSepDecimali.CMcopy = "Copia"
        Me.txtSepDecimali.CMcut = "Taglia"
        Me.txtSepDecimali.CMdel = "Cancella"
        Me.txtSepDecimali.CMpaste = "Incolla"
        Me.txtSepDecimali.CtlEnabled = True
        Me.txtSepDecimali.DecimalPlaces = 0
        Me.txtSepDecimali.DecimalSign = ","
        Me.txtSepDecimali.ErrorBeep = False
        Me.txtSepDecimali.Flash = False
        Me.txtSepDecimali.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSepDecimali.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSepDecimali.InputType = mrTextbox.mrTextbox._IType.TypeChar
        Me.txtSepDecimali.IsTextToBeSelected = False
        Me.txtSepDecimali.Location = New System.Drawing.Point(144, 37)
        Me.txtSepDecimali.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSepDecimali.MaxLength = 2
        Me.txtSepDecimali.MaxNumber = 0
        Me.txtSepDecimali.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSepDecimali.MinNumber = 0
        Me.txtSepDecimali.mrAlignment = 0
        Me.txtSepDecimali.mrAppearance = 0
        Me.txtSepDecimali.mrBorderStyle = 2
        Me.txtSepDecimali.mrTextType = 0
        Me.txtSepDecimali.Name = "txtSepDecimali"
        Me.txtSepDecimali.NegativeAllowed = True
        Me.txtSepDecimali.NumericEmptyIsNotZero = False
        Me.txtSepDecimali.Range = False
        Me.txtSepDecimali.RangeMax = 0.0R
        Me.txtSepDecimali.RangeMin = 0.0R
        Me.txtSepDecimali.ShortcutsEnabled = False
        Me.txtSepDecimali.ShowCalendar = False
        Me.txtSepDecimali.Size = New System.Drawing.Size(28, 23)
        Me.txtSepDecimali.TabIndex = 28
        Me.txtSepDecimali.Text = ","
        Me.txtSepDecimali.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSepDecimali.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtSepDecimali.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtSepDecimali.ValidCharaters = ""
        Me.txtSepDecimali.Value = New Date(2024, 11, 15, 16, 42, 37, 593)
        Me.txtSepDecimali.WhatType = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(128, 17)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Char. separa.  decimali"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameProgress
        '
        Me.FrameProgress.BackColor = System.Drawing.Color.Transparent
        Me.FrameProgress.Controls.Add(Me.ProgressBar)
        Me.FrameProgress.Controls.Add(Me.labelfondo)
        Me.FrameProgress.Controls.Add(Me.labeltop)
        Me.FrameProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameProgress.Location = New System.Drawing.Point(488, 0)
        Me.FrameProgress.Name = "FrameProgress"
        Me.FrameProgress.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProgress.Size = New System.Drawing.Size(305, 70)
        Me.FrameProgress.TabIndex = 24
        Me.FrameProgress.TabStop = False
        Me.FrameProgress.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 27)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(289, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 25
        Me.ProgressBar.Value = 100
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(8, 53)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(177, 13)
        Me.labelfondo.TabIndex = 27
        Me.labelfondo.Text = "labelfondo"
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(8, 10)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(177, 17)
        Me.labeltop.TabIndex = 26
        Me.labeltop.Text = "labeltop"
        '
        'cmdFile
        '
        Me.cmdFile.BackColor = System.Drawing.Color.White
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFile.Location = New System.Drawing.Point(199, 18)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(117, 42)
        Me.cmdFile.TabIndex = 18
        Me.cmdFile.Text = "Carica File"
        Me.cmdFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'frameTop
        '
        Me.frameTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.chkSovrascrivi)
        Me.frameTop.Controls.Add(Me._cmbField_9)
        Me.frameTop.Controls.Add(Me.cmbAliqIVA)
        Me.frameTop.Controls.Add(Me._cmbField_8)
        Me.frameTop.Controls.Add(Me.chkIgnoraRiga)
        Me.frameTop.Controls.Add(Me._cmbField_7)
        Me.frameTop.Controls.Add(Me._cmbField_6)
        Me.frameTop.Controls.Add(Me._cmbField_3)
        Me.frameTop.Controls.Add(Me._cmbField_5)
        Me.frameTop.Controls.Add(Me._cmbField_4)
        Me.frameTop.Controls.Add(Me._cmbField_2)
        Me.frameTop.Controls.Add(Me._cmbField_1)
        Me.frameTop.Controls.Add(Me._cmbField_0)
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.Controls.Add(Me.cmdRegistra)
        Me.frameTop.Controls.Add(Me.RowLabel9)
        Me.frameTop.Controls.Add(Me._lblSepara_1)
        Me.frameTop.Controls.Add(Me.RowLabel8)
        Me.frameTop.Controls.Add(Me.RowLabel7)
        Me.frameTop.Controls.Add(Me.RowLabel6)
        Me.frameTop.Controls.Add(Me.RowLabel3)
        Me.frameTop.Controls.Add(Me.RowLabel5)
        Me.frameTop.Controls.Add(Me.RowLabel4)
        Me.frameTop.Controls.Add(Me.RowLabel2)
        Me.frameTop.Controls.Add(Me.RowLabel1)
        Me.frameTop.Controls.Add(Me.RowLabel0)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(1, 431)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(1000, 118)
        Me.frameTop.TabIndex = 3
        Me.frameTop.TabStop = False
        '
        'chkSovrascrivi
        '
        Me.chkSovrascrivi.BackColor = System.Drawing.Color.Transparent
        Me.chkSovrascrivi.Checked = True
        Me.chkSovrascrivi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSovrascrivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSovrascrivi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSovrascrivi.Location = New System.Drawing.Point(793, 36)
        Me.chkSovrascrivi.Name = "chkSovrascrivi"
        Me.chkSovrascrivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSovrascrivi.Size = New System.Drawing.Size(196, 17)
        Me.chkSovrascrivi.TabIndex = 39
        Me.chkSovrascrivi.Text = "Sovrascrivi record già esistenti"
        Me.chkSovrascrivi.UseVisualStyleBackColor = False
        '
        '_cmbField_9
        '
        Me._cmbField_9.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_9, CType(9, Short))
        Me._cmbField_9.Location = New System.Drawing.Point(644, 40)
        Me._cmbField_9.Name = "_cmbField_9"
        Me._cmbField_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_9.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_9.TabIndex = 37
        Me._cmbField_9.Text = "Combo1"
        '
        'cmbAliqIVA
        '
        Me.cmbAliqIVA.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAliqIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAliqIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAliqIVA.Location = New System.Drawing.Point(644, 80)
        Me.cmbAliqIVA.Name = "cmbAliqIVA"
        Me.cmbAliqIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAliqIVA.Size = New System.Drawing.Size(105, 21)
        Me.cmbAliqIVA.TabIndex = 35
        Me.cmbAliqIVA.Text = "Combo1"
        '
        '_cmbField_8
        '
        Me._cmbField_8.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_8, CType(8, Short))
        Me._cmbField_8.Location = New System.Drawing.Point(644, 16)
        Me._cmbField_8.Name = "_cmbField_8"
        Me._cmbField_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_8.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_8.TabIndex = 31
        Me._cmbField_8.Text = "Combo1"
        '
        'chkIgnoraRiga
        '
        Me.chkIgnoraRiga.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoraRiga.Checked = True
        Me.chkIgnoraRiga.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoraRiga.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoraRiga.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIgnoraRiga.Location = New System.Drawing.Point(793, 16)
        Me.chkIgnoraRiga.Name = "chkIgnoraRiga"
        Me.chkIgnoraRiga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoraRiga.Size = New System.Drawing.Size(196, 17)
        Me.chkIgnoraRiga.TabIndex = 30
        Me.chkIgnoraRiga.Text = "Ignora prima riga"
        Me.chkIgnoraRiga.UseVisualStyleBackColor = False
        '
        '_cmbField_7
        '
        Me._cmbField_7.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_7, CType(7, Short))
        Me._cmbField_7.Location = New System.Drawing.Point(405, 88)
        Me._cmbField_7.Name = "_cmbField_7"
        Me._cmbField_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_7.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_7.TabIndex = 11
        Me._cmbField_7.Text = "Combo1"
        '
        '_cmbField_6
        '
        Me._cmbField_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_6, CType(6, Short))
        Me._cmbField_6.Location = New System.Drawing.Point(405, 64)
        Me._cmbField_6.Name = "_cmbField_6"
        Me._cmbField_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_6.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_6.TabIndex = 10
        Me._cmbField_6.Text = "Combo1"
        '
        '_cmbField_3
        '
        Me._cmbField_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_3, CType(3, Short))
        Me._cmbField_3.Location = New System.Drawing.Point(156, 88)
        Me._cmbField_3.Name = "_cmbField_3"
        Me._cmbField_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_3.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_3.TabIndex = 7
        Me._cmbField_3.Text = "Combo1"
        '
        '_cmbField_5
        '
        Me._cmbField_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_5, CType(5, Short))
        Me._cmbField_5.Location = New System.Drawing.Point(405, 40)
        Me._cmbField_5.Name = "_cmbField_5"
        Me._cmbField_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_5.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_5.TabIndex = 9
        Me._cmbField_5.Text = "Combo1"
        '
        '_cmbField_4
        '
        Me._cmbField_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_4, CType(4, Short))
        Me._cmbField_4.Location = New System.Drawing.Point(405, 16)
        Me._cmbField_4.Name = "_cmbField_4"
        Me._cmbField_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_4.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_4.TabIndex = 8
        Me._cmbField_4.Text = "Combo1"
        '
        '_cmbField_2
        '
        Me._cmbField_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_2, CType(2, Short))
        Me._cmbField_2.Location = New System.Drawing.Point(156, 64)
        Me._cmbField_2.Name = "_cmbField_2"
        Me._cmbField_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_2.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_2.TabIndex = 6
        Me._cmbField_2.Text = "Combo1"
        '
        '_cmbField_1
        '
        Me._cmbField_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_1, CType(1, Short))
        Me._cmbField_1.Location = New System.Drawing.Point(156, 40)
        Me._cmbField_1.Name = "_cmbField_1"
        Me._cmbField_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_1.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_1.TabIndex = 5
        Me._cmbField_1.Text = "Combo1"
        '
        '_cmbField_0
        '
        Me._cmbField_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_0, CType(0, Short))
        Me._cmbField_0.Location = New System.Drawing.Point(156, 16)
        Me._cmbField_0.Name = "_cmbField_0"
        Me._cmbField_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_0.Size = New System.Drawing.Size(105, 21)
        Me._cmbField_0.TabIndex = 4
        Me._cmbField_0.Text = "Combo1"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(793, 65)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(71, 42)
        Me.cmdExit.TabIndex = 1
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdRegistra
        '
        Me.cmdRegistra.BackColor = System.Drawing.Color.White
        Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistra.Image = CType(resources.GetObject("cmdRegistra.Image"), System.Drawing.Image)
        Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistra.Location = New System.Drawing.Point(875, 65)
        Me.cmdRegistra.Name = "cmdRegistra"
        Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistra.Size = New System.Drawing.Size(119, 42)
        Me.cmdRegistra.TabIndex = 0
        Me.cmdRegistra.Text = "Registra"
        Me.cmdRegistra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRegistra.UseVisualStyleBackColor = False
        '
        'RowLabel9
        '
        Me.RowLabel9.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel9.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel9.ForeColor = System.Drawing.Color.Black
        Me.RowLabel9.Location = New System.Drawing.Point(514, 43)
        Me.RowLabel9.Name = "RowLabel9"
        Me.RowLabel9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel9.Size = New System.Drawing.Size(129, 17)
        Me.RowLabel9.TabIndex = 38
        Me.RowLabel9.Text = "CENTRO DI COSTO"
        Me.RowLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblSepara_1
        '
        Me._lblSepara_1.BackColor = System.Drawing.Color.Transparent
        Me._lblSepara_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSepara_1.ForeColor = System.Drawing.Color.Black
        Me._lblSepara_1.Location = New System.Drawing.Point(514, 83)
        Me._lblSepara_1.Name = "_lblSepara_1"
        Me._lblSepara_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSepara_1.Size = New System.Drawing.Size(129, 17)
        Me._lblSepara_1.TabIndex = 34
        Me._lblSepara_1.Text = "Aliquota IVA"
        Me._lblSepara_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel8
        '
        Me.RowLabel8.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel8.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel8.ForeColor = System.Drawing.Color.Black
        Me.RowLabel8.Location = New System.Drawing.Point(506, 20)
        Me.RowLabel8.Name = "RowLabel8"
        Me.RowLabel8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel8.Size = New System.Drawing.Size(137, 17)
        Me.RowLabel8.TabIndex = 32
        Me.RowLabel8.Text = "Numero di documento"
        Me.RowLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel7
        '
        Me.RowLabel7.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel7.ForeColor = System.Drawing.Color.Black
        Me.RowLabel7.Location = New System.Drawing.Point(260, 91)
        Me.RowLabel7.Name = "RowLabel7"
        Me.RowLabel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel7.Size = New System.Drawing.Size(146, 18)
        Me.RowLabel7.TabIndex = 23
        Me.RowLabel7.Text = "% SCONTO 2"
        Me.RowLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel6
        '
        Me.RowLabel6.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel6.ForeColor = System.Drawing.Color.Black
        Me.RowLabel6.Location = New System.Drawing.Point(260, 69)
        Me.RowLabel6.Name = "RowLabel6"
        Me.RowLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel6.Size = New System.Drawing.Size(146, 18)
        Me.RowLabel6.TabIndex = 22
        Me.RowLabel6.Text = "% SCONTO 1"
        Me.RowLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel3
        '
        Me.RowLabel3.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel3.ForeColor = System.Drawing.Color.Black
        Me.RowLabel3.Location = New System.Drawing.Point(-8, 91)
        Me.RowLabel3.Name = "RowLabel3"
        Me.RowLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel3.Size = New System.Drawing.Size(161, 17)
        Me.RowLabel3.TabIndex = 21
        Me.RowLabel3.Text = "PREZZO NETTO/ LORDO"
        Me.RowLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel5
        '
        Me.RowLabel5.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel5.ForeColor = System.Drawing.Color.Black
        Me.RowLabel5.Location = New System.Drawing.Point(252, 43)
        Me.RowLabel5.Name = "RowLabel5"
        Me.RowLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel5.Size = New System.Drawing.Size(153, 17)
        Me.RowLabel5.TabIndex = 16
        Me.RowLabel5.Text = "SCONTO"
        Me.RowLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel4
        '
        Me.RowLabel4.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel4.ForeColor = System.Drawing.Color.Black
        Me.RowLabel4.Location = New System.Drawing.Point(252, 20)
        Me.RowLabel4.Name = "RowLabel4"
        Me.RowLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel4.Size = New System.Drawing.Size(153, 17)
        Me.RowLabel4.TabIndex = 15
        Me.RowLabel4.Text = "% SCONTO"
        Me.RowLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel2
        '
        Me.RowLabel2.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel2.ForeColor = System.Drawing.Color.Black
        Me.RowLabel2.Location = New System.Drawing.Point(8, 69)
        Me.RowLabel2.Name = "RowLabel2"
        Me.RowLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel2.Size = New System.Drawing.Size(145, 17)
        Me.RowLabel2.TabIndex = 14
        Me.RowLabel2.Text = "COD. ARTICOLO"
        Me.RowLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel1
        '
        Me.RowLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel1.ForeColor = System.Drawing.Color.Black
        Me.RowLabel1.Location = New System.Drawing.Point(8, 43)
        Me.RowLabel1.Name = "RowLabel1"
        Me.RowLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel1.Size = New System.Drawing.Size(145, 17)
        Me.RowLabel1.TabIndex = 13
        Me.RowLabel1.Text = "COD. MAGAZZINO"
        Me.RowLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel0
        '
        Me.RowLabel0.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel0.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel0.ForeColor = System.Drawing.Color.Black
        Me.RowLabel0.Location = New System.Drawing.Point(8, 19)
        Me.RowLabel0.Name = "RowLabel0"
        Me.RowLabel0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel0.Size = New System.Drawing.Size(147, 17)
        Me.RowLabel0.TabIndex = 12
        Me.RowLabel0.Text = "CAMPO"
        Me.RowLabel0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 554)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 2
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
        Me._StatusBar1_Panel1.Text = "16/11/2024"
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
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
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
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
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
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(99, 22)
        Me._StatusBar1_Panel5.Text = "05/08/2024"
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
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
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
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.Text = "Eliminazione"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.FlexConti.Location = New System.Drawing.Point(8, 74)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.FlexConti.Size = New System.Drawing.Size(988, 355)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 33
        '
        'flexLista
        '
        Me.flexLista.AllowUserToAddRows = False
        Me.flexLista.AllowUserToDeleteRows = False
        Me.flexLista.AllowUserToResizeColumns = False
        Me.flexLista.AllowUserToResizeRows = False
        Me.flexLista.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexLista.CausesValidation = False
        Me.flexLista.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexLista.ClipSeparators = ""
        Me.flexLista.ColSel = 0
        Me.flexLista.ColumCount = 0
        Me.flexLista.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexLista.DecimalSeparator = ","
        Me.flexLista.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexLista.EnableHeadersVisualStyles = False
        Me.flexLista.ExtendLastCol = False
        Me.flexLista.FixedCols = 0
        Me.flexLista.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexLista.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexLista.IsNewTable = False
        Me.flexLista.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexLista.LeftCol = 0
        Me.flexLista.Location = New System.Drawing.Point(872, 8)
        Me.flexLista.Name = "flexLista"
        Me.flexLista.NextCurrentCol = -1
        Me.flexLista.NextCurrentRow = -1
        Me.flexLista.OnEnterGoNextCol = True
        Me.flexLista.Row = 0
        Me.flexLista.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexLista.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexLista.RowHeadersVisible = False
        Me.flexLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexLista.RowSel = 0
        Me.flexLista.ScrollTrack = True
        Me.flexLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexLista.SetGridStyle = 7
        Me.flexLista.ShowCellToolTips = False
        Me.flexLista.Size = New System.Drawing.Size(124, 57)
        Me.flexLista.StandardTab = True
        Me.flexLista.StopPaint = False
        Me.flexLista.TabIndex = 36
        Me.flexLista.Visible = False
        '
        'ImportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 576)
        Me.Controls.Add(Me.FrameHeader)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.flexLista)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importazione da file excel"
        Me.FrameHeader.ResumeLayout(False)
        Me.FrameHeader.PerformLayout()
        Me.FrameProgress.ResumeLayout(False)
        Me.frameTop.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
