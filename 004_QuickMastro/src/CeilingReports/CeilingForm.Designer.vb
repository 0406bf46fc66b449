Namespace CeilingReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CeilingForm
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
	Public HelpTips As System.Windows.Forms.ToolTip
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents CheckSintetico As System.Windows.Forms.CheckBox
	Public WithEvents cmbMesePlafond As System.Windows.Forms.ComboBox
	Public WithEvents chkRielaboraPlafond As System.Windows.Forms.CheckBox
	Public WithEvents cmdApplica As System.Windows.Forms.Button
	Public WithEvents txtDataNoElabora As mrTextbox.mrTextbox
	Public WithEvents lblAnno As System.Windows.Forms.Label
	Public WithEvents lblTipoPlafond As System.Windows.Forms.Label
	Public WithEvents lblRielabora As System.Windows.Forms.Label
	Public WithEvents lblTesto2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdXLS As System.Windows.Forms.Button
	Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
	Public WithEvents FrameReport As System.Windows.Forms.Panel
	Public WithEvents _SSTabPlafond_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents cmdRegistraPrec As System.Windows.Forms.Button
	Public WithEvents flexEsercizioPrec As UC_FLEXGRID.UC_DataGridView
	Public WithEvents lblHelp As System.Windows.Forms.Label
	Public WithEvents framePrec As System.Windows.Forms.Panel
	Public WithEvents _SSTabPlafond_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents SSTabPlafond As System.Windows.Forms.TabControl
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public SaveDialog As System.Windows.Forms.SaveFileDialog
	Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
	Public WithEvents labelfondo As System.Windows.Forms.Label
	Public WithEvents labeltop As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CeilingForm))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.chkRielaboraPlafond = New System.Windows.Forms.CheckBox()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.CheckSintetico = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmbMesePlafond = New System.Windows.Forms.ComboBox()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.txtDataNoElabora = New mrTextbox.mrTextbox()
        Me.lblAnno = New System.Windows.Forms.Label()
        Me.lblTipoPlafond = New System.Windows.Forms.Label()
        Me.lblRielabora = New System.Windows.Forms.Label()
        Me.lblTesto2 = New System.Windows.Forms.Label()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.SSTabPlafond = New System.Windows.Forms.TabControl()
        Me._SSTabPlafond_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FrameReport = New System.Windows.Forms.Panel()
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView()
        Me._SSTabPlafond_TabPage1 = New System.Windows.Forms.TabPage()
        Me.framePrec = New System.Windows.Forms.Panel()
        Me.cmdRegistraPrec = New System.Windows.Forms.Button()
        Me.flexEsercizioPrec = New UC_FLEXGRID.UC_DataGridView()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.SSTabPlafond.SuspendLayout()
        Me._SSTabPlafond_TabPage0.SuspendLayout()
        Me.FrameReport.SuspendLayout()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTabPlafond_TabPage1.SuspendLayout()
        Me.framePrec.SuspendLayout()
        CType(Me.flexEsercizioPrec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(860, 27)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(33, 33)
        Me.cmdHelp.TabIndex = 18
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.cmdHelp, "Help Utente")
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'chkRielaboraPlafond
        '
        Me.chkRielaboraPlafond.BackColor = System.Drawing.Color.Transparent
        Me.chkRielaboraPlafond.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRielaboraPlafond.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRielaboraPlafond.Location = New System.Drawing.Point(256, 8)
        Me.chkRielaboraPlafond.Name = "chkRielaboraPlafond"
        Me.chkRielaboraPlafond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRielaboraPlafond.Size = New System.Drawing.Size(297, 30)
        Me.chkRielaboraPlafond.TabIndex = 10
        Me.chkRielaboraPlafond.Text = "Rielabora tutto il Plafond dalla Contabilità"
        Me.HelpTips.SetToolTip(Me.chkRielaboraPlafond, "Ricalcolo del Plafond dal primo mese al mese selezionato")
        Me.chkRielaboraPlafond.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(91, 8)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(44, 40)
        Me.cmdPrint.TabIndex = 0
        Me.HelpTips.SetToolTip(Me.cmdPrint, "Apre Stampa di Griglia")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(6, 8)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(79, 40)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Esci "
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.cmdExit, "Chiude la Gestione")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'CheckSintetico
        '
        Me.CheckSintetico.BackColor = System.Drawing.Color.Transparent
        Me.CheckSintetico.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSintetico.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckSintetico.Location = New System.Drawing.Point(860, 6)
        Me.CheckSintetico.Name = "CheckSintetico"
        Me.CheckSintetico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSintetico.Size = New System.Drawing.Size(121, 21)
        Me.CheckSintetico.TabIndex = 8
        Me.CheckSintetico.Text = "Vista Sintetica"
        Me.CheckSintetico.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmbMesePlafond)
        Me.Frame1.Controls.Add(Me.chkRielaboraPlafond)
        Me.Frame1.Controls.Add(Me.cmdApplica)
        Me.Frame1.Controls.Add(Me.txtDataNoElabora)
        Me.Frame1.Controls.Add(Me.lblAnno)
        Me.Frame1.Controls.Add(Me.lblTipoPlafond)
        Me.Frame1.Controls.Add(Me.lblRielabora)
        Me.Frame1.Controls.Add(Me.lblTesto2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(192, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(662, 68)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Selezione Mese/Anno"
        '
        'cmbMesePlafond
        '
        Me.cmbMesePlafond.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMesePlafond.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMesePlafond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMesePlafond.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMesePlafond.Location = New System.Drawing.Point(120, 40)
        Me.cmbMesePlafond.Name = "cmbMesePlafond"
        Me.cmbMesePlafond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMesePlafond.Size = New System.Drawing.Size(97, 21)
        Me.cmbMesePlafond.TabIndex = 19
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.Location = New System.Drawing.Point(574, 20)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(80, 40)
        Me.cmdApplica.TabIndex = 13
        Me.cmdApplica.Text = "Applica"
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'txtDataNoElabora
        '
        Me.txtDataNoElabora.AllowNegative = False
        Me.txtDataNoElabora.AutoTab = False
        Me.txtDataNoElabora.BorderColor = System.Drawing.Color.Black
        Me.txtDataNoElabora.BP = False
        Me.txtDataNoElabora.CMcopy = "2"
        Me.txtDataNoElabora.CMcut = "1"
        Me.txtDataNoElabora.CMdel = "0"
        Me.txtDataNoElabora.CMpaste = "3"
        Me.txtDataNoElabora.CtlEnabled = True
        Me.txtDataNoElabora.DecimalPlaces = 0
        Me.txtDataNoElabora.DecimalSign = ","
        Me.txtDataNoElabora.ErrorBeep = False
        Me.txtDataNoElabora.Flash = False
        Me.txtDataNoElabora.InputType = mrTextbox.mrTextbox._IType.DataType
        Me.txtDataNoElabora.IsTextToBeSelected = False
        Me.txtDataNoElabora.Location = New System.Drawing.Point(472, 40)
        Me.txtDataNoElabora.MaxLength = 50
        Me.txtDataNoElabora.MaxNumber = CType(0, Long)
        Me.txtDataNoElabora.MinNumber = CType(0, Long)
        Me.txtDataNoElabora.mrAlignment = 0
        Me.txtDataNoElabora.mrAppearance = 0
        Me.txtDataNoElabora.mrBorderStyle = 2
        Me.txtDataNoElabora.mrTextType = 0
        Me.txtDataNoElabora.Name = "txtDataNoElabora"
        Me.txtDataNoElabora.NegativeAllowed = False
        Me.txtDataNoElabora.NumericEmptyIsNotZero = False
        Me.txtDataNoElabora.Range = False
        Me.txtDataNoElabora.RangeMax = 0R
        Me.txtDataNoElabora.RangeMin = 0R
        Me.txtDataNoElabora.ShortcutsEnabled = False
        Me.txtDataNoElabora.Size = New System.Drawing.Size(81, 20)
        Me.txtDataNoElabora.TabIndex = 11
        Me.txtDataNoElabora.TriangleColor = mrTextbox.mrTextbox._TriColor.tcNoTriangle
        Me.txtDataNoElabora.TriPosition = mrTextbox.mrTextbox._TriPos.tpBottomRight
        Me.txtDataNoElabora.ValidCharaters = ""
        Me.txtDataNoElabora.WhatType = CType(0, Short)
        '
        'lblAnno
        '
        Me.lblAnno.BackColor = System.Drawing.Color.Transparent
        Me.lblAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnno.Location = New System.Drawing.Point(220, 44)
        Me.lblAnno.Name = "lblAnno"
        Me.lblAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnno.Size = New System.Drawing.Size(33, 18)
        Me.lblAnno.TabIndex = 20
        Me.lblAnno.Text = "1997"
        Me.lblAnno.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoPlafond
        '
        Me.lblTipoPlafond.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoPlafond.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipoPlafond.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoPlafond.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTipoPlafond.Location = New System.Drawing.Point(8, 14)
        Me.lblTipoPlafond.Name = "lblTipoPlafond"
        Me.lblTipoPlafond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipoPlafond.Size = New System.Drawing.Size(204, 17)
        Me.lblTipoPlafond.TabIndex = 14
        Me.lblTipoPlafond.Text = "Tipo Plafond"
        Me.lblTipoPlafond.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRielabora
        '
        Me.lblRielabora.BackColor = System.Drawing.Color.Transparent
        Me.lblRielabora.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRielabora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRielabora.Location = New System.Drawing.Point(259, 43)
        Me.lblRielabora.Name = "lblRielabora"
        Me.lblRielabora.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRielabora.Size = New System.Drawing.Size(212, 18)
        Me.lblRielabora.TabIndex = 12
        Me.lblRielabora.Text = "Rielabora dal Mese che Precede"
        Me.lblRielabora.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTesto2
        '
        Me.lblTesto2.BackColor = System.Drawing.Color.Transparent
        Me.lblTesto2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTesto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTesto2.Location = New System.Drawing.Point(8, 36)
        Me.lblTesto2.Name = "lblTesto2"
        Me.lblTesto2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTesto2.Size = New System.Drawing.Size(111, 26)
        Me.lblTesto2.TabIndex = 7
        Me.lblTesto2.Text = "Riepilogo dell'Anno"
        Me.lblTesto2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(141, 8)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(44, 40)
        Me.cmdXLS.TabIndex = 1
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'SSTabPlafond
        '
        Me.SSTabPlafond.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTabPlafond.Controls.Add(Me._SSTabPlafond_TabPage0)
        Me.SSTabPlafond.Controls.Add(Me._SSTabPlafond_TabPage1)
        Me.SSTabPlafond.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabPlafond.ItemSize = New System.Drawing.Size(42, 30)
        Me.SSTabPlafond.Location = New System.Drawing.Point(6, 165)
        Me.SSTabPlafond.Name = "SSTabPlafond"
        Me.SSTabPlafond.SelectedIndex = 0
        Me.SSTabPlafond.Size = New System.Drawing.Size(974, 361)
        Me.SSTabPlafond.TabIndex = 3
        '
        '_SSTabPlafond_TabPage0
        '
        Me._SSTabPlafond_TabPage0.Controls.Add(Me.FrameReport)
        Me._SSTabPlafond_TabPage0.Location = New System.Drawing.Point(4, 34)
        Me._SSTabPlafond_TabPage0.Name = "_SSTabPlafond_TabPage0"
        Me._SSTabPlafond_TabPage0.Size = New System.Drawing.Size(966, 323)
        Me._SSTabPlafond_TabPage0.TabIndex = 0
        Me._SSTabPlafond_TabPage0.Text = "Situazione Attuale"
        '
        'FrameReport
        '
        Me.FrameReport.BackColor = System.Drawing.Color.Transparent
        Me.FrameReport.Controls.Add(Me.FlexGrid)
        Me.FrameReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameReport.Location = New System.Drawing.Point(0, 0)
        Me.FrameReport.Name = "FrameReport"
        Me.FrameReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameReport.Size = New System.Drawing.Size(966, 323)
        Me.FrameReport.TabIndex = 5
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
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexGrid.DefaultCellStyle = DataGridViewCellStyle13
        Me.FlexGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(0, 0)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = False
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = CType(7, Short)
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(966, 323)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 9
        '
        '_SSTabPlafond_TabPage1
        '
        Me._SSTabPlafond_TabPage1.Controls.Add(Me.framePrec)
        Me._SSTabPlafond_TabPage1.Location = New System.Drawing.Point(4, 34)
        Me._SSTabPlafond_TabPage1.Name = "_SSTabPlafond_TabPage1"
        Me._SSTabPlafond_TabPage1.Size = New System.Drawing.Size(966, 323)
        Me._SSTabPlafond_TabPage1.TabIndex = 1
        Me._SSTabPlafond_TabPage1.Text = "Esercizio Precedente"
        '
        'framePrec
        '
        Me.framePrec.BackColor = System.Drawing.Color.Transparent
        Me.framePrec.Controls.Add(Me.cmdRegistraPrec)
        Me.framePrec.Controls.Add(Me.flexEsercizioPrec)
        Me.framePrec.Controls.Add(Me.lblHelp)
        Me.framePrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.framePrec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.framePrec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framePrec.Location = New System.Drawing.Point(0, 0)
        Me.framePrec.Name = "framePrec"
        Me.framePrec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePrec.Size = New System.Drawing.Size(966, 323)
        Me.framePrec.TabIndex = 21
        '
        'cmdRegistraPrec
        '
        Me.cmdRegistraPrec.BackColor = System.Drawing.Color.White
        Me.cmdRegistraPrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistraPrec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistraPrec.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistraPrec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistraPrec.Image = CType(resources.GetObject("cmdRegistraPrec.Image"), System.Drawing.Image)
        Me.cmdRegistraPrec.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistraPrec.Location = New System.Drawing.Point(12, 8)
        Me.cmdRegistraPrec.Name = "cmdRegistraPrec"
        Me.cmdRegistraPrec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistraPrec.Size = New System.Drawing.Size(90, 40)
        Me.cmdRegistraPrec.TabIndex = 23
        Me.cmdRegistraPrec.Text = "Registra"
        Me.cmdRegistraPrec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistraPrec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRegistraPrec.UseVisualStyleBackColor = False
        '
        'flexEsercizioPrec
        '
        Me.flexEsercizioPrec.AllowUserToAddRows = False
        Me.flexEsercizioPrec.AllowUserToDeleteRows = False
        Me.flexEsercizioPrec.AllowUserToResizeColumns = False
        Me.flexEsercizioPrec.AllowUserToResizeRows = False
        Me.flexEsercizioPrec.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexEsercizioPrec.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexEsercizioPrec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexEsercizioPrec.CausesValidation = False
        Me.flexEsercizioPrec.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexEsercizioPrec.ClipSeparators = ""
        Me.flexEsercizioPrec.ColSel = 0
        Me.flexEsercizioPrec.ColumCount = 0
        Me.flexEsercizioPrec.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexEsercizioPrec.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexEsercizioPrec.DecimalSeparator = ","
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flexEsercizioPrec.DefaultCellStyle = DataGridViewCellStyle15
        Me.flexEsercizioPrec.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexEsercizioPrec.EnableHeadersVisualStyles = False
        Me.flexEsercizioPrec.ExtendLastCol = False
        Me.flexEsercizioPrec.FixedCols = 0
        Me.flexEsercizioPrec.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexEsercizioPrec.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexEsercizioPrec.IsNewTable = False
        Me.flexEsercizioPrec.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexEsercizioPrec.LeftCol = 0
        Me.flexEsercizioPrec.Location = New System.Drawing.Point(0, 54)
        Me.flexEsercizioPrec.Name = "flexEsercizioPrec"
        Me.flexEsercizioPrec.NextCurrentCol = -1
        Me.flexEsercizioPrec.NextCurrentRow = -1
        Me.flexEsercizioPrec.OnEnterGoNextCol = False
        Me.flexEsercizioPrec.Row = 0
        Me.flexEsercizioPrec.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexEsercizioPrec.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.flexEsercizioPrec.RowHeadersVisible = False
        Me.flexEsercizioPrec.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexEsercizioPrec.RowSel = 0
        Me.flexEsercizioPrec.ScrollTrack = True
        Me.flexEsercizioPrec.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexEsercizioPrec.SetGridStyle = CType(7, Short)
        Me.flexEsercizioPrec.ShowCellToolTips = False
        Me.flexEsercizioPrec.Size = New System.Drawing.Size(966, 269)
        Me.flexEsercizioPrec.StandardTab = True
        Me.flexEsercizioPrec.StopPaint = False
        Me.flexEsercizioPrec.TabIndex = 22
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelp.Location = New System.Drawing.Point(118, 8)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(839, 39)
        Me.lblHelp.TabIndex = 24
        Me.lblHelp.Text = resources.GetString("lblHelp.Text")
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 532)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(986, 24)
        Me.StatusBar1.TabIndex = 4
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 24)
        Me._StatusBar1_Panel1.Text = "Cod.Utente"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.Color.Silver
        Me.ProgressBar.Location = New System.Drawing.Point(32, 117)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(841, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 15
        Me.ProgressBar.Value = 100
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelfondo.Location = New System.Drawing.Point(35, 143)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 17
        Me.labelfondo.Text = "labelfondo"
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(36, 102)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 14)
        Me.labeltop.TabIndex = 16
        Me.labeltop.Text = "labeltop"
        '
        'CeilingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(986, 556)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.CheckSintetico)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.SSTabPlafond)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_Plafond"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plafond Cliente/Fornitore"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.SSTabPlafond.ResumeLayout(False)
        Me._SSTabPlafond_TabPage0.ResumeLayout(False)
        Me.FrameReport.ResumeLayout(False)
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTabPlafond_TabPage1.ResumeLayout(False)
        Me.framePrec.ResumeLayout(False)
        CType(Me.flexEsercizioPrec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
