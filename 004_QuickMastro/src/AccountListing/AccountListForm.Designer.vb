Namespace AccountListing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountListForm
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
    Private components As System.ComponentModel.IContainer
    Public ButtonHints As System.Windows.Forms.ToolTip
    Public WithEvents cmdOrdAbb As System.Windows.Forms.Button
    Public WithEvents _OptionCEE_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionCEE_0 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameOrdAbbr As System.Windows.Forms.GroupBox
    Public WithEvents ExportXlsButton As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdSetCee As System.Windows.Forms.Button
    Public WithEvents chkSaldiZero As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdFind As System.Windows.Forms.Button
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameRicerca As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents OptionCeeGroup As FormControls.ControlCollections.RadioButtonCollection
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountListForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonHints = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOrdAbb = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdSetCee = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.FrameOrdAbbr = New System.Windows.Forms.GroupBox()
        Me._OptionCEE_1 = New System.Windows.Forms.RadioButton()
        Me._OptionCEE_0 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ExportXlsButton = New System.Windows.Forms.Button()
        Me.FrameFiltro = New System.Windows.Forms.GroupBox()
        Me.chkSaldiZero = New System.Windows.Forms.CheckBox()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameRicerca = New System.Windows.Forms.GroupBox()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OptionCeeGroup = New FormControls.ControlCollections.RadioButtonCollection(Me.components)
        Me.myProgressBar = New System.Windows.Forms.ProgressBar()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.FrameOrdAbbr.SuspendLayout()
        Me.FrameFiltro.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptionCeeGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameRicerca.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOrdAbb
        '
        Me.cmdOrdAbb.BackColor = System.Drawing.Color.White
        Me.cmdOrdAbb.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOrdAbb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOrdAbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrdAbb.Image = CType(resources.GetObject("cmdOrdAbb.Image"), System.Drawing.Image)
        Me.cmdOrdAbb.Location = New System.Drawing.Point(285, 41)
        Me.cmdOrdAbb.Name = "cmdOrdAbb"
        Me.cmdOrdAbb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOrdAbb.Size = New System.Drawing.Size(56, 33)
        Me.cmdOrdAbb.TabIndex = 0
        Me.cmdOrdAbb.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ButtonHints.SetToolTip(Me.cmdOrdAbb, "Cambia Ordinamento")
        Me.cmdOrdAbb.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(142, 12)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(51, 43)
        Me.cmdPrint.TabIndex = 13
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonHints.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdSetCee
        '
        Me.cmdSetCee.BackColor = System.Drawing.Color.White
        Me.cmdSetCee.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetCee.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdSetCee.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSetCee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetCee.Image = CType(resources.GetObject("cmdSetCee.Image"), System.Drawing.Image)
        Me.cmdSetCee.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSetCee.Location = New System.Drawing.Point(198, 12)
        Me.cmdSetCee.Name = "cmdSetCee"
        Me.cmdSetCee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetCee.Size = New System.Drawing.Size(103, 43)
        Me.cmdSetCee.TabIndex = 11
        Me.cmdSetCee.Text = "Lista"
        Me.cmdSetCee.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonHints.SetToolTip(Me.cmdSetCee, "Funzione (non modificabile)")
        Me.cmdSetCee.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(107, 41)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(38, 33)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ButtonHints.SetToolTip(Me.cmdOK, "Cambia Ordinamento")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(6, 12)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 43)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Esci"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonHints.SetToolTip(Me.cmdCancel, "Chiude la finestra")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FrameOrdAbbr
        '
        Me.FrameOrdAbbr.BackColor = System.Drawing.Color.Transparent
        Me.FrameOrdAbbr.Controls.Add(Me.cmdOrdAbb)
        Me.FrameOrdAbbr.Controls.Add(Me._OptionCEE_1)
        Me.FrameOrdAbbr.Controls.Add(Me._OptionCEE_0)
        Me.FrameOrdAbbr.Controls.Add(Me.Label2)
        Me.FrameOrdAbbr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOrdAbbr.Location = New System.Drawing.Point(310, 0)
        Me.FrameOrdAbbr.Name = "FrameOrdAbbr"
        Me.FrameOrdAbbr.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOrdAbbr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOrdAbbr.Size = New System.Drawing.Size(345, 81)
        Me.FrameOrdAbbr.TabIndex = 15
        Me.FrameOrdAbbr.TabStop = False
        Me.FrameOrdAbbr.Text = "Descrizione Conti"
        '
        '_OptionCEE_0
        '
        Me._OptionCEE_0.BackColor = System.Drawing.Color.Transparent
        Me._OptionCEE_0.Checked = True
        Me._OptionCEE_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionCEE_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionCEE_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionCeeGroup.SetOrAppend(Me._OptionCEE_0, 0)
        Me._OptionCEE_0.Location = New System.Drawing.Point(8, 12)
        Me._OptionCEE_0.Name = "_OptionCEE_0"
        Me._OptionCEE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionCEE_0.Size = New System.Drawing.Size(147, 33)
        Me._OptionCEE_0.TabIndex = 16
        Me._OptionCEE_0.TabStop = True
        Me._OptionCEE_0.Text = "Codifica non ordinata"
        Me._OptionCEE_0.UseVisualStyleBackColor = False
        '
        '_OptionCEE_1
        '
        Me._OptionCEE_1.BackColor = System.Drawing.Color.Transparent
        Me._OptionCEE_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionCEE_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionCEE_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionCeeGroup.SetOrAppend(Me._OptionCEE_1, 1)
        Me._OptionCEE_1.Location = New System.Drawing.Point(160, 12)
        Me._OptionCEE_1.Name = "_OptionCEE_1"
        Me._OptionCEE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionCEE_1.Size = New System.Drawing.Size(178, 37)
        Me._OptionCEE_1.TabIndex = 17
        Me._OptionCEE_1.TabStop = True
        Me._OptionCEE_1.Text = "Codifca ordinata per Liv. Voce"
        Me._OptionCEE_1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(7, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(260, 27)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Funzione del 770"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ExportXlsButton
        '
        Me.ExportXlsButton.BackColor = System.Drawing.Color.White
        Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportXlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportXlsButton.Location = New System.Drawing.Point(85, 12)
        Me.ExportXlsButton.Name = "cmdXLS"
        Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportXlsButton.Size = New System.Drawing.Size(51, 43)
        Me.ExportXlsButton.TabIndex = 14
        Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ExportXlsButton.UseVisualStyleBackColor = False
        '
        'FrameFiltro
        '
        Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
        Me.FrameFiltro.Controls.Add(Me.chkSaldiZero)
        Me.FrameFiltro.Controls.Add(Me.cmdOK)
        Me.FrameFiltro.Controls.Add(Me.txtFiltro)
        Me.FrameFiltro.Controls.Add(Me.Label3)
        Me.FrameFiltro.ForeColor = System.Drawing.Color.Black
        Me.FrameFiltro.Location = New System.Drawing.Point(664, 0)
        Me.FrameFiltro.Name = "FrameFiltro"
        Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFiltro.Size = New System.Drawing.Size(159, 81)
        Me.FrameFiltro.TabIndex = 10
        Me.FrameFiltro.TabStop = False
        Me.FrameFiltro.Text = "Filtro Conto"
        Me.FrameFiltro.Visible = False
        '
        'chkSaldiZero
        '
        Me.chkSaldiZero.BackColor = System.Drawing.Color.Transparent
        Me.chkSaldiZero.Checked = True
        Me.chkSaldiZero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaldiZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaldiZero.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSaldiZero.Location = New System.Drawing.Point(8, 16)
        Me.chkSaldiZero.Name = "chkSaldiZero"
        Me.chkSaldiZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaldiZero.Size = New System.Drawing.Size(139, 17)
        Me.chkSaldiZero.TabIndex = 12
        Me.chkSaldiZero.Text = "Visualizza Saldi a ZERO"
        Me.chkSaldiZero.UseVisualStyleBackColor = False
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowNegative = False
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = Nothing
        Me.txtFiltro.CMcut = Nothing
        Me.txtFiltro.CMdel = Nothing
        Me.txtFiltro.CMpaste = Nothing
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = "."
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType._Default
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(8, 54)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = 0
        Me.txtFiltro.MinNumber = 0
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = CType(2, Short)
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0.0R
        Me.txtFiltro.RangeMin = 0.0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.Size = New System.Drawing.Size(89, 20)
        Me.txtFiltro.TabIndex = 5
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.trBlue
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.trLeft
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.WhatType = CType(0, Short)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(93, 17)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Inizio Conto:"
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
        Me.FlexConti.DecimalSeparator = "."
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(0, 83)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = False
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
        Me.FlexConti.Size = New System.Drawing.Size(1001, 553)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 9
        '
        'FrameRicerca
        '
        Me.FrameRicerca.BackColor = System.Drawing.Color.Transparent
        Me.FrameRicerca.Controls.Add(Me.cmdFind)
        Me.FrameRicerca.Controls.Add(Me.mskConto)
        Me.FrameRicerca.Controls.Add(Me.Label1)
        Me.FrameRicerca.ForeColor = System.Drawing.Color.Black
        Me.FrameRicerca.Location = New System.Drawing.Point(832, 0)
        Me.FrameRicerca.Name = "FrameRicerca"
        Me.FrameRicerca.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRicerca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRicerca.Size = New System.Drawing.Size(169, 81)
        Me.FrameRicerca.TabIndex = 2
        Me.FrameRicerca.TabStop = False
        Me.FrameRicerca.Text = "Codice Ricerca"
        Me.FrameRicerca.Visible = False
        '
        'cmdFind
        '
        Me.cmdFind.BackColor = System.Drawing.Color.White
        Me.cmdFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFind.Location = New System.Drawing.Point(128, 41)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFind.Size = New System.Drawing.Size(38, 33)
        Me.cmdFind.TabIndex = 4
        Me.cmdFind.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdFind.UseVisualStyleBackColor = False
        '
        'mskConto
        '
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = Nothing
        Me.mskConto.CMcut = Nothing
        Me.mskConto.CMdel = Nothing
        Me.mskConto.CMpaste = Nothing
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = "."
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType._Default
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(8, 55)
        Me.mskConto.MaxLength = 50
        Me.mskConto.MaxNumber = 0
        Me.mskConto.MinNumber = 0
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = CType(2, Short)
        Me.mskConto.mrTextType = 0
        Me.mskConto.Name = "mskConto"
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0.0R
        Me.mskConto.RangeMin = 0.0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.Size = New System.Drawing.Size(113, 20)
        Me.mskConto.TabIndex = 3
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.trBlue
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.trLeft
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.WhatType = CType(0, Short)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Inserire Codice:"
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 1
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
        Me._StatusBar1_Panel1.Text = "Anno d'Impostaz."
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel2.Text = "Nome Ditta"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(130, 22)
        Me._StatusBar1_Panel3.Text = "Descrizione Piano"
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
        'myProgressBar
        '
        Me.myProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myProgressBar.Location = New System.Drawing.Point(20, 146)
        Me.myProgressBar.Name = "myProgressBar"
        Me.myProgressBar.Size = New System.Drawing.Size(953, 27)
        Me.myProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.myProgressBar.TabIndex = 20
        Me.myProgressBar.Value = 100
        Me.myProgressBar.Visible = False
        '
        'labeltop
        '
        Me.labeltop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(22, 128)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 22
        Me.labeltop.Text = "labeltop"
        Me.labeltop.Visible = False
        '
        'labelfondo
        '
        Me.labelfondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(20, 175)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 21
        Me.labelfondo.Text = "labelfondo"
        Me.labelfondo.Visible = False
        '
        'AccountListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.myProgressBar)
        Me.Controls.Add(Me.labeltop)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.FrameOrdAbbr)
        Me.Controls.Add(Me.ExportXlsButton)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdSetCee)
        Me.Controls.Add(Me.FrameFiltro)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.FrameRicerca)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountListForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modello 770 Altre Infornazioni Funzioni"
        Me.FrameOrdAbbr.ResumeLayout(False)
        Me.FrameFiltro.ResumeLayout(False)
        Me.FrameFiltro.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptionCeeGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameRicerca.ResumeLayout(False)
        Me.FrameRicerca.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents myProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
End Class
End Namespace
