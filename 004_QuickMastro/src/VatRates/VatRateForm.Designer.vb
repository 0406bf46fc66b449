Namespace VatRates
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class VatRateForm
#Region "Windows Form Designer generated code "
	Public Sub New()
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
	Public _hintTooltip As System.Windows.Forms.ToolTip
	Public WithEvents cmdStampa As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdModify As System.Windows.Forms.Button
	Public WithEvents cmdSel As System.Windows.Forms.Button
	Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
	Public WithEvents VatGroup As System.Windows.Forms.GroupBox
	Public WithEvents txtAliq1 As mrTextbox.mrTextbox
	Public WithEvents txtAliq2 As mrTextbox.mrTextbox
	Public WithEvents txtAliqCalcoloFinale As mrTextbox.mrTextbox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents FrameCalcoloSconto As System.Windows.Forms.GroupBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents txtaliquota As mrTextbox.mrTextbox
	Public WithEvents txtDescrizione As mrTextbox.mrTextbox
	Public WithEvents txtAliqReale As mrTextbox.mrTextbox
	Public WithEvents lblAliqCompensazione As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents frmDetails As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar2_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar2 As System.Windows.Forms.StatusStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRateForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me._hintTooltip = New System.Windows.Forms.ToolTip(Me.components)
		Me.VatGroup = New System.Windows.Forms.GroupBox()
		Me.cmdStampa = New System.Windows.Forms.Button()
		Me.cmdDelete = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.cmdAdd = New System.Windows.Forms.Button()
		Me.cmdModify = New System.Windows.Forms.Button()
		Me.cmdSel = New System.Windows.Forms.Button()
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.frmDetails = New System.Windows.Forms.GroupBox()
		Me.FrameCalcoloSconto = New System.Windows.Forms.GroupBox()
		Me.txtAliq1 = New mrTextbox.mrTextbox()
		Me.txtAliq2 = New mrTextbox.mrTextbox()
		Me.txtAliqCalcoloFinale = New mrTextbox.mrTextbox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdSave = New System.Windows.Forms.Button()
		Me.txtaliquota = New mrTextbox.mrTextbox()
		Me.txtDescrizione = New mrTextbox.mrTextbox()
		Me.txtAliqReale = New mrTextbox.mrTextbox()
		Me.lblAliqCompensazione = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.VatGroup.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frmDetails.SuspendLayout()
		Me.FrameCalcoloSconto.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.StatusBar2.SuspendLayout()
		Me.SuspendLayout()
		'
		'VatGroup
		'
		Me.VatGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.VatGroup.BackColor = System.Drawing.Color.Transparent
		Me.VatGroup.Controls.Add(Me.cmdStampa)
		Me.VatGroup.Controls.Add(Me.cmdDelete)
		Me.VatGroup.Controls.Add(Me.cmdExit)
		Me.VatGroup.Controls.Add(Me.cmdAdd)
		Me.VatGroup.Controls.Add(Me.cmdModify)
		Me.VatGroup.Controls.Add(Me.cmdSel)
		Me.VatGroup.Controls.Add(Me.FlexConti)
		Me.VatGroup.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.VatGroup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.VatGroup.Location = New System.Drawing.Point(0, 0)
		Me.VatGroup.Name = StringResources.StringTable.GetString(196832)
		Me.VatGroup.Padding = New System.Windows.Forms.Padding(0)
		Me.VatGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.VatGroup.Size = New System.Drawing.Size(937, 418)
		Me.VatGroup.TabIndex = 14
		Me.VatGroup.TabStop = False
		'
		'cmdStampa
		'
		Me.cmdStampa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdStampa.BackColor = System.Drawing.Color.White
		Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStampa.Image = CType(resources.GetObject(StringResources.StringTable.GetString(99110)), System.Drawing.Image)
		Me.cmdStampa.Location = New System.Drawing.Point(502, 362)
		Me.cmdStampa.Name = StringResources.StringTable.GetString(99144)
		Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStampa.Size = New System.Drawing.Size(53, 48)
		Me.cmdStampa.TabIndex = 20
		Me.cmdStampa.UseVisualStyleBackColor = False
		'
		'cmdDelete
		'
		Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdDelete.BackColor = System.Drawing.Color.White
		Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete.Image = CType(resources.GetObject(StringResources.StringTable.GetString(32190)), System.Drawing.Image)
		Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdDelete.Location = New System.Drawing.Point(136, 362)
		Me.cmdDelete.Name = StringResources.StringTable.GetString(32224)
		Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete.Size = New System.Drawing.Size(62, 48)
		Me.cmdDelete.TabIndex = 15
		Me.cmdDelete.Text = StringResources.StringTable.GetString(32246)
		Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdDelete.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject(StringResources.StringTable.GetString(18128)), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdExit.Location = New System.Drawing.Point(680, 362)
		Me.cmdExit.Name = StringResources.StringTable.GetString(18158)
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(47, 48)
		Me.cmdExit.TabIndex = 4
		Me.cmdExit.Text = StringResources.StringTable.GetString(18176)
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdAdd
		'
		Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdAdd.BackColor = System.Drawing.Color.White
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd.Image = CType(resources.GetObject(StringResources.StringTable.GetString(42038)), System.Drawing.Image)
		Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdAdd.Location = New System.Drawing.Point(8, 362)
		Me.cmdAdd.Name = StringResources.StringTable.GetString(42066)
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(62, 48)
		Me.cmdAdd.TabIndex = 2
		Me.cmdAdd.Text = StringResources.StringTable.GetString(42082)
		Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdAdd.UseVisualStyleBackColor = False
		'
		'cmdModify
		'
		Me.cmdModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdModify.BackColor = System.Drawing.Color.White
		Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdModify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdModify.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdModify.Image = CType(resources.GetObject(StringResources.StringTable.GetString(41962)), System.Drawing.Image)
		Me.cmdModify.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdModify.Location = New System.Drawing.Point(72, 362)
		Me.cmdModify.Name = StringResources.StringTable.GetString(41996)
		Me.cmdModify.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdModify.Size = New System.Drawing.Size(62, 48)
		Me.cmdModify.TabIndex = 3
		Me.cmdModify.Text = StringResources.StringTable.GetString(42018)
		Me.cmdModify.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdModify.UseVisualStyleBackColor = False
		'
		'cmdSel
		'
		Me.cmdSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdSel.BackColor = System.Drawing.Color.White
		Me.cmdSel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSel.Image = CType(resources.GetObject(StringResources.StringTable.GetString(38648)), System.Drawing.Image)
		Me.cmdSel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSel.Location = New System.Drawing.Point(616, 362)
		Me.cmdSel.Name = StringResources.StringTable.GetString(38676)
		Me.cmdSel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSel.Size = New System.Drawing.Size(55, 48)
		Me.cmdSel.TabIndex = 1
		Me.cmdSel.Text = StringResources.StringTable.GetString(196848)
		Me.cmdSel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdSel.UseVisualStyleBackColor = False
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
		Me.FlexConti.DecimalSeparator = StringResources.StringTable.GetString(584)
		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexConti.EnableHeadersVisualStyles = False
		Me.FlexConti.ExtendLastCol = False
		Me.FlexConti.FixedCols = 0
		Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexConti.IsNewTable = False
		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexConti.LeftCol = 0
		Me.FlexConti.Location = New System.Drawing.Point(8, 16)
		Me.FlexConti.Name = StringResources.StringTable.GetString(42102)
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
		Me.FlexConti.Size = New System.Drawing.Size(921, 340)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 0
		'
		'frmDetails
		'
		Me.frmDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frmDetails.BackColor = System.Drawing.Color.Transparent
		Me.frmDetails.Controls.Add(Me.FrameCalcoloSconto)
		Me.frmDetails.Controls.Add(Me.Frame1)
		Me.frmDetails.Controls.Add(Me.cmdCancel)
		Me.frmDetails.Controls.Add(Me.cmdSave)
		Me.frmDetails.Controls.Add(Me.txtaliquota)
		Me.frmDetails.Controls.Add(Me.txtDescrizione)
		Me.frmDetails.Controls.Add(Me.txtAliqReale)
		Me.frmDetails.Controls.Add(Me.lblAliqCompensazione)
		Me.frmDetails.Controls.Add(Me.Label1)
		Me.frmDetails.Controls.Add(Me.Label9)
		Me.frmDetails.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frmDetails.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmDetails.Location = New System.Drawing.Point(4, 418)
		Me.frmDetails.Name = StringResources.StringTable.GetString(38730)
		Me.frmDetails.Padding = New System.Windows.Forms.Padding(0)
		Me.frmDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmDetails.Size = New System.Drawing.Size(932, 125)
		Me.frmDetails.TabIndex = 11
		Me.frmDetails.TabStop = False
		'
		'FrameCalcoloSconto
		'
		Me.FrameCalcoloSconto.BackColor = System.Drawing.Color.Transparent
		Me.FrameCalcoloSconto.Controls.Add(Me.txtAliq1)
		Me.FrameCalcoloSconto.Controls.Add(Me.txtAliq2)
		Me.FrameCalcoloSconto.Controls.Add(Me.txtAliqCalcoloFinale)
		Me.FrameCalcoloSconto.Controls.Add(Me.Label10)
		Me.FrameCalcoloSconto.Controls.Add(Me.Label8)
		Me.FrameCalcoloSconto.Controls.Add(Me.Label7)
		Me.FrameCalcoloSconto.Controls.Add(Me.Label5)
		Me.FrameCalcoloSconto.Controls.Add(Me.Label4)
		Me.FrameCalcoloSconto.Controls.Add(Me.Label3)
		Me.FrameCalcoloSconto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameCalcoloSconto.Location = New System.Drawing.Point(651, 6)
		Me.FrameCalcoloSconto.Name = StringResources.StringTable.GetString(196856)
		Me.FrameCalcoloSconto.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameCalcoloSconto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameCalcoloSconto.Size = New System.Drawing.Size(281, 92)
		Me.FrameCalcoloSconto.TabIndex = 19
		Me.FrameCalcoloSconto.TabStop = False
		Me.FrameCalcoloSconto.Text = StringResources.StringTable.GetString(196896)
		'
		'txtAliq1
		'
		Me.txtAliq1.AllowNegative = False
		Me.txtAliq1.AutoTab = False
		Me.txtAliq1.BorderColor = System.Drawing.Color.Black
		Me.txtAliq1.BP = False
		Me.txtAliq1.CMcopy = StringResources.StringTable.GetString(17820)
		Me.txtAliq1.CMcut = StringResources.StringTable.GetString(17832)
		Me.txtAliq1.CMdel = StringResources.StringTable.GetString(17842)
		Me.txtAliq1.CMpaste = StringResources.StringTable.GetString(17852)
		Me.txtAliq1.CtlEnabled = True
		Me.txtAliq1.DecimalPlaces = 0
		Me.txtAliq1.DecimalSign = StringResources.StringTable.GetString(584)
		Me.txtAliq1.ErrorBeep = False
		Me.txtAliq1.Flash = False
		Me.txtAliq1.InputType = mrTextbox.mrTextbox._IType.CurrencyInput
		Me.txtAliq1.IsTextToBeSelected = False
		Me.txtAliq1.Location = New System.Drawing.Point(192, 16)
		Me.txtAliq1.MaxLength = 50
		Me.txtAliq1.MaxNumber = 0
		Me.txtAliq1.MinNumber = 0
		Me.txtAliq1.mrAlignment = mrTextbox.mrTextbox.HorizontalAlignment.Left
		Me.txtAliq1.mrAppearance = mrTextbox.mrTextbox.InputAppearance.[Single]
		Me.txtAliq1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtAliq1.mrTextType = mrTextbox.mrTextbox.TextType.mrString
		Me.txtAliq1.Name = StringResources.StringTable.GetString(196966)
		Me.txtAliq1.NegativeAllowed = False
		Me.txtAliq1.Range = False
		Me.txtAliq1.RangeMax = 0R
		Me.txtAliq1.RangeMin = 0R
		Me.txtAliq1.ShortcutsEnabled = False
		Me.txtAliq1.Size = New System.Drawing.Size(65, 20)
		Me.txtAliq1.TabIndex = 22
		Me.txtAliq1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtAliq1.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
		Me.txtAliq1.WhatType = mrTextbox.mrTextbox._IType.Text
		'
		'txtAliq2
		'
		Me.txtAliq2.AllowNegative = False
		Me.txtAliq2.AutoTab = False
		Me.txtAliq2.BorderColor = System.Drawing.Color.Black
		Me.txtAliq2.BP = False
		Me.txtAliq2.CMcopy = StringResources.StringTable.GetString(17820)
		Me.txtAliq2.CMcut = StringResources.StringTable.GetString(17832)
		Me.txtAliq2.CMdel = StringResources.StringTable.GetString(17842)
		Me.txtAliq2.CMpaste = StringResources.StringTable.GetString(17852)
		Me.txtAliq2.CtlEnabled = True
		Me.txtAliq2.DecimalPlaces = 0
		Me.txtAliq2.DecimalSign = StringResources.StringTable.GetString(584)
		Me.txtAliq2.ErrorBeep = False
		Me.txtAliq2.Flash = False
		Me.txtAliq2.InputType = mrTextbox.mrTextbox._IType.CurrencyInput
		Me.txtAliq2.IsTextToBeSelected = False
		Me.txtAliq2.Location = New System.Drawing.Point(192, 40)
		Me.txtAliq2.MaxLength = 50
		Me.txtAliq2.MaxNumber = 0
		Me.txtAliq2.MinNumber = 0
		Me.txtAliq2.mrAlignment = mrTextbox.mrTextbox.HorizontalAlignment.Left
		Me.txtAliq2.mrAppearance = mrTextbox.mrTextbox.InputAppearance.[Single]
		Me.txtAliq2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtAliq2.mrTextType = mrTextbox.mrTextbox.TextType.mrString
		Me.txtAliq2.Name = StringResources.StringTable.GetString(196986)
		Me.txtAliq2.NegativeAllowed = False
		Me.txtAliq2.Range = False
		Me.txtAliq2.RangeMax = 0R
		Me.txtAliq2.RangeMin = 0R
		Me.txtAliq2.ShortcutsEnabled = False
		Me.txtAliq2.Size = New System.Drawing.Size(65, 20)
		Me.txtAliq2.TabIndex = 23
		Me.txtAliq2.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtAliq2.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
		Me.txtAliq2.WhatType = mrTextbox.mrTextbox._IType.Text
		'
		'txtAliqCalcoloFinale
		'
		Me.txtAliqCalcoloFinale.AllowNegative = False
		Me.txtAliqCalcoloFinale.AutoTab = False
		Me.txtAliqCalcoloFinale.BorderColor = System.Drawing.Color.Black
		Me.txtAliqCalcoloFinale.BP = False
		Me.txtAliqCalcoloFinale.CMcopy = StringResources.StringTable.GetString(17820)
		Me.txtAliqCalcoloFinale.CMcut = StringResources.StringTable.GetString(17832)
		Me.txtAliqCalcoloFinale.CMdel = StringResources.StringTable.GetString(17842)
		Me.txtAliqCalcoloFinale.CMpaste = StringResources.StringTable.GetString(17852)
		Me.txtAliqCalcoloFinale.CtlEnabled = True
		Me.txtAliqCalcoloFinale.DecimalPlaces = 0
		Me.txtAliqCalcoloFinale.DecimalSign = StringResources.StringTable.GetString(584)
		Me.txtAliqCalcoloFinale.ErrorBeep = False
		Me.txtAliqCalcoloFinale.Flash = False
		Me.txtAliqCalcoloFinale.InputType = mrTextbox.mrTextbox._IType.CurrencyInput
		Me.txtAliqCalcoloFinale.IsTextToBeSelected = False
		Me.txtAliqCalcoloFinale.Location = New System.Drawing.Point(192, 64)
		Me.txtAliqCalcoloFinale.MaxLength = 50
		Me.txtAliqCalcoloFinale.MaxNumber = 0
		Me.txtAliqCalcoloFinale.MinNumber = 0
		Me.txtAliqCalcoloFinale.mrAlignment = mrTextbox.mrTextbox.HorizontalAlignment.Left
		Me.txtAliqCalcoloFinale.mrAppearance = mrTextbox.mrTextbox.InputAppearance.[Single]
		Me.txtAliqCalcoloFinale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtAliqCalcoloFinale.mrTextType = mrTextbox.mrTextbox.TextType.mrString
		Me.txtAliqCalcoloFinale.Name = StringResources.StringTable.GetString(197006)
		Me.txtAliqCalcoloFinale.NegativeAllowed = False
		Me.txtAliqCalcoloFinale.Range = False
		Me.txtAliqCalcoloFinale.RangeMax = 0R
		Me.txtAliqCalcoloFinale.RangeMin = 0R
		Me.txtAliqCalcoloFinale.ShortcutsEnabled = False
		Me.txtAliqCalcoloFinale.Size = New System.Drawing.Size(65, 20)
		Me.txtAliqCalcoloFinale.TabIndex = 26
		Me.txtAliqCalcoloFinale.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtAliqCalcoloFinale.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
		Me.txtAliqCalcoloFinale.WhatType = mrTextbox.mrTextbox._IType.Text
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(257, 66)
		Me.Label10.Name = StringResources.StringTable.GetString(27888)
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(17, 17)
		Me.Label10.TabIndex = 29
		Me.Label10.Text = StringResources.StringTable.GetString(1458)
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(257, 43)
		Me.Label8.Name = StringResources.StringTable.GetString(39408)
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(17, 17)
		Me.Label8.TabIndex = 28
		Me.Label8.Text = StringResources.StringTable.GetString(1458)
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(257, 20)
		Me.Label7.Name = StringResources.StringTable.GetString(39706)
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(17, 17)
		Me.Label7.TabIndex = 27
		Me.Label7.Text = StringResources.StringTable.GetString(1458)
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(17, 66)
		Me.Label5.Name = StringResources.StringTable.GetString(48104)
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(177, 17)
		Me.Label5.TabIndex = 25
		Me.Label5.Text = StringResources.StringTable.GetString(197050)
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(14, 43)
		Me.Label4.Name = StringResources.StringTable.GetString(26920)
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(177, 17)
		Me.Label4.TabIndex = 24
		Me.Label4.Text = StringResources.StringTable.GetString(197110)
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(13, 19)
		Me.Label3.Name = StringResources.StringTable.GetString(40018)
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(177, 17)
		Me.Label3.TabIndex = 21
		Me.Label3.Text = StringResources.StringTable.GetString(197162)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(0, 90)
		Me.Frame1.Name = StringResources.StringTable.GetString(38780)
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(775, 35)
		Me.Frame1.TabIndex = 16
		Me.Frame1.TabStop = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font(StringResources.StringTable.GetString(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 14)
		Me.Label2.Name = StringResources.StringTable.GetString(27502)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(753, 17)
		Me.Label2.TabIndex = 17
		Me.Label2.Text = StringResources.StringTable.GetString(197210)
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject(StringResources.StringTable.GetString(28038)), System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCancel.Location = New System.Drawing.Point(498, 14)
		Me.cmdCancel.Name = StringResources.StringTable.GetString(28072)
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(54, 49)
		Me.cmdCancel.TabIndex = 9
		Me.cmdCancel.Text = StringResources.StringTable.GetString(49088)
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdSave
		'
		Me.cmdSave.BackColor = System.Drawing.Color.White
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Image = CType(resources.GetObject(StringResources.StringTable.GetString(39764)), System.Drawing.Image)
		Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSave.Location = New System.Drawing.Point(426, 14)
		Me.cmdSave.Name = StringResources.StringTable.GetString(39794)
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(54, 49)
		Me.cmdSave.TabIndex = 8
		Me.cmdSave.Text = StringResources.StringTable.GetString(47590)
		Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdSave.UseVisualStyleBackColor = False
		'
		'txtaliquota
		'
		Me.txtaliquota.AllowNegative = False
		Me.txtaliquota.AutoTab = False
		Me.txtaliquota.BorderColor = System.Drawing.Color.Black
		Me.txtaliquota.BP = False
		Me.txtaliquota.CMcopy = StringResources.StringTable.GetString(17820)
		Me.txtaliquota.CMcut = StringResources.StringTable.GetString(17832)
		Me.txtaliquota.CMdel = StringResources.StringTable.GetString(17842)
		Me.txtaliquota.CMpaste = StringResources.StringTable.GetString(17852)
		Me.txtaliquota.CtlEnabled = True
		Me.txtaliquota.DecimalPlaces = 0
		Me.txtaliquota.DecimalSign = StringResources.StringTable.GetString(584)
		Me.txtaliquota.ErrorBeep = False
		Me.txtaliquota.Flash = False
		Me.txtaliquota.InputType = mrTextbox.mrTextbox._IType.CurrencyInput
		Me.txtaliquota.IsTextToBeSelected = False
		Me.txtaliquota.Location = New System.Drawing.Point(8, 40)
		Me.txtaliquota.MaxLength = 50
		Me.txtaliquota.MaxNumber = 0
		Me.txtaliquota.MinNumber = 0
		Me.txtaliquota.mrAlignment = mrTextbox.mrTextbox.HorizontalAlignment.Left
		Me.txtaliquota.mrAppearance = mrTextbox.mrTextbox.InputAppearance.[Single]
		Me.txtaliquota.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtaliquota.mrTextType = mrTextbox.mrTextbox.TextType.mrString
		Me.txtaliquota.Name = StringResources.StringTable.GetString(39010)
		Me.txtaliquota.NegativeAllowed = False
		Me.txtaliquota.Range = False
		Me.txtaliquota.RangeMax = 0R
		Me.txtaliquota.RangeMin = 0R
		Me.txtaliquota.ShortcutsEnabled = False
		Me.txtaliquota.Size = New System.Drawing.Size(57, 20)
		Me.txtaliquota.TabIndex = 5
		Me.txtaliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtaliquota.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
		Me.txtaliquota.WhatType = mrTextbox.mrTextbox._IType.Text
		'
		'txtDescrizione
		'
		Me.txtDescrizione.AllowNegative = False
		Me.txtDescrizione.AutoTab = False
		Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
		Me.txtDescrizione.BP = False
		Me.txtDescrizione.CMcopy = StringResources.StringTable.GetString(17820)
		Me.txtDescrizione.CMcut = StringResources.StringTable.GetString(17832)
		Me.txtDescrizione.CMdel = StringResources.StringTable.GetString(17842)
		Me.txtDescrizione.CMpaste = StringResources.StringTable.GetString(17852)
		Me.txtDescrizione.CtlEnabled = True
		Me.txtDescrizione.DecimalPlaces = 0
		Me.txtDescrizione.DecimalSign = StringResources.StringTable.GetString(584)
		Me.txtDescrizione.ErrorBeep = False
		Me.txtDescrizione.Flash = False
		Me.txtDescrizione.InputType = mrTextbox.mrTextbox._IType.CurrencyInput
		Me.txtDescrizione.IsTextToBeSelected = False
		Me.txtDescrizione.Location = New System.Drawing.Point(72, 40)
		Me.txtDescrizione.MaxLength = 50
		Me.txtDescrizione.MaxNumber = 0
		Me.txtDescrizione.MinNumber = 0
		Me.txtDescrizione.mrAlignment = mrTextbox.mrTextbox.HorizontalAlignment.Left
		Me.txtDescrizione.mrAppearance = mrTextbox.mrTextbox.InputAppearance.[Single]
		Me.txtDescrizione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtDescrizione.mrTextType = mrTextbox.mrTextbox.TextType.mrString
		Me.txtDescrizione.Name = StringResources.StringTable.GetString(197508)
		Me.txtDescrizione.NegativeAllowed = False
		Me.txtDescrizione.Range = False
		Me.txtDescrizione.RangeMax = 0R
		Me.txtDescrizione.RangeMin = 0R
		Me.txtDescrizione.ShortcutsEnabled = False
		Me.txtDescrizione.Size = New System.Drawing.Size(225, 20)
		Me.txtDescrizione.TabIndex = 6
		Me.txtDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
		Me.txtDescrizione.WhatType = mrTextbox.mrTextbox._IType.Text
		'
		'txtAliqReale
		'
		Me.txtAliqReale.AllowNegative = False
		Me.txtAliqReale.AutoTab = False
		Me.txtAliqReale.BorderColor = System.Drawing.Color.Black
		Me.txtAliqReale.BP = False
		Me.txtAliqReale.CMcopy = StringResources.StringTable.GetString(17820)
		Me.txtAliqReale.CMcut = StringResources.StringTable.GetString(17832)
		Me.txtAliqReale.CMdel = StringResources.StringTable.GetString(17842)
		Me.txtAliqReale.CMpaste = StringResources.StringTable.GetString(17852)
		Me.txtAliqReale.CtlEnabled = True
		Me.txtAliqReale.DecimalPlaces = 0
		Me.txtAliqReale.DecimalSign = StringResources.StringTable.GetString(584)
		Me.txtAliqReale.ErrorBeep = False
		Me.txtAliqReale.Flash = False
		Me.txtAliqReale.InputType = mrTextbox.mrTextbox._IType.CurrencyInput
		Me.txtAliqReale.IsTextToBeSelected = False
		Me.txtAliqReale.Location = New System.Drawing.Point(328, 40)
		Me.txtAliqReale.MaxLength = 50
		Me.txtAliqReale.MaxNumber = 0
		Me.txtAliqReale.MinNumber = 0
		Me.txtAliqReale.mrAlignment = mrTextbox.mrTextbox.HorizontalAlignment.Left
		Me.txtAliqReale.mrAppearance = mrTextbox.mrTextbox.InputAppearance.[Single]
		Me.txtAliqReale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtAliqReale.mrTextType = mrTextbox.mrTextbox.TextType.mrString
		Me.txtAliqReale.Name = StringResources.StringTable.GetString(197540)
		Me.txtAliqReale.NegativeAllowed = False
		Me.txtAliqReale.Range = False
		Me.txtAliqReale.RangeMax = 0R
		Me.txtAliqReale.RangeMin = 0R
		Me.txtAliqReale.ShortcutsEnabled = False
		Me.txtAliqReale.Size = New System.Drawing.Size(65, 20)
		Me.txtAliqReale.TabIndex = 7
		Me.txtAliqReale.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtAliqReale.TriPosition = mrTextbox.mrTextbox._TriPos.BottomRight
		Me.txtAliqReale.WhatType = mrTextbox.mrTextbox._IType.Text
		'
		'lblAliqCompensazione
		'
		Me.lblAliqCompensazione.BackColor = System.Drawing.Color.Transparent
		Me.lblAliqCompensazione.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAliqCompensazione.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAliqCompensazione.Location = New System.Drawing.Point(320, 10)
		Me.lblAliqCompensazione.Name = StringResources.StringTable.GetString(197568)
		Me.lblAliqCompensazione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAliqCompensazione.Size = New System.Drawing.Size(89, 29)
		Me.lblAliqCompensazione.TabIndex = 18
		Me.lblAliqCompensazione.Text = StringResources.StringTable.GetString(197612)
		Me.lblAliqCompensazione.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(72, 14)
		Me.Label1.Name = StringResources.StringTable.GetString(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(225, 17)
		Me.Label1.TabIndex = 13
		Me.Label1.Text = StringResources.StringTable.GetString(7384)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(8, 10)
		Me.Label9.Name = StringResources.StringTable.GetString(39558)
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(57, 25)
		Me.Label9.TabIndex = 12
		Me.Label9.Text = StringResources.StringTable.GetString(197666)
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'StatusBar2
		'
		Me.StatusBar2.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1})
		Me.StatusBar2.Location = New System.Drawing.Point(0, 546)
		Me.StatusBar2.Name = StringResources.StringTable.GetString(187538)
		Me.StatusBar2.Size = New System.Drawing.Size(945, 22)
		Me.StatusBar2.TabIndex = 10
		'
		'_StatusBar2_Panel1
		'
		Me._StatusBar2_Panel1.AutoSize = False
		Me._StatusBar2_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar2_Panel1.Name = StringResources.StringTable.GetString(187562)
		Me._StatusBar2_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar2_Panel1.Text = StringResources.StringTable.GetString(50198)
		Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'VatRateForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(945, 568)
		Me.Controls.Add(Me.VatGroup)
		Me.Controls.Add(Me.frmDetails)
		Me.Controls.Add(Me.StatusBar2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font(StringResources.StringTable.GetString(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(StringResources.StringTable.GetString(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = StringResources.StringTable.GetString(197696)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = StringResources.StringTable.GetString(197742)
		Me.VatGroup.ResumeLayout(False)
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frmDetails.ResumeLayout(False)
		Me.frmDetails.PerformLayout()
		Me.FrameCalcoloSconto.ResumeLayout(False)
		Me.FrameCalcoloSconto.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.StatusBar2.ResumeLayout(False)
		Me.StatusBar2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
