Namespace VatRegister
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VatEntryForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public HintTooltip As System.Windows.Forms.ToolTip
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents txtImporto As mrTextbox.mrTextbox
    Public WithEvents txtResiduo As mrTextbox.mrTextbox
    Public WithEvents txtSelezioni As mrTextbox.mrTextbox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdRegistro As System.Windows.Forms.ComboBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatEntryForm))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtImporto = New mrTextbox.mrTextbox()
        Me.txtResiduo = New mrTextbox.mrTextbox()
        Me.txtSelezioni = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdRegistro = New System.Windows.Forms.ComboBox()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.Location = New System.Drawing.Point(368, 17)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(57, 44)
        Me.cmdApplica.TabIndex = 24
        Me.cmdApplica.Text = "Altro"
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintTooltip.SetToolTip(Me.cmdApplica, Resources2.StringTable.GetString2(619182))
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(885, 11)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(54, 50)
        Me.cmdPrint.TabIndex = 11
        Me.cmdPrint.Text = "&Stampa"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintTooltip.SetToolTip(Me.cmdPrint, "&Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(368, 17)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(57, 44)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "OK"
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintTooltip.SetToolTip(Me.cmdOk, "Conferma ricerca")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.Location = New System.Drawing.Point(950, 11)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(51, 50)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.Text = "Esci"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HintTooltip.SetToolTip(Me.cmdAnnulla, "&Annulla")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.cmdApplica)
        Me.Frame3.Controls.Add(Me.txtImporto)
        Me.Frame3.Controls.Add(Me.txtResiduo)
        Me.Frame3.Controls.Add(Me.txtSelezioni)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(440, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(433, 67)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = False
        '
        'txtImporto
        '
        Me.txtImporto.AllowNegative = False
        Me.txtImporto.AutoTab = False
        Me.txtImporto.BorderColor = System.Drawing.Color.Black
        Me.txtImporto.BP = False
        Me.txtImporto.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtImporto.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtImporto.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtImporto.CMpaste = "Incolla"
        Me.txtImporto.CtlEnabled = True
        Me.txtImporto.DecimalPlaces = 0
        Me.txtImporto.DecimalSign = ","
        Me.txtImporto.ErrorBeep = False
        Me.txtImporto.Flash = False
        Me.txtImporto.InputType = mrTextbox.mrTextbox._IType.FNumber
        Me.txtImporto.IsTextToBeSelected = False
        Me.txtImporto.Location = New System.Drawing.Point(48, 40)
        Me.txtImporto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtImporto.MaxLength = 50
        Me.txtImporto.MaxNumber = 0
        Me.txtImporto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtImporto.MinNumber = 0
        Me.txtImporto.mrAlignment = mrTextbox.mrTextbox._mrAlignment.TextLeft
        Me.txtImporto.mrAppearance = mrTextbox.mrTextbox._Appearance.Windows
        Me.txtImporto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtImporto.mrTextType = mrTextbox.mrTextbox._textType.Standard
        Me.txtImporto.Name = "txtImporto"
        Me.txtImporto.NegativeAllowed = False
        Me.txtImporto.NumericEmptyIsNotZero = False
        Me.txtImporto.Range = False
        Me.txtImporto.RangeMax = 0R
        Me.txtImporto.RangeMin = 0R
        Me.txtImporto.ShortcutsEnabled = False
        Me.txtImporto.ShowCalendar = False
        Me.txtImporto.Size = New System.Drawing.Size(74, 21)
        Me.txtImporto.TabIndex = 18
        Me.txtImporto.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtImporto.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Left
        Me.txtImporto.ValidCharaters = ""
        Me.txtImporto.Value = New Date(2024, 7, 9, 17, 42, 39, 818)
        Me.txtImporto.WhatType = mrTextbox.mrTextbox._textType.Standard
        '
        'txtResiduo
        '
        Me.txtResiduo.AllowNegative = False
        Me.txtResiduo.AutoTab = False
        Me.txtResiduo.BorderColor = System.Drawing.Color.Black
        Me.txtResiduo.BP = False
        Me.txtResiduo.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtResiduo.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtResiduo.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtResiduo.CMpaste = "Incolla"
        Me.txtResiduo.CtlEnabled = True
        Me.txtResiduo.DecimalPlaces = 0
        Me.txtResiduo.DecimalSign = ","
        Me.txtResiduo.ErrorBeep = False
        Me.txtResiduo.Flash = False
        Me.txtResiduo.InputType = mrTextbox.mrTextbox._IType.FNumber
        Me.txtResiduo.IsTextToBeSelected = False
        Me.txtResiduo.Location = New System.Drawing.Point(184, 40)
        Me.txtResiduo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtResiduo.MaxLength = 50
        Me.txtResiduo.MaxNumber = 0
        Me.txtResiduo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtResiduo.MinNumber = 0
        Me.txtResiduo.mrAlignment = mrTextbox.mrTextbox._mrAlignment.TextLeft
        Me.txtResiduo.mrAppearance = mrTextbox.mrTextbox._Appearance.Windows
        Me.txtResiduo.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtResiduo.mrTextType = mrTextbox.mrTextbox._textType.Standard
        Me.txtResiduo.Name = "txtResiduo"
        Me.txtResiduo.NegativeAllowed = False
        Me.txtResiduo.NumericEmptyIsNotZero = False
        Me.txtResiduo.Range = False
        Me.txtResiduo.RangeMax = 0R
        Me.txtResiduo.RangeMin = 0R
        Me.txtResiduo.ShortcutsEnabled = False
        Me.txtResiduo.ShowCalendar = False
        Me.txtResiduo.Size = New System.Drawing.Size(74, 21)
        Me.txtResiduo.TabIndex = 20
        Me.txtResiduo.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtResiduo.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Left
        Me.txtResiduo.ValidCharaters = ""
        Me.txtResiduo.Value = New Date(2024, 7, 9, 17, 42, 39, 825)
        Me.txtResiduo.WhatType = mrTextbox.mrTextbox._textType.Standard
        '
        'txtSelezioni
        '
        Me.txtSelezioni.AllowNegative = False
        Me.txtSelezioni.AutoTab = False
        Me.txtSelezioni.BorderColor = System.Drawing.Color.Black
        Me.txtSelezioni.BP = False
        Me.txtSelezioni.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtSelezioni.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtSelezioni.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtSelezioni.CMpaste = "Incolla"
        Me.txtSelezioni.CtlEnabled = True
        Me.txtSelezioni.DecimalPlaces = 0
        Me.txtSelezioni.DecimalSign = ","
        Me.txtSelezioni.ErrorBeep = False
        Me.txtSelezioni.Flash = False
        Me.txtSelezioni.InputType = mrTextbox.mrTextbox._IType.FNumber
        Me.txtSelezioni.IsTextToBeSelected = False
        Me.txtSelezioni.Location = New System.Drawing.Point(304, 40)
        Me.txtSelezioni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSelezioni.MaxLength = 50
        Me.txtSelezioni.MaxNumber = 0
        Me.txtSelezioni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSelezioni.MinNumber = 0
        Me.txtSelezioni.mrAlignment = mrTextbox.mrTextbox._mrAlignment.TextLeft
        Me.txtSelezioni.mrAppearance = mrTextbox.mrTextbox._Appearance.Windows
        Me.txtSelezioni.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtSelezioni.mrTextType = mrTextbox.mrTextbox._textType.Standard
        Me.txtSelezioni.Name = "txtSelezioni"
        Me.txtSelezioni.NegativeAllowed = False
        Me.txtSelezioni.NumericEmptyIsNotZero = False
        Me.txtSelezioni.Range = False
        Me.txtSelezioni.RangeMax = 0R
        Me.txtSelezioni.RangeMin = 0R
        Me.txtSelezioni.ShortcutsEnabled = False
        Me.txtSelezioni.ShowCalendar = False
        Me.txtSelezioni.Size = New System.Drawing.Size(34, 21)
        Me.txtSelezioni.TabIndex = 23
        Me.txtSelezioni.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtSelezioni.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Left
        Me.txtSelezioni.ValidCharaters = ""
        Me.txtSelezioni.Value = New Date(2024, 7, 9, 17, 42, 39, 831)
        Me.txtSelezioni.WhatType = mrTextbox.mrTextbox._textType.Standard
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(294, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(53, 18)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Selezioni"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(160, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(121, 18)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = Resources2.StringTable.GetString2(619312)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(145, 14)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Prezzo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdRegistro)
        Me.Frame2.Controls.Add(Me.cmdOk)
        Me.Frame2.Controls.Add(Me.txtCliente)
        Me.Frame2.Controls.Add(Me.mskData2)
        Me.Frame2.Controls.Add(Me.mskData1)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.Black
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(433, 67)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Registro"
        '
        'cmdRegistro
        '
        Me.cmdRegistro.BackColor = System.Drawing.SystemColors.Window
        Me.cmdRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmdRegistro.Font = New System.Drawing.Font("Arial", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdRegistro.Location = New System.Drawing.Point(232, 40)
        Me.cmdRegistro.Name = "cmdRegistro"
        Me.cmdRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistro.Size = New System.Drawing.Size(113, 21)
        Me.cmdRegistro.TabIndex = 13
        '
        'txtCliente
        '
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCliente.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCliente.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCliente.CMpaste = "Incolla"
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = ","
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.FNumber
        Me.txtCliente.IsTextToBeSelected = False
        Me.txtCliente.Location = New System.Drawing.Point(8, 40)
        Me.txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.MaxNumber = 0
        Me.txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MinNumber = 0
        Me.txtCliente.mrAlignment = mrTextbox.mrTextbox._mrAlignment.TextLeft
        Me.txtCliente.mrAppearance = mrTextbox.mrTextbox._Appearance.Windows
        Me.txtCliente.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCliente.mrTextType = mrTextbox.mrTextbox._textType.Standard
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0R
        Me.txtCliente.RangeMin = 0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.ShowCalendar = False
        Me.txtCliente.Size = New System.Drawing.Size(74, 21)
        Me.txtCliente.TabIndex = 0
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Left
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.Value = New Date(2024, 7, 9, 17, 42, 39, 871)
        Me.txtCliente.WhatType = mrTextbox.mrTextbox._textType.Standard
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData2.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData2.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData2.CMpaste = "Incolla"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = ","
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.IDate
        Me.mskData2.IsTextToBeSelected = True
        Me.mskData2.Location = New System.Drawing.Point(128, 40)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = 0
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = 0
        Me.mskData2.mrAlignment = mrTextbox.mrTextbox._mrAlignment.TextLeft
        Me.mskData2.mrAppearance = mrTextbox.mrTextbox._Appearance.Windows
        Me.mskData2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.mskData2.mrTextType = mrTextbox.mrTextbox._textType.Date
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(99, 22)
        Me.mskData2.TabIndex = 2
        Me.mskData2.Text = "1/1/1900"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Left
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 1, 12, 0, 0, 0, 0)
        Me.mskData2.WhatType = mrTextbox.mrTextbox._textType.Date
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.mskData1.CMcut = Resources2.StringTable.GetString2(17832)
        Me.mskData1.CMdel = Resources2.StringTable.GetString2(17842)
        Me.mskData1.CMpaste = "Incolla"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.IDate
        Me.mskData1.IsTextToBeSelected = True
        Me.mskData1.Location = New System.Drawing.Point(128, 16)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0
        Me.mskData1.mrAlignment = mrTextbox.mrTextbox._mrAlignment.TextLeft
        Me.mskData1.mrAppearance = mrTextbox.mrTextbox._Appearance.Windows
        Me.mskData1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.mskData1.mrTextType = mrTextbox.mrTextbox._textType.Date
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(99, 22)
        Me.mskData1.TabIndex = 1
        Me.mskData1.Text = "1/1/1900"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Green
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Bottom_Left
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 1, 12, 0, 0, 0, 0)
        Me.mskData1.WhatType = mrTextbox.mrTextbox._textType.Date
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(232, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(110, 14)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Registro"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(73, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Cliente"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(98, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(28, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "DAL"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(104, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(22, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "al"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 541)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
        Me.StatusBar1.TabIndex = 6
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
        Me._StatusBar1_Panel1.Text = "Row 0 / 0"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(140, 22)
        Me._StatusBar1_Panel3.Text = "0 / 642.476.108"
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
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(0, 88)
        Me.gridRegIVA.Name = "gridRegIVA"
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(1009, 105)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 4
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(24, 208)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(921, 25)
        Me.ProgressBar.TabIndex = 15
        Me.ProgressBar.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(0, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(881, 18)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "REGISTRI "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(24, 240)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 17
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(24, 192)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 16
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'VatEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1008, 563)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.gridRegIVA)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VatEntryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selezione Registri IVA"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
