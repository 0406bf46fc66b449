Namespace YearDataCleanup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CleanupForm
#Region "Windows Form Designer generated code "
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
    Public _helpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents lblAzienda As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents OptOnlyONE As System.Windows.Forms.RadioButton
    Public WithEvents OptCancellaFinoAl As System.Windows.Forms.RadioButton
    Public WithEvents OptCancelloTutto As System.Windows.Forms.RadioButton
    Public WithEvents txtAnnoSelezione As mrTextbox.mrTextbox
    Public WithEvents txtAnnoFinoAl As mrTextbox.mrTextbox
    Public WithEvents FrameAnno As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CleanupForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._helpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.lblAzienda = New System.Windows.Forms.Label()
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameAnno = New System.Windows.Forms.GroupBox()
        Me.OptOnlyONE = New System.Windows.Forms.RadioButton()
        Me.OptCancellaFinoAl = New System.Windows.Forms.RadioButton()
        Me.OptCancelloTutto = New System.Windows.Forms.RadioButton()
        Me.txtAnnoSelezione = New mrTextbox.mrTextbox()
        Me.txtAnnoFinoAl = New mrTextbox.mrTextbox()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameAnno.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(440, 120)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(97, 25)
        Me.ExportButton.TabIndex = 12
        Me.ExportButton.TabStop = False
        Me.ExportButton.Text = "Tmp"
        Me._helpToolTip.SetToolTip(Me.ExportButton, "Richiamo directory temporanea")
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdCancella)
        Me.Frame1.Controls.Add(Me.lblAzienda)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(368, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(169, 113)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Azienda"
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancella.Location = New System.Drawing.Point(38, 54)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(89, 49)
        Me.cmdCancella.TabIndex = 10
        Me.cmdCancella.TabStop = False
        Me.cmdCancella.Text = "Elimina"
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancella.UseVisualStyleBackColor = False
        '
        'lblAzienda
        '
        Me.lblAzienda.BackColor = System.Drawing.Color.Transparent
        Me.lblAzienda.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAzienda.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAzienda.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAzienda.Location = New System.Drawing.Point(8, 28)
        Me.lblAzienda.Name = "lblAzienda"
        Me.lblAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAzienda.Size = New System.Drawing.Size(153, 17)
        Me.lblAzienda.TabIndex = 9
        Me.lblAzienda.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlexGrid
        '
        Me.FlexGrid.AllowUserToAddRows = False
        Me.FlexGrid.AllowUserToDeleteRows = False
        Me.FlexGrid.AllowUserToResizeColumns = False
        Me.FlexGrid.AllowUserToResizeRows = False
        Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGrid.CausesValidation = False
        Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGrid.ClipSeparators = ""
        Me.FlexGrid.ColSel = 0
        Me.FlexGrid.ColumCount = 0
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DecimalSeparator = ","
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(0, 152)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = True
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = UC_FLEXGRID.ENUM_GRID_STYLE.DELIMITED
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(537, 401)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 3
        '
        'FrameAnno
        '
        Me.FrameAnno.BackColor = System.Drawing.Color.Transparent
        Me.FrameAnno.Controls.Add(Me.OptOnlyONE)
        Me.FrameAnno.Controls.Add(Me.OptCancellaFinoAl)
        Me.FrameAnno.Controls.Add(Me.OptCancelloTutto)
        Me.FrameAnno.Controls.Add(Me.txtAnnoSelezione)
        Me.FrameAnno.Controls.Add(Me.txtAnnoFinoAl)
        Me.FrameAnno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAnno.Location = New System.Drawing.Point(0, 0)
        Me.FrameAnno.Name = "FrameAnno"
        Me.FrameAnno.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAnno.Size = New System.Drawing.Size(361, 113)
        Me.FrameAnno.TabIndex = 2
        Me.FrameAnno.TabStop = False
        '
        'OptOnlyONE
        '
        Me.OptOnlyONE.BackColor = System.Drawing.Color.Transparent
        Me.OptOnlyONE.Checked = True
        Me.OptOnlyONE.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptOnlyONE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptOnlyONE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptOnlyONE.Location = New System.Drawing.Point(8, 14)
        Me.OptOnlyONE.Name = "OptOnlyONE"
        Me.OptOnlyONE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptOnlyONE.Size = New System.Drawing.Size(281, 23)
        Me.OptOnlyONE.TabIndex = 7
        Me.OptOnlyONE.TabStop = True
        Me.OptOnlyONE.Text = "Cancello Esclusivamente l'anno"
        Me.OptOnlyONE.UseVisualStyleBackColor = False
        '
        'OptCancellaFinoAl
        '
        Me.OptCancellaFinoAl.BackColor = System.Drawing.Color.Transparent
        Me.OptCancellaFinoAl.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptCancellaFinoAl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptCancellaFinoAl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptCancellaFinoAl.Location = New System.Drawing.Point(8, 49)
        Me.OptCancellaFinoAl.Name = "OptCancellaFinoAl"
        Me.OptCancellaFinoAl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptCancellaFinoAl.Size = New System.Drawing.Size(281, 22)
        Me.OptCancellaFinoAl.TabIndex = 6
        Me.OptCancellaFinoAl.Text = "Elimina anni precedenti, fino all'anno"
        Me.OptCancellaFinoAl.UseVisualStyleBackColor = False
        '
        'OptCancelloTutto
        '
        Me.OptCancelloTutto.BackColor = System.Drawing.Color.Transparent
        Me.OptCancelloTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptCancelloTutto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptCancelloTutto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptCancelloTutto.Location = New System.Drawing.Point(8, 85)
        Me.OptCancelloTutto.Name = "OptCancelloTutto"
        Me.OptCancelloTutto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptCancelloTutto.Size = New System.Drawing.Size(289, 20)
        Me.OptCancelloTutto.TabIndex = 5
        Me.OptCancelloTutto.Text = "Elimina azienda completamente"
        Me.OptCancelloTutto.UseVisualStyleBackColor = False
        '
        'txtAnnoSelezione
        '
        Me.txtAnnoSelezione.AllowNegative = False
        Me.txtAnnoSelezione.AutoTab = False
        Me.txtAnnoSelezione.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoSelezione.BP = False
        Me.txtAnnoSelezione.CMcopy = "Copia"
        Me.txtAnnoSelezione.CMcut = "Taglia"
        Me.txtAnnoSelezione.CMdel = "Cancella"
        Me.txtAnnoSelezione.CMpaste = "Incolla"
        Me.txtAnnoSelezione.CtlEnabled = True
        Me.txtAnnoSelezione.DecimalPlaces = 0
        Me.txtAnnoSelezione.DecimalSign = ","
        Me.txtAnnoSelezione.ErrorBeep = False
        Me.txtAnnoSelezione.Flash = False
        Me.txtAnnoSelezione.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtAnnoSelezione.IsTextToBeSelected = False
        Me.txtAnnoSelezione.Location = New System.Drawing.Point(296, 14)
        Me.txtAnnoSelezione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoSelezione.MaxLength = 50
        Me.txtAnnoSelezione.MaxNumber = CType(0, Long)
        Me.txtAnnoSelezione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoSelezione.MinNumber = CType(0, Long)
        Me.txtAnnoSelezione.mrAlignment = mrTextbox.mrTextbox._Alignment.Left_alignment
        Me.txtAnnoSelezione.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtAnnoSelezione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtAnnoSelezione.mrTextType = Global.mrTextbox.mrTextbox._TextType.Normal_text
        Me.txtAnnoSelezione.Name = "txtAnnoSelezione"
        Me.txtAnnoSelezione.NegativeAllowed = False
        Me.txtAnnoSelezione.NumericEmptyIsNotZero = False
        Me.txtAnnoSelezione.Range = False
        Me.txtAnnoSelezione.RangeMax = 0R
        Me.txtAnnoSelezione.RangeMin = 0R
        Me.txtAnnoSelezione.ShortcutsEnabled = False
        Me.txtAnnoSelezione.ShowCalendar = False
        Me.txtAnnoSelezione.Size = New System.Drawing.Size(49, 20)
        Me.txtAnnoSelezione.TabIndex = 0
        Me.txtAnnoSelezione.TabStop = False
        Me.txtAnnoSelezione.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
        Me.txtAnnoSelezione.TriPosition = mrTextbox.mrTextbox._TriPos.TriRight
        Me.txtAnnoSelezione.ValidCharaters = ""
        Me.txtAnnoSelezione.Value = New Date(2024, 7, 10, 17, 37, 40, 787)
        Me.txtAnnoSelezione.WhatType = mrTextbox.mrTextbox._WhatNumType.Number
        '
        'txtAnnoFinoAl
        '
        Me.txtAnnoFinoAl.AllowNegative = False
        Me.txtAnnoFinoAl.AutoTab = False
        Me.txtAnnoFinoAl.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoFinoAl.BP = False
        Me.txtAnnoFinoAl.CMcopy = "Copia"
        Me.txtAnnoFinoAl.CMcut = "Taglia"
        Me.txtAnnoFinoAl.CMdel = "Cancella"
        Me.txtAnnoFinoAl.CMpaste = "Incolla"
        Me.txtAnnoFinoAl.CtlEnabled = True
        Me.txtAnnoFinoAl.DecimalPlaces = 0
        Me.txtAnnoFinoAl.DecimalSign = ","
        Me.txtAnnoFinoAl.ErrorBeep = False
        Me.txtAnnoFinoAl.Flash = False
        Me.txtAnnoFinoAl.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtAnnoFinoAl.IsTextToBeSelected = False
        Me.txtAnnoFinoAl.Location = New System.Drawing.Point(296, 48)
        Me.txtAnnoFinoAl.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFinoAl.MaxLength = 50
        Me.txtAnnoFinoAl.MaxNumber = CType(0, Long)
        Me.txtAnnoFinoAl.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFinoAl.MinNumber = CType(0, Long)
        Me.txtAnnoFinoAl.mrAlignment = mrTextbox.mrTextbox._Alignment.Left_alignment
        Me.txtAnnoFinoAl.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtAnnoFinoAl.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtAnnoFinoAl.mrTextType = Global.mrTextbox.mrTextbox._TextType.Normal_text
        Me.txtAnnoFinoAl.Name = "txtAnnoFinoAl"
        Me.txtAnnoFinoAl.NegativeAllowed = False
        Me.txtAnnoFinoAl.NumericEmptyIsNotZero = False
        Me.txtAnnoFinoAl.Range = False
        Me.txtAnnoFinoAl.RangeMax = 0R
        Me.txtAnnoFinoAl.RangeMin = 0R
        Me.txtAnnoFinoAl.ShortcutsEnabled = False
        Me.txtAnnoFinoAl.ShowCalendar = False
        Me.txtAnnoFinoAl.Size = New System.Drawing.Size(49, 20)
        Me.txtAnnoFinoAl.TabIndex = 4
        Me.txtAnnoFinoAl.TabStop = False
        Me.txtAnnoFinoAl.TriangleColor = mrTextbox.mrTextbox._TriColor.TriRed
        Me.txtAnnoFinoAl.TriPosition = mrTextbox.mrTextbox._TriPos.TriRight
        Me.txtAnnoFinoAl.ValidCharaters = ""
        Me.txtAnnoFinoAl.Value = New Date(2024, 7, 10, 17, 37, 40, 794)
        Me.txtAnnoFinoAl.WhatType = mrTextbox.mrTextbox._WhatNumType.Number
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 555)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(540, 22)
        Me.StatusBar1.TabIndex = 1
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "4/6/2020"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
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
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(125, 22)
        Me._StatusBar1_Panel5.Text = "<NUM>"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 124)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(385, 17)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Seleziona DAL--> anno : "
        '
        'CleanupForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(540, 577)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FlexGrid)
        Me.Controls.Add(Me.FrameAnno)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CleanupForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cancella anni"
        Me.Frame1.ResumeLayout(False)
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameAnno.ResumeLayout(False)
        Me.FrameAnno.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
