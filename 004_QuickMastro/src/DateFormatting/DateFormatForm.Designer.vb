Namespace DateFormatting
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateFormatForm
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

    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents optDataFormatGG_MM_YYYY As System.Windows.Forms.RadioButton
    Public WithEvents optDataFormatYYYYMMGG As System.Windows.Forms.RadioButton
    Public WithEvents optDataFormatGGMMYYYY As System.Windows.Forms.RadioButton
    Public WithEvents FrameFormatoData As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public _sourceFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents txtSeparaDecimali As mrTextbox.mrTextbox
    Public WithEvents _lblSepara_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameHeader As System.Windows.Forms.GroupBox
    Public WithEvents _cmbField_15 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_14 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_13 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_12 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_11 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_10 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_9 As System.Windows.Forms.ComboBox
    Public WithEvents flexGrigliaDati As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkEscludiHeader As System.Windows.Forms.CheckBox
    Public WithEvents _cmbField_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_0 As System.Windows.Forms.ComboBox
    Public WithEvents cmdRegistra As System.Windows.Forms.Button
    Public WithEvents RowLabel16 As System.Windows.Forms.Label
    Public WithEvents RowLabel15 As System.Windows.Forms.Label
    Public WithEvents RowLabel13 As System.Windows.Forms.Label
    Public WithEvents RowLabel12 As System.Windows.Forms.Label
    Public WithEvents RowLabel11 As System.Windows.Forms.Label
    Public WithEvents RowLabel9 As System.Windows.Forms.Label
    Public WithEvents RowLabel8 As System.Windows.Forms.Label
    Public WithEvents RowLabel14 As System.Windows.Forms.Label
    Public WithEvents RowLabel7 As System.Windows.Forms.Label
    Public WithEvents RowLabel6 As System.Windows.Forms.Label
    Public WithEvents RowLabel5 As System.Windows.Forms.Label
    Public WithEvents RowLabel4 As System.Windows.Forms.Label
    Public WithEvents RowLabel3 As System.Windows.Forms.Label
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
    Public WithEvents cmbField As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents RowLabels As FormControls.ControlCollections.LabelCollection
    Public WithEvents lblSepara As FormControls.ControlCollections.LabelCollection
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateFormatForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrameHeader = New System.Windows.Forms.GroupBox()
        Me.FrameFormatoData = New System.Windows.Forms.GroupBox()
        Me.optDataFormatGG_MM_YYYY = New System.Windows.Forms.RadioButton()
        Me.optDataFormatYYYYMMGG = New System.Windows.Forms.RadioButton()
        Me.optDataFormatGGMMYYYY = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.txtSeparaDecimali = New mrTextbox.mrTextbox()
        Me._lblSepara_0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._sourceFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me._cmbField_15 = New System.Windows.Forms.ComboBox()
        Me._cmbField_14 = New System.Windows.Forms.ComboBox()
        Me._cmbField_13 = New System.Windows.Forms.ComboBox()
        Me._cmbField_12 = New System.Windows.Forms.ComboBox()
        Me._cmbField_11 = New System.Windows.Forms.ComboBox()
        Me._cmbField_10 = New System.Windows.Forms.ComboBox()
        Me._cmbField_9 = New System.Windows.Forms.ComboBox()
        Me.flexGrigliaDati = New UC_FLEXGRID.UC_DataGridView()
        Me.chkEscludiHeader = New System.Windows.Forms.CheckBox()
        Me._cmbField_6 = New System.Windows.Forms.ComboBox()
        Me._cmbField_8 = New System.Windows.Forms.ComboBox()
        Me._cmbField_7 = New System.Windows.Forms.ComboBox()
        Me._cmbField_5 = New System.Windows.Forms.ComboBox()
        Me._cmbField_4 = New System.Windows.Forms.ComboBox()
        Me._cmbField_3 = New System.Windows.Forms.ComboBox()
        Me._cmbField_2 = New System.Windows.Forms.ComboBox()
        Me._cmbField_1 = New System.Windows.Forms.ComboBox()
        Me._cmbField_0 = New System.Windows.Forms.ComboBox()
        Me.cmdRegistra = New System.Windows.Forms.Button()
        Me.RowLabel16 = New System.Windows.Forms.Label()
        Me.RowLabel15 = New System.Windows.Forms.Label()
        Me.RowLabel13 = New System.Windows.Forms.Label()
        Me.RowLabel12 = New System.Windows.Forms.Label()
        Me.RowLabel11 = New System.Windows.Forms.Label()
        Me.RowLabel9 = New System.Windows.Forms.Label()
        Me.RowLabel8 = New System.Windows.Forms.Label()
        Me.RowLabel14 = New System.Windows.Forms.Label()
        Me.RowLabel7 = New System.Windows.Forms.Label()
        Me.RowLabel6 = New System.Windows.Forms.Label()
        Me.RowLabel5 = New System.Windows.Forms.Label()
        Me.RowLabel4 = New System.Windows.Forms.Label()
        Me.RowLabel3 = New System.Windows.Forms.Label()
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
        Me.cmbField = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.RowLabels = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.lblSepara = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.FrameHeader.SuspendLayout()
        Me.FrameFormatoData.SuspendLayout()
        Me.frameTop.SuspendLayout()
        CType(Me.flexGrigliaDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameHeader
        '
        Me.FrameHeader.BackColor = System.Drawing.Color.Transparent
        Me.FrameHeader.Controls.Add(Me.FrameFormatoData)
        Me.FrameHeader.Controls.Add(Me.cmdExit)
        Me.FrameHeader.Controls.Add(Me.cmdFile)
        Me.FrameHeader.Controls.Add(Me.txtSeparaDecimali)
        Me.FrameHeader.Controls.Add(Me._lblSepara_0)
        Me.FrameHeader.Controls.Add(Me.Label1)
        Me.FrameHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameHeader.Location = New System.Drawing.Point(0, 0)
        Me.FrameHeader.Name = "FrameHeader"
        Me.FrameHeader.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameHeader.Size = New System.Drawing.Size(841, 103)
        Me.FrameHeader.TabIndex = 28
        Me.FrameHeader.TabStop = False
        '
        'FrameFormatoData
        '
        Me.FrameFormatoData.BackColor = System.Drawing.Color.Transparent
        Me.FrameFormatoData.Controls.Add(Me.optDataFormatGG_MM_YYYY)
        Me.FrameFormatoData.Controls.Add(Me.optDataFormatYYYYMMGG)
        Me.FrameFormatoData.Controls.Add(Me.optDataFormatGGMMYYYY)
        Me.FrameFormatoData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFormatoData.Location = New System.Drawing.Point(8, 9)
        Me.FrameFormatoData.Name = "FrameFormatoData"
        Me.FrameFormatoData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFormatoData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFormatoData.Size = New System.Drawing.Size(122, 87)
        Me.FrameFormatoData.TabIndex = 44
        Me.FrameFormatoData.TabStop = False
        Me.FrameFormatoData.Text = "Format Data"
        '
        'optDataFormatGG_MM_YYYY
        '
        Me.optDataFormatGG_MM_YYYY.BackColor = System.Drawing.Color.Transparent
        Me.optDataFormatGG_MM_YYYY.Checked = True
        Me.optDataFormatGG_MM_YYYY.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDataFormatGG_MM_YYYY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDataFormatGG_MM_YYYY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDataFormatGG_MM_YYYY.Location = New System.Drawing.Point(8, 62)
        Me.optDataFormatGG_MM_YYYY.Name = "optDataFormatGG_MM_YYYY"
        Me.optDataFormatGG_MM_YYYY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataFormatGG_MM_YYYY.Size = New System.Drawing.Size(104, 19)
        Me.optDataFormatGG_MM_YYYY.TabIndex = 49
        Me.optDataFormatGG_MM_YYYY.TabStop = True
        Me.optDataFormatGG_MM_YYYY.Text = "GG/MM/YYYY"
        Me.optDataFormatGG_MM_YYYY.UseVisualStyleBackColor = False
        '
        'optDataFormatYYYYMMGG
        '
        Me.optDataFormatYYYYMMGG.BackColor = System.Drawing.Color.Transparent
        Me.optDataFormatYYYYMMGG.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDataFormatYYYYMMGG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDataFormatYYYYMMGG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDataFormatYYYYMMGG.Location = New System.Drawing.Point(8, 41)
        Me.optDataFormatYYYYMMGG.Name = "optDataFormatYYYYMMGG"
        Me.optDataFormatYYYYMMGG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataFormatYYYYMMGG.Size = New System.Drawing.Size(105, 19)
        Me.optDataFormatYYYYMMGG.TabIndex = 46
        Me.optDataFormatYYYYMMGG.TabStop = True
        Me.optDataFormatYYYYMMGG.Text = "YYYY/MM/GG"
        Me.optDataFormatYYYYMMGG.UseVisualStyleBackColor = False
        '
        'optDataFormatGGMMYYYY
        '
        Me.optDataFormatGGMMYYYY.BackColor = System.Drawing.Color.Transparent
        Me.optDataFormatGGMMYYYY.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDataFormatGGMMYYYY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDataFormatGGMMYYYY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDataFormatGGMMYYYY.Location = New System.Drawing.Point(8, 18)
        Me.optDataFormatGGMMYYYY.Name = "optDataFormatGGMMYYYY"
        Me.optDataFormatGGMMYYYY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataFormatGGMMYYYY.Size = New System.Drawing.Size(104, 21)
        Me.optDataFormatGGMMYYYY.TabIndex = 45
        Me.optDataFormatGGMMYYYY.TabStop = True
        Me.optDataFormatGGMMYYYY.Text = "GGMMYYYY"
        Me.optDataFormatGGMMYYYY.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(768, 12)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(65, 49)
        Me.cmdExit.TabIndex = 33
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdFile
        '
        Me.cmdFile.BackColor = System.Drawing.Color.White
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFile.Location = New System.Drawing.Point(176, 12)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(89, 49)
        Me.cmdFile.TabIndex = 29
        Me.cmdFile.Text = "0pen TXT"
        Me.cmdFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'txtSeparaDecimali
        '
        Me.txtSeparaDecimali.AllowNegative = False
        Me.txtSeparaDecimali.AutoTab = False
        Me.txtSeparaDecimali.BorderColor = System.Drawing.Color.Black
        Me.txtSeparaDecimali.BP = False
        Me.txtSeparaDecimali.CMcopy = "&Copy"
        Me.txtSeparaDecimali.CMcut = "&Cut"
        Me.txtSeparaDecimali.CMdel = "&Delete"
        Me.txtSeparaDecimali.CMpaste = "&Paste"
        Me.txtSeparaDecimali.CtlEnabled = True
        Me.txtSeparaDecimali.DecimalPlaces = 0
        Me.txtSeparaDecimali.DecimalSign = ","
        Me.txtSeparaDecimali.ErrorBeep = False
        Me.txtSeparaDecimali.Flash = False
        Me.txtSeparaDecimali.InputType = Global.mrTextbox.mrTextbox._IType.InputTypeAlpha
        Me.txtSeparaDecimali.IsTextToBeSelected = False
        Me.txtSeparaDecimali.Location = New System.Drawing.Point(248, 71)
        Me.txtSeparaDecimali.MaxLength = 50
        Me.txtSeparaDecimali.MaxNumber = 0L
        Me.txtSeparaDecimali.MinNumber = 0L
        Me.txtSeparaDecimali.mrAlignment = Global.mrTextbox.mrTextbox.TextboxAlignmentType.[Left]
        Me.txtSeparaDecimali.mrAppearance = Global.mrTextbox.mrTextbox.AppearanceType.Flat
        Me.txtSeparaDecimali.mrBorderStyle = 2
        Me.txtSeparaDecimali.mrTextType = Global.mrTextbox.mrTextbox.TextType.AlphaNumeric
        Me.txtSeparaDecimali.Name = "txtSeparaDecimali"
        Me.txtSeparaDecimali.NegativeAllowed = False
        Me.txtSeparaDecimali.Range = False
        Me.txtSeparaDecimali.RangeMax = 0R
        Me.txtSeparaDecimali.RangeMin = 0R
        Me.txtSeparaDecimali.ShortcutsEnabled = False
        Me.txtSeparaDecimali.Size = New System.Drawing.Size(17, 20)
        Me.txtSeparaDecimali.TabIndex = 47
        Me.txtSeparaDecimali.TriangleColor = Global.mrTextbox.mrTextbox._TriColor.none
        Me.txtSeparaDecimali.TriPosition = Global.mrTextbox.mrTextbox._TriPos.Right
        Me.txtSeparaDecimali.WhatType = 0
        '
        '_lblSepara_0
        '
        Me._lblSepara_0.BackColor = System.Drawing.Color.Transparent
        Me._lblSepara_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSepara_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSepara_0.ForeColor = System.Drawing.Color.Black
        Me.lblSepara.SetOrAppend(Me._lblSepara_0, CType(0, Short))
        Me._lblSepara_0.Location = New System.Drawing.Point(136, 75)
        Me._lblSepara_0.Name = "_lblSepara_0"
        Me._lblSepara_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSepara_0.Size = New System.Drawing.Size(109, 15)
        Me._lblSepara_0.TabIndex = 48
        Me._lblSepara_0.Text = "TXT Sep.Decimali :"
        Me._lblSepara_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(290, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(358, 51)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "This procedure include Table conversion" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "TXT files from MS-DOS ED PRIMA Progra" &
    "ms"
        '
        'frameTop
        '
        Me.frameTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me._cmbField_15)
        Me.frameTop.Controls.Add(Me._cmbField_14)
        Me.frameTop.Controls.Add(Me._cmbField_13)
        Me.frameTop.Controls.Add(Me._cmbField_12)
        Me.frameTop.Controls.Add(Me._cmbField_11)
        Me.frameTop.Controls.Add(Me._cmbField_10)
        Me.frameTop.Controls.Add(Me._cmbField_9)
        Me.frameTop.Controls.Add(Me.flexGrigliaDati)
        Me.frameTop.Controls.Add(Me.chkEscludiHeader)
        Me.frameTop.Controls.Add(Me._cmbField_6)
        Me.frameTop.Controls.Add(Me._cmbField_8)
        Me.frameTop.Controls.Add(Me._cmbField_7)
        Me.frameTop.Controls.Add(Me._cmbField_5)
        Me.frameTop.Controls.Add(Me._cmbField_4)
        Me.frameTop.Controls.Add(Me._cmbField_3)
        Me.frameTop.Controls.Add(Me._cmbField_2)
        Me.frameTop.Controls.Add(Me._cmbField_1)
        Me.frameTop.Controls.Add(Me._cmbField_0)
        Me.frameTop.Controls.Add(Me.cmdRegistra)
        Me.frameTop.Controls.Add(Me.RowLabel16)
        Me.frameTop.Controls.Add(Me.RowLabel15)
        Me.frameTop.Controls.Add(Me.RowLabel13)
        Me.frameTop.Controls.Add(Me.RowLabel12)
        Me.frameTop.Controls.Add(Me.RowLabel11)
        Me.frameTop.Controls.Add(Me.RowLabel9)
        Me.frameTop.Controls.Add(Me.RowLabel8)
        Me.frameTop.Controls.Add(Me.RowLabel14)
        Me.frameTop.Controls.Add(Me.RowLabel7)
        Me.frameTop.Controls.Add(Me.RowLabel6)
        Me.frameTop.Controls.Add(Me.RowLabel5)
        Me.frameTop.Controls.Add(Me.RowLabel4)
        Me.frameTop.Controls.Add(Me.RowLabel3)
        Me.frameTop.Controls.Add(Me.RowLabel2)
        Me.frameTop.Controls.Add(Me.RowLabel1)
        Me.frameTop.Controls.Add(Me.RowLabel0)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(0, 330)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(841, 232)
        Me.frameTop.TabIndex = 3
        Me.frameTop.TabStop = False
        '
        '_cmbField_15
        '
        Me._cmbField_15.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_15, CType(15, Short))
        Me._cmbField_15.Location = New System.Drawing.Point(464, 198)
        Me._cmbField_15.Name = "_cmbField_15"
        Me._cmbField_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_15.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_15.TabIndex = 19
        Me._cmbField_15.Text = "Ignore"
        '
        '_cmbField_14
        '
        Me._cmbField_14.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_14, CType(14, Short))
        Me._cmbField_14.Location = New System.Drawing.Point(464, 172)
        Me._cmbField_14.Name = "_cmbField_14"
        Me._cmbField_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_14.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_14.TabIndex = 18
        Me._cmbField_14.Text = "Ignore"
        '
        '_cmbField_13
        '
        Me._cmbField_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(231, Byte), Integer))
        Me._cmbField_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_13, CType(13, Short))
        Me._cmbField_13.Location = New System.Drawing.Point(464, 147)
        Me._cmbField_13.Name = "_cmbField_13"
        Me._cmbField_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_13.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_13.TabIndex = 17
        Me._cmbField_13.Text = "Ignore"
        '
        '_cmbField_12
        '
        Me._cmbField_12.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_12.Enabled = False
        Me._cmbField_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_12, CType(12, Short))
        Me._cmbField_12.Location = New System.Drawing.Point(464, 121)
        Me._cmbField_12.Name = "_cmbField_12"
        Me._cmbField_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_12.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_12.TabIndex = 16
        Me._cmbField_12.Text = "Ignore"
        '
        '_cmbField_11
        '
        Me._cmbField_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(231, Byte), Integer))
        Me._cmbField_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_11, CType(11, Short))
        Me._cmbField_11.Location = New System.Drawing.Point(464, 95)
        Me._cmbField_11.Name = "_cmbField_11"
        Me._cmbField_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_11.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_11.TabIndex = 15
        Me._cmbField_11.Text = "Ignore"
        '
        '_cmbField_10
        '
        Me._cmbField_10.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_10, CType(10, Short))
        Me._cmbField_10.Location = New System.Drawing.Point(464, 69)
        Me._cmbField_10.Name = "_cmbField_10"
        Me._cmbField_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_10.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_10.TabIndex = 14
        Me._cmbField_10.Text = "Ignore"
        '
        '_cmbField_9
        '
        Me._cmbField_9.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_9, CType(9, Short))
        Me._cmbField_9.Location = New System.Drawing.Point(464, 43)
        Me._cmbField_9.Name = "_cmbField_9"
        Me._cmbField_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_9.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_9.TabIndex = 13
        Me._cmbField_9.Text = "Ignore"
        '
        'flexGrigliaDati
        '
        Me.flexGrigliaDati.AllowUserToAddRows = False
        Me.flexGrigliaDati.AllowUserToDeleteRows = False
        Me.flexGrigliaDati.AllowUserToResizeColumns = False
        Me.flexGrigliaDati.AllowUserToResizeRows = False
        Me.flexGrigliaDati.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexGrigliaDati.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexGrigliaDati.CausesValidation = False
        Me.flexGrigliaDati.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexGrigliaDati.ClipSeparators = ""
        Me.flexGrigliaDati.ColSel = 0
        Me.flexGrigliaDati.ColumCount = 0
        Me.flexGrigliaDati.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexGrigliaDati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexGrigliaDati.DecimalSeparator = ","
        Me.flexGrigliaDati.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexGrigliaDati.EnableHeadersVisualStyles = False
        Me.flexGrigliaDati.ExtendLastCol = False
        Me.flexGrigliaDati.FixedCols = 0
        Me.flexGrigliaDati.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexGrigliaDati.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexGrigliaDati.IsNewTable = False
        Me.flexGrigliaDati.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexGrigliaDati.LeftCol = 0
        Me.flexGrigliaDati.Location = New System.Drawing.Point(768, 17)
        Me.flexGrigliaDati.Name = "flexGrigliaDati"
        Me.flexGrigliaDati.NextCurrentCol = -1
        Me.flexGrigliaDati.NextCurrentRow = -1
        Me.flexGrigliaDati.OnEnterGoNextCol = True
        Me.flexGrigliaDati.Row = 0
        Me.flexGrigliaDati.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexGrigliaDati.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexGrigliaDati.RowHeadersVisible = False
        Me.flexGrigliaDati.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexGrigliaDati.RowSel = 0
        Me.flexGrigliaDati.ScrollTrack = True
        Me.flexGrigliaDati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexGrigliaDati.SetGridStyle = 7
        Me.flexGrigliaDati.ShowCellToolTips = False
        Me.flexGrigliaDati.Size = New System.Drawing.Size(65, 53)
        Me.flexGrigliaDati.StandardTab = True
        Me.flexGrigliaDati.StopPaint = False
        Me.flexGrigliaDati.TabIndex = 35
        Me.flexGrigliaDati.Visible = False
        '
        'chkEscludiHeader
        '
        Me.chkEscludiHeader.BackColor = System.Drawing.Color.Transparent
        Me.chkEscludiHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEscludiHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkEscludiHeader.Location = New System.Drawing.Point(625, 125)
        Me.chkEscludiHeader.Name = "chkEscludiHeader"
        Me.chkEscludiHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEscludiHeader.Size = New System.Drawing.Size(201, 18)
        Me.chkEscludiHeader.TabIndex = 36
        Me.chkEscludiHeader.Text = "Exclude Header"
        Me.chkEscludiHeader.UseVisualStyleBackColor = False
        '
        '_cmbField_6
        '
        Me._cmbField_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_6, CType(6, Short))
        Me._cmbField_6.Location = New System.Drawing.Point(192, 172)
        Me._cmbField_6.Name = "_cmbField_6"
        Me._cmbField_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_6.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_6.TabIndex = 10
        Me._cmbField_6.Text = "Ignore"
        '
        '_cmbField_8
        '
        Me._cmbField_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(231, Byte), Integer))
        Me._cmbField_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_8, CType(8, Short))
        Me._cmbField_8.Location = New System.Drawing.Point(465, 16)
        Me._cmbField_8.Name = "_cmbField_8"
        Me._cmbField_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_8.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_8.TabIndex = 12
        Me._cmbField_8.Text = "Ignore"
        '
        '_cmbField_7
        '
        Me._cmbField_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(231, Byte), Integer))
        Me._cmbField_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_7, CType(7, Short))
        Me._cmbField_7.Location = New System.Drawing.Point(192, 198)
        Me._cmbField_7.Name = "_cmbField_7"
        Me._cmbField_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_7.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_7.TabIndex = 11
        Me._cmbField_7.Text = "Ignore"
        '
        '_cmbField_5
        '
        Me._cmbField_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_5, CType(5, Short))
        Me._cmbField_5.Location = New System.Drawing.Point(192, 146)
        Me._cmbField_5.Name = "_cmbField_5"
        Me._cmbField_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_5.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_5.TabIndex = 9
        Me._cmbField_5.Text = "Ignore"
        '
        '_cmbField_4
        '
        Me._cmbField_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_4.Enabled = False
        Me._cmbField_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_4, CType(4, Short))
        Me._cmbField_4.Location = New System.Drawing.Point(192, 121)
        Me._cmbField_4.Name = "_cmbField_4"
        Me._cmbField_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_4.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_4.TabIndex = 8
        Me._cmbField_4.Text = "Ignore"
        '
        '_cmbField_3
        '
        Me._cmbField_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_3, CType(3, Short))
        Me._cmbField_3.Location = New System.Drawing.Point(192, 95)
        Me._cmbField_3.Name = "_cmbField_3"
        Me._cmbField_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_3.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_3.TabIndex = 7
        Me._cmbField_3.Text = "Ignore"
        '
        '_cmbField_2
        '
        Me._cmbField_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbField_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_2, CType(2, Short))
        Me._cmbField_2.Location = New System.Drawing.Point(192, 69)
        Me._cmbField_2.Name = "_cmbField_2"
        Me._cmbField_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_2.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_2.TabIndex = 6
        Me._cmbField_2.Text = "Ignore"
        '
        '_cmbField_1
        '
        Me._cmbField_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(231, Byte), Integer))
        Me._cmbField_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_1, CType(1, Short))
        Me._cmbField_1.Location = New System.Drawing.Point(192, 43)
        Me._cmbField_1.Name = "_cmbField_1"
        Me._cmbField_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_1.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_1.TabIndex = 5
        Me._cmbField_1.Text = "Ignore"
        '
        '_cmbField_0
        '
        Me._cmbField_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(231, Byte), Integer))
        Me._cmbField_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbField_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.SetIndex(Me._cmbField_0, CType(0, Short))
        Me._cmbField_0.Location = New System.Drawing.Point(192, 17)
        Me._cmbField_0.Name = "_cmbField_0"
        Me._cmbField_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbField_0.Size = New System.Drawing.Size(105, 22)
        Me._cmbField_0.TabIndex = 4
        Me._cmbField_0.Text = "Ignore"
        '
        'cmdRegistra
        '
        Me.cmdRegistra.BackColor = System.Drawing.Color.White
        Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistra.Image = CType(resources.GetObject("cmdRegistra.Image"), System.Drawing.Image)
        Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRegistra.Location = New System.Drawing.Point(736, 155)
        Me.cmdRegistra.Name = "cmdRegistra"
        Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistra.Size = New System.Drawing.Size(90, 64)
        Me.cmdRegistra.TabIndex = 1
        Me.cmdRegistra.Text = "Start"
        Me.cmdRegistra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRegistra.UseVisualStyleBackColor = False
        '
        'RowLabel16
        '
        Me.RowLabel16.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel16.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel16.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel16, CType(16, Short))
        Me.RowLabel16.Location = New System.Drawing.Point(320, 201)
        Me.RowLabel16.Name = "RowLabel16"
        Me.RowLabel16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel16.Size = New System.Drawing.Size(137, 18)
        Me.RowLabel16.TabIndex = 43
        Me.RowLabel16.Text = "CF/PI"
        Me.RowLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel15
        '
        Me.RowLabel15.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel15.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel15.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel15, CType(15, Short))
        Me.RowLabel15.Location = New System.Drawing.Point(304, 175)
        Me.RowLabel15.Name = "RowLabel15"
        Me.RowLabel15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel15.Size = New System.Drawing.Size(153, 18)
        Me.RowLabel15.TabIndex = 42
        Me.RowLabel15.Text = "N. Ritenuta / cassa prev"
        Me.RowLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel13
        '
        Me.RowLabel13.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel13.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel13.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel13, CType(13, Short))
        Me.RowLabel13.Location = New System.Drawing.Point(304, 150)
        Me.RowLabel13.Name = "RowLabel13"
        Me.RowLabel13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel13.Size = New System.Drawing.Size(153, 18)
        Me.RowLabel13.TabIndex = 41
        Me.RowLabel13.Text = "Total amount"
        Me.RowLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel12
        '
        Me.RowLabel12.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel12.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel12.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel12, CType(12, Short))
        Me.RowLabel12.Location = New System.Drawing.Point(320, 124)
        Me.RowLabel12.Name = "RowLabel12"
        Me.RowLabel12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel12.Size = New System.Drawing.Size(137, 18)
        Me.RowLabel12.TabIndex = 40
        Me.RowLabel12.Text = "Invoice status"
        Me.RowLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel11
        '
        Me.RowLabel11.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel11.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel11.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel11, CType(11, Short))
        Me.RowLabel11.Location = New System.Drawing.Point(320, 98)
        Me.RowLabel11.Name = "RowLabel11"
        Me.RowLabel11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel11.Size = New System.Drawing.Size(137, 18)
        Me.RowLabel11.TabIndex = 39
        Me.RowLabel11.Text = "Type of transaction"
        Me.RowLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel9
        '
        Me.RowLabel9.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel9.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel9.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel9, CType(9, Short))
        Me.RowLabel9.Location = New System.Drawing.Point(320, 72)
        Me.RowLabel9.Name = "RowLabel9"
        Me.RowLabel9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel9.Size = New System.Drawing.Size(137, 18)
        Me.RowLabel9.TabIndex = 38
        Me.RowLabel9.Text = "Invoice type"
        Me.RowLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel8
        '
        Me.RowLabel8.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel8.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel8.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel8, CType(8, Short))
        Me.RowLabel8.Location = New System.Drawing.Point(320, 46)
        Me.RowLabel8.Name = "RowLabel8"
        Me.RowLabel8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel8.Size = New System.Drawing.Size(137, 18)
        Me.RowLabel8.TabIndex = 37
        Me.RowLabel8.Text = "Invoice number"
        Me.RowLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel14
        '
        Me.RowLabel14.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel14.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel14.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel14, CType(14, Short))
        Me.RowLabel14.Location = New System.Drawing.Point(32, 176)
        Me.RowLabel14.Name = "RowLabel14"
        Me.RowLabel14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel14.Size = New System.Drawing.Size(156, 19)
        Me.RowLabel14.TabIndex = 32
        Me.RowLabel14.Text = "Total tax"
        Me.RowLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel7
        '
        Me.RowLabel7.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel7.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel7, CType(7, Short))
        Me.RowLabel7.Location = New System.Drawing.Point(307, 14)
        Me.RowLabel7.Name = "RowLabel7"
        Me.RowLabel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel7.Size = New System.Drawing.Size(154, 29)
        Me.RowLabel7.TabIndex = 27
        Me.RowLabel7.Text = "Invoice date"
        Me.RowLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel6
        '
        Me.RowLabel6.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel6.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel6, CType(6, Short))
        Me.RowLabel6.Location = New System.Drawing.Point(32, 202)
        Me.RowLabel6.Name = "RowLabel6"
        Me.RowLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel6.Size = New System.Drawing.Size(156, 18)
        Me.RowLabel6.TabIndex = 26
        Me.RowLabel6.Text = "VAT Rate"
        Me.RowLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel5
        '
        Me.RowLabel5.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel5.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel5, CType(5, Short))
        Me.RowLabel5.Location = New System.Drawing.Point(32, 150)
        Me.RowLabel5.Name = "RowLabel5"
        Me.RowLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel5.Size = New System.Drawing.Size(156, 19)
        Me.RowLabel5.TabIndex = 25
        Me.RowLabel5.Text = "Total taxable"
        Me.RowLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel4
        '
        Me.RowLabel4.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel4.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel4, CType(4, Short))
        Me.RowLabel4.Location = New System.Drawing.Point(35, 125)
        Me.RowLabel4.Name = "RowLabel4"
        Me.RowLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel4.Size = New System.Drawing.Size(154, 18)
        Me.RowLabel4.TabIndex = 24
        Me.RowLabel4.Text = "Total cost transport"
        Me.RowLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel3
        '
        Me.RowLabel3.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel3.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel3, CType(3, Short))
        Me.RowLabel3.Location = New System.Drawing.Point(32, 99)
        Me.RowLabel3.Name = "RowLabel3"
        Me.RowLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel3.Size = New System.Drawing.Size(155, 18)
        Me.RowLabel3.TabIndex = 23
        Me.RowLabel3.Text = "Total price"
        Me.RowLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel2
        '
        Me.RowLabel2.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel2.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel2, CType(2, Short))
        Me.RowLabel2.Location = New System.Drawing.Point(32, 73)
        Me.RowLabel2.Name = "RowLabel2"
        Me.RowLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel2.Size = New System.Drawing.Size(155, 18)
        Me.RowLabel2.TabIndex = 22
        Me.RowLabel2.Text = "Unity meas."
        Me.RowLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel1
        '
        Me.RowLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel1.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel1, CType(1, Short))
        Me.RowLabel1.Location = New System.Drawing.Point(8, 47)
        Me.RowLabel1.Name = "RowLabel1"
        Me.RowLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel1.Size = New System.Drawing.Size(179, 18)
        Me.RowLabel1.TabIndex = 21
        Me.RowLabel1.Text = "Description 2nd"
        Me.RowLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowLabel0
        '
        Me.RowLabel0.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel0.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel0.ForeColor = System.Drawing.Color.Black
        Me.RowLabels.SetOrAppend(Me.RowLabel0, CType(0, Short))
        Me.RowLabel0.Location = New System.Drawing.Point(24, 21)
        Me.RowLabel0.Name = "RowLabel0"
        Me.RowLabel0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel0.Size = New System.Drawing.Size(163, 18)
        Me.RowLabel0.TabIndex = 20
        Me.RowLabel0.Text = "Description 1st"
        Me.RowLabel0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 565)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(845, 22)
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
        Me._StatusBar1_Panel1.Text = "Files"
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
        Me._StatusBar1_Panel5.Text = "Nr.Files"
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
        Me._StatusBar1_Panel7.Text = "Report"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.FlexConti.Location = New System.Drawing.Point(0, 112)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(841, 218)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'DateFormatForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(845, 587)
        Me.Controls.Add(Me.FrameHeader)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexConti)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DateFormatForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Conversion TXT to DB Table"
        Me.FrameHeader.ResumeLayout(False)
        Me.FrameHeader.PerformLayout()
        Me.FrameFormatoData.ResumeLayout(False)
        Me.frameTop.ResumeLayout(False)
        CType(Me.flexGrigliaDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSepara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
End Namespace
