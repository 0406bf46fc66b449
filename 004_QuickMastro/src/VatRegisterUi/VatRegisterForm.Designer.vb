Namespace VatRegisterUi
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VatRegisterForm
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

    Public HintTips As System.Windows.Forms.ToolTip

    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents _OptRegNum_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_0 As System.Windows.Forms.RadioButton
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
    Public WithEvents txtDeskArticolo As mrTextbox.mrTextbox
    Public WithEvents txtFornitore As mrTextbox.mrTextbox
    Public WithEvents txtDeskFornitore As mrTextbox.mrTextbox
    Public WithEvents lblForniCliente As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameOption As System.Windows.Forms.GroupBox
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents OptRegNum As FormControls.ControlCollections.RadioButtonCollection
    Public WithEvents txtNumDocRicerca As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAperture As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRegisterForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.FrameOption = New System.Windows.Forms.GroupBox()
        Me.txtNumDocRicerca = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me._OptRegNum_3 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_2 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_1 = New System.Windows.Forms.RadioButton()
        Me._OptRegNum_0 = New System.Windows.Forms.RadioButton()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtCodArticolo = New mrTextbox.mrTextbox()
        Me.txtDeskArticolo = New mrTextbox.mrTextbox()
        Me.txtFornitore = New mrTextbox.mrTextbox()
        Me.txtDeskFornitore = New mrTextbox.mrTextbox()
        Me.lblForniCliente = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
        Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkAperture = New System.Windows.Forms.CheckBox()
        Me.Frame2.SuspendLayout()
        Me.FrameOption.SuspendLayout()
        Me.ssTabRegIVA.SuspendLayout()
        Me._ssTabRegIVA_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnulla.Location = New System.Drawing.Point(5, 16)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(57, 54)
        Me.cmdAnnulla.TabIndex = 20
        Me.cmdAnnulla.Text = ""
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTips.SetToolTip(Me.cmdAnnulla, "")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPrint.Location = New System.Drawing.Point(69, 16)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(57, 54)
        Me.cmdPrint.TabIndex = 11
        Me.cmdPrint.Text = ""
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTips.SetToolTip(Me.cmdPrint, "")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdAnnulla)
        Me.Frame2.Controls.Add(Me.cmdPrint)
        Me.Frame2.Controls.Add(Me.cmdXLS)
        Me.Frame2.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(4, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(195, 81)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdXLS.Location = New System.Drawing.Point(133, 16)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(57, 54)
        Me.cmdXLS.TabIndex = 12
        Me.cmdXLS.Text = ""
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'FrameOption
        '
        Me.FrameOption.BackColor = System.Drawing.Color.Transparent
        Me.FrameOption.Controls.Add(Me.chkAperture)
        Me.FrameOption.Controls.Add(Me.txtNumDocRicerca)
        Me.FrameOption.Controls.Add(Me.Label3)
        Me.FrameOption.Controls.Add(Me.cmdApplica)
        Me.FrameOption.Controls.Add(Me._OptRegNum_3)
        Me.FrameOption.Controls.Add(Me._OptRegNum_2)
        Me.FrameOption.Controls.Add(Me._OptRegNum_1)
        Me.FrameOption.Controls.Add(Me._OptRegNum_0)
        Me.FrameOption.Controls.Add(Me.mskData2)
        Me.FrameOption.Controls.Add(Me.mskData1)
        Me.FrameOption.Controls.Add(Me.txtCodArticolo)
        Me.FrameOption.Controls.Add(Me.txtDeskArticolo)
        Me.FrameOption.Controls.Add(Me.txtFornitore)
        Me.FrameOption.Controls.Add(Me.txtDeskFornitore)
        Me.FrameOption.Controls.Add(Me.lblForniCliente)
        Me.FrameOption.Controls.Add(Me.Label4)
        Me.FrameOption.Controls.Add(Me.Label2)
        Me.FrameOption.Controls.Add(Me.Label1)
        Me.FrameOption.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOption.Location = New System.Drawing.Point(205, 0)
        Me.FrameOption.Name = "FrameOption"
        Me.FrameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOption.Size = New System.Drawing.Size(673, 122)
        Me.FrameOption.TabIndex = 15
        Me.FrameOption.TabStop = False
        Me.FrameOption.Text = ""
        '
        'txtNumDocRicerca
        '
        Me.txtNumDocRicerca.AllowEmptyDateTextValue = False
        Me.txtNumDocRicerca.AllowNegative = False
        Me.txtNumDocRicerca.AutoTab = False
        Me.txtNumDocRicerca.BorderColor = System.Drawing.Color.Black
        Me.txtNumDocRicerca.BP = False
        Me.txtNumDocRicerca.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumDocRicerca.CMcopy = ""
        Me.txtNumDocRicerca.CMcut = ""
        Me.txtNumDocRicerca.CMdel = ""
        Me.txtNumDocRicerca.CMpaste = ""
        Me.txtNumDocRicerca.CtlEnabled = True
        Me.txtNumDocRicerca.DecimalPlaces = 0
        Me.txtNumDocRicerca.DecimalSign = ","
        Me.txtNumDocRicerca.ErrorBeep = False
        Me.txtNumDocRicerca.Flash = False
        Me.txtNumDocRicerca.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtNumDocRicerca.IsTextToBeSelected = False
        Me.txtNumDocRicerca.Location = New System.Drawing.Point(488, 43)
        Me.txtNumDocRicerca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumDocRicerca.MaxLength = 15
        Me.txtNumDocRicerca.MaxNumber = CType(0, Long)
        Me.txtNumDocRicerca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumDocRicerca.MinNumber = CType(0, Long)
        Me.txtNumDocRicerca.mrAlignment = 0
        Me.txtNumDocRicerca.mrAppearance = 0
        Me.txtNumDocRicerca.mrBorderStyle = 2
        Me.txtNumDocRicerca.mrTextType = 0
        Me.txtNumDocRicerca.Name = "txtNumDocRicerca"
        Me.txtNumDocRicerca.NegativeAllowed = False
        Me.txtNumDocRicerca.NumericEmptyIsNotZero = False
        Me.txtNumDocRicerca.Range = False
        Me.txtNumDocRicerca.RangeMax = 0R
        Me.txtNumDocRicerca.RangeMin = 0R
        Me.txtNumDocRicerca.ShortcutsEnabled = False
        Me.txtNumDocRicerca.ShowCalendar = False
        Me.txtNumDocRicerca.Size = New System.Drawing.Size(105, 22)
        Me.txtNumDocRicerca.TabIndex = 23
        Me.txtNumDocRicerca.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtNumDocRicerca.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtNumDocRicerca.ValidCharaters = ""
        Me.txtNumDocRicerca.Value = New Date(2024, 10, 8, 11, 18, 20, 51)
        Me.txtNumDocRicerca.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(400, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(85, 17)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = ""
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.Location = New System.Drawing.Point(603, 75)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(55, 39)
        Me.cmdApplica.TabIndex = 6
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        '_OptRegNum_3
        '
        Me._OptRegNum_3.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_3.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_3.Location = New System.Drawing.Point(16, 80)
        Me._OptRegNum_3.Name = "_OptRegNum_3"
        Me._OptRegNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_3.Size = New System.Drawing.Size(81, 17)
        Me._OptRegNum_3.TabIndex = 10
        Me._OptRegNum_3.TabStop = True
        Me._OptRegNum_3.Text = ""
        Me._OptRegNum_3.UseVisualStyleBackColor = False
        '
        '_OptRegNum_2
        '
        Me._OptRegNum_2.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_2.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_2.Location = New System.Drawing.Point(16, 60)
        Me._OptRegNum_2.Name = "_OptRegNum_2"
        Me._OptRegNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_2.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_2.TabIndex = 9
        Me._OptRegNum_2.TabStop = True
        Me._OptRegNum_2.Text = ""
        Me._OptRegNum_2.UseVisualStyleBackColor = False
        '
        '_OptRegNum_1
        '
        Me._OptRegNum_1.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_1.Location = New System.Drawing.Point(16, 39)
        Me._OptRegNum_1.Name = "_OptRegNum_1"
        Me._OptRegNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_1.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_1.TabIndex = 8
        Me._OptRegNum_1.TabStop = True
        Me._OptRegNum_1.Text = ""
        Me._OptRegNum_1.UseVisualStyleBackColor = False
        '
        '_OptRegNum_0
        '
        Me._OptRegNum_0.BackColor = System.Drawing.Color.Transparent
        Me._OptRegNum_0.Checked = True
        Me._OptRegNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRegNum_0.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptRegNum_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptRegNum_0.Location = New System.Drawing.Point(16, 19)
        Me._OptRegNum_0.Name = "_OptRegNum_0"
        Me._OptRegNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRegNum_0.Size = New System.Drawing.Size(97, 17)
        Me._OptRegNum_0.TabIndex = 7
        Me._OptRegNum_0.TabStop = True
        Me._OptRegNum_0.Text = ""
        Me._OptRegNum_0.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = ""
        Me.mskData2.CMcut = ""
        Me.mskData2.CMdel = ""
        Me.mskData2.CMpaste = ""
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = ","
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(311, 16)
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
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(84, 22)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = ""
        Me.mskData2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 10, 8, 11, 18, 20, 43)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = ""
        Me.mskData1.CMcut = ""
        Me.mskData1.CMdel = ""
        Me.mskData1.CMpaste = ""
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(192, 16)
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
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(87, 22)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = ""
        Me.mskData1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 10, 8, 11, 18, 20, 47)
        Me.mskData1.WhatType = 2
        '
        'txtCodArticolo
        '
        Me.txtCodArticolo.AllowEmptyDateTextValue = False
        Me.txtCodArticolo.AllowNegative = False
        Me.txtCodArticolo.AutoTab = False
        Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtCodArticolo.BP = False
        Me.txtCodArticolo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodArticolo.CMcopy = ""
        Me.txtCodArticolo.CMcut = ""
        Me.txtCodArticolo.CMdel = ""
        Me.txtCodArticolo.CMpaste = ""
        Me.txtCodArticolo.CtlEnabled = True
        Me.txtCodArticolo.DecimalPlaces = 0
        Me.txtCodArticolo.DecimalSign = ","
        Me.txtCodArticolo.ErrorBeep = False
        Me.txtCodArticolo.Flash = False
        Me.txtCodArticolo.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCodArticolo.IsTextToBeSelected = False
        Me.txtCodArticolo.Location = New System.Drawing.Point(192, 93)
        Me.txtCodArticolo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodArticolo.MaxLength = 50
        Me.txtCodArticolo.MaxNumber = CType(0, Long)
        Me.txtCodArticolo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodArticolo.MinNumber = CType(0, Long)
        Me.txtCodArticolo.mrAlignment = 0
        Me.txtCodArticolo.mrAppearance = 0
        Me.txtCodArticolo.mrBorderStyle = 2
        Me.txtCodArticolo.mrTextType = 0
        Me.txtCodArticolo.Name = "txtCodArticolo"
        Me.txtCodArticolo.NegativeAllowed = False
        Me.txtCodArticolo.NumericEmptyIsNotZero = False
        Me.txtCodArticolo.Range = False
        Me.txtCodArticolo.RangeMax = 0R
        Me.txtCodArticolo.RangeMin = 0R
        Me.txtCodArticolo.ShortcutsEnabled = False
        Me.txtCodArticolo.ShowCalendar = False
        Me.txtCodArticolo.Size = New System.Drawing.Size(105, 22)
        Me.txtCodArticolo.TabIndex = 4
        Me.txtCodArticolo.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCodArticolo.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCodArticolo.ValidCharaters = ""
        Me.txtCodArticolo.Value = New Date(2024, 10, 8, 11, 18, 20, 51)
        Me.txtCodArticolo.WhatType = 0
        '
        'txtDeskArticolo
        '
        Me.txtDeskArticolo.AllowEmptyDateTextValue = False
        Me.txtDeskArticolo.AllowNegative = False
        Me.txtDeskArticolo.AutoTab = False
        Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtDeskArticolo.BP = False
        Me.txtDeskArticolo.CMcopy = ""
        Me.txtDeskArticolo.CMcut = ""
        Me.txtDeskArticolo.CMdel = ""
        Me.txtDeskArticolo.CMpaste = ""
        Me.txtDeskArticolo.CtlEnabled = True
        Me.txtDeskArticolo.DecimalPlaces = 0
        Me.txtDeskArticolo.DecimalSign = ","
        Me.txtDeskArticolo.ErrorBeep = False
        Me.txtDeskArticolo.Flash = False
        Me.txtDeskArticolo.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtDeskArticolo.IsTextToBeSelected = False
        Me.txtDeskArticolo.Location = New System.Drawing.Point(304, 93)
        Me.txtDeskArticolo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskArticolo.MaxLength = 50
        Me.txtDeskArticolo.MaxNumber = CType(0, Long)
        Me.txtDeskArticolo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskArticolo.MinNumber = CType(0, Long)
        Me.txtDeskArticolo.mrAlignment = 0
        Me.txtDeskArticolo.mrAppearance = 0
        Me.txtDeskArticolo.mrBorderStyle = 2
        Me.txtDeskArticolo.mrTextType = 0
        Me.txtDeskArticolo.Name = "txtDeskArticolo"
        Me.txtDeskArticolo.NegativeAllowed = False
        Me.txtDeskArticolo.NumericEmptyIsNotZero = False
        Me.txtDeskArticolo.Range = False
        Me.txtDeskArticolo.RangeMax = 0R
        Me.txtDeskArticolo.RangeMin = 0R
        Me.txtDeskArticolo.ShortcutsEnabled = False
        Me.txtDeskArticolo.ShowCalendar = False
        Me.txtDeskArticolo.Size = New System.Drawing.Size(289, 22)
        Me.txtDeskArticolo.TabIndex = 5
        Me.txtDeskArticolo.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDeskArticolo.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDeskArticolo.ValidCharaters = ""
        Me.txtDeskArticolo.Value = New Date(2024, 10, 8, 11, 18, 20, 56)
        Me.txtDeskArticolo.WhatType = 0
        '
        'txtFornitore
        '
        Me.txtFornitore.AllowEmptyDateTextValue = False
        Me.txtFornitore.AllowNegative = False
        Me.txtFornitore.AutoTab = False
        Me.txtFornitore.BorderColor = System.Drawing.Color.Black
        Me.txtFornitore.BP = False
        Me.txtFornitore.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFornitore.CMcopy = ""
        Me.txtFornitore.CMcut = ""
        Me.txtFornitore.CMdel = ""
        Me.txtFornitore.CMpaste = ""
        Me.txtFornitore.CtlEnabled = True
        Me.txtFornitore.DecimalPlaces = 0
        Me.txtFornitore.DecimalSign = ","
        Me.txtFornitore.ErrorBeep = False
        Me.txtFornitore.Flash = False
        Me.txtFornitore.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtFornitore.IsTextToBeSelected = False
        Me.txtFornitore.Location = New System.Drawing.Point(192, 69)
        Me.txtFornitore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFornitore.MaxLength = 50
        Me.txtFornitore.MaxNumber = CType(0, Long)
        Me.txtFornitore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFornitore.MinNumber = CType(0, Long)
        Me.txtFornitore.mrAlignment = 0
        Me.txtFornitore.mrAppearance = 0
        Me.txtFornitore.mrBorderStyle = 2
        Me.txtFornitore.mrTextType = 0
        Me.txtFornitore.Name = "txtFornitore"
        Me.txtFornitore.NegativeAllowed = False
        Me.txtFornitore.NumericEmptyIsNotZero = False
        Me.txtFornitore.Range = False
        Me.txtFornitore.RangeMax = 0R
        Me.txtFornitore.RangeMin = 0R
        Me.txtFornitore.ShortcutsEnabled = False
        Me.txtFornitore.ShowCalendar = False
        Me.txtFornitore.Size = New System.Drawing.Size(73, 22)
        Me.txtFornitore.TabIndex = 3
        Me.txtFornitore.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtFornitore.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtFornitore.ValidCharaters = ""
        Me.txtFornitore.Value = New Date(2024, 10, 8, 11, 18, 20, 59)
        Me.txtFornitore.WhatType = 0
        '
        'txtDeskFornitore
        '
        Me.txtDeskFornitore.AllowEmptyDateTextValue = False
        Me.txtDeskFornitore.AllowNegative = False
        Me.txtDeskFornitore.AutoTab = False
        Me.txtDeskFornitore.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFornitore.BP = False
        Me.txtDeskFornitore.CMcopy = ""
        Me.txtDeskFornitore.CMcut = ""
        Me.txtDeskFornitore.CMdel = ""
        Me.txtDeskFornitore.CMpaste = ""
        Me.txtDeskFornitore.CtlEnabled = True
        Me.txtDeskFornitore.DecimalPlaces = 0
        Me.txtDeskFornitore.DecimalSign = ","
        Me.txtDeskFornitore.ErrorBeep = False
        Me.txtDeskFornitore.Flash = False
        Me.txtDeskFornitore.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtDeskFornitore.IsTextToBeSelected = False
        Me.txtDeskFornitore.Location = New System.Drawing.Point(272, 69)
        Me.txtDeskFornitore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFornitore.MaxLength = 50
        Me.txtDeskFornitore.MaxNumber = CType(0, Long)
        Me.txtDeskFornitore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFornitore.MinNumber = CType(0, Long)
        Me.txtDeskFornitore.mrAlignment = 0
        Me.txtDeskFornitore.mrAppearance = 0
        Me.txtDeskFornitore.mrBorderStyle = 2
        Me.txtDeskFornitore.mrTextType = 0
        Me.txtDeskFornitore.Name = "txtDeskFornitore"
        Me.txtDeskFornitore.NegativeAllowed = False
        Me.txtDeskFornitore.NumericEmptyIsNotZero = False
        Me.txtDeskFornitore.Range = False
        Me.txtDeskFornitore.RangeMax = 0R
        Me.txtDeskFornitore.RangeMin = 0R
        Me.txtDeskFornitore.ShortcutsEnabled = False
        Me.txtDeskFornitore.ShowCalendar = False
        Me.txtDeskFornitore.Size = New System.Drawing.Size(321, 22)
        Me.txtDeskFornitore.TabIndex = 21
        Me.txtDeskFornitore.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDeskFornitore.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDeskFornitore.ValidCharaters = ""
        Me.txtDeskFornitore.Value = New Date(2024, 10, 8, 11, 18, 20, 64)
        Me.txtDeskFornitore.WhatType = 0
        '
        'lblForniCliente
        '
        Me.lblForniCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblForniCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForniCliente.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForniCliente.ForeColor = System.Drawing.Color.Black
        Me.lblForniCliente.Location = New System.Drawing.Point(112, 69)
        Me.lblForniCliente.Name = "lblForniCliente"
        Me.lblForniCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForniCliente.Size = New System.Drawing.Size(78, 25)
        Me.lblForniCliente.TabIndex = 22
        Me.lblForniCliente.Text = ""
        Me.lblForniCliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(104, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(85, 17)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = ""
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(287, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(20, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = ""
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(116, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(76, 17)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssTabRegIVA
        '
        Me.ssTabRegIVA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
        Me.ssTabRegIVA.Font = New System.Drawing.Font("", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 24)
        Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 128)
        Me.ssTabRegIVA.Name = "ssTabRegIVA"
        Me.ssTabRegIVA.SelectedIndex = 0
        Me.ssTabRegIVA.Size = New System.Drawing.Size(881, 411)
        Me.ssTabRegIVA.TabIndex = 13
        '
        '_ssTabRegIVA_TabPage0
        '
        Me._ssTabRegIVA_TabPage0.Controls.Add(Me.gridRegIVA)
        Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._ssTabRegIVA_TabPage0.Name = "_ssTabRegIVA_TabPage0"
        Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(873, 379)
        Me._ssTabRegIVA_TabPage0.TabIndex = 0
        Me._ssTabRegIVA_TabPage0.Text = ""
        '
        'gridRegIVA
        '
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DecimalSeparator = ","
        Me.gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(0, 0)
        Me.gridRegIVA.Name = "gridRegIVA"
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.gridRegIVA.Size = New System.Drawing.Size(873, 379)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 543)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(882, 22)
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(75, 22)
        Me._StatusBar1_Panel1.Text = ""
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(81, 22)
        Me._StatusBar1_Panel3.Text = ""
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(136, 22)
        Me._StatusBar1_Panel6.Text = ""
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
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAperture
        '
        Me.chkAperture.AutoSize = True
        Me.chkAperture.Location = New System.Drawing.Point(192, 48)
        Me.chkAperture.Name = "chkAperture"
        Me.chkAperture.Size = New System.Drawing.Size(182, 17)
        Me.chkAperture.TabIndex = 25
        Me.chkAperture.Text = ""
        Me.chkAperture.UseVisualStyleBackColor = True
        '
        'VatRegisterForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(882, 565)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FrameOption)
        Me.Controls.Add(Me.ssTabRegIVA)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VatRegisterForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.Frame2.ResumeLayout(False)
        Me.FrameOption.ResumeLayout(False)
        Me.FrameOption.PerformLayout()
        Me.ssTabRegIVA.ResumeLayout(False)
        Me._ssTabRegIVA_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
