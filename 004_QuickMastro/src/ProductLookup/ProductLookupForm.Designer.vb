Namespace ProductLookup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductLookupForm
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
    Public WithEvents chkShowOverLimit As System.Windows.Forms.CheckBox
    Public WithEvents cmdGeneraMatricola As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents txtCodArticolo As mrTextBox.mrTextBox
    Public WithEvents txtUnitaMisura As mrTextBox.mrTextBox
    Public WithEvents txtDeskArticolo As mrTextBox.mrTextBox
    Public WithEvents txtQta As mrTextBox.mrTextBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexServizio As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductLookupForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkShowOverLimit = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmdGeneraMatricola = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtCodArticolo = New mrTextBox.mrTextBox()
        Me.txtUnitaMisura = New mrTextBox.mrTextBox()
        Me.txtDeskArticolo = New mrTextBox.mrTextBox()
        Me.txtQta = New mrTextBox.mrTextBox()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.flexServizio = New UC_FLEXGRID.UC_DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexServizio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkShowOverLimit
        '
        Me.chkShowOverLimit.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOverLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowOverLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowOverLimit.Location = New System.Drawing.Point(328, 104)
        Me.chkShowOverLimit.Name = "chkShowOverLimit"
        Me.chkShowOverLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowOverLimit.Size = New System.Drawing.Size(243, 20)
        Me.chkShowOverLimit.TabIndex = 14
        Me.chkShowOverLimit.Text = "Mostra righe evase"
        Me.chkShowOverLimit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdGeneraMatricola)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 402)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(273, 73)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        '
        'cmdGeneraMatricola
        '
        Me.cmdGeneraMatricola.BackColor = System.Drawing.Color.White
        Me.cmdGeneraMatricola.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGeneraMatricola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGeneraMatricola.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGeneraMatricola.Location = New System.Drawing.Point(168, 16)
        Me.cmdGeneraMatricola.Name = "cmdGeneraMatricola"
        Me.cmdGeneraMatricola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGeneraMatricola.Size = New System.Drawing.Size(97, 41)
        Me.cmdGeneraMatricola.TabIndex = 13
        Me.cmdGeneraMatricola.TabStop = False
        Me.cmdGeneraMatricola.Text = "Assegna matricola"
        Me.cmdGeneraMatricola.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(153, 57)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Le matricole indicate in verde possono essere completate senza che sia terminata " &
    "la quantità da utilizzare."
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(752, 418)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(65, 45)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.TabStop = False
        Me.cmdExit.Text = "Conferma"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtCodArticolo
        '
        Me.txtCodArticolo.AllowNegative = False
        Me.txtCodArticolo.AutoTab = False
        Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtCodArticolo.BP = False
        Me.txtCodArticolo.CMcopy = "COPI_A"
        Me.txtCodArticolo.CMcut = "TALL_A"
        Me.txtCodArticolo.CMdel = "CANC_A"
        Me.txtCodArticolo.CMpaste = "INCO_A"
        Me.txtCodArticolo.CtlEnabled = True
        Me.txtCodArticolo.DecimalPlaces = 0
        Me.txtCodArticolo.DecimalSign = ","
        Me.txtCodArticolo.ErrorBeep = False
        Me.txtCodArticolo.Flash = False
        Me.txtCodArticolo.InputType = mrTextBox.mrTextBox._IType.GenericInput
        Me.txtCodArticolo.IsTextToBeSelected = False
        Me.txtCodArticolo.Location = New System.Drawing.Point(8, 32)
        Me.txtCodArticolo.MaxLength = 50
        Me.txtCodArticolo.MaxNumber = 0L
        Me.txtCodArticolo.MinNumber = 0L
        Me.txtCodArticolo.mrAlignment = mrTextBox.mrTextBox._Align.LeftJustify
        Me.txtCodArticolo.mrAppearance = mrTextBox.mrTextBox._Appearance.TwoD
        Me.txtCodArticolo.mrBorderStyle = mrTextBox.mrTextBox._BorderStyle.InsetSolid
        Me.txtCodArticolo.mrTextType = mrTextBox.mrTextBox._TextType.StandardInputType
        Me.txtCodArticolo.Name = "txtCodArticolo"
        Me.txtCodArticolo.NegativeAllowed = False
        Me.txtCodArticolo.Range = False
        Me.txtCodArticolo.RangeMax = 0R
        Me.txtCodArticolo.RangeMin = 0R
        Me.txtCodArticolo.ShortcutsEnabled = False
        Me.txtCodArticolo.Size = New System.Drawing.Size(105, 20)
        Me.txtCodArticolo.TabIndex = 1
        Me.txtCodArticolo.TriangleColor = mrTextBox.mrTextBox._TriColor.Gray
        Me.txtCodArticolo.TriPosition = mrTextBox.mrTextBox._TriPos.Left
        Me.txtCodArticolo.WhatType = 0
        '
        'txtUnitaMisura
        '
        Me.txtUnitaMisura.AllowNegative = False
        Me.txtUnitaMisura.AutoTab = False
        Me.txtUnitaMisura.BorderColor = System.Drawing.Color.Black
        Me.txtUnitaMisura.BP = False
        Me.txtUnitaMisura.CMcopy = "COPI_A"
        Me.txtUnitaMisura.CMcut = "TALL_A"
        Me.txtUnitaMisura.CMdel = "CANC_A"
        Me.txtUnitaMisura.CMpaste = "INCO_A"
        Me.txtUnitaMisura.CtlEnabled = True
        Me.txtUnitaMisura.DecimalPlaces = 0
        Me.txtUnitaMisura.DecimalSign = ","
        Me.txtUnitaMisura.ErrorBeep = False
        Me.txtUnitaMisura.Flash = False
        Me.txtUnitaMisura.InputType = mrTextBox.mrTextBox._IType.GenericInput
        Me.txtUnitaMisura.IsTextToBeSelected = False
        Me.txtUnitaMisura.Location = New System.Drawing.Point(364, 72)
        Me.txtUnitaMisura.MaxLength = 50
        Me.txtUnitaMisura.MaxNumber = 0L
        Me.txtUnitaMisura.MinNumber = 0L
        Me.txtUnitaMisura.mrAlignment = mrTextBox.mrTextBox._Align.LeftJustify
        Me.txtUnitaMisura.mrAppearance = mrTextBox.mrTextBox._Appearance.TwoD
        Me.txtUnitaMisura.mrBorderStyle = mrTextBox.mrTextBox._BorderStyle.InsetSolid
        Me.txtUnitaMisura.mrTextType = mrTextBox.mrTextBox._TextType.StandardInputType
        Me.txtUnitaMisura.Name = "txtUnitaMisura"
        Me.txtUnitaMisura.NegativeAllowed = False
        Me.txtUnitaMisura.Range = False
        Me.txtUnitaMisura.RangeMax = 0R
        Me.txtUnitaMisura.RangeMin = 0R
        Me.txtUnitaMisura.ShortcutsEnabled = False
        Me.txtUnitaMisura.Size = New System.Drawing.Size(33, 20)
        Me.txtUnitaMisura.TabIndex = 3
        Me.txtUnitaMisura.TriangleColor = mrTextBox.mrTextBox._TriColor.Gray
        Me.txtUnitaMisura.TriPosition = mrTextBox.mrTextBox._TriPos.Left
        Me.txtUnitaMisura.WhatType = 0
        '
        'txtDeskArticolo
        '
        Me.txtDeskArticolo.AllowNegative = False
        Me.txtDeskArticolo.AutoTab = False
        Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
        Me.txtDeskArticolo.BP = False
        Me.txtDeskArticolo.CMcopy = "COPI_A"
        Me.txtDeskArticolo.CMcut = "TALL_A"
        Me.txtDeskArticolo.CMdel = "CANC_A"
        Me.txtDeskArticolo.CMpaste = "INCO_A"
        Me.txtDeskArticolo.CtlEnabled = True
        Me.txtDeskArticolo.DecimalPlaces = 0
        Me.txtDeskArticolo.DecimalSign = ","
        Me.txtDeskArticolo.ErrorBeep = False
        Me.txtDeskArticolo.Flash = False
        Me.txtDeskArticolo.InputType = mrTextBox.mrTextBox._IType.GenericInput
        Me.txtDeskArticolo.IsTextToBeSelected = False
        Me.txtDeskArticolo.Location = New System.Drawing.Point(120, 32)
        Me.txtDeskArticolo.MaxLength = 50
        Me.txtDeskArticolo.MaxNumber = 0L
        Me.txtDeskArticolo.MinNumber = 0L
        Me.txtDeskArticolo.mrAlignment = mrTextBox.mrTextBox._Align.LeftJustify
        Me.txtDeskArticolo.mrAppearance = mrTextBox.mrTextBox._Appearance.TwoD
        Me.txtDeskArticolo.mrBorderStyle = mrTextBox.mrTextBox._BorderStyle.InsetSolid
        Me.txtDeskArticolo.mrTextType = mrTextBox.mrTextBox._TextType.StandardInputType
        Me.txtDeskArticolo.Name = "txtDeskArticolo"
        Me.txtDeskArticolo.NegativeAllowed = False
        Me.txtDeskArticolo.Range = False
        Me.txtDeskArticolo.RangeMax = 0R
        Me.txtDeskArticolo.RangeMin = 0R
        Me.txtDeskArticolo.ShortcutsEnabled = False
        Me.txtDeskArticolo.Size = New System.Drawing.Size(437, 20)
        Me.txtDeskArticolo.TabIndex = 5
        Me.txtDeskArticolo.TriangleColor = mrTextBox.mrTextBox._TriColor.Gray
        Me.txtDeskArticolo.TriPosition = mrTextBox.mrTextBox._TriPos.Left
        Me.txtDeskArticolo.WhatType = 0
        '
        'txtQta
        '
        Me.txtQta.AllowNegative = False
        Me.txtQta.AutoTab = False
        Me.txtQta.BorderColor = System.Drawing.Color.Black
        Me.txtQta.BP = False
        Me.txtQta.CMcopy = "COPI_A"
        Me.txtQta.CMcut = "TALL_A"
        Me.txtQta.CMdel = "CANC_A"
        Me.txtQta.CMpaste = "INCO_A"
        Me.txtQta.CtlEnabled = True
        Me.txtQta.DecimalPlaces = 0
        Me.txtQta.DecimalSign = ","
        Me.txtQta.ErrorBeep = False
        Me.txtQta.Flash = False
        Me.txtQta.InputType = mrTextBox.mrTextBox._IType.GenericInput
        Me.txtQta.IsTextToBeSelected = False
        Me.txtQta.Location = New System.Drawing.Point(484, 72)
        Me.txtQta.MaxLength = 50
        Me.txtQta.MaxNumber = 0L
        Me.txtQta.MinNumber = 0L
        Me.txtQta.mrAlignment = mrTextBox.mrTextBox._Align.LeftJustify
        Me.txtQta.mrAppearance = mrTextBox.mrTextBox._Appearance.TwoD
        Me.txtQta.mrBorderStyle = mrTextBox.mrTextBox._BorderStyle.InsetSolid
        Me.txtQta.mrTextType = mrTextBox.mrTextBox._TextType.StandardInputType
        Me.txtQta.Name = "txtQta"
        Me.txtQta.NegativeAllowed = False
        Me.txtQta.Range = False
        Me.txtQta.RangeMax = 0R
        Me.txtQta.RangeMin = 0R
        Me.txtQta.ShortcutsEnabled = False
        Me.txtQta.Size = New System.Drawing.Size(73, 20)
        Me.txtQta.TabIndex = 6
        Me.txtQta.TriangleColor = mrTextBox.mrTextBox._TriColor.Gray
        Me.txtQta.TriPosition = mrTextBox.mrTextBox._TriPos.Left
        Me.txtQta.WhatType = 0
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
        Me.FlexConti.Location = New System.Drawing.Point(8, 126)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.FlexConti.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyleConstants.ClassicStyle
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(825, 277)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 8
        '
        'flexServizio
        '
        Me.flexServizio.AllowUserToAddRows = False
        Me.flexServizio.AllowUserToDeleteRows = False
        Me.flexServizio.AllowUserToResizeColumns = False
        Me.flexServizio.AllowUserToResizeRows = False
        Me.flexServizio.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexServizio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexServizio.CausesValidation = False
        Me.flexServizio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexServizio.ClipSeparators = ""
        Me.flexServizio.ColSel = 0
        Me.flexServizio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexServizio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexServizio.DecimalSeparator = ","
        Me.flexServizio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexServizio.EnableHeadersVisualStyles = False
        Me.flexServizio.ExtendLastCol = False
        Me.flexServizio.FixedCols = 0
        Me.flexServizio.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexServizio.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexServizio.IsNewTable = False
        Me.flexServizio.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexServizio.LeftCol = 0
        Me.flexServizio.Location = New System.Drawing.Point(8, 56)
        Me.flexServizio.Name = "flexServizio"
        Me.flexServizio.NextCurrentCol = -1
        Me.flexServizio.NextCurrentRow = -1
        Me.flexServizio.OnEnterGoNextCol = True
        Me.flexServizio.Row = 0
        Me.flexServizio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexServizio.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexServizio.RowHeadersVisible = False
        Me.flexServizio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexServizio.RowSel = 0
        Me.flexServizio.ScrollTrack = True
        Me.flexServizio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexServizio.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyleConstants.ClassicStyle
        Me.flexServizio.ShowCellToolTips = False
        Me.flexServizio.Size = New System.Drawing.Size(81, 36)
        Me.flexServizio.StandardTab = True
        Me.flexServizio.StopPaint = False
        Me.flexServizio.TabIndex = 12
        Me.flexServizio.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(313, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Materie prime disponibili per assegnazione:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(412, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Quantità da consegnare"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(292, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(65, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Unità misura"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(105, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Articolo di produzione"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancel.Location = New System.Drawing.Point(663, 418)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(47, 45)
        Me.cmdCancel.TabIndex = 117
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTips.SetToolTip(Me.cmdCancel, "Annulla (Esc)")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'ProductLookupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(844, 478)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkShowOverLimit)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtCodArticolo)
        Me.Controls.Add(Me.txtUnitaMisura)
        Me.Controls.Add(Me.txtDeskArticolo)
        Me.Controls.Add(Me.txtQta)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.flexServizio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProductLookupForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Assegna Matricola"
        Me.Frame1.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexServizio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
End Class
End Namespace
