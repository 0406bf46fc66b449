Namespace BalanceReports4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BalanceReportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public HelpTips As System.Windows.Forms.ToolTip
    Public WithEvents chkSaldiZero As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents _Label5_8 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents _Label5_2 As System.Windows.Forms.Label
    Public WithEvents _Label5_3 As System.Windows.Forms.Label
    Public WithEvents _Label5_4 As System.Windows.Forms.Label
    Public WithEvents _Label5_7 As System.Windows.Forms.Label
    Public WithEvents FrameDettaglio As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents GridConti As UC_FLEXGRID.UC_DataGridView
    Public _saveDialog As SaveFileDialog
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents Label2 As Label
    Public WithEvents Label5 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents ProgressBar1 As ProgressBar

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BalanceReportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.chkSaldiZero = New System.Windows.Forms.CheckBox()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FrameDettaglio = New System.Windows.Forms.GroupBox()
        Me._Label5_8 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me._Label5_1 = New System.Windows.Forms.Label()
        Me._Label5_2 = New System.Windows.Forms.Label()
        Me._Label5_3 = New System.Windows.Forms.Label()
        Me._Label5_4 = New System.Windows.Forms.Label()
        Me._Label5_7 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.GridConti = New UC_FLEXGRID.UC_DataGridView()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.GroupBoxBar = New System.Windows.Forms.GroupBox()
        Me.btnStampa = New System.Windows.Forms.Button()
        Me.FrameFiltro.SuspendLayout()
        Me.FrameDettaglio.SuspendLayout()
        CType(Me.GridConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.GroupBoxBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(490, 13)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(79, 33)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "Filtra"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpTips.SetToolTip(Me.cmdOK, "Filtra dati")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.chkSaldiZero)
        Me.FrameFiltro.Controls.Add(Me.cmdOK)
        Me.FrameFiltro.Controls.Add(Me.txtFiltro)
        Me.FrameFiltro.Controls.Add(Me.Label1)
        Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFiltro.Location = New System.Drawing.Point(179, 0)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(577, 52)
        Me.FrameFiltro.TabIndex = 12
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "Filtro"
        '
        'chkSaldiZero
        '
        Me.chkSaldiZero.BackColor = System.Drawing.Color.Transparent
        Me.chkSaldiZero.Checked = True
        Me.chkSaldiZero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaldiZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaldiZero.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSaldiZero.Location = New System.Drawing.Point(249, 25)
        Me.chkSaldiZero.Name = "chkSaldiZero"
        Me.chkSaldiZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaldiZero.Size = New System.Drawing.Size(235, 17)
        Me.chkSaldiZero.TabIndex = 18
        Me.chkSaldiZero.Text = "Visualizza solo Clienti/Fornitori con saldi when"
        Me.chkSaldiZero.UseVisualStyleBackColor = False
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowEmptyDateTextValue = False
        Me.txtFiltro.AllowNegative = False
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = "Copia"
        Me.txtFiltro.CMcut = "Taglia"
        Me.txtFiltro.CMdel = "Cancella"
        Me.txtFiltro.CMpaste = "Incolla"
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = ","
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.mrCodice
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(145, 24)
        Me.txtFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = 0
        Me.txtFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MinNumber = 0
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0R
        Me.txtFiltro.RangeMin = 0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.ShowCalendar = False
        Me.txtFiltro.Size = New System.Drawing.Size(89, 20)
        Me.txtFiltro.TabIndex = 13
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.TriangoloGrigio
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.TR
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.Value = New Date(2024, 12, 17, 12, 24, 53, 931)
        Me.txtFiltro.WhatType = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(135, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Cerca "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameDettaglio
        '
        Me.FrameDettaglio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameDettaglio.BackColor = System.Drawing.Color.Transparent
        Me.FrameDettaglio.Controls.Add(Me._Label5_8)
        Me.FrameDettaglio.Controls.Add(Me._Label5_0)
        Me.FrameDettaglio.Controls.Add(Me._Label5_1)
        Me.FrameDettaglio.Controls.Add(Me._Label5_2)
        Me.FrameDettaglio.Controls.Add(Me._Label5_3)
        Me.FrameDettaglio.Controls.Add(Me._Label5_4)
        Me.FrameDettaglio.Controls.Add(Me._Label5_7)
        Me.FrameDettaglio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDettaglio.Location = New System.Drawing.Point(8, 444)
        Me.FrameDettaglio.Name = "FrameDettaglio"
        Me.FrameDettaglio.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDettaglio.Size = New System.Drawing.Size(585, 65)
        Me.FrameDettaglio.TabIndex = 5
        Me.FrameDettaglio.TabStop = False
        Me.FrameDettaglio.Text = "Cliente/Fornitore"
        '
        '_Label5_8
        '
        Me._Label5_8.BackColor = System.Drawing.Color.Transparent
        Me._Label5_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_8.Location = New System.Drawing.Point(400, 16)
        Me._Label5_8.Name = "_Label5_8"
        Me._Label5_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_8.Size = New System.Drawing.Size(162, 18)
        Me._Label5_8.TabIndex = 15
        Me._Label5_8.Text = "Codice Fiscale/Partita Iva"
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.Transparent
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(8, 16)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(73, 17)
        Me._Label5_0.TabIndex = 11
        Me._Label5_0.Text = "Codice"
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.Color.Transparent
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(8, 32)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(65, 17)
        Me._Label5_1.TabIndex = 10
        Me._Label5_1.Text = "Società"
        '
        '_Label5_2
        '
        Me._Label5_2.BackColor = System.Drawing.Color.Transparent
        Me._Label5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_2.Location = New System.Drawing.Point(88, 16)
        Me._Label5_2.Name = "_Label5_2"
        Me._Label5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_2.Size = New System.Drawing.Size(65, 17)
        Me._Label5_2.TabIndex = 9
        Me._Label5_2.Text = "Num Flux"
        '
        '_Label5_3
        '
        Me._Label5_3.BackColor = System.Drawing.Color.Transparent
        Me._Label5_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_3.Location = New System.Drawing.Point(88, 32)
        Me._Label5_3.Name = "_Label5_3"
        Me._Label5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_3.Size = New System.Drawing.Size(137, 17)
        Me._Label5_3.TabIndex = 8
        Me._Label5_3.Text = "Telefoni"
        '
        '_Label5_4
        '
        Me._Label5_4.BackColor = System.Drawing.Color.Transparent
        Me._Label5_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_4.Location = New System.Drawing.Point(232, 32)
        Me._Label5_4.Name = "_Label5_4"
        Me._Label5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_4.Size = New System.Drawing.Size(169, 18)
        Me._Label5_4.TabIndex = 7
        Me._Label5_4.Text = "Email ed Annotazioni"
        '
        '_Label5_7
        '
        Me._Label5_7.BackColor = System.Drawing.Color.Transparent
        Me._Label5_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_7.Location = New System.Drawing.Point(232, 16)
        Me._Label5_7.Name = "_Label5_7"
        Me._Label5_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_7.Size = New System.Drawing.Size(138, 18)
        Me._Label5_7.TabIndex = 6
        Me._Label5_7.Text = "Intestazione"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(15, 13)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(66, 33)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'GridConti
        '
        Me.GridConti.AllowUserToAddRows = False
        Me.GridConti.AllowUserToDeleteRows = False
        Me.GridConti.AllowUserToResizeColumns = False
        Me.GridConti.AllowUserToResizeRows = False
        Me.GridConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.GridConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridConti.CausesValidation = False
        Me.GridConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.GridConti.ClipSeparators = ""
        Me.GridConti.ColSel = 0
        Me.GridConti.ColumCount = 0
        Me.GridConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GridConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridConti.DateFormat = "dd/MM/yyyy"
        Me.GridConti.DecimalSeparator = ","
        Me.GridConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.GridConti.EnableHeadersVisualStyles = False
        Me.GridConti.ExtendLastCol = False
        Me.GridConti.FixedCols = 0
        Me.GridConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.GridConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.GridConti.IsNewTable = False
        Me.GridConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.GridConti.LeftCol = 0
        Me.GridConti.Location = New System.Drawing.Point(8, 58)
        Me.GridConti.Name = "GridConti"
        Me.GridConti.NextCurrentCol = -1
        Me.GridConti.NextCurrentRow = -1
        Me.GridConti.OnEnterGoNextCol = True
        Me.GridConti.Row = 0
        Me.GridConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridConti.RowHeadersVisible = False
        Me.GridConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridConti.RowSel = 0
        Me.GridConti.ScrollTrack = True
        Me.GridConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridConti.SetGridStyle = CType(7, Short)
        Me.GridConti.ShowCellToolTips = False
        Me.GridConti.Size = New System.Drawing.Size(963, 384)
        Me.GridConti.StandardTab = True
        Me.GridConti.StopPaint = False
        Me.GridConti.TabIndex = 0
        Me.GridConti.Visible = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 512)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(983, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 4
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
        Me._StatusBar1_Panel1.Text = "Avanti BLU"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(107, 22)
        Me._StatusBar1_Panel3.Text = "Data Avanti"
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(127, 22)
        Me._StatusBar1_Panel5.Text = "Modalita Variazione"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(15, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(705, 21)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Attendere prego........."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 45)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(703, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 20
        Me.ProgressBar1.Value = 10
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(87, 13)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(40, 33)
        Me.cmdXLS.TabIndex = 56
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'GroupBoxBar
        '
        Me.GroupBoxBar.Controls.Add(Me.Label2)
        Me.GroupBoxBar.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxBar.Location = New System.Drawing.Point(99, 89)
        Me.GroupBoxBar.Name = "GroupBoxBar"
        Me.GroupBoxBar.Size = New System.Drawing.Size(737, 100)
        Me.GroupBoxBar.TabIndex = 57
        Me.GroupBoxBar.TabStop = False
        Me.GroupBoxBar.Visible = False
        '
        'btnStampa
        '
        Me.btnStampa.BackColor = System.Drawing.Color.White
        Me.btnStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnStampa.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnStampa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStampa.Image = CType(resources.GetObject("btnStampa.Image"), System.Drawing.Image)
        Me.btnStampa.Location = New System.Drawing.Point(133, 12)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStampa.Size = New System.Drawing.Size(40, 33)
        Me.btnStampa.TabIndex = 58
        Me.btnStampa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStampa.UseVisualStyleBackColor = False
        '
        'fr_pdc_PrintFilter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(983, 534)
        Me.Controls.Add(Me.btnStampa)
        Me.Controls.Add(Me.GroupBoxBar)
        Me.Controls.Add(Me.cmdXLS)
        Me.Controls.Add(Me.GridConti)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.FrameDettaglio)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fr_pdc_PrintFilter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampe Elenco Clienti Fornitori"
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        Me.FrameDettaglio.ResumeLayout(False)
        CType(Me.GridConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.GroupBoxBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdXLS As Button
    Friend WithEvents GroupBoxBar As GroupBox
    Public WithEvents btnStampa As Button
End Class
End Namespace
